' FormShowPrinter2: the printer window that modFormControl.GetFormShowPrinter keeps. Its callers
' (FormPCTPrint2) read the paper size of the printer, in inches (the unit of the indents they check
' against it), from the printer settings that printing uses.
Imports System.Drawing.Printing

Public Class FormShowPrinter2
    Inherits System.Windows.Forms.Form

    Private ReadOnly printer As New PrinterSettings

    Public Sub New()
        MyBase.New()
        Me.Name = "FormShowPrinter2"
        Me.Text = Lt("Printer")
    End Sub

    ''' <summary>The width of the printer's default paper, in inches (0 when no printer is installed).</summary>
    Public Function GetPaperWidth() As Double
        If Not printer.IsValid Then Return 0
        Return printer.DefaultPageSettings.PaperSize.Width / 100.0
    End Function

    ''' <summary>The height of the printer's default paper, in inches (0 when no printer is installed).</summary>
    Public Function GetPaperHeight() As Double
        If Not printer.IsValid Then Return 0
        Return printer.DefaultPageSettings.PaperSize.Height / 100.0
    End Function
End Class
