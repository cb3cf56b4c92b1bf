' Holds a printer name, a tray name and a copy count, and builds System.Drawing.Printing settings
' from them. A Graphics for the printer is kept; Hdc takes a device context from it lazily, and
' Release must return it before that Graphics is replaced. Trays are stored by name and mapped to
' raw kinds on demand. Option Compare Text makes the string = and <> comparisons here ignore case.
Option Compare Text

Imports System.Drawing.Printing

Public Class PrintFileType
    Private _graphics As Graphics
    Private _hdc As IntPtr
    Private _printerName As String
    Private _tray As String
    Private _numCopies As Short

    ''' <summary>
    ''' Starts from the default printer, its default paper source and one copy.
    ''' </summary>
    Sub New()
        Dim pd As New PrintDocument()

        _printerName = pd.PrinterSettings.PrinterName
        Try
            _graphics = pd.PrinterSettings.CreateMeasurementGraphics()
            _tray = pd.PrinterSettings.DefaultPageSettings.PaperSource.SourceName
        Catch ex As Exception When TypeOf ex Is NotImplementedException OrElse TypeOf ex Is InvalidPrinterException
            ' Mono gives no printer's measurement Graphics, and a machine may have no printer: the screen's measures, no tray.
            _graphics = Graphics.FromImage(New Bitmap(1, 1))
            _tray = ""
        End Try
        _numCopies = 1
        _hdc = 0
        pd.Dispose()
    End Sub

    ''' <summary>
    ''' While an HDC is held, the Graphics refuses other calls, so this runs before _graphics is
    ''' replaced. With no HDC held it does nothing.
    ''' </summary>
    Public Sub Release()
        If 0 <> _hdc Then
            _graphics.ReleaseHdc(_hdc)
            _hdc = 0
        End If
    End Sub

    ''' <summary>
    ''' For an invalid name, _graphics stays the previous printer's, even though _printerName
    ''' already holds the new one.
    ''' </summary>
    Private Sub RefreshHdc()
        Dim pd As New PrintDocument

        Release()
        pd.PrinterSettings.PrinterName = _printerName

        If pd.PrinterSettings.IsValid Then
            If _graphics IsNot Nothing Then _graphics.Dispose()
            _graphics = MeasurementGraphics(pd.PrinterSettings)
        End If
    End Sub

    Public Property PrinterName As String
        Get
            Return _printerName
        End Get
        Set(value As String)
            _printerName = value
            RefreshHdc()

        End Set
    End Property

    Public Property Tray As String
        Get
            Return _tray
        End Get
        Set(value As String)
            _tray = value
        End Set
    End Property

    ''' <summary>
    ''' Reading gives the raw kind of the source named _tray, or 15 if none matches. Writing stores
    ''' the name for that kind, or else the first source's name, or else "".
    ''' </summary>
    Public Property VB6Tray As Integer
        Get
            Return LoadPaperBin()
        End Get
        Set(value As Integer)
            _tray = FindPaperBin(CType(value, PaperSourceKind))
        End Set
    End Property

    Public ReadOnly Property Hdc As IntPtr
        Get
            If 0 = _hdc And Not _graphics Is Nothing Then
                _hdc = _graphics.GetHdc()
            End If
            Return _hdc
        End Get
    End Property

    Public Property NumCopies As Short
        Get
            Return _numCopies
        End Get
        Set(value As Short)
            _numCopies = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when the name does not round-trip or the printer is invalid; the tray
    ''' reaches the paper source through VB6Tray.
    ''' </summary>
    Public Function LoadPrinter() As PrinterSettings
        Dim PSSettings As New PrinterSettings

        PSSettings.PrinterName = _printerName
        If PSSettings.PrinterName <> _printerName OrElse Not PSSettings.IsValid Then
            Return Nothing
        End If
        PSSettings.DefaultPageSettings.PaperSource = LoadPaperSource(PSSettings, FindNETPrinterPaperSourceRawKind(VB6Tray), PSSettings.DefaultPageSettings.PaperSource)

        PSSettings.Copies = NumCopies

        ' Return the settings
        Return PSSettings

    End Function

    Private Function LoadPaperBin() As Integer

        Dim PSSettings As PrinterSettings
        Dim i As Integer

        ' An empty name leaves the settings on the default printer.
        If _printerName <> "" Then
            PSSettings = New PrinterSettings With {
                .PrinterName = _printerName
            }
        Else
            PSSettings = New PrinterSettings
        End If

        For i = 0 To PSSettings.PaperSources.Count - 1
            If PSSettings.PaperSources(i).SourceName = _tray Then
                Return PSSettings.PaperSources(i).RawKind
            End If
        Next
        Return 15
    End Function

    ''' <summary>
    ''' Goes through LoadPrinter, so an invalid printer name gives an empty tray name.
    ''' </summary>
    Private Function FindPaperBin(ByVal value As PaperSourceKind) As String
        Dim PaperSource As PaperSource
        Dim PS As PrinterSettings = LoadPrinter()
        If PS Is Nothing Then Return ""

        For Each PaperSource In PS.PaperSources
            If PaperSource.RawKind = CInt(value) Then
                Return PaperSource.SourceName
            End If
        Next
        If PS.PaperSources.Count > 0 Then
            Return PS.PaperSources(0).SourceName
        End If
        Return ""
    End Function

End Class
