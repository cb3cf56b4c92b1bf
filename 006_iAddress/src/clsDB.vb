' Loads reference tables of municipality names and their alternates from data files into
' DataTables. The tables hold province codes and FSA values. Each file's text is split on null
' characters into one flat list, which is consumed in fixed groups of six or four fields per row.
' The file also provides column-type tests, a delimited-file reader that holds the whole file in
' memory behind a cursor, and a serializable holder for email options.
Imports System.Data

Public Class CityAlternatesTable

    Public dt As DataTable
    Sub New(currentDataPath As String)
        ' The file name malt.fsc is joined to the data folder after AddDirSep.
        Dim filename = AddDirSep(currentDataPath) & "malt.fsc"
        loadTable(filename)
    End Sub
    Private Sub loadTable(ByRef filename As String)
        Dim swatch = Stopwatch.StartNew()
        Dim tgz = New GZip
        Dim maltText = tgz.ReadFileToString(filename, System.Text.Encoding.ASCII)
        ' Every field in the file ends at a null character, so the split gives one flat array of
        ' field values.
        Dim aryVariations = maltText.Split(ControlChars.NullChar)
        dt = New DataTable("Malt")
        Dim alternateMunicipalityName = New DataColumn("AlternateMunicipalityName")
        alternateMunicipalityName.DataType = System.Type.GetType("System.String")
        Dim provinceCode = New DataColumn("ProvinceCode")
        provinceCode.DataType = System.Type.GetType("System.String")
        Dim fsa = New DataColumn("FSA")
        fsa.DataType = System.Type.GetType("System.String")
        Dim validAlternate = New DataColumn("ValidAlternate")
        validAlternate.DataType = System.Type.GetType("System.String")
        Dim municipalityName = New DataColumn("MunicipalityName")
        municipalityName.DataType = System.Type.GetType("System.String")
        Dim typeOfAlternate = New DataColumn("TypeOfAlternate")
        typeOfAlternate.DataType = System.Type.GetType("System.String")

        dt.Columns.Add(alternateMunicipalityName)
        dt.Columns.Add(provinceCode)
        dt.Columns.Add(fsa)
        dt.Columns.Add(validAlternate)
        dt.Columns.Add(municipalityName)
        dt.Columns.Add(typeOfAlternate)

        ' Element 0 and the last element are skipped. For example, 14 elements give rows from
        ' indices 1 to 6 and 7 to 12; then i = 13 fails 13 < 13, and index 13 is ignored. Between
        ' the two skipped elements the array must hold whole groups of six. With 10 elements, the
        ' second group reads past the end and throws IndexOutOfRangeException.
        Dim i = 1
        While i < aryVariations.Length - 1
            Dim row = dt.NewRow()

            row.Item("AlternateMunicipalityName") = aryVariations(i)
            i += 1
            row.Item("ProvinceCode") = aryVariations(i)
            i += 1
            row.Item("FSA") = aryVariations(i)
            i += 1
            row.Item("ValidAlternate") = aryVariations(i)
            i += 1
            row.Item("MunicipalityName") = aryVariations(i)
            i += 1
            row.Item("TypeOfAlternate") = aryVariations(i)
            i += 1
            dt.Rows.Add(row)
        End While

    End Sub

End Class

Public Class CityProvinceTable

    Public dt As DataTable
    Sub New(currentDataPath As String)
        ' Reads muniprov.fsc from the same folder layout as the alternates table.
        Dim filename = AddDirSep(currentDataPath) & "muniprov.fsc"
        loadTable(filename)
    End Sub
    Private Sub loadTable(ByRef filename As String)
        Dim swatch = Stopwatch.StartNew()
        Dim tgz = New GZip
        Dim maltText = tgz.ReadFileToString(filename, System.Text.Encoding.ASCII)
        Dim aryVariations = maltText.Split(ControlChars.NullChar)
        dt = New DataTable("MuniProv")
        Dim municipalityName = New DataColumn("MunicipalityName")
        municipalityName.DataType = System.Type.GetType("System.String")
        Dim provinceCode = New DataColumn("ProvinceCode")
        provinceCode.DataType = System.Type.GetType("System.String")
        Dim alternateCity = New DataColumn("AlternateCity")
        alternateCity.DataType = System.Type.GetType("System.String")
        Dim fsa = New DataColumn("FSA")
        fsa.DataType = System.Type.GetType("System.String")

        dt.Columns.Add(municipalityName)
        dt.Columns.Add(provinceCode)
        dt.Columns.Add(alternateCity)
        dt.Columns.Add(fsa)

        ' Same layout as the alternates file, but with groups of four. For example, 10 elements
        ' give rows from indices 1 to 4 and 5 to 8, then stop at i = 9. The array must hold whole
        ' groups of four between the skipped first and last elements.
        Dim i = 1
        While i < aryVariations.Length - 1
            Dim row As DataRow = dt.NewRow()

            row.Item("MunicipalityName") = aryVariations(i)
            i += 1
            row.Item("ProvinceCode") = aryVariations(i)
            i += 1
            row.Item("AlternateCity") = aryVariations(i)
            i += 1
            row.Item("FSA") = aryVariations(i)
            i += 1
            dt.Rows.Add(row)
        End While

        swatch.Stop()

    End Sub
End Class
Public Class DBTable
    Implements IDisposable

    Public Sub New()


    End Sub

    ''' <summary>
    ''' Only Int32 columns count as numeric. Int64, Decimal and Double columns return False.
    ''' </summary>
    Public Shared Function IsColumnNumeric(ByVal dtype As DataColumn) As Boolean
        If dtype.DataType = System.Type.GetType("System.Int32") Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' True only when the column's type is exactly String.
    ''' </summary>
    Public Shared Function IsColumnString(ByVal dtype As DataColumn) As Boolean
        If dtype.DataType = System.Type.GetType("System.String") Then
            Return True
        Else
            Return False
        End If
    End Function


    Public Sub Dispose() Implements IDisposable.Dispose

    End Sub
End Class
Public Class DelimitedFileReader
    ''' <summary>
    ''' Each row is stored as a map from field position to value, so rows with different field
    ''' counts can sit side by side.
    ''' </summary>
    Private DataTable As List(Of Dictionary(Of Integer, String)) = New List(Of Dictionary(Of Integer, String))()
    Private HeaderRow As List(Of String) = New List(Of String)()
    Private currentPosition As Integer = 0

    Public Property RecordCount As Integer = 0

    ''' <summary>
    ''' The whole file is read in the constructor. After that, all navigation works on the in-memory
    ''' rows.
    ''' </summary>
    Public Sub New(filename As String, delimiter As String, hasHeaderRow As Boolean)
        Using reader As FileIO.TextFieldParser = New FileIO.TextFieldParser(filename)
            reader.TextFieldType = FileIO.FieldType.Delimited
            reader.SetDelimiters(delimiter)

            ' The header is taken only when requested and the file is not empty. Without it,
            ' lookups by name always throw.
            If hasHeaderRow And Not reader.EndOfData Then
                Me.HeaderRow.AddRange(reader.ReadFields())
            End If


            Do While reader.EndOfData <> True
                Dim rowArray = reader.ReadFields()

                Dim row = New Dictionary(Of Integer, String)()
                For i As Integer = 0 To rowArray.Length - 1
                    row.Add(i, rowArray(i))
                Next

                Me.DataTable.Add(row)
                Me.RecordCount += 1
            Loop
        End Using

    End Sub

    Public Function EOF() As Boolean
        ' Position starts at 0, so an empty file is at EOF immediately.
        Return Me.currentPosition = Me.RecordCount
    End Function

    ''' <summary>
    ''' Returns True when the move has gone past the last row. For example, with 2 records the first
    ''' call gives position 1 and False, and the second gives position 2 and True.
    ''' </summary>
    Public Function MoveNext() As Boolean
        Me.currentPosition += 1

        Return Me.EOF()
    End Function

    ''' <summary>
    ''' Returns True once the cursor is before the first row.
    ''' </summary>
    Public Function MovePrevious() As Boolean
        Me.currentPosition -= 1

        Return Me.currentPosition < 0
    End Function

    Public Function Item(headerName As String) As String
        ' IndexOf takes the first exact, case-sensitive header match. Duplicate header names
        ' resolve to the first one.
        Dim index = Me.HeaderRow.IndexOf(headerName)

        If -1 = index Then Throw New KeyNotFoundException(headerName & Space(1) & Lt("does not exist in the collection."))

        Return Me.Item(index)
    End Function
    Public Function Item(index As Integer) As String
        Dim returnVal As String = String.Empty

        ' Reading at EOF or before the first row fails in the list indexer. An index beyond a
        ' short row throws IndexOutOfRangeException.
        If Me.DataTable(Me.currentPosition).TryGetValue(index, returnVal) Then Return returnVal

        Throw New IndexOutOfRangeException()
    End Function
End Class
''' <summary>
''' Marked Serializable so the settings can be serialized. Empty strings and False are the defaults
''' until set.
''' </summary>
<Serializable()> Public Class EmailOptions
    Property ReportFile As String = ""
    Property EmailColumnName As String = ""
    Property DoEmailValidation As Boolean = False
End Class
