''' <summary>
''' Sends report output to an on-screen TextBox instead of a page. SetRealObject must supply the box
''' before any call that touches it. StartDoc clears the box and the full flag. PrintText and
''' PrintParagraph append one line each until the text passes a length limit. At that point a
''' truncation marker is added and all later output is dropped until StartDoc runs again. Paging,
''' drawing, images and positions are ignored, and layout queries return fixed values or 0.
''' </summary>
Class TextBoxPrinter
	
	Private textBox As TextBox
	''' <summary>
	''' Set once either length limit is passed, and cleared only by StartDoc.
	''' </summary>
	Private textBoxFull As Boolean
	
    Public Function GetCurrentPageNum() As Short
    End Function
	
    Public Function GetCurrentY() As Double
        GetCurrentY = -1
	End Function
    Public Function GetFontSize() As Short
        ' SizeInPoints is converted to Short with banker's rounding; for example 10.5 gives 10 and
        ' 11.5 gives 12.
        GetFontSize = textBox.Font.SizeInPoints
	End Function
	
    Public Function GetHeight() As Double
        GetHeight = -1
    End Function
	
    Public Function GetScaleMode() As Short
        GetScaleMode = 5
	End Function
	
    Public Sub KillDoc()
        ' Clears only the text; the full flag stays set, so a box that overflowed still drops
        ' output until StartDoc.
        textBox.Text = ""
    End Sub
	
	
    Public Sub PrintText(ByRef val_Renamed As String, ByRef x As Double, ByRef Y As Double)
		If Not textBoxFull Then
			textBox.Text = textBox.Text & val_Renamed & Environment.NewLine
			' The check runs after the append, so the text can pass the limit by one line plus the
			' marker. For example, 22,490 characters plus a 20-character line and a 2-character
			' newline gives 22,512, which adds the marker and sets the flag.
			If Len(textBox.Text) > 22500 Then
				textBox.Text = textBox.Text & Environment.NewLine & Environment.NewLine & Lt("---------------- Truncated --------------")
				textBoxFull = True
			End If
		End If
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
		'do nothing
	End Sub
	
    Public Sub NewPage()
		'do nothing
	End Sub
	
    Public Function StartDoc(ByRef fileName As String) As Boolean
        textBoxFull = False
        textBox.Text = ""
	End Function
	
    Public Sub SetCopies(ByRef val_Renamed As Short)
		'do nothing
	End Sub
	
    Public Function ScaleWidth() As Double
	End Function
	
    Public Function ScaleHeight() As Double
	End Function
	
    Public Function TEXTWIDTH(ByRef val_Renamed As String) As Double
	End Function
	
    Public Function TEXTHEIGHT(ByRef val_Renamed As String) As Double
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
	
    Public Sub Setfont(ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean)
		
        ' A font that cannot be set is ignored and the previous font stays in place.
        On Error Resume Next
        textBox.Font = modStandardUtils.SetFont(inFontName, inFontSize, inFontBold, inFontItalic, False, False)
	End Sub
	
    Public Sub SetfontExtended(ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean, ByRef inFontStrikeThru As Boolean, ByRef inFontUnderline As Boolean, ByRef inForeColor As Integer)
        ' This has no error guard, unlike Setfont, so a failure reaches the caller. The colour
        ' argument is ignored.
        textBox.Font = modStandardUtils.SetFont(inFontName, inFontSize, inFontBold, inFontItalic, inFontStrikeThru, inFontUnderline)
	End Sub
	
    ''' <summary>
    ''' Every other member that uses the box depends on this call coming first.
    ''' </summary>
    Public Sub SetRealObject(ByRef inTextBox As TextBox)
		textBox = inTextBox
	End Sub
    Public Sub SetScaleMode(ByRef val_Renamed As Short)

    End Sub
	
    Public Function PHYSICALX() As Double
	End Function
	
    Public Function PHYSICALY() As Double
	End Function
	
    Public Sub PrintParagraph(ByVal str_Renamed As String, ByRef xcor As Double, ByRef ycor As Double)
        If Not textBoxFull Then
            textBox.Text = textBox.Text & str_Renamed & Environment.NewLine
            ' PrintParagraph allows up to 25000 characters, more than PrintText's 22500, so which
            ' call crosses the limit decides where truncation begins.
            If Len(textBox.Text) > 25000 Then
                textBox.Text = textBox.Text & Environment.NewLine & Environment.NewLine & Lt("---------------- Truncated --------------")
                textBoxFull = True
            End If
        End If
    End Sub
End Class
