' Prepares and launches an external envelope program (or, with the astro flag, AstroPrint) for the
' current job. launchIEnvelope gets unused file names from CheckFile, exports the database there
' as a quoted, comma-delimited file with column headers, builds the save file from it, and starts
' the executable with that save file. The two CreateIEnvelopeIEN* routines fill a field table of
' name, numeric code and trailing separator for US and Canadian address layouts.
Option Compare Text

Imports System.IO

Module modIEnvelope
    Private Const LOCALE_SLIST = &HC
    Public Sub launchIEnvelope(ByRef path As String, ByRef exePath As String, Optional ByRef astro As Boolean = False)
        Dim fileSpec, saveSpec As String

        ' Both files are named after the trimmed job name. The program stops before exporting if
        ' either name can't be reserved, and CheckFile has already shown its own message by then.
        fileSpec = CheckFile(path & "\DB", Trim$(ImpFile.JOBNAME), "txt")
        If fileSpec = "" Then
            If astro Then
                MsgBox(Lt("Unable to create database file to open AstroPrint"), MsgBoxStyle.OkOnly, "iAddress™")
            Else
                MsgBox(Lt("Unable to create database file to open iEnvelope"), MsgBoxStyle.OkOnly, "iAddress™")
            End If
            Exit Sub
        End If

        If astro Then
            saveSpec = CheckFile(path & "\save", Trim$(ImpFile.JOBNAME), "ast")
        Else
            saveSpec = CheckFile(path & "\save", Trim$(ImpFile.JOBNAME), "ien")
        End If
        If saveSpec = "" Then
            If astro Then
                MsgBox(Lt("Unable to create Astroprint save file to open Astroprint"), MsgBoxStyle.OkOnly, "iAddress™")
            Else
                MsgBox(Lt("Unable to create iEnvelope save file to open iEnvelope"), MsgBoxStyle.OkOnly, "iAddress™")
            End If
            Exit Sub
        End If

        ' The automation flag stays set only while the form runs its export. The Finally block
        ' clears it even if the export throws, and Using disposes the form.
        typeAutomate.Automation_ON = True
        Try
        Using FormExport As New FormExportDatabase2
            FormExport.DBType.Text = "Comma Delimited"
            FormExport.chkSurroundWitQuotes.Checked = True
            FormExport.chkExportColumnHeaders.Checked = True
            FormExport.chkOrgOrder.Checked = False
            FormExport.DoDatabaseExport(String.Empty, fileSpec, String.Empty)
        End Using
        Finally
        typeAutomate.Automation_ON = False
        End Try
        ' The save file is built only after the export, because it is given the exported database
        ' path.
        CreateIEnvelopeIEN(saveSpec, fileSpec)

        If astro Then
            Shell(exePath & " """ & saveSpec & """", vbNormalFocus)
        Else
            Shell(exePath & " """ & saveSpec & """", vbNormalFocus)
        End If

    End Sub


    ''' <summary>
    ''' Returns path\filename.ext, or the first free path\filename_N.ext for N from 1. If the
    ''' directory can't be created, or the counter reaches 10000, it shows a message and returns an
    ''' empty string, which callers treat as failure.
    ''' </summary>
    Public Function CheckFile(ByRef path As String, ByRef filename As String, ByRef ext As String) As String
        Dim fileSpec As String
        Dim fileIndex As Short
        fileSpec = path & "\" & filename & "." & ext
        If Not Directory.Exists(path) Then
            MakeDirectory(path)
            If Not Directory.Exists(path) Then
                MsgBox(Lt("Can not create directory ") & path, vbOKOnly, "iAddress™")
                CheckFile = ""
                Exit Function
            End If
        End If
        fileIndex = 1
        ' For example, if job.txt and job_1.txt exist, the loop tries job_1.txt and then
        ' job_2.txt, and returns job_2.txt once that name is absent.
        Do While File.Exists(fileSpec) = True And fileIndex < 10000
            fileSpec = path & "\" & filename & "_" & fileIndex & "." & ext
            fileIndex = fileIndex + 1
        Loop
        If fileIndex > 9999 Then
            MsgBox(Lt("Unable to create file ") & fileSpec, vbOKOnly, "iAddress™")
            fileSpec = ""
        End If
        CheckFile = fileSpec
    End Function

    ''' <summary>
    ''' Replaces the caller's array with rows 0 to maxArray. Each row holds a field name, a numeric
    ''' code, and the separator written after the field. maxArray must be at least 11 or the
    ''' assignments go out of range, and any rows after 11 stay Nothing.
    ''' </summary>
    Public Sub CreateIEnvelopeIENUS(ByRef ienArray As String(,), ByRef maxArray As Short)
        ReDim ienArray(maxArray, 2)
        ienArray(0, 0) = "OEL"
        ienArray(0, 1) = "2"
        ienArray(0, 2) = " "
        ienArray(1, 0) = "FNAM"
        ienArray(1, 1) = "3"
        ienArray(1, 2) = " "
        ienArray(2, 0) = "LNAM"
        ienArray(2, 1) = "2"
        ' A row ends its line with a newline, while a space joins it to the next field on the same
        ' line.
        ienArray(2, 2) = System.Environment.NewLine
        ienArray(3, 0) = "NAME1"
        ienArray(3, 1) = "2"
        ienArray(3, 2) = System.Environment.NewLine
        ienArray(4, 0) = "NAME2"
        ienArray(4, 1) = "2"
        ienArray(4, 2) = System.Environment.NewLine
        ienArray(5, 0) = "NAME3"
        ienArray(5, 1) = "2"
        ienArray(5, 2) = System.Environment.NewLine
        ienArray(6, 0) = "ADD"
        ienArray(6, 1) = "2"
        ienArray(6, 2) = System.Environment.NewLine
        ienArray(7, 0) = "ADD2"
        ienArray(7, 1) = "2"
        ienArray(7, 2) = System.Environment.NewLine
        ienArray(8, 0) = "URBANIZATION"
        ienArray(8, 1) = "2"
        ienArray(8, 2) = " "
        ienArray(9, 0) = "CITY"
        ienArray(9, 1) = "3"
        ienArray(9, 2) = " "
        ienArray(10, 0) = "STATE"
        ienArray(10, 1) = "0"
        ienArray(10, 2) = " "
        ienArray(11, 0) = "ZIP"
        ienArray(11, 1) = "2"
        ienArray(11, 2) = System.Environment.NewLine
    End Sub

    ''' <summary>
    ''' Follows the US layout but uses CITY, PROV and PC instead of URBANIZATION, CITY, STATE and
    ''' ZIP, so it fills only rows 0 to 10 and maxArray must be at least 10.
    ''' </summary>
    Public Sub CreateIEnvelopeIENCA(ByRef ienArray As String(,), ByRef maxArray As Short)
        ReDim ienArray(maxArray, 2)
        ienArray(0, 0) = "OEL"
        ienArray(0, 1) = "2"
        ienArray(0, 2) = " "
        ienArray(1, 0) = "FNAM"
        ienArray(1, 1) = "3"
        ienArray(1, 2) = " "
        ienArray(2, 0) = "LNAM"
        ienArray(2, 1) = "2"
        ienArray(2, 2) = System.Environment.NewLine
        ienArray(3, 0) = "NAME1"
        ienArray(3, 1) = "2"
        ienArray(3, 2) = System.Environment.NewLine
        ienArray(4, 0) = "NAME2"
        ienArray(4, 1) = "2"
        ienArray(4, 2) = System.Environment.NewLine
        ienArray(5, 0) = "NAME3"
        ienArray(5, 1) = "2"
        ienArray(5, 2) = System.Environment.NewLine
        ienArray(6, 0) = "ADD"
        ienArray(6, 1) = "2"
        ienArray(6, 2) = System.Environment.NewLine
        ienArray(7, 0) = "ADD2"
        ienArray(7, 1) = "2"
        ienArray(7, 2) = System.Environment.NewLine
        ienArray(8, 0) = "CITY"
        ienArray(8, 1) = "3"
        ienArray(8, 2) = " "
        ienArray(9, 0) = "PROV"
        ienArray(9, 1) = "0"
        ' PROV is followed by two spaces, whereas the US STATE row uses one.
        ienArray(9, 2) = "  "
        ienArray(10, 0) = "PC"
        ienArray(10, 1) = "2"
        ienArray(10, 2) = System.Environment.NewLine
    End Sub
End Module
