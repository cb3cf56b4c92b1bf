''' <summary>
''' The company information of a US report. The postage statement functions of
''' ussort_modUSReportsV2 declare one but use none of its members yet.
''' </summary>
Friend Class CompanyInfoClass
End Class
