Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FormSettings2
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	''' <summary>
	''' ToolTip1 is Public and not WithEvents. Code outside the assembly can reach it, but no
	''' Handles clause can bind to its events.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents chkRememberSeeds As System.Windows.Forms.CheckBox
	Friend WithEvents grpTrayPresets As System.Windows.Forms.GroupBox
	''' <summary>
	''' The four spacing options form one exclusive set only while they share a parent. A new
	''' spacing option joins the set only if it is added to that same container.
	''' </summary>
	Friend WithEvents optSpacing200 As System.Windows.Forms.RadioButton
	Friend WithEvents optSpacing150 As System.Windows.Forms.RadioButton
	Friend WithEvents optSpacing125 As System.Windows.Forms.RadioButton
	Friend WithEvents optSpacing100 As System.Windows.Forms.RadioButton
#End Region

	''' <summary>
	''' A Const with no access modifier is Private to the class. TAB_SETTINS is 0 and TAB_CA_SORT is
	''' 2, and no constant here names 1.
	''' </summary>
	Const TAB_SETTINS As Short = 0
	Const TAB_CA_SORT As Short = 2
	''' <summary>
	''' A class-level Dim declares a Private field. With no initializer it holds the default value
	''' of Preferences until something assigns it.
	''' </summary>
	Dim sets As Preferences

End Class
