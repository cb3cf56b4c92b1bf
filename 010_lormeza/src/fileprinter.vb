''' <summary>
''' Writes report text to a plain file, one line per print call, and ignores positions, fonts, boxes
''' and images. StartDoc opens the given path for output under a file number from FreeFile and sets
''' the page count to 1. PrintText and PrintParagraph then write to that number, and EndDoc closes
''' it. KillDoc closes the file and deletes it. Calls that ask about layout return fixed values (-1,
''' 0 or 5) rather than measurements.
''' </summary>
Class FilePrinter
	
	''' <summary>
	''' Path given to StartDoc, kept so that KillDoc deletes the same file that was opened.
	''' </summary>
	Private fileName As String
	''' <summary>
	''' File number from FreeFile, used by PrintLine and FileClose, so StartDoc must run before
	''' either of them.
	''' </summary>
	Private ff As Short
    ''' <summary>
    ''' Starts at 1 in StartDoc and only NewPage raises it; nothing written to the file depends on
    ''' it.
    ''' </summary>
    Private currentPageNum As Short
	
    Public Function GetCurrentPageNum() As Short
		GetCurrentPageNum = currentPageNum
	End Function
	
    Public Function GetCurrentY() As Double
        GetCurrentY = -1
	End Function
    Public Function GetFontSize() As Short
        GetFontSize = 0
	End Function
	
    Public Function GetHeight() As Double
        GetHeight = -1
    End Function
	
    Public Sub KillDoc()
        ' The file is closed before the delete, because Windows does not delete a file that is
        ' still open.
        EndDoc()
        System.IO.File.Delete(fileName)
	End Sub
	
    Public Function GetScaleMode() As Short
        GetScaleMode = 5
	End Function
	
    Public Sub PrintText(ByRef val_Renamed As String, ByRef x As Double, ByRef Y As Double)
		' The position arguments are ignored; PrintLine writes the text and then ends the line.
		PrintLine(ff, val_Renamed)
	End Sub
	
    Public Sub LineBox(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double, ByRef color As Integer)
		'do nothing
	End Sub
	
    Public Sub LineBoxFill(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double, ByRef color As Integer)
		'do nothing
	End Sub
	
    Public Sub StartPage(ByRef PaperSize As Short, ByRef paperOrientation As Short)
		'do nothing
	End Sub
	
    Public Sub EndDoc()
		FileClose(ff)
	End Sub
	
    Public Sub NewPage()
		' Only the counter changes; no page break or separator is written to the file.
		currentPageNum = currentPageNum + 1
	End Sub
	
    Public Function StartDoc(ByRef inFileName As String) As Boolean
        fileName = inFileName
        ff = FreeFile()
        FileOpen(ff, inFileName, OpenMode.Output)
		currentPageNum = 1
		StartDoc = True
	End Function
	
    Public Sub SetCopies(ByRef copies As Short)
		'do nothing
	End Sub
	
    ''' <summary>
    ''' Nothing is assigned, so this and the other empty functions return the Double default of 0.
    ''' </summary>
    Public Function ScaleWidth() As Double
	End Function
	
    Public Function ScaleHeight() As Double
	End Function
	
    Public Function TEXTWIDTH(ByVal textIn As String) As Double
	End Function
	
    Public Function TEXTHEIGHT(ByVal textIn As String) As Double
	End Function
	
    Public Sub AddImage(ByRef image_pathname As String, ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double)
		'do nothing
	End Sub
	
    Public Sub SetFillStyle(ByRef val_Renamed As Short)
		'do nothing
	End Sub
	
    Public Sub SetCurrentX(ByRef val_Renamed As Double)
		'do nothing
	End Sub
	
    Public Sub SetCurrentY(ByRef val_Renamed As Double)
		'do nothing
	End Sub
	
    Public Sub SetScaleMode(ByRef val_Renamed As Short)
		'do nothing
	End Sub
	
    Public Sub Setfont(ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean)
		'do nothing
	End Sub
	
    Public Sub SetfontExtended(ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean, ByRef inFontStrikeThru As Boolean, ByRef inFontUnderline As Boolean, ByRef inForeColor As Integer)
		'do nothing
	End Sub
	
    Public Function PHYSICALX() As Double
	End Function
	
    Public Function PHYSICALY() As Double
	End Function
	
    Public Sub PrintParagraph(ByVal str_Renamed As String, ByRef xcor As Double, ByRef ycor As Double)
        PrintLine(ff, str_Renamed)
    End Sub
End Class
