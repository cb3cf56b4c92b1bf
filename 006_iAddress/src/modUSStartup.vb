' Refreshes the main menu form to match the US data subscriptions and the current country mode.
' USStartup reads the US correction and sort database state first, then fills three caption/data
' label pairs with date ranges or a placeholder and enables them only when data exists. ShowFlag
' sets the flag image and the move-update menu captions and visibility from
' ImpFile.currentCountryMode. It retries once without touching flag images if an error occurs.
' Both routines get the form from GetFormMainMenu and clear only their local reference when done.
Option Compare Text
Option Strict Off
Option Explicit On

Imports iAddress.modStartUp
Imports iAddress.modDatabase
Imports iAddress.iaddress_Messages_ENU
Imports iAddress.modIaddUtilities
Imports iAddress.modInternationalization
Imports System.Windows.Forms
Imports iAddress.modFormControl
Imports System.Drawing

Module modUSStartup
    Public globalDPVStartDate As Date
    Public globalDPVEndDate As Date

    ''' <summary>
    ''' Both database routines run before the With block, so every label below is filled after they
    ''' return; the sort date is read again inside the block.
    ''' </summary>
    Public Sub USStartup()

        Dim objFormMainMenu2 As FormMainMenu2

        ReadUSCorrectionDBDate()
        CheckUSSortDB()

        objFormMainMenu2 = GetFormMainMenu()
        With objFormMainMenu2
            ' CDate(Nothing) is the Date default, midnight of 1/1/0001, so any end date later than
            ' that counts as a subscription; an unset end date falls to the Else branch and shows
            ' "No subscription" with both labels disabled.
            If CDate(getUSDPVEndDate) > (CDate(Nothing)) Then
                .lblUSCorDate.Text = Le("(O) ") & Lt("US Correction/DPV") & Le(":")
                ' The "MM/dd/yyyy" pattern fixes month-first order, but "/" is replaced by the
                ' current culture's date separator, so the separator can still vary by locale.
                .lblUSCorDateData.Text = getUSDPVStartDate.ToString("MM/dd/yyyy") & Space(1) & Lt("To") & Space(1) & getUSDPVEndDate.ToString("MM/dd/yyyy")
                .lblUSCorDate.Enabled = True
                .lblUSCorDateData.Enabled = True
            Else
                ' The caption text is the same in both branches; only the data text and the
                ' Enabled state depend on the subscription test.
                .lblUSCorDate.Text = Le("(O) ") & Lt("US Correction/DPV") & Le(":")
                .lblUSCorDateData.Text = Lt("No subscription")
                .lblUSCorDate.Enabled = False
                .lblUSCorDateData.Enabled = False
            End If

            ' The lookup pair depends only on the USLookupDBPresent flag, yet the range it shows
            ' comes from usCorDBDate and usCorValidToDate.
            If USLookupDBPresent = False Then
                .lblUSLookupDate.Text = Le("(O) ") & Lt("US Lookup") & Le(":")
                .lblUSLookupDateData.Text = Lt("No Data")
                .lblUSLookupDate.Enabled = False
                .lblUSLookupDateData.Enabled = False
            Else
                .lblUSLookupDate.Text = Le("(O) ") & Lt("US Lookup") & Le(":")
                .lblUSLookupDateData.Text = usCorDBDate.ToString("MM/dd/yyyy") & Space(1) & Lt("To") & Space(1) & usCorValidToDate.ToString("MM/dd/yyyy")
                .lblUSLookupDate.Enabled = True
                .lblUSLookupDateData.Enabled = True
            End If

            ' ReadUSSortDBDate is called as the test itself; on True the range shown is
            ' LLStartDate to LLEndDate, and on False the pair is disabled with "No Data".
            If ReadUSSortDBDate() = False Then
                .lblUSSortDate.Text = Le("(S) ") & Lt("US Label Lists") & Le(":")
                .lblUSSortDateData.Text = Lt("No Data")
                .lblUSSortDate.Enabled = False
                .lblUSSortDateData.Enabled = False
            Else
                .lblUSSortDate.Text = Le("(S) ") & Lt("US Label Lists") & Le(":")
                .lblUSSortDateData.Text = LLStartDate.ToString("MM/dd/yyyy") & Space(1) & Lt("To") & Space(1) & LLEndDate.ToString("MM/dd/yyyy")
                .lblUSSortDate.Enabled = True
                .lblUSSortDateData.Enabled = True
            End If

        End With

        objFormMainMenu2 = Nothing

    End Sub

    Public Sub ShowFlag()
        ' Any runtime error below jumps to ErrorHandler, which decides between one retry and
        ' reporting.
        On Error GoTo ErrorHandler

        Dim objFormMainMenu2 As FormMainMenu2
        ' True on the first pass; the handler clears it so the retry skips every flag-image
        ' assignment that is guarded by it.
        Dim displayFlag As Boolean = True

' The retry resumes here and fetches the form again before rerunning the whole Select Case.
RetryMenu:
        objFormMainMenu2 = GetFormMainMenu()

        With objFormMainMenu2
            ' Under Option Compare Text this match ignores case, so "us_db" selects the US branch;
            ' any unmatched mode, including an empty one, goes to Case Else.
            Select Case ImpFile.currentCountryMode
                Case "CA_DB"
                    If displayFlag Then .picFlag.Image = My.Resources.CAFlag
                    .mnuMoveUpdate.Visible = True
                    .mnuMoveUpdate.Text = Lt("&Move Update (NCOA)")
                    .mnuMoveUpdateProcess.Text = Lt("&Process Move Update (NCOA+)")
                    ' Canadian mode shows the CMA-only and CDL-only items and hides all ten report
                    ' items that US mode shows.
                    .mnuMoveUpdateCMAOnly.Visible = True
                    .mnuMoveUpdateCDLOnly.Visible = True
                    .mnuMoveUpdateExport.Text = Lt("&Export Move Update")
                    .mnuMoveUpdateExportAudit.Text = Lt("&Audit Table")
                    .mnuMoveUpdateExportDatabase.Text = Lt("&Export Database")
                    .mnuMoveUpdateview.Text = Lt("&View Move Update Results")
                    .mnuMoveUpdateundo.Text = Lt("&Undo Move Update")
                    .mnuMoveUpdateReportsCountsbykey.Visible = False
                    .mnuMoveUpdateReportsEffectivemovedatedistribution.Visible = False
                    .mnuMoveUpdateReportsFootnote.Visible = False
                    .mnuMoveUpdateReportsMatchesbystate.Visible = False
                    .mnuMoveUpdateReportsMatchessummary.Visible = False
                    .mnuMoveUpdateReportsMovesbygenderandmonth.Visible = False
                    .mnuMoveUpdateReportsMoveswithinstate.Visible = False
                    .mnuMoveUpdateReportsMovetypebymonth.Visible = False
                    .mnuMoveUpdateReportsNationaldeliveryindex.Visible = False
                    .mnuMoveUpdateReportsSummarybykey.Visible = False

                Case "US_DB"
                    If displayFlag Then .picFlag.Image = My.Resources.USFlag
                    .mnuMoveUpdate.Visible = True
                    .mnuMoveUpdate.Text = Lt("&NCOAlink")
                    .mnuMoveUpdateProcess.Text = Lt("&Process NCOAlink")
                    .mnuMoveUpdateCMAOnly.Visible = False
                    .mnuMoveUpdateCDLOnly.Visible = False
                    .mnuMoveUpdateExport.Text = Lt("&Export NCOAlink")
                    .mnuMoveUpdateExportAudit.Text = Lt("&Audit Table")
                    .mnuMoveUpdateExportDatabase.Text = Lt("&Export Database")
                    .mnuMoveUpdateview.Text = Lt("&View NCOAlink")
                    .mnuMoveUpdateundo.Text = Lt("Undo NCOAlink")
                    .mnuMoveUpdateReportsCountsbykey.Visible = True
                    .mnuMoveUpdateReportsEffectivemovedatedistribution.Visible = True
                    .mnuMoveUpdateReportsFootnote.Visible = True
                    .mnuMoveUpdateReportsMatchesbystate.Visible = True
                    .mnuMoveUpdateReportsMatchessummary.Visible = True
                    .mnuMoveUpdateReportsMovesbygenderandmonth.Visible = True
                    .mnuMoveUpdateReportsMoveswithinstate.Visible = True
                    .mnuMoveUpdateReportsMovetypebymonth.Visible = True
                    .mnuMoveUpdateReportsNationaldeliveryindex.Visible = True
                    .mnuMoveUpdateReportsSummarybykey.Visible = True

                ' International mode hides the move update, geocoding and presort menus and leaves
                ' every other caption as it was.
                Case "INT_DB"
                    If displayFlag Then .picFlag.Image = My.Resources.intFlag
                    .mnuMoveUpdate.Visible = False
                    .mnuGeocoding.Visible = False
                    .mnuPresort.Visible = False
                Case Else
                    ' Unlike the other branches, this image assignment is not guarded by
                    ' displayFlag, so it runs on the retry pass as well.
                    .picFlag.Image = Nothing
                    .mnuMoveUpdate.Text = Lt("&Move Update (NCOA)")
                    .mnuMoveUpdateProcess.Text = Lt("&Process Move Update (NCOA+)")
                    .mnuMoveUpdateCMAOnly.Visible = False
                    .mnuMoveUpdateCDLOnly.Visible = False
                    .mnuMoveUpdateExport.Text = Lt("&Export Move Update")
                    .mnuMoveUpdateExportAudit.Text = Lt("&Audit Table")
                    .mnuMoveUpdateExportDatabase.Text = Lt("&Export Database")
                    .mnuMoveUpdateview.Text = Lt("&View Move Update")
                    .mnuMoveUpdateundo.Text = Lt("&Undo Move Update")
                    .mnuMoveUpdateReportsCountsbykey.Visible = False
                    .mnuMoveUpdateReportsEffectivemovedatedistribution.Visible = False
                    .mnuMoveUpdateReportsFootnote.Visible = False
                    .mnuMoveUpdateReportsMatchesbystate.Visible = False
                    .mnuMoveUpdateReportsMatchessummary.Visible = False
                    .mnuMoveUpdateReportsMovesbygenderandmonth.Visible = False
                    .mnuMoveUpdateReportsMoveswithinstate.Visible = False
                    .mnuMoveUpdateReportsMovetypebymonth.Visible = False
                    .mnuMoveUpdateReportsNationaldeliveryindex.Visible = False
                    .mnuMoveUpdateReportsSummarybykey.Visible = False

            End Select
        End With
        ' Releases only the local reference; the form itself stays open.
        objFormMainMenu2 = Nothing
        Exit Sub
' The first error clears displayFlag and reruns from RetryMenu without setting flag images. Any
' error on that second pass goes to GenericError with the given message.
ErrorHandler:
        If displayFlag Then
            displayFlag = False
            Resume RetryMenu
        End If
        GenericError(Err, "Failed to set menu items and flag.")
    End Sub

End Module
