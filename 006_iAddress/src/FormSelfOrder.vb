' Declares a designer-generated partial form that holds a component container, a public tooltip
' and four public integer constants numbered 0 to 3.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FormSelfOrder
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip

#End Region

#Region " Constants "

    ''' <summary>
    ''' The four values run from 0 to 3 with no gaps, so each constant is distinct.
    ''' </summary>
    Public Const TAB_NCOA As Integer = 0
    Public Const TAB_EMAIL As Integer = 1
    Public Const TAB_TELEPHONE As Integer = 2
    Public Const TAB_INTERNATIONCORRECTION As Integer = 3

#End Region


#Region " Define Order Info "

#End Region

End Class
