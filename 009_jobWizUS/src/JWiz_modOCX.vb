Module JWiz_modOCX
    Public Pages As New List(Of Form)
    Public DeadPages As New List(Of Form)
    Private currentPage As Integer = 0

    Public regularMode As Boolean
    Public professionalMode As Boolean

    Public customerNames() As String
    Public customerNumbers() As String

#Region "Automation"
    Public shouldRunAutomation As Boolean
    Public wizFileName As String
#End Region

    Public Sub LogIt(ByVal message As String)
        LogIt(message, 1)
    End Sub

    Public Sub LogIt(ByVal message As String, ByVal printWhere As Short)
        Select Case printWhere
            Case 0 ' file only
            Case 1 ' both
            Case 2 ' listbox only
            Case 3 ' neither

        End Select
    End Sub

    ''' <summary>
    ''' The form that the linked shared files call (message, where, clear, overwrite): the wizard
    ''' logs as LogIt(message, where) does.
    ''' </summary>
    Public Sub LogIt(ByVal message As String, ByVal printWhere As Short, ByVal clear As Boolean, ByVal overwriteFile As Boolean)
        LogIt(message, printWhere)
    End Sub

    Public Sub SetHourGlass()

    End Sub
    Public Sub RestoreCursor()
    End Sub

    Public Sub INDICATORS(ByVal frame As Boolean, ByRef textbox As Boolean, ByVal pbar As Boolean, Optional ByVal texttext As String = "", Optional ByVal Pbarvalue As Integer = 0)

    End Sub
    Public Sub SetProgressBar(ByRef value As Integer)

    End Sub

    Public Sub SetupSelectAddressScreen(ByRef DBType As String)

    End Sub

    Public Sub AbortProgram()

    End Sub

    Public Sub GotoNextScreenWiz(ByRef previousScreen As String)
        Dim toForm As Integer = 0

        ' The match ignores case. An unknown name leaves toForm at 0, the same as "EXTRAS", so the
        ' search starts at the duplicates step.
        Select Case UCase(previousScreen)
            Case "EXTRAS"
                toForm = 0
            Case "DUPLICATES"
                toForm = 1
            Case "FILTER"
                toForm = 2
            Case "GEN"
                toForm = 3
            Case "UPPER_LOWER"
                toForm = 4
            Case "EMAIL_VALIDATION"
                toForm = 5
            Case "PHONE_VALIDATION"
                toForm = 6
            Case "EXPORTS"
                toForm = 7
            Case "PRINT_REPORTS"
                toForm = 8
            Case "PRINT_LABELS"
                toForm = 9
        End Select

        Try
            ' Each check with "toForm <= n" accepts only steps that come after the previous
            ' screen. The checks must stay in the same order as the numbers above. The first
            ' enabled step is appended and the search stops.
            If toForm <= 0 AndAlso JobFlow(JobNumber).dupeOption.doDupe Then
                ' we are going to load the duplicates screen
                Dim page As Form = New FormDuplicates()

                AddNextForm(page)
                Exit Sub
            End If

            If toForm <= 1 AndAlso JobFlow(JobNumber).anyFilterOptions Then
                ' we are going to load the filter records screen
                Dim page As Form = New FormFilterMailing()

                AddNextForm(page)
                Exit Sub
            End If

            If toForm <= 2 AndAlso JobFlow(JobNumber).genderOption.genderize Then
                ' we are going to load the gender screen
                Dim page As Form = New FormGenderize()

                AddNextForm(page)
                Exit Sub
            End If

            If toForm <= 3 AndAlso JobFlow(JobNumber).fieldFormattingOption.doUpperLower Then
                ' we are going to load the upper/lower screen
                Dim page As Form = New FormUpperLower()

                AddNextForm(page)
                Exit Sub
            End If

            If toForm <= 4 AndAlso JobFlow(JobNumber).emailOption.DoEmailValidation Then
                ' we are going to load the email validation screen
                Dim page As Form = New FormEmailValidation()

                AddNextForm(page)
                Exit Sub
            End If

            If toForm <= 5 AndAlso JobFlow(JobNumber).phoneOption.DoPhoneValidation Then
                ' we are going to load the phone validation screen
                Dim page As Form = New FormPhoneValidation()

                AddNextForm(page)
                Exit Sub
            End If

            If toForm <= 6 AndAlso JobFlow(JobNumber).automationExportOption.DoExport Then
                ' we are going to load the export screen
                Dim page As Form = New FormExport(0)
                page.Text = Lt("Export Database")
                AddNextForm(page)
                Exit Sub
            End If

            If toForm <= 7 AndAlso JobFlow(JobNumber).printReportsOptionUS.doPrintReports Then
                ' we are going to load the print reports screen
                Dim page As Form = New FormPrintReports()

                AddNextForm(page)
                Exit Sub
            End If

            If toForm <= 8 AndAlso JobFlow(JobNumber).printLabelsOptionUS.PrintAllLabels Then
                ' we are going to load the print labels screen
                Dim page As Form = New FormLabels()
                AddNextForm(page)
                Exit Sub
            End If

            'we've reached the end! So, save the work flow as a template or something
            Dim saveForm As Form = New FormSaveJob()
            AddNextForm(saveForm)

        Finally
            ' This also runs after each Exit Sub and after an exception, so the pointer always
            ' advances by exactly one page.
            MoveNextForm()
        End Try
    End Sub

    ' Assumption: sender is the current page
    Public Sub StartJobWiz(ByVal parentLocation As Point)
        Dim sender As Form = Nothing

        ' Only MoveNextForm, MovePreviousForm and FinishJobWizard change currentPage. If a dialog
        ' closes without any of them running, the same page is shown again. The loop ends when the
        ' pointer passes the last page.
        While currentPage <> Pages.Count AndAlso Not globalJwizCancel
            ' so now, we need to start the first automation screen
            sender = Pages(currentPage)

            ' Each page opens where the previous one was left.
            sender.Location = parentLocation
            sender.ShowDialog()
            If Not sender Is Nothing Then
                parentLocation = sender.Location
            End If
        End While
    End Sub

    ''' <summary>
    ''' Gets the size of the form the user is currently working with
    ''' </summary>
    ''' <returns>The current page's size or an empty size if there is no current page</returns>
    Public Function CurrentFormSize() As Size
        ' currentPage equals Pages.Count once the last page has been passed.
        If Not Pages Is Nothing AndAlso currentPage < Pages.Count Then
            Return Pages(currentPage).Size
        Else
            Return New Size(0, 0)
        End If
    End Function

    ''' <summary>
    ''' Adds a new form to the end of the forms list
    ''' </summary>
    ''' <param name="frm">The new form.  Adds nothing to nothing.</param>
    Public Sub AddNextForm(ByRef frm As Form)
        Pages.Add(frm)
    End Sub

    ''' <summary>
    ''' Moves the current form pointer by one form
    ''' </summary>
    Public Sub MoveNextForm()
        currentPage += 1
    End Sub

    ''' <summary>
    ''' Moves the current form pointer back by one form.
    ''' Yes, it removes the forms already there.
    ''' </summary>
    Public Sub MovePreviousForm()
        ' This assumes the page being left is the last one in Pages. It is removed so that
        ' GotoNextScreenWiz appends a fresh page for it later.
        currentPage -= 1

        If currentPage < 0 Then
            currentPage = 0
        Else
            ' the backbutton was clicked
            DeadPages.Add(Pages(currentPage + 1))
            Pages.RemoveAt(currentPage + 1)
        End If

        ' This page still exists; indicate that this page has been
        ' recently returned TO.
        If TypeOf Pages(currentPage) Is FormSelectFields Then
            CType(Pages(currentPage), FormSelectFields).backButtonTriggered = True
        End If
    End Sub

    ''' <summary>
    ''' Closes everything and clears out most of the variables
    ''' </summary>
    Public Sub FinishJobWizard()
        ' This sets every JobFlow entry to Nothing but keeps the array length.
        Array.Clear(JobFlow, 0, JobFlow.Length)

        If Not dbJobWiz Is Nothing Then
            dbJobWiz.Close()
            dbJobWiz = Nothing
        End If

        ' Resetting the pointer lets a later run start at the first page.
        currentPage = 0
        For Each page As Form In Pages
            Try
                page.Close()
            Catch ex As Exception
            Finally
                page.Dispose()
            End Try
        Next
        For Each page As Form In DeadPages
            Try
                page.Close()
            Catch ex As Exception
            Finally
                page.Dispose()
            End Try
        Next
        Pages.Clear()
        DeadPages.Clear()
    End Sub
End Module
