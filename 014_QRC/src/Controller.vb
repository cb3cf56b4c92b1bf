Imports System.Runtime.InteropServices

''' <summary>
''' Registers this class under a fixed COM name so that other software can create it by that name.
''' </summary>
<ProgId("Controller_NET.Controller")>
Public Class Controller

    ''' <summary>
    ''' The parameters are ByRef, so a handler can change the title or percent, and the caller of
    ''' SetCurrentStatus sees the change.
    ''' </summary>
    Public Delegate Sub CurrentStatusEventHandler(ByRef title As String, ByRef percent As Double)
    Public Event CurrentStatus As CurrentStatusEventHandler


    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        InitInternationalization()

        C = New Constants()

    End Sub

    Public Sub SetCurrentStatus(Optional ByRef title As String = "", Optional ByRef percent As Double = 0)
        RaiseEvent CurrentStatus(title, percent)
    End Sub

    Public Sub SetDefaultPaths(ByVal _defaultInputPath As String, ByVal _defaultOutputPath As String)

        DefaultInputPath = _defaultInputPath
        DefaultOutputPath = _defaultOutputPath

    End Sub

    ''' <summary>
    ''' Only adds the column when it is missing, so this can run before every campaign call. Any
    ''' exception gives False, which callers turn into -1.
    ''' </summary>
    Private Function AddQRCodeField(ByVal dbPath As String) As Boolean
        Try
            Using db As New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                If Not db.DoesFieldExist("addlist", "QR_Code") Then
                    db.Execute("ALTER TABLE addlist ADD COLUMN QR_Code MEMO")
                End If
                Return True
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Public interface to enable automated batch processing for QR code generation.
    ''' </summary>
    ''' <param name="dbPath">Path to the database.</param>
    ''' <param name="QRCID">QR Campaign ID to be used to generate QR codes (aka QRC ID or RID).</param>
    ''' <param name="userDefinedID">What string should be used to identify the tracking ID?  If empty or null, use default.</param>
    ''' <param name="url">What is your custom webpage that the mobile phone should be directed to?  If empty or null, use the default web page.</param>
    ''' <param name="additionalParameters">Any additional URL parameters you'd like to specify.  If empty or null, use the default URL extra parameters.</param>
    ''' <param name="SaveToFolder">If true, save images to folder.  If false, copy images to clipboard.</param>
    ''' <param name="imagePrefixText">If ImagePrefix is on, use this text instead of the value in the database.</param>
    Public Function RunAutomation(ByVal dbPath As String, ByRef QRCID As Integer, ByRef userDefinedID As String, ByRef url As String, ByRef additionalParameters As String, ByVal SaveToFolder As Boolean, ByVal imagePrefixText As String, ByVal FolderPath As String) As Integer
        ' -1 means the column could not be added, and no campaign is run.
        If Not AddQRCodeField(dbPath) Then Return -1
        ' The QRCampaignID value that remains after automation is returned, and it may differ from
        ' the QRCID passed in. QRCID itself is never written back.
        QRCampaignID = QRCID

        AutomateCampaign(dbPath, Me, userDefinedID, url, additionalParameters, SaveToFolder, imagePrefixText, FolderPath)

        Return QRCampaignID
    End Function

    ''' <summary>
    ''' Starts the campaign and works with the user
    ''' </summary>
    ''' <param name="dbPath"></param>
    ''' <returns>The id of a campaign that was started, 0 if the user wants to cancel, -1 if not started; this is the QRID</returns>
    ''' <remarks></remarks>
    Public Function StartCampaign(ByVal dbPath As String, ByRef QRCID As Integer) As Integer
        If Not AddQRCodeField(dbPath) Then Return -1

        Using frmQRC As New FormQRCCreate()
            ' Set before the form runs. Whatever value is left in QRCampaignID afterwards is
            ' returned.
            QRCampaignID = QRCID
            frmQRC.StartCampaign(dbPath)
            Return QRCampaignID
        End Using

    End Function

    ''' <summary>
    ''' View the reports stored for a particular campaign.  Let the user make modifications and then update them if they want.
    ''' </summary>
    ''' <param name="dbPath">Path to the database.</param>
    ''' <param name="QRCID">The QR Campaign ID (aka QRC ID or RID) to view.</param>
    Public Sub ViewReports(ByVal dbPath As String, ByRef QRCID As Integer)
        QRCampaignID = QRCID
        Using frmQRCReports As New FormQRCReports()
            frmQRCReports.ViewReports(dbPath)
        End Using
    End Sub

    ''' <summary>
    ''' Do everything except let them view the QR codes.
    ''' </summary>
    ''' <param name="dbPath">Path to the database</param>
    ''' <param name="QRCID">ID of the QR campaign to access.  ByRef</param>
    Public Sub LoadQRCTable(ByVal dbPath As String, ByRef QRCID As Integer)
        QRCampaignID = QRCID
        Using userControl As New FormQRCReports()
            userControl.LoadQRCTable(dbPath)
        End Using
    End Sub

    ''' <summary>
    ''' Show all of the reports that have been produced to return to the parent application.
    ''' </summary>
    Public Sub AllReports()
        Using form As New FormQRReportDump()
            form.GrabDump(Nothing)
        End Using
    End Sub

    ''' <summary>
    ''' Do the QR Code and save to making the files.  Let the user choose the folder.
    ''' </summary>
    ''' <param name="dbPath">Path of the database that is used to read the recent items and the information about the campaign</param>
    ''' <param name="campaignID">The QR Campaign ID for the campaign whose information we'll be reading</param>
    ''' <returns>0 if success, -1 if failed</returns>
    ''' <remarks></remarks>
    Public Function DoQRSaveToFile(ByRef dbPath As String, ByVal campaignID As Integer) As Integer
        ' Disposed by the Using block below, even on the early cancel return.
        Dim fbd As New FolderBrowserDialog()     'folder browse for output

        fbd.Description = Lt("Choose the folder in which to save the QR code images")
        fbd.RootFolder = Environment.SpecialFolder.MyComputer
        fbd.SelectedPath = DefaultOutputPath

        Dim path As String
        Using fbd
            ' Only Cancel aborts, and QRCampaignID is left untouched in that case. Any other
            ' result carries on with the selected path.
            If fbd.ShowDialog() = DialogResult.Cancel Then
                Return -1
            Else
                QRCampaignID = campaignID
                path = fbd.SelectedPath
            End If
        End Using

        ' Maps the Boolean result to 0 for success and -1 for failure.
        Return If(WriteQRCodesToDiskOnly(Me, dbPath, path, LoadStringSpecific(Le("QRImagePrefix"), dbPath)) = True, 0, -1)

    End Function

End Class
