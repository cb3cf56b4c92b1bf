' Declares the form's menu items, tabs, release-notes browser, subscription and validation menus,
' and the state its methods share: duplicate-check flags, file and postal paths, keep-alive
' timestamps, and address and postal lookup objects. The controls are WithEvents fields, so
' Handles clauses in the class bind to them. Every other field starts at its type default unless
' it is initialized here.
Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Data.OleDb
Imports iAddress.CCAddress
Imports jobWizUS64
Imports System.Diagnostics.Process


Imports CanPocadCli
Imports CanlcpCLI
Imports fLGPDFPrinter
Imports USPaveCLI
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMainMenu2
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new control to one detaches its
    ''' Handles-bound handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents mnuSaveAsOldJob As ToolStripMenuItem
    Friend WithEvents tabReleaseNotes As TabPage
    Friend WithEvents webReleaseNotes As WebBrowser
    Friend WithEvents pnlReleaseNotes As Panel
    Friend WithEvents mnuSubscriptions As ToolStripMenuItem
    Friend WithEvents ManageClaimedSubscriptionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ViewSubscriptionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmdDownloadUpdates As Button
    Friend WithEvents lblLoggedInUser As Label
    Friend WithEvents toolSeparator As ToolStripSeparator
    Friend WithEvents mnuOnlineLoginToCloud As ToolStripMenuItem
    Friend WithEvents mnuOnlineLogintoManager As ToolStripMenuItem
    Friend WithEvents imgMergedFileExpand As PictureBox
    ''' <summary>
    ''' This is fully qualified because the also-imported System.Threading has its own Timer type.
    ''' This one raises Tick on the UI thread.
    ''' </summary>
    Friend WithEvents NewsTimer As System.Windows.Forms.Timer
    Friend WithEvents lbxMergedFilesList As ListBox
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents mnuEmailValidation As ToolStripMenuItem
    Friend WithEvents mnuPhoneValidation As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents OrderTransactionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PDFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TextToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PDFToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents TextToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents RefreshSubscriptionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuGeoCodingReport As ToolStripMenuItem
    Friend WithEvents HeatMapToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuPCTFileCPC As ToolStripMenuItem
    Friend WithEvents mnuPCTFileNighbourhood As ToolStripMenuItem
    Friend WithEvents picChangeJobName As PictureBox

    ''' <summary>
    ''' Both flags start False and are Public, so code outside the form can read and set them.
    ''' </summary>
    Public DupeCheckMode As Boolean
    Public DupePriorityCheckMode As Boolean
    Dim oldMouseLocation As String

    Public AddressMiner As ADM

    Private USPostal As USAZip4
    ''' <summary>
    ''' The sign-in and last-activity times of the keep-alive (DoTickCheck). The window is made right
    ''' after the sign-in, so both start then; lastLogin is set again after each sign-in of the tick.
    ''' </summary>
    Private lastLogin As DateTime = Date.Now()
    Private lastActive As DateTime = Date.Now()

    ''' <summary>
    ''' These path and date strings are Nothing until something assigns them.
    ''' </summary>
    Public datafilepath As String
    Public cdPath As String
    Public workingpath As String
    Public year_Renamed As String
    Public day_Renamed As String
    Public month_Renamed As String
    Public batchfname As String
    Public postalpath As String
    Dim percent As Short
    ''' <summary>
    ''' Because it is ReadOnly, it can only be set here or in a constructor of this class, and it
    ''' stays Nothing otherwise.
    ''' </summary>
    Private ReadOnly oImages As MenuImage

End Class
