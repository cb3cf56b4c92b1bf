' Lets the user divide a job's pallets into segments, each with its own mailing date, and confirm
' the permit holder's mailer ID and permit, then writes a Mail.dat zip through
' GenerateMailDatOnly. OpenMailDatGenerator drives the sequence: it fills palletDict and
' segmentList from the job, shows the form modally, and asks for a save path and hands on the
' edited segments and permit choices only after CmdOk_Click has cleared cancel. The split, merge
' and date handlers edit segmentList in place and redraw the list, and a segment is found again by
' parsing its ID from the start of its list item's text. Option Compare Text makes the string =
' and <> comparisons below case-insensitive.
Option Compare Text

Imports System.Data.OleDb

Imports Iad.Common.Types
Imports SharedCustomerModule.SharedCustomerModule
Imports USPSUtilities.USPSUtilities.API

Public Class FormMailDatOutput

    ''' <summary>
    ''' Set True on each open and cleared only by CmdOk_Click, so closing through Cancel or the
    ''' window's close box skips generation.
    ''' </summary>
    Private cancel As Boolean
    ''' <summary>
    ''' Maps a pallet ID to its details; filled by LoadSegment and read by DisplaySelectedSegment,
    ''' which looks up every ID that a segment holds.
    ''' </summary>
    Private palletDict As New Dictionary(Of Integer, PalletInfo)
    ''' <summary>
    ''' Working segments edited by the dialog; assigned to ImpFile.mdo.SegmentList only after OK and
    ''' a chosen save path.
    ''' </summary>
    Private segmentList As New List(Of EFileOptions.Segment)

    ''' <summary>
    ''' Read-only pallet row whose ToString is the text the checked list shows; split and merge cast
    ''' list items back to it to read PalletID.
    ''' </summary>
    Private Class PalletInfo
        Private _PalletID As Integer
        Public ReadOnly Property PalletID() As Integer
            Get
                Return _PalletID
            End Get
        End Property
        Private _PalletDest As String
        Public ReadOnly Property PalletDest() As String
            Get
                Return _PalletDest
            End Get
        End Property
        Private _PalletLevel As String
        Public ReadOnly Property PalletLevel() As String
            Get
                Return _PalletLevel
            End Get
        End Property
        Private _PalletPieces As Integer
        Public ReadOnly Property PalletPieces() As Integer
            Get
                Return _PalletPieces
            End Get
        End Property
        Public Sub New(ByVal id As Integer, ByVal dest As String, ByVal level As String, ByVal pieces As Integer)
            _PalletID = id
            _PalletDest = dest
            _PalletLevel = level
            _PalletPieces = pieces
        End Sub
        Public Overrides Function ToString() As String
            ' A pallet of 250 pieces, for example, ends its text with "(250)".
            Return PalletDest & Le(" - ") & PalletLevel & Space(1) & "(" & PalletPieces.ToString & ")"
        End Function
    End Class

    ''' <summary>
    ''' LoadAllSegments must run before DisplaySegments, because drawing the selected segment looks
    ''' its pallets up in palletDict.
    ''' </summary>
    Public Sub OpenMailDatGenerator(ByRef parent As System.Windows.Forms.Form)

        cancel = True
        LoadAllSegments()
        DisplaySegments()
        LoadPermitInformation()
        ' Blocks until the form closes; cancel then tells whether OK was accepted.
        ShowDialog(parent)
        If Not cancel Then

            Using sfile As New SaveFileDialog With {.Title = Lt("Save Mail.dat"), .Filter = "(*.zip)|*.zip", .InitialDirectory = AddDirSep(GetUserOutputPath()), .FileName = "maildat.zip"}
                ' Cancelling here leaves ImpFile.mdo untouched, including its segment list.
                If sfile.ShowDialog() = DialogResult.Cancel Then Exit Sub
                ImpFile.mdo.Path = sfile.FileName
            End Using

            ' From here the job holds this dialog's segment objects themselves.
            ImpFile.mdo.SegmentList = segmentList

            With ImpFile.soptions
                ' With no permit holder, both combos are ignored; otherwise the mailer ID or
                ' permit is replaced only when its text differs from the stored value's ToString.
                If Not .PermitHolder Is Nothing Then
                    If .PermitHolder.USMailerID.ToString <> cmbPermitHolderMailerID.Text Then
                        .PermitHolder.USMailerID = New Customer.USMailerIDInfo(cmbPermitHolderMailerID.Text)
                    End If
                    If .PermitHolder.USPermit.ToString <> cmbPermit.Text Then
                        .PermitHolder.USPermit = New Customer.USPermitInfo(cmbPermit.Text)
                    End If
                End If
            End With

            Dim mailDatGenerated As String = String.Empty
            Dim reopenADO As Boolean = False
            Try
                ' CloseADO's result records whether the shared connection was open, so the Finally
                ' reopens it only then, even when generation throws.
                reopenADO = ImpFile.CloseADO()
                mailDatGenerated = GenerateMailDatOnly(ImpFile.soptions, ImpFile.mdo)
                ' A non-empty result is treated as the failure text and logged as an error.
                If mailDatGenerated <> "" Then
                    LogIt(Lt("Failed to generate a Mail.Dat file - ") & mailDatGenerated, ILogIt.LogTypes.Error_, False)
                Else
                    LogIt(Lt("Mail.Dat generated."), ILogIt.LogTypes.Information, False)
                End If
            Finally
                If reopenADO Then ImpFile.OpenADO()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the three permit combos from the settings database and selects the permit holder's
    ''' stored name, mailer ID and permit. A stored value that is not found in its list is shown as
    ''' plain text, its combo is disabled and a note is added to lblPermitInformation.
    ''' </summary>
    Private Sub LoadPermitInformation()

        Dim infoMessage As String = String.Empty
        cmbPermitHolder.Items.Clear()
        cmbPermitHolder.Enabled = True
        cmbPermitHolderMailerID.Items.Clear()
        cmbPermitHolderMailerID.Enabled = True
        cmbPermit.Items.Clear()
        cmbPermit.Enabled = True

        Customer.FillComboBoxCompanyAndCustomer(cmbPermitHolder, True)

        Using agentConnection As DBOLE = New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")

            With ImpFile.soptions

                If Not .PermitHolder Is Nothing Then

                    If .PermitHolder.CustomerName <> "" Then
                        cmbPermitHolder.SelectedIndex = cmbPermitHolder.Items.IndexOf(.PermitHolder.CustomerName)
                        ' Left at -1 so that the fallback below runs when no loaded entry matches
                        ' the stored mailer ID.
                        cmbPermitHolderMailerID.SelectedIndex = -1

                        If cmbPermitHolder.SelectedIndex <> -1 Then
                            LoadCustomerMailerIDComboFromCustomerName(cmbPermitHolderMailerID, agentConnection, cmbPermitHolder.Text, "M")

                            If Not .PermitHolder.USMailerID Is Nothing AndAlso Not String.IsNullOrWhiteSpace(.PermitHolder.USMailerID.MailerID) Then
                                For i As Integer = 0 To cmbPermitHolderMailerID.Items.Count - 1
                                    ' Matched on the full ToString text of the stored mailer ID;
                                    ' the first match wins.
                                    If cmbPermitHolderMailerID.Items.Item(i).ToString = .PermitHolder.USMailerID.ToString Then
                                        cmbPermitHolderMailerID.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If

                    ' Also reached when the customer name itself was not in the list, in which
                    ' case the name is written into the holder combo as text.
                    If cmbPermitHolderMailerID.SelectedIndex = -1 Then
                        cmbPermitHolder.Text = .PermitHolder.CustomerName
                        If Not .PermitHolder.USMailerID Is Nothing AndAlso Not String.IsNullOrWhiteSpace(.PermitHolder.USMailerID.MailerID) Then
                            cmbPermitHolderMailerID.Text = .PermitHolder.USMailerID.MailerID
                            cmbPermitHolderMailerID.Enabled = False
                            infoMessage = LT("The mailer ID no longer exists on the system and cannot be changed.") & vbCrLf
                        End If
                    End If

                    'Reload the permit number combobox and select the permit number.
                    LoadCustomerMailerIDComboFromCustomerName(cmbPermit, agentConnection, .PermitHolder.CustomerName, "N")
                    cmbPermit.SelectedIndex = -1

                    If cmbPermit.Items.Count > 0 Then
                        ' Tries the permit's full ToString first, then the bare PermitNumber.
                        Dim index As Integer = cmbPermit.Items.IndexOf(.PermitHolder.USPermit.ToString)
                        If -1 = index Then
                            index = cmbPermit.Items.IndexOf(.PermitHolder.USPermit.PermitNumber)
                        End If
                        If -1 <> index Then
                            cmbPermit.SelectedIndex = index
                        End If
                    End If

                    ' No match, including an empty list, locks the combo to the stored permit
                    ' text.
                    If cmbPermit.SelectedIndex = -1 Then
                        cmbPermit.Text = .PermitHolder.USPermit.ToString
                        cmbPermit.Enabled = False
                        infoMessage &= LT("Permit number no longer exists on the system and cannot be changed.") & vbCrLf
                    End If
                End If

                'We no longer allow to change the permit holder.
                cmbPermitHolder.Enabled = False

                ' Only the "PERPARED_FOR" value locks the mailer ID here; the label visibility set
                ' in either branch is then decided again by whether infoMessage holds text.
                If .UseWhichIMB <> "MAILING_AGENT" AndAlso .UseWhichIMB = "PERPARED_FOR" Then
                    cmbPermitHolderMailerID.Enabled = False
                    infoMessage &= LT("The mailer ID used on barcodes is set to the permit holder and as a result cannot be changed after barcodes are created.") & vbCrLf
                    lblPermitInformation.Visible = True
                Else
                    lblPermitInformation.Visible = False
                End If

                If String.IsNullOrWhiteSpace(infoMessage) Then
                    lblPermitInformation.Text = String.Empty
                    lblPermitInformation.Visible = False
                Else
                    lblPermitInformation.Text = infoMessage
                    lblPermitInformation.Visible = True
                End If
            End With
        End Using
    End Sub

    ''' <summary>
    ''' With no saved segments it builds segment 1 holding every pallet. Otherwise LoadSegment still
    ''' runs, only to fill palletDict, and its result is dropped in favour of copies of the saved
    ''' segments.
    ''' </summary>
    Private Sub LoadAllSegments()

        If ImpFile.mdo.SegmentList.Count = 0 Then
            Dim data As EFileOptions.Segment = LoadSegment()
            If data Is Nothing Then
                MsgBox(Lt("Failed to load job information."), MsgBoxStyle.OkOnly, "iAddress™")
            Else
                segmentList.Add(data)
            End If
        Else
            ' The dialog edits copies of ImpFile.mdo's segments, so date and pallet edits reach the
            ' job only when the list is handed back after OK and the save, not on a cancel.
            If LoadSegment() Is Nothing Then MsgBox(Lt("Failed to load job information."), MsgBoxStyle.OkOnly, "iAddress™")
            For Each seg As EFileOptions.Segment In ImpFile.mdo.SegmentList
                ' Each copy gets its own pallet list, so split and merge leave the saved segment's
                ' list alone until OK.
                segmentList.Add(New EFileOptions.Segment(seg.ID) With {.MailingDate = seg.MailingDate, .PalletList = New List(Of Integer)(seg.PalletList)})
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the distinct pallet rows from the job's work database, adding each to palletDict and
    ''' its ID to a new segment 1 dated with the job's mailing date. Any exception, including a
    ''' Pallet_ID that appears on two rows and so fails palletDict.Add, returns Nothing.
    ''' </summary>
    Private Function LoadSegment() As EFileOptions.Segment

        Dim data As New EFileOptions.Segment(1) With {.MailingDate = ImpFile.soptions.MailingDate}
        Dim workADOClosed As Boolean = False
        Try
            ' The shared connection is closed while a separate read-only connection reads the work
            ' file, and reopened in Finally only if it had been open.
            workADOClosed = ImpFile.CloseADO()
            ' Grouping on all four columns collapses rows that are identical in every one of them.
            Dim sqlSelect As String = "SELECT [Pallet_ID], [Pallet_Level], [Pallet_Dest], [PRESORT_PIECES] FROM PALLET GROUP BY [Pallet_ID]," _
                                    & " [Pallet_Level], [Pallet_Dest], [PRESORT_PIECES]"
            Using workADO As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                Using oleDBCmd As New OleDbCommand(sqlSelect, workADO.connection)
                    Using oleDBDataReader As OleDbDataReader = oleDBCmd.ExecuteReader
                        While oleDBDataReader.Read
                            Me.palletDict.Add(FVI(oleDBDataReader, "Pallet_ID"), New PalletInfo(FVI(oleDBDataReader, "Pallet_ID"), FVS(oleDBDataReader, "Pallet_Dest"), _
                                                                                      FVS(oleDBDataReader, "Pallet_Level"), FVI(oleDBDataReader, "PRESORT_PIECES")))
                            data.PalletList.Add(FVI(oleDBDataReader, "Pallet_ID"))
                        End While
                    End Using
                End Using
            End Using
            Return data
        Catch ex As Exception
            Return Nothing
        Finally
            If workADOClosed Then ImpFile.OpenADO()
        End Try
    End Function

    Private Sub DisplaySegments()

        ' Clearing the items loses the selection, so the index is restored afterwards when the
        ' list is still long enough; index 2 survives a merge that leaves three items but not one
        ' that leaves two.
        Dim selectedIndex As Integer = lstSegments.SelectedIndex
        lstSegments.Items.Clear()

        For Each seg As EFileOptions.Segment In segmentList
            ' The ID must stay first in this text and precede its first hyphen, because the
            ' segment lookups parse it back from there.
            lstSegments.Items.Add(seg.ID.ToString & Le(" - ") & seg.MailingDate.ToString("yyyy-MM-dd") & Space(1) & Le("(") & seg.PalletList.Count & Space(1) & Lt("pallets") & Le(")"))
        Next

        If selectedIndex <> -1 AndAlso lstSegments.Items.Count > selectedIndex Then lstSegments.SelectedIndex = selectedIndex
        DisplaySelectedSegment()
    End Sub

    Private Sub DisplaySelectedSegment()

        ' Hidden until a segment is found, so with no selection no pallets or date are shown.
        grpSegmentInfo.Visible = False
        Dim seg As EFileOptions.Segment = GetSelectedSegment()
        If Not seg Is Nothing Then

            ' When the date differs this raises DTPicker_ValueChanged, which writes the same date
            ' back and redraws once; on that inner pass the value is already equal, so no further
            ' event follows.
            DTPicker.Value = seg.MailingDate
            chkLstPallets.Items.Clear()
            For Each PalletID As Integer In seg.PalletList
                ' Every ID in a segment must be a palletDict key, or Item throws.
                chkLstPallets.Items.Add(Me.palletDict.Item(PalletID))
            Next
            grpSegmentInfo.Visible = True
        End If
    End Sub

    Private Function GetSelectedSegment() As EFileOptions.Segment
        If -1 = lstSegments.SelectedIndex Then Return Nothing
        For Each seg As EFileOptions.Segment In segmentList
            ' For an item text beginning "12 - ", IndexOf("-") is 3, Substring(0, 2) gives "12",
            ' and the segment with ID 12 is returned.
            If seg.ID = Integer.Parse(lstSegments.SelectedItem.ToString.Substring(0, lstSegments.SelectedItem.ToString.IndexOf("-") - 1).Trim) Then
                Return seg
            End If
        Next
        Return Nothing
    End Function

    Private Function GetSpecificSegment(ByVal listIndex As Integer) As EFileOptions.Segment
        ' An index past the end returns Nothing; merge passes only 1 or SelectedIndex - 1, which
        ' is never negative there.
        If lstSegments.Items.Count <= listIndex Then Return Nothing
        For Each seg As EFileOptions.Segment In segmentList
            If seg.ID = Integer.Parse(lstSegments.Items.Item(listIndex).ToString.Substring(0, lstSegments.Items.Item(listIndex).ToString.IndexOf("-") - 1).Trim) Then
                Return seg
            End If
        Next
        Return Nothing
    End Function

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim mailingDateChanged As Boolean = False
        For Each seg As EFileOptions.Segment In segmentList
            ' A single segment whose date differs from the job's mailing date is enough to ask.
            If seg.MailingDate <> ImpFile.soptions.MailingDate Then
                mailingDateChanged = True
                Exit For
            End If
        Next

        If mailingDateChanged Then
            ' Answering No returns with cancel still True and the dialog open for further edits.
            If MsgBoxResult.No = MsgBox(LT("There is at least one segment with a mailing date that has changed.") & vbCrLf _
                                   & LT("Changing the mailing date could result in the rejection of your mailing by USPS if the label lists used during the sortation are no longer valid.") & vbCrLf _
                                   & LT("Proceed?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "iAddress™") Then Exit Sub
        End If

        cancel = False
        Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub DTPicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTPicker.ValueChanged
        Dim seg As EFileOptions.Segment = GetSelectedSegment()
        If Not seg Is Nothing Then seg.MailingDate = DTPicker.Value
        DisplaySegments()
    End Sub

    Private Sub LstSegments_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSegments.SelectedIndexChanged
        DisplaySelectedSegment()
    End Sub

    Private Sub CmdSplit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSplit.Click

        ' A split must leave at least one pallet behind, so the old segment never ends up empty.
        If -1 = lstSegments.SelectedIndex Then
            MsgBox(Lt("No segment selected."), MsgBoxStyle.OkOnly, "iAddress™")
            Return
        ElseIf chkLstPallets.CheckedItems.Count = 0 Then
            MsgBox(Lt("Select the pallets you wish to split to a new segment."), MsgBoxStyle.OkOnly, "iAddress™")
            Return
        ElseIf chkLstPallets.CheckedItems.Count = chkLstPallets.Items.Count Then
            MsgBox(Lt("You cannot create a new segment with ALL of the pallets from this segment."), MsgBoxStyle.OkOnly, "iAddress™")
            Return
        End If

        Dim oldSegment As EFileOptions.Segment = GetSelectedSegment()
        If oldSegment Is Nothing Then
            MsgBox(Lt("Selected segment appears to no longer exist."), MsgBoxStyle.OkOnly, "iAddress™")
            lstSegments.ClearSelected()
            DisplaySelectedSegment()
            Return
        End If

        ' The new ID is the highest existing ID plus one, so with segments 1 and 3 the new one gets
        ' ID 4.
        Dim maxID As Integer = 0
        For Each seg As EFileOptions.Segment In segmentList
            If seg.ID > maxID Then maxID = seg.ID
        Next
        ' The new segment takes the job's mailing date, not the date of the segment it was split
        ' from.
        Dim newSegment As New EFileOptions.Segment(maxID + 1) With {.MailingDate = ImpFile.soptions.MailingDate}

        For i As Integer = 0 To chkLstPallets.Items.Count - 1 Step 1
            If chkLstPallets.GetItemChecked(i) Then
                newSegment.PalletList.Add(CType(chkLstPallets.Items.Item(i), PalletInfo).PalletID)
                ' Remove drops the first matching ID from the old segment's list.
                oldSegment.PalletList.Remove(CType(chkLstPallets.Items.Item(i), PalletInfo).PalletID)
            End If
        Next

        segmentList.Add(newSegment)
        DisplaySegments()
    End Sub

    Private Sub CmdMerge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMerge.Click

        If -1 = lstSegments.SelectedIndex Then
            MsgBox(Lt("No segment selected."), MsgBoxStyle.OkOnly, "iAddress™")
            Return
        ElseIf lstSegments.Items.Count = 1 Then
            MsgBox(Lt("Cannot remove the last segment."), MsgBoxStyle.OkOnly, "iAddress™")
            Return
        End If

        Dim oldSegment As EFileOptions.Segment = GetSelectedSegment()
        If oldSegment Is Nothing Then
            MsgBox(Lt("Selected segment appears to no longer exist."), MsgBoxStyle.OkOnly, "iAddress™")
            lstSegments.ClearSelected()
            DisplaySelectedSegment()
            Return
        End If

        Dim newSegment As EFileOptions.Segment
        ' Pallets go to the segment listed just above; the first segment merges into the second,
        ' so merging item 2 moves its pallets to item 1 and merging item 0 moves them to item 1.
        If lstSegments.SelectedIndex = 0 Then
            newSegment = GetSpecificSegment(1)
        Else
            newSegment = GetSpecificSegment(lstSegments.SelectedIndex - 1)
        End If

        If newSegment Is Nothing Then
            MsgBox(Lt("No segment available in which to merge orphaned pallets."), MsgBoxStyle.OkOnly, "iAddress™")
            Return
        End If

        ' Every pallet moves, checked or not, so none is left without a segment once the old one
        ' is removed.
        For i As Integer = 0 To chkLstPallets.Items.Count - 1 Step 1
            newSegment.PalletList.Add(CType(chkLstPallets.Items.Item(i), PalletInfo).PalletID)
        Next
        segmentList.Remove(oldSegment)
        ' The saved selection index may now point at the next segment, or at none when the last
        ' item was merged.
        DisplaySegments()
    End Sub

End Class
