Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

''' <summary>
''' Holds the chosen printer name, tray name and copy count, plus a measurement Graphics for that
''' printer and an HDC borrowed from it.
''' </summary>
Public Class PrintFileType


    Private _printerName As String
    Private _tray As String
    Private _numCopies As Short
    Private _graphics As Graphics
    Private _hdc As IntPtr

    Public Sub New()
        Dim pdoc As New Printing.PrintDocument
        _printerName = pdoc.PrinterSettings.PrinterName
        _graphics = pdoc.PrinterSettings.CreateMeasurementGraphics
        ' The tray is kept by source name; VB6Tray maps it to and from the numeric kind.
        _tray = pdoc.PrinterSettings.DefaultPageSettings.PaperSource.SourceName 'this might point at a bin, we don't know, we can only use 1,2,3 as default values
        _numCopies = 1
        _hdc = IntPtr.Zero
        pdoc.Dispose()
    End Sub
    ''' <summary>
    ''' Every GetHdc must be matched by ReleaseHdc before the Graphics is drawn on or replaced. With
    ''' no HDC held this does nothing, so repeated calls are harmless.
    ''' </summary>
    Public Sub Release()
        If IntPtr.Zero <> _hdc Then
            _graphics.ReleaseHdc(_hdc)
            _hdc = IntPtr.Zero
        End If
    End Sub
    Private Sub RefreshHdc()
        Dim pdoc As New Printing.PrintDocument
        ' Release runs on the old Graphics before it is swapped; otherwise its HDC stays held.
        Release()
        pdoc.PrinterSettings.PrinterName = _printerName
        ' An unknown printer name keeps the previous Graphics. Hdc may then belong to the earlier
        ' printer while PrinterName reports the new one.
        If pdoc.PrinterSettings.IsValid Then
            If _graphics IsNot Nothing Then _graphics.Dispose()
            _graphics = pdoc.PrinterSettings.CreateMeasurementGraphics
        Else
            'keep the current graphics for use
        End If
    End Sub

    Public Property PrinterName() As String
        Get
            PrinterName = _printerName
        End Get
        Set(value As String)
            _printerName = value
            RefreshHdc()
        End Set
    End Property
    Public Property Tray() As String
        Get
            Tray = _tray
        End Get
        Set(value As String)
            _tray = value
        End Set
    End Property
    Public Property VB6Tray() As Integer
        Get
            ' Looks up the stored tray name on the current printer and returns FormSource when
            ' that name is not listed.
            VB6Tray = LoadPaperBin()
        End Get
        Set(value As Integer)
            ' Stores the name of a source with that raw kind, else the first source's name, else
            ' an empty string.
            _tray = FindPaperBin(CType(value, PaperSourceKind))
        End Set
    End Property
    Public ReadOnly Property Hdc() As IntPtr
        Get
            ' The HDC is taken on first use and kept until Release or a new PrinterName.
            If IntPtr.Zero = _hdc And _graphics IsNot Nothing Then
                _hdc = _graphics.GetHdc()
            End If
            Hdc = _hdc
        End Get
    End Property
    Public Property NumCopies() As Short
        Get
            NumCopies = _numCopies
        End Get
        Set(value As Short)
            _numCopies = value
        End Set
    End Property
    Public Function LoadPrinter() As Printing.PrinterSettings
        Dim pr As New PrinterSettings
        pr.PrinterName = _printerName
        ' If the name reads back differently after being set, no settings are returned.
        If pr.PrinterName <> _printerName OrElse Not pr.IsValid Then
            'the printer was not found, settings cannot be loaded
            Return Nothing
        End If
        'load paper source etc
        pr.DefaultPageSettings.PaperSource = LoadPaperSource(pr, FindNETPrinterPaperSourceRawKind(VB6Tray), pr.DefaultPageSettings.PaperSource)
        pr.Copies = NumCopies
        LoadPrinter = pr
    End Function
    Private Function LoadPaperBin() As Integer
        Dim pr As New PrinterSettings
        'if printername specified, load specified printername, else use default
        If _printerName <> "" Then
            pr.PrinterName = _printerName
        End If
        Dim i As Integer
        For i = 0 To pr.PaperSources.Count - 1
            ' The match is by exact source name only.
            If pr.PaperSources(i).SourceName = _tray Then 'only check if same name exists for the specified printer
                Return pr.PaperSources(i).RawKind
            End If
        Next i
        'this bin name if not found on the specified printer
        Return PaperSourceKind.FormSource
    End Function
    Private Function FindPaperBin(ByVal value As PaperSourceKind) As String
        'we search for vb6 enum bin id
        Dim pr As PrinterSettings
        pr = LoadPrinter()
        If pr Is Nothing Then Return ""
        Dim ps As PaperSource
        For Each ps In pr.PaperSources
            If ps.RawKind = value Then
                Return ps.SourceName
            End If
        Next
        If pr.PaperSources.Count > 0 Then
            'so, the specific enum is not found on this printer
            'we return just a string name of what is common
            Return pr.PaperSources(0).SourceName
        Else
            Return ""
        End If
    End Function

End Class
