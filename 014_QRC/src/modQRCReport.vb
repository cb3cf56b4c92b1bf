Option Strict Off
Option Explicit On

Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Public Partial Module modQRCReport


End Module
