' Copies templates from another settings database into the current settings database and shows
' progress on this form, skipping any template the current database already has. ImportTemplate
' places and shows the form over its parent and reads the distinct address template names from the
' import file. It then copies each name that is missing locally through
' Template.CopyAddressTemplate. A second pass does the same for generic templates, keyed by
' template name and form name, using CountGenericTemplates and Template.CopyGenericTemplate. The
' Cancel button and any error set a shared flag that both loops check, and callers read that flag
' through wasTheImportCancelled.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.Data.OleDb

Public Class FormImportTemplate
    ''' <summary>
    ''' Set by the Cancel button or by an error, and reset to False each time an import actually
    ''' starts.
    ''' </summary>
    Private cancelProcess As Boolean = False
    Public Function wasTheImportCancelled() As Boolean
        Return cancelProcess
    End Function

    Public Sub ImportTemplate(ByRef parent As Form, importFile As String)
        Dim names As New List(Of String)
        ' Option Compare Text makes this comparison case-insensitive. Picking the current settings
        ' file returns before the form is shown or the flag is reset, so Finally never runs for
        ' this case.
        If importFile = modSettings.GetSettingsFile Then
            Return
        End If
        ' Centres the form on the parent using integer division.
        Me.Top = parent.Top + (parent.Height - Me.Height) \ 2
        Me.Left = parent.Left + (parent.Width - Me.Width) \ 2
        Me.Show(parent)
        Me.lblStatus.Text = Lt("Importing templates.")
        Me.pbProgress.Value = 0
        ' Invalidate and Update repaint at once, because the import runs on the UI thread.
        Me.Invalidate()
        Me.Update()
        Me.cancelProcess = False
        Try
            Using db As New DBOLE(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                Using importDb As New DBOLE(importFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, String.Empty)
                    ' All names go into a list first, so this reader and its command are disposed
                    ' before any copying starts.
                    Using cmd = New OleDbCommand("SELECT distinct TemplateName FROM TemplateTable WHERE TemplateName<>'' and TemplateName is not null GROUP BY TemplateName", importDb.connection)
                        Using rs = cmd.ExecuteReader()
                            While rs.Read
                                names.Add(FVS(rs, "TemplateName"))
                            End While
                        End Using
                    End Using
                    Dim count As Integer = 1
                    For Each name As String In names
                        ' After a cancel the remaining names are skipped, but count still
                        ' advances.
                        If cancelProcess = False Then
                            Using cmd2 = New OleDbCommand("SELECT count(*) as cnt FROM TemplateTable WHERE TemplateName=@fv1", db.connection)
                                cmd2.Parameters.Add("@fv1", OleDbType.VarWChar).Value = name
                                Using rs2 = cmd2.ExecuteReader
                                    If rs2.Read Then
                                        ' A name that already has rows in the current
                                        ' TemplateTable is left untouched, and none of its rows
                                        ' are copied.
                                        If FVI(rs2, "cnt") = 0 Then
                                            Me.lblStatus.Text = Lt("Importing templates.") & Le(" (") & name & Le(")")
                                            ' Progress counts every name, including skipped ones.
                                            ' For example, the 3rd of 4 names gives CInt(3 / 4 *
                                            ' 100) = 75.
                                            Me.pbProgress.Value = CInt(count / names.Count * 100)
                                            Me.Invalidate()
                                            Me.Update()
                                            ' DoEvents lets a Cancel click be handled between
                                            ' copies.
                                            Application.DoEvents()

                                            Template.CopyAddressTemplate(importDb, name)
                                        End If
                                    End If
                                End Using
                            End Using
                        End If
                        count += 1
                    Next

                    ' Copy Generic Templates
                    Dim dt As DataTable = importDb.GetDataTable("SELECT distinct Templatename, Formname FROM GenericTemplate WHERE Templatename<>'' and TemplateName is not null and Formname is not null")
                    ' The generic pass restarts the bar from its own first row.
                    count = 1
                    For Each row As DataRow In dt.Rows
                        Dim templatename As String = CStr(row("TemplateName").ToString)
                        Dim [type] As String = CStr(row("FormName").ToString)
                        ' Check to see if Template already exist in current
                        If cancelProcess = False AndAlso CountGenericTemplates(db, templatename, [type]) = 0 Then
                            Me.lblStatus.Text = Lt("Importing templates") & Le(". (") & templatename & Le(")")
                            Me.pbProgress.Value = CInt(count / dt.Rows.Count * 100)
                            Me.Invalidate()
                            Me.Update()
                            Application.DoEvents()
                            Template.CopyGenericTemplate(importDb, templatename.ToString, [type])
                        End If
                        count += 1
                    Next
                End Using
            End Using
            Me.pbProgress.Value = 100
            Me.pbProgress.Invalidate()
            Me.pbProgress.Update()
            If cancelProcess = False Then Me.lblStatus.Text = Lt("Templates imported.") Else Me.lblStatus.Text = Lt("Template import was cancelled.")
            Me.Invalidate()
            Me.Update()
        Catch ex As Exception
            Me.lblStatus.Text = Lt("An error occurred while importing templates.")
            Me.lblStatus.Update()
            D.FileLog("envImport.log", ex)
            ' Marks the import as cancelled, so the caller sees a failed import the same way as a
            ' cancel.
            cancelProcess = True
        Finally
            ' Runs after success, cancel or error, so the caller is never left with an open
            ' progress form.
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Counts the GenericTemplate rows in db that match both the template name and the form name.
    ''' OleDb binds parameters by position, so they must be added in the order the placeholders
    ''' appear.
    ''' </summary>
    Private Function CountGenericTemplates(db As DBOLE, templatename As String, formName As String) As Long
        Using cmd3 = New OleDbCommand("SELECT count(*) as cnt FROM GenericTemplate WHERE Templatename=@fv1 And FormName=@fv2", db.connection)
            cmd3.Parameters.Add("@fv1", OleDbType.VarWChar).Value = templatename
            cmd3.Parameters.Add("@fv2", OleDbType.VarWChar).Value = formName
            Return CLng(cmd3.ExecuteScalar())
        End Using
    End Function

    ''' <summary>
    ''' Only sets the flag. A template copy already in progress finishes before the loops notice it.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        cancelProcess = True
    End Sub
End Class
