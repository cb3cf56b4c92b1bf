Option Strict Off
Option Explicit On

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class FormFilterMailing2
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Sets up the form in a fixed order: the base Form, then the designer controls, then the
	''' exclude table. CreateExcludeTable runs after InitializeComponent, so every control field
	''' below is already assigned when it runs. It runs once for each form instance, before the form
	''' is shown.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		' The base Form has to exist before InitializeComponent sets properties on it and adds
		' child controls.
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' Keep this after InitializeComponent; moved above it, any control field it reads would
		' still be Nothing.
		CreateExcludeTable()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True only on an explicit Dispose call. On the finalizer path other managed
		' objects may already be finalized, so the component container is left alone there.
		If Disposing Then
			' Guards the case where the components container was never assigned.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Always reached, whichever path called Dispose, so the base form releases its own window
		' and controls in both cases. It comes after the container so those components are
		' released first.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Declared without WithEvents, so no Handles clause can attach to this tooltip.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdPbarCancel As System.Windows.Forms.Button
	Friend WithEvents pnlPostSortBox As System.Windows.Forms.Panel
#End Region

	' define variables for filter proc
	Dim filterSeeds As Boolean ' should we filter the seeds?
	Dim previousControlState() As Boolean
	Dim addlistCount As Integer
	
	' for tracking if data in order by has changed
	Dim dataChanged As Boolean
	' for tracking tab control moves
	Dim holdPageName As String
	
	' array object to hold the pages removed from Tab Control.  Will be added back in after completion of process
	Private ReadOnly removedPagesList As New System.Collections.Generic.List(Of TabPage)
	''' <summary>
	''' Starts False on every new instance of the form.
	''' </summary>
	Private currentlyPopulating As Boolean = False
End Class
