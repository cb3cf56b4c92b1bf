' Wraps a QRC Controller for the QR campaign functions of the loaded job. Each public action first
' checks that the controller still exists. It then closes ImpFile's ADO connection and calls the
' controller with ImpFile.WorkName and a campaign ID. A Finally block reopens the connection only
' when CloseADO returned True. Most actions also disable the setup state around the call, and
' progress reported by the controller's currentStatus event drives the shared progress bar.
Imports QRC

Friend Class QRCc
    Implements IDisposable


    Private WithEvents EObjQRC As Controller

    ''' <summary>
    ''' This method has no Catch, so a controller exception reaches the caller, but only after
    ''' Finally has reopened the connection and cleared the progress bar. The campaign ID that the
    ''' controller returns replaces ImpFile.QRCampaignID.
    ''' </summary>
    Public Sub RunAutomation(ByRef userDefinedID As String, ByRef URL As String, ByRef additionalParameters As String, SaveToFolder As Boolean, imagePrefixText As String, FolderPath As String)


        If Not (EObjQRC Is Nothing) Then

            Dim Reopen As Boolean

            Try

                ' If CloseADO throws, Reopen stays False and OpenADO is skipped.
                Reopen = ImpFile.CloseADO

                SetPBar(Lt("Starting QR Automation"))


                ImpFile.QRCampaignID = EObjQRC.RunAutomation(ImpFile.WorkName, ImpFile.QRCampaignID, userDefinedID, URL, additionalParameters, SaveToFolder, imagePrefixText, FolderPath)

            Finally
                If Reopen Then ImpFile.OpenADO()
                UnsetPBar()
            End Try

        End If

    End Sub

    Public Sub StartCampaign()

        ' With no job loaded, or a blank or whitespace WorkName, the user sees a message and
        ' nothing is disabled or closed.
        If Not ImpFile.jobLoaded OrElse String.IsNullOrWhiteSpace(ImpFile.WorkName) Then MsgBox(Lt("No project loaded"), MsgBoxStyle.Information, "iAddress™") : Exit Sub

        If Not (EObjQRC Is Nothing) Then

            Dim Reopen As Boolean

            Try

                'Switch to Disabled state for multiple projects
                Setup_Disable()

                Reopen = ImpFile.CloseADO

                ' The current ID goes in and the returned ID is stored as given, so a -1 result is
                ' kept in QRCampaignID after the warning.
                ImpFile.QRCampaignID = EObjQRC.StartCampaign(ImpFile.WorkName, ImpFile.QRCampaignID)

                If (-1 = ImpFile.QRCampaignID) Then MsgBox(Lt("Failed in QR Campaign"), MsgBoxStyle.Exclamation, "iAddress™")

            Catch ex As Exception
                MsgBox(Lt("Failed to launch QR module") & Environment.NewLine & ex.Message, MsgBoxStyle.Exclamation, "iAddress™")
            Finally
                UnsetPBar()
                If Reopen Then ImpFile.OpenADO()
                ' Restoring the setup state runs last, after the connection is reopened, and
                ' undoes the Setup_Disable call made at the start.
                Setup_RestoreState()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Uses the campaignID argument instead of ImpFile.QRCampaignID and leaves the stored ID
    ''' unchanged.
    ''' </summary>
    Public Sub DoQRSaveQRCodesToDisk(ByVal campaignID As Integer)


        If Not (EObjQRC Is Nothing) Then

            Dim Reopen As Boolean

            Try

                'Switch to Disabled state for multiple projects
                Setup_Disable()
                Reopen = ImpFile.CloseADO

                SetPBar(Lt("Starting QRC Campaign"))

                EObjQRC.DoQRSaveToFile(ImpFile.WorkName, campaignID)

            Catch ex As Exception

                MsgBox(Lt("Failed to launch QR module") & Environment.NewLine & ex.Message, MsgBoxStyle.Exclamation, "iAddress™")
            Finally
                UnsetPBar()
                If Reopen Then ImpFile.OpenADO()
                Setup_RestoreState()
            End Try

        End If


    End Sub

    Public Sub ViewReports()

        ' A QRCampaignID of 0 counts as having no campaign, so nothing is shown. Because Or
        ' evaluates both sides, QRCampaignID is read even when no job is loaded.
        If ImpFile.jobLoaded = False Or ImpFile.QRCampaignID = 0 Then Exit Sub

        If Not (EObjQRC Is Nothing) Then

            Dim Reopen As Boolean

            Try

                'Switch to Disabled state for multiple projects
                Setup_Disable()

                Reopen = ImpFile.CloseADO

                EObjQRC.ViewReports(ImpFile.WorkName, ImpFile.QRCampaignID)
            Catch ex As Exception
                MsgBox(Lt("Failed to launch QR module") & Environment.NewLine & ex.Message, MsgBoxStyle.Exclamation, "iAddress™")
            Finally
                If Reopen Then ImpFile.OpenADO()
                Setup_RestoreState()
            End Try

        End If

    End Sub


    Public Sub LoadQRCTable()

        If ImpFile.jobLoaded = False Or ImpFile.QRCampaignID = 0 Then Exit Sub

        If Not (EObjQRC Is Nothing) Then

            Dim Reopen As Boolean

            Try

                'Switch to Disabled state for multiple projects
                Setup_Disable()

                Reopen = ImpFile.CloseADO

                EObjQRC.LoadQRCTable(ImpFile.WorkName, ImpFile.QRCampaignID)
            Catch ex As Exception
                MsgBox(Lt("Failed to launch QR module") & Environment.NewLine & ex.Message, MsgBoxStyle.Exclamation, "iAddress™")
            Finally
                If Reopen Then ImpFile.OpenADO()
                Setup_RestoreState()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' No job or campaign check is made here, and the setup state is not disabled.
    ''' </summary>
    Public Sub ViewAllReports()


        If Not (EObjQRC Is Nothing) Then

            Dim Reopen As Boolean

            Try

                Reopen = ImpFile.CloseADO

                EObjQRC.AllReports()
            Catch ex As Exception
                MsgBox(Lt("Failed to launch QR module") & Environment.NewLine & ex.Message, MsgBoxStyle.Exclamation, "iAddress™")
            Finally
                If Reopen Then ImpFile.OpenADO()
            End Try

        End If

    End Sub


    Public Sub New(ByVal defaultInputPath As String, ByVal defaultOutputPath As String)
        ' The controller is created and given its default paths before any action can run, so
        ' ObjectNull stays False until Dispose.
        EObjQRC = New Controller
        EObjQRC.SetDefaultPaths(defaultInputPath, defaultOutputPath)
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Clearing the WithEvents field also detaches the currentStatus handler. After
                ' this, every public action does nothing because of its Nothing check.
                EObjQRC = Nothing
            End If

        End If
        ' disposedValue is set on every call, so a second Dispose does nothing.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public Function ObjectNull() As Boolean
        ' Lets callers check whether the wrapper has been disposed before they call an action.
        Return EObjQRC Is Nothing
    End Function

    Private Sub EObjQRC_currentStatus(ByRef title As String, ByRef percent As Double) Handles EObjQRC.currentStatus

        ' Each status event enables the progress bar and then moves it to the reported percent
        ' with the title as its caption.
        EnablePBar()
        MovePBarCaption(percent, title)

    End Sub
End Class
