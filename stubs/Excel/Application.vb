' Stand-in for the COM class "Excel.Application" that the program makes with CreateObject and calls
' late-bound (006 modIaddUtilities.GetSpecialFields): Workbooks.Open, DisplayAlerts, a workbook's
' Worksheets (Count, Item(i), Name), a sheet's Range("A1").NumberFormat / .Value, Cells.SpecialCells(11)
' (the last used cell) .Row, Rows("n:n").Select, Selection.Insert(Shift), SaveAs, Close(SaveChanges),
' Quit. The workbook (.xls or .xlsx) is read and written by the served package NPOI.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports NPOI.SS.UserModel

Namespace Global.Excel

    <ProgId("Excel.Application")>
    Public Class Application

        Public Property DisplayAlerts As Boolean = True
        Public Property Visible As Boolean = False

        ''' <summary>The range selected last (Range.Select).</summary>
        Public Property Selection As Range

        Public ReadOnly Property Workbooks As Workbooks

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public Sub Quit()
            Workbooks.CloseAll()
        End Sub

    End Class

    Public Class Workbooks
        Private ReadOnly app As Application
        Private ReadOnly opened As New List(Of Workbook)

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        Public Function Open(fileName As String) As Workbook
            Dim book As IWorkbook
            Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                book = WorkbookFactory.Create(stream)
            End Using
            Dim wb As New Workbook(app, book, fileName)
            opened.Add(wb)
            Return wb
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return opened.Count
            End Get
        End Property

        Friend Sub CloseAll()
            For Each wb As Workbook In opened.ToList()
                wb.Close(False)
            Next
            opened.Clear()
        End Sub
    End Class

    Public Class Workbook
        Private ReadOnly app As Application
        Friend ReadOnly Book As IWorkbook
        Private ReadOnly fileName As String

        Friend Sub New(app As Application, book As IWorkbook, fileName As String)
            Me.app = app
            Me.Book = book
            Me.fileName = fileName
            Worksheets = New Sheets(Me)
        End Sub

        Friend ReadOnly Property Application As Application
            Get
                Return app
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets

        Public ReadOnly Property FullName As String
            Get
                Return fileName
            End Get
        End Property

        ''' <summary>Writes the workbook (in its own format) to the file.</summary>
        Public Sub SaveAs(fileName As String)
            Using stream As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                Book.Write(stream, True)
            End Using
        End Sub

        Public Sub Save()
            SaveAs(fileName)
        End Sub

        Public Sub Close(Optional SaveChanges As Boolean = False)
            If SaveChanges Then Save()
            ' The book stays in its Workbooks list, so Count does not drop as it would in Excel.
            Book.Close()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly workbook As Workbook

        Friend Sub New(workbook As Workbook)
            Me.workbook = workbook
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return workbook.Book.NumberOfSheets
            End Get
        End Property

        ''' <summary>The sheet at a 1-based index, or of a name.</summary>
        Default Public ReadOnly Property Item(index As Object) As Worksheet
            Get
                ' A name that no sheet has gives a Worksheet whose Sheet is Nothing, because
                ' NPOI's GetSheet returns null there, while Excel raises a subscript-out-of-range
                ' error.
                If TypeOf index Is String Then Return New Worksheet(workbook, workbook.Book.GetSheet(CStr(index)))
                Return New Worksheet(workbook, workbook.Book.GetSheetAt(CInt(index) - 1))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend ReadOnly Workbook As Workbook
        Friend ReadOnly Sheet As ISheet

        Friend Sub New(workbook As Workbook, sheet As ISheet)
            Me.Workbook = workbook
            Me.Sheet = sheet
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Sheet.SheetName
            End Get
        End Property

        ''' <summary>A cell ("B7") or rows ("7:7").</summary>
        Public ReadOnly Property Range(address As String) As Range
            Get
                Return New Range(Me, address)
            End Get
        End Property

        Public ReadOnly Property Rows(address As String) As Range
            Get
                Return New Range(Me, address)
            End Get
        End Property

        ''' <summary>All the cells of the sheet.</summary>
        Public ReadOnly Property Cells As Range
            Get
                ' Excel's Cells spans the whole sheet, but here it is the single cell A1. Only
                ' SpecialCells, which works from the owning sheet, behaves as in Excel on it.
                Return New Range(Me, "A1")
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly owner As Worksheet
        Private ReadOnly firstRow As Integer
        Private ReadOnly col As Integer
        Private ReadOnly isRows As Boolean

        Friend Sub New(owner As Worksheet, address As String)
            Me.owner = owner
            ' Only the first cell or row of the address is kept. "B2:D9" acts as B2 alone, and
            ' "7:9" as row 7 alone, so Insert adds one row where Excel would add three.
            Dim m As Match = Regex.Match(address.Trim, "^\$?([A-Za-z]+)\$?([0-9]+)")
            If m.Success Then
                col = ColumnIndex(m.Groups(1).Value)
                firstRow = Integer.Parse(m.Groups(2).Value) - 1
            Else
                m = Regex.Match(address.Trim, "^([0-9]+)(:[0-9]+)?$")
                If Not m.Success Then Throw New ArgumentException("Range address not supported: " & address)
                firstRow = Integer.Parse(m.Groups(1).Value) - 1
                isRows = True
            End If
        End Sub

        Private Sub New(owner As Worksheet, row As Integer, column As Integer)
            Me.owner = owner
            firstRow = row
            col = column
        End Sub

        ''' <summary>The 1-based row.</summary>
        Public ReadOnly Property Row As Integer
            Get
                Return firstRow + 1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return col + 1
            End Get
        End Property

        Private Function Cell(create As Boolean) As ICell
            Dim r As IRow = owner.Sheet.GetRow(firstRow)
            If r Is Nothing Then
                If Not create Then Return Nothing
                r = owner.Sheet.CreateRow(firstRow)
            End If
            Dim c As ICell = r.GetCell(col)
            If c Is Nothing AndAlso create Then c = r.CreateCell(col)
            Return c
        End Function

        ''' <summary>The cell's number format; "General" when it has none.</summary>
        Public ReadOnly Property NumberFormat As String
            Get
                Dim c As ICell = Cell(False)
                If c Is Nothing OrElse c.CellStyle Is Nothing Then Return "General"
                Dim f As String = c.CellStyle.GetDataFormatString()
                Return If(String.IsNullOrEmpty(f), "General", f)
            End Get
        End Property

        Public Property Value As Object
            Get
                Dim c As ICell = Cell(False)
                If c Is Nothing Then Return Nothing
                Select Case c.CellType
                    ' A date cell comes back as its Double serial number, while Excel gives a Date
                    ' for a date-formatted cell.
                    Case CellType.Numeric : Return c.NumericCellValue
                    Case CellType.Boolean : Return c.BooleanCellValue
                    Case CellType.Blank : Return Nothing
                    Case Else : Return c.ToString()
                End Select
            End Get
            Set(v As Object)
                Dim c As ICell = Cell(True)
                If v Is Nothing Then
                    c.SetBlank()
                ElseIf TypeOf v Is Double OrElse TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then
                    c.SetCellValue(Convert.ToDouble(v))
                ElseIf TypeOf v Is Boolean Then
                    c.SetCellValue(CBool(v))
                Else
                    ' A Date value is stored as its text, while Excel would store a date serial.
                    c.SetCellValue(v.ToString())
                End If
            End Set
        End Property

        ''' <summary>Type 11 (the last cell) is the last used row and column of the sheet.</summary>
        Public Function SpecialCells(type As Integer) As Range
            If type <> 11 Then Throw New NotSupportedException("SpecialCells type " & type)
            Dim lastColumn As Integer = 0
            For r As Integer = 0 To owner.Sheet.LastRowNum
                Dim rw As IRow = owner.Sheet.GetRow(r)
                If rw IsNot Nothing AndAlso rw.LastCellNum > lastColumn Then lastColumn = rw.LastCellNum
            Next
            Return New Range(owner, owner.Sheet.LastRowNum, Math.Max(0, lastColumn - 1))
        End Function

        Public Sub [Select]()
            owner.Workbook.Application.Selection = Me
        End Sub

        ''' <summary>Inserts an empty row at this row, the rows below moving down (any Shift value).</summary>
        Public Sub Insert(Optional Shift As Object = Nothing)
            If firstRow <= owner.Sheet.LastRowNum Then
                owner.Sheet.ShiftRows(firstRow, owner.Sheet.LastRowNum, 1)
            End If
            owner.Sheet.CreateRow(firstRow)
        End Sub

        Private Shared Function ColumnIndex(letters As String) As Integer
            Dim n As Integer = 0
            For Each ch As Char In letters.ToUpperInvariant()
                n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return n - 1
        End Function
    End Class

End Namespace
