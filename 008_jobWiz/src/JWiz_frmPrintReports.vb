''' <summary>
''' Declares an empty class with Friend access, so it is visible only within its own assembly.
''' </summary>
Friend Class JWiz_frmPrintReports
End Class
