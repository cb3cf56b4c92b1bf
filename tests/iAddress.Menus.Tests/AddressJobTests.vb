' Each test builds a small job with ImportJob or OpenJob, hands the inherited Script a function,
' then clicks a main-window menu item or calls a job routine directly, and finally reads the work
' file back through Rows and checks the collected Messages. Script is given each form that comes
' up and returns True when it has dealt with that form, so a closure variable such as stage,
' started or a nullable flag lets one script act differently on later calls. Clicks and closes are
' posted with BeginInvoke, which queues them on the form's message loop so the script returns
' before the button's handler runs.
Imports System.IO
Imports System.Windows.Forms
Imports iAddress
Imports Xunit

''' <summary>
''' Address-management jobs of the main window on a small Canadian job, each started by a click on
''' its item, with the job file read back: removing an exact duplicate, casing the names, a
''' province filtered out of the mailing, a sorted US job's uncoded piece taken out (Presort > Filter),
''' and a user acronym typed in, saved and read back.
''' </summary>
Public Class AddressJobTests
    Inherits MenuJob

    <Fact>
    Public Sub PriorityDupesRemoveTheExactDuplicate()
        ' The first and third rows are identical, so they form the one duplicate set; Bob Ray
        ' stands alone.
        Dim main = ImportJob("Ann Lee,150 Main St,Ottawa,ON,K1A 0B1", "Bob Ray,12 King St,Halifax,NS,B3H 1A1", "Ann Lee,150 Main St,Ottawa,ON,K1A 0B1")
        ' Process, then delete the duplicates (without exporting or printing them), then close.
        Dim stage As Integer = 0
        Script = Function(f)
                     ' Reply is reached only when the last message mentions export or print, so
                     ' those offers are declined; any other message box makes the script return
                     ' False and is left unhandled here.
                     If f.GetType.Name = "MessageBoxForm" Then Return (Messages.Last.Contains("export") OrElse Messages.Last.Contains("print")) AndAlso Reply(f, "No")
                     Dim dupes = TryCast(f, FormDupesPriorityMain2)
                     If dupes Is Nothing Then Return False
                     ' Stage 0 starts processing with OK; the later stages each wait for the
                     ' dupe-count label to show what the step before leaves behind.
                     If stage = 0 Then
                         stage = 1
                         dupes.BeginInvoke(New Action(AddressOf dupes.cmdOK.PerformClick))
                     ElseIf stage = 1 AndAlso dupes.lblDupecount.Text.Trim <> "" Then
                         stage = 2
                         dupes.BeginInvoke(New Action(AddressOf dupes.cmdDeleteDupes.PerformClick))
                     ElseIf stage = 2 AndAlso dupes.lblDupecount.Text = "" Then
                         stage = 3
                         dupes.BeginInvoke(New Action(AddressOf dupes.Close))
                     End If
                     ' True is returned for the dupes window at every stage, including the calls
                     ' that only wait.
                     Return True
                 End Function
        Click(main.mnuPriorityDupe)

        ' Ordering by iAddressID shows that the first copy of Ann Lee is kept and the later one
        ' removed.
        Assert.Equal({"Ann Lee", "Bob Ray"}, Rows("SELECT NAME1 FROM addlist ORDER BY iAddressID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
        Assert.Contains("You are about to delete 1 records, proceed?", Messages)
        Assert.DoesNotContain(Messages, Function(m) m.Contains("Error") OrElse m.Contains("merge file"))
        ' A second delete with results that deleted one record before (none is flagged now) takes nothing off the count.
        Dim count As Long = ImpFile.recordcount
        ' The record count is read just before this call and compared after it, so any record
        ' taken off by these results would show as a drop.
        deleteDupe(New DupeResults("", 3, 1, 1, 1, 0))
        Assert.Equal(count, ImpFile.recordcount)
    End Sub

    ''' <summary>
    ''' A sequential priority on a text field keeps the later name descending and the earlier one
    ''' ascending, as on numbers; a blank name never wins.
    ''' </summary>
    <Theory>
    <InlineData("D", "Bob Ray")>
    <InlineData("A", "Ann Lee")>
    Public Sub PriorityDupesSequentialOnTextKeepsTheNameFirstInItsOrder(order As String, kept As String)
        ' All three rows share one address and the third has a blank name. Descending on NAME1
        ' ranks "Bob Ray" above "Ann Lee", while ascending ranks "Ann Lee" first. The blank name
        ' must not be kept in either order.
        ImportJob("Bob Ray,150 Main St,Ottawa,ON,K1A 0B1", "Ann Lee,150 Main St,Ottawa,ON,K1A 0B1", ",150 Main St,Ottawa,ON,K1A 0B1")
        Dim options As New DupeOptions With {.performPreCorrection = False}
        options.priorities.priorityOrderArray = New List(Of String) From {"Sequential"}
        options.priorities.SequentialField = "NAME1"
        options.priorities.SequentialAsceDesc = order
        Answering(Sub() DupeCheckThreaded(options, Nothing, Nothing))

        ' Dupes > 0 AND IsDupe = 0 selects the record kept in each set, so exactly one name is
        ' expected.
        Assert.Equal({kept}, Rows("SELECT NAME1 FROM addlist WHERE Dupes > 0 AND IsDupe = 0").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
    End Sub

    ''' <summary>A quick dupe check that ignores rurals, on a list of rural records only, finds no duplicate.</summary>
    <Fact>
    Public Sub PriorityDupesQuickCheckOfOnlyIgnoredRuralsFindsNone()
        ' Both rows are identical rural-route records, so the only thing keeping them from being
        ' duplicates is the ignoreRural option.
        ImportJob("Ann Lee,RR 1,Ottawa,ON,K1A 0B1", "Ann Lee,RR 1,Ottawa,ON,K1A 0B1")
        Dim result As DupeResults = Nothing
        Answering(Sub() result = DupeCheckThreaded(New DupeOptions With {.performPreCorrection = False, .quickDupe = True, .ignoreRural = True}, Nothing, Nothing))

        ' An empty ErrorMessage shows that the check finishes cleanly even when every record is
        ' ignored.
        Assert.Equal("", result.ErrorMessage)
        Assert.Equal(0, Rows("SELECT * FROM addlist WHERE Dupes > 0").Rows.Count)
    End Sub

    ''' <summary>An address with a street number is no duplicate of the same street without one, neither having a suite.</summary>
    <Fact>
    Public Sub PriorityDupesStreetNumberMissingFromTheOtherIsNoDuplicate()
        ' The addresses differ only by the street number 150, which the second row lacks.
        ImportJob("Ann Lee,150 Main St,Ottawa,ON,K1A 0B1", "Ann Lee,Main St,Ottawa,ON,K1A 0B1")
        Answering(Sub() DupeCheckThreaded(New DupeOptions With {.performPreCorrection = False}, Nothing, Nothing))

        Assert.Equal(0, Rows("SELECT * FROM addlist WHERE Dupes > 0").Rows.Count)
    End Sub

    <Fact>
    Public Sub PriorityDupesCancelledPrioritiesAreNotKept()
        ' Two unrelated records are enough, because only the priorities dialog is exercised.
        Dim main = ImportJob("Ann Lee,150 Main St,Ottawa,ON,K1A 0B1", "Bob Ray,12 King St,Halifax,NS,B3H 1A1")
        ' The priorities' dialog: its first priority moved down, then Cancel; then the dupes' window closed.
        Dim before As List(Of String) = Nothing
        Dim priority As FormDupesPriority = Nothing
        Dim stage As Integer = 0
        Script = Function(f)
                     ' The priorities dialog only comes up after stage 0 has clicked Set Priority,
                     ' so it is acted on only at stage 1, and later calls merely claim it.
                     If TypeOf f Is FormDupesPriority Then
                         If stage = 1 Then
                             stage = 2
                             priority = DirectCast(f, FormDupesPriority)
                             ' The order is copied into a new list so that the snapshot does not
                             ' change when the dialog moves an item.
                             before = New List(Of String)(ImpFile.dupeOptions.priorities.priorityOrderArray)
                             priority.lstPriorityOptions.SetSelected(0, True)
                             ' The move runs right away, while Cancel is posted so the script
                             ' returns before the dialog closes.
                             priority.cmdpriorityDown.PerformClick()
                             priority.BeginInvoke(New Action(AddressOf priority.cmdCancel.PerformClick))
                         End If
                         Return True
                     End If
                     Dim dupes = TryCast(f, FormDupesPriorityMain2)
                     If dupes Is Nothing Then Return False
                     If stage = 0 Then
                         stage = 1
                         dupes.BeginInvoke(New Action(AddressOf dupes.cmdSetPriority.PerformClick))
                     ElseIf stage = 2 AndAlso Not priority.Visible Then
                         stage = 3
                         dupes.BeginInvoke(New Action(AddressOf dupes.Close))
                     End If
                     Return True
                 End Function
        Click(main.mnuPriorityDupe)

        ' Stage 3 proves that every scripted step ran.
        Assert.Equal(3, stage)
        ' An order equal to the snapshot means that Cancel discarded the move down.
        Assert.Equal(before, ImpFile.dupeOptions.priorities.priorityOrderArray)
    End Sub

    <Fact>
    Public Sub UpperLowerCaseGivesTheNamesFirstCapitals()
        Dim main = ImportJob("ANN LEE,150 MAIN ST,OTTAWA,ON,K1A 0B1", "BOB RAY,12 KING ST,HALIFAX,NS,B3H 1A1")
        Dim started As Boolean = False
        Script = Function(f)
                     Dim formatting = TryCast(f, FormFieldFormatting)
                     ' After the first call the script still claims the formatting form but does
                     ' not act on it again, and it returns False for any other form.
                     If formatting Is Nothing OrElse started Then Return formatting IsNot Nothing
                     started = True
                     ' Only NAME1 is selected, which is why [ADD] is still upper case in the check
                     ' below.
                     formatting.DBFields.SetSelected(formatting.DBFields.FindStringExact("NAME1"), True)
                     formatting.chkCaseRecord.Checked = True
                     formatting.optFirstCapital.Checked = True
                     formatting.chkAcronyms.Checked = False
                     formatting.BeginInvoke(New Action(AddressOf formatting.cmdOK.PerformClick))
                     Return True
                 End Function
        Click(main.mnuUpperLower)

        ' The values "ANN LEE" and "BOB RAY" become "Ann Lee" and "Bob Ray".
        Assert.Equal({"Ann Lee", "Bob Ray"}, Rows("SELECT NAME1 FROM addlist ORDER BY iAddressID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
        Assert.Equal("150 MAIN ST", Rows("SELECT [ADD] FROM addlist ORDER BY iAddressID").Rows(0)(0))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub FilterMailingExcludesTheChosenProvince()
        ' Two of the three records are in ON and one is in NS.
        Dim main = ImportJob("Ann Lee,150 Main St,Ottawa,ON,K1A 0B1", "Bob Ray,12 King St,Halifax,NS,B3H 1A1", "Carl Orr,1 Bay St,Toronto,ON,M5J 2N8")
        ' The province list as the form fills it; NS picked and excluded, then Done.
        Dim provinces As String = Nothing
        Script = Function(f)
                     Dim filter = TryCast(f, FormFilterMailing2)
                     If filter Is Nothing Then Return False
                     ' A Nothing value in provinces marks the first call, in which the list is
                     ' captured before anything is changed.
                     If provinces Is Nothing Then
                         provinces = String.Join(";", filter.lstProvince.Items.Cast(Of String))
                         filter.lstProvince.SetSelected(filter.lstProvince.FindString("NS"), True)
                         filter.BeginInvoke(New Action(AddressOf filter.cmdExcludeIntelligent.PerformClick))
                     Else
                         filter.BeginInvoke(New Action(AddressOf filter.cmdDone.PerformClick))
                     End If
                     Return True
                 End Function
        Click(main.mnuFilterMailing)

        ' Each province is listed with its record count, NS with 1 and ON with 2, in that order.
        Assert.Equal("NS   (Records 1);ON   (Records 2)", provinces)
        Assert.Equal({"Ann Lee", "Carl Orr"}, Rows("SELECT NAME1 FROM addlist ORDER BY iAddressID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
        ' The excluded record is moved into excludelist rather than simply deleted.
        Assert.Equal("Bob Ray", Rows("SELECT NAME1 FROM excludelist").Rows.Cast(Of DataRow).Single()(0))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub FilterMailingRecordTypeKeepsTheSeeds()
        Dim main = ImportJob("Ann Lee,150 Main St,Ottawa,ON,K1A 0B1", "Bob Ray,12 King St,Halifax,NS,B3H 1A1")
        ' Ann, uncorrectable, is a seed; Bob is valid. Both types excluded, Filter Seeds left unchecked.
        Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            ' Ann is marked uncorrectable and given MERGEFILE = -1, which makes her the seed that
            ' the test comment describes, while Bob is marked valid.
            db.Execute("UPDATE addlist SET Valid = 'U', MERGEFILE = -1 WHERE NAME1 = 'Ann Lee'")
            db.Execute("UPDATE addlist SET Valid = 'V' WHERE NAME1 = 'Bob Ray'")
        End Using
        Dim excluded As Boolean = False
        Script = Function(f)
                     Dim filter = TryCast(f, FormFilterMailing2)
                     If filter Is Nothing Then Return False
                     If Not excluded Then
                         excluded = True
                         ' The record-type tab is selected before its check boxes are set.
                         filter.SSTab1.SelectedTab = filter._SSTab1_TabPage3
                         filter.chkFuncorrectable.Checked = True
                         filter.chkFvalid.Checked = True
                         filter.BeginInvoke(New Action(AddressOf filter.cmdExcludeRecordType.PerformClick))
                     Else
                         filter.BeginInvoke(New Action(AddressOf filter.cmdDone.PerformClick))
                     End If
                     Return True
                 End Function
        Click(main.mnuFilterMailing)

        ' Both types were excluded, yet Ann stays in addlist because Filter Seeds is unchecked;
        ' only Bob is moved to excludelist.
        Assert.Equal("Ann Lee", Rows("SELECT NAME1 FROM addlist").Rows.Cast(Of DataRow).Single()(0))
        Assert.Equal("Bob Ray", Rows("SELECT NAME1 FROM excludelist").Rows.Cast(Of DataRow).Single()(0))
    End Sub

    <Fact>
    Public Sub FilterMailingReplaceDeletesEveryControlCharacterOfARun()
        Dim main = ImportJob("Ann Lee,150 Main St,Ottawa,ON,K1A 0B1")
        ' Two tabs in a row, as pasted from a spreadsheet.
        Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            ' The two tabs stand between the number and the street name with no space.
            db.Execute("UPDATE addlist SET [ADD] = '150" & vbTab & vbTab & "Main St'")
        End Using
        ' The address column picked, nonvisible control characters replaced, then Done once the count is shown.
        Dim replaced As Boolean = False
        Script = Function(f)
                     Dim filter = TryCast(f, FormFilterMailing2)
                     If filter Is Nothing Then Return False
                     If Not replaced Then
                         replaced = True
                         filter.SSTab1.SelectedTab = filter._SSTab1_TabPage4
                         filter.lstColumns.SetSelected(filter.lstColumns.FindStringExact("ADD"), True)
                         filter.chkNonvisibleControlCharacters.Checked = True
                         filter.BeginInvoke(New Action(AddressOf filter.cmdExtraCharReplace.PerformClick))
                     ElseIf Messages.Any(Function(m) m.Contains("values were updated")) Then
                         filter.BeginInvoke(New Action(AddressOf filter.cmdDone.PerformClick))
                     End If
                     Return True
                 End Function
        Click(main.mnuFilterMailing)

        ' Both tabs are removed, not replaced with a space, which yields "150Main St".
        Assert.Equal("150Main St", Rows("SELECT [ADD] FROM addlist").Rows.Cast(Of DataRow).Single()(0))
        ' The count is 1 because it counts updated values, even though two characters were
        ' removed.
        Assert.Contains(Messages, Function(m) m.StartsWith("1 values were updated."))
    End Sub

    <Fact>
    Public Sub PresortFilterAfterASortExcludesTheUncodedPiece()
        ' A US job as its sort leaves it: the piece without a ZIP has no ListOrder.
        Dim main = OpenJob("US_DB", "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [ListOrder] integer, [MERGEFILE] integer, [NAME1] varchar(60), [CITY] varchar(60), [STATE] varchar(2), [ZIP] varchar(10), [addType] varchar(1))",
                           "INSERT INTO addlist ([ListOrder], [MERGEFILE], [NAME1], [CITY], [STATE], [ZIP], [addType]) VALUES (1, 0, 'Ann Lee', 'ALBANY', 'NY', '12207', 'S')",
                           "INSERT INTO addlist ([ListOrder], [MERGEFILE], [NAME1], [CITY], [STATE], [ZIP], [addType]) VALUES (NULL, 0, 'Bob Ray', 'TROY', 'NY', '', 'S')")
        ' This is called after the job opens and before the menu is clicked.
        zalbeRia.Setup_After_Sort()
        ' The Post Sort page's button as the window shows it, then clicked with Uncoded checked, then Done.
        Dim shown As Boolean? = Nothing
        Script = Function(f)
                     Dim filter = TryCast(f, FormFilterMailing2)
                     If filter Is Nothing Then Return False
                     ' A Nothing value in shown marks the first call, in which the button's
                     ' visibility is recorded before it is clicked.
                     If shown Is Nothing Then
                         shown = filter.cmdExcludePostSort.Visible
                         filter.chkPostSortUncoded.Checked = True
                         filter.BeginInvoke(New Action(AddressOf filter.cmdExcludePostSort.PerformClick))
                     Else
                         filter.BeginInvoke(New Action(AddressOf filter.cmdDone.PerformClick))
                     End If
                     Return True
                 End Function
        Click(main.mnuPresortFilter)

        Assert.True(shown)
        ' Bob Ray, with a NULL ListOrder and an empty ZIP, is the uncoded piece, so he goes to
        ' excludelist and Ann stays.
        Assert.Equal("Ann Lee", Rows("SELECT NAME1 FROM addlist").Rows.Cast(Of DataRow).Single()(0))
        Assert.Equal("Bob Ray", Rows("SELECT NAME1 FROM excludelist").Rows.Cast(Of DataRow).Single()(0))
        Assert.Empty(Messages)
    End Sub

    ''' <summary>A cell typed in by the user: entered, edited, left.</summary>
    Private Shared Sub TypeCell(grid As DataGridView, row As Integer, column As Integer, text As String)
        ' Making the cell current comes first, because BeginEdit and EditingControl act on the
        ' current cell.
        grid.CurrentCell = grid.Rows(row).Cells(column)
        ' False starts the edit without selecting the existing text.
        grid.BeginEdit(False)
        grid.EditingControl.Text = text
        ' Marking the cell dirty lets EndEdit commit the editor's text into the cell, as a
        ' keystroke would.
        grid.NotifyCurrentCellDirty(True)
        grid.EndEdit()
    End Sub

    <Fact>
    Public Sub ToolsUserAcronymTypedIsSavedAndReadBack()
        Dim main As FormMainMenu2 = GetFormMainMenu()
        ' A row typed in by the user, a cell at a time: the grid's new row, then its second cell.
        Dim typed As Integer = 0
        Script = Function(f)
                     Dim user = TryCast(f, FormUserAcronym2)
                     If user Is Nothing Then Return False
                     Dim g As DataGridView = user.DBGrid
                     typed += 1
                     Select Case typed
                         ' The first call types into the new row. Once the edit commits, that row
                         ' becomes a data row and a fresh new row is added after it.
                         Case 1 : user.BeginInvoke(New Action(Sub() TypeCell(g, g.NewRowIndex, 0, "BLVD")))
                         ' With one data row and the new row, Rows.Count is 2, so Count - 2 = 0
                         ' points back at the row typed a moment ago.
                         Case 2 : user.BeginInvoke(New Action(Sub() TypeCell(g, g.Rows.Count - 2, 1, "BOULEVARD")))
                         Case 3 : user.BeginInvoke(New Action(AddressOf user.Close))
                     End Select
                     Return True
                 End Function
        Click(main.mnuToolsUserAcronyms)
        ' The acronym database is read after the form has closed, to confirm that what was typed
        ' was saved.
        Dim stored = Rows("SELECT [short], [long] FROM userList", GetUserAcronymDatabase())
        Dim reopened As String = ""
        Script = Function(f)
                     Dim user = TryCast(f, FormUserAcronym2)
                     If user Is Nothing Then Return False
                     ' The new row is skipped, and each remaining row is joined as short|long.
                     reopened = String.Join(";", user.DBGrid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(0).Value & "|" & r.Cells(1).Value))
                     user.BeginInvoke(New Action(AddressOf user.Close))
                     Return True
                 End Function
        Click(main.mnuToolsUserAcronyms)

        ' One record, the typed one, in the user's acronyms, and the grid of the form opened again.
        Assert.Equal({"BLVD", "BOULEVARD"}, stored.Rows.Cast(Of DataRow).Single().ItemArray)
        ' Reopening the form shows the saved row, so the value was read back and not just held by
        ' the first grid.
        Assert.Equal("BLVD|BOULEVARD", reopened)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub GenderizationPrefixesEveryRecordAlsoPastTheLastNameOfTheGenderDatabase()
        ' The gender database will know Ann, but Zoe sorts past its last name.
        Dim main = ImportJob("Ann,150 Main St,Ottawa,ON,K1A 0B1", "Zoe,12 King St,Halifax,NS,B3H 1A1")
        ' The gender database knows Ann; Zoe sorts after its last name.
        Using db As New DBOLE(GetGenderDatabase(), DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            ' The name is stored in upper case, while the record holds "Ann".
            db.Execute("INSERT INTO Names ([name], [sex]) VALUES ('ANN', 'F')")
        End Using
        Dim started As Boolean = False
        Script = Function(f)
                     Dim gender = TryCast(f, FormRealGenderization2)
                     If gender Is Nothing OrElse started Then Return gender IsNot Nothing
                     started = True
                     gender.cmbColumn.Text = "NAME1"
                     gender.optEnglish.Checked = True
                     gender._txtEnglish_1.Text = "Ms."
                     ' The result below shows the known female name getting the "Ms." box and the
                     ' unknown name getting "Customer".
                     gender._txtEnglish_3.Text = "Customer"
                     gender.BeginInvoke(New Action(AddressOf gender.cmdGenderize.PerformClick))
                     Return True
                 End Function
        Click(main.mnuValidGenderization)

        ' Zoe also gets a prefix, which shows that records past the gender database's last name
        ' are not skipped.
        Assert.Equal({"Ms.", "Customer"}, Rows("SELECT NAME1_Prefix FROM addlist ORDER BY iAddressID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub MergeDupesAddAndDeleteKeepsTheRecordOfASetWithNoDuplicateLeft()
        ' Only Ann has DUPES = 1, and no row has ISDUPE set, so set 1 has no duplicate left to
        ' merge.
        Dim main = OpenJob("CA_DB", "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [DUPES] integer, [ISDUPE] integer, [NAME1] varchar(60), [ADD] varchar(60), [ADD2] varchar(60), [CITY] varchar(60), [PROV] varchar(2), [PC] varchar(7))",
                           "INSERT INTO addlist ([DUPES], [ISDUPE], [NAME1], [ADD], [ADD2], [CITY], [PROV], [PC]) VALUES (1, 0, 'ANN LEE', '150 MAIN ST', '', 'OTTAWA', 'ON', 'K1A 0B1')",
                           "INSERT INTO addlist ([DUPES], [ISDUPE], [NAME1], [ADD], [ADD2], [CITY], [PROV], [PC]) VALUES (0, 0, 'BOB RAY', '12 KING ST', '', 'HALIFAX', 'NS', 'B3H 1A1')")
        ' Set 1 keeps only its record (its duplicate already removed): Add & Delete, then close once answered.
        Dim clicked As Boolean = False
        Script = Function(f)
                     Dim merger = TryCast(f, FormMergeFromDupes)
                     If merger Is Nothing Then Return False
                     If Not clicked Then
                         clicked = True
                         merger.BeginInvoke(New Action(AddressOf merger.cmdAddAndDelete.PerformClick))
                     ElseIf Messages.Count > 0 AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(m) m.Visible AndAlso m.GetType.Name = "MessageBoxForm") Then
                         merger.BeginInvoke(New Action(AddressOf merger.Close))
                     End If
                     Return True
                 End Function
        ' The job's own connection is closed before a separate read-write DBOLE is opened on the
        ' same work file.
        ImpFile.CloseADO()
        Dim db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
        Using merger As New FormMergeFromDupes
            ' The merge is called directly on set 1 with this connection, which is disposed only
            ' after the call returns.
            Answering(Sub() merger.DoDupeMerge(main, db, 1))
        End Using
        db.Dispose()

        ' Both records remain, so Add & Delete removed nothing from a set that has no duplicate.
        Assert.Equal({"ANN LEE", "BOB RAY"}, Rows("SELECT NAME1 FROM addlist ORDER BY iAddressID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
        ' Exactly one message is raised, the one saying that no duplicates are left.
        Assert.Single(Messages, "There are no more duplicates left in this file")
    End Sub

End Class
