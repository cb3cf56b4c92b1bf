''' <summary>
''' The job-file object that modLabels keeps as ImpFile for code shared with the program. The labels
''' read nothing from it: the job's values reach lormeza through the XML words (modXMLparser).
''' </summary>
Public Class Compaibility
End Class
