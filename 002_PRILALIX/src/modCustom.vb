' With Option Strict Off, declarations such as the constants below, which have no As clause,
' compile without an explicit type.
Option Strict Off
Option Explicit On
Module modCustom
	
	
    'Modules for FENVIREL report writer

	Public Const REGISTRY_BASE_PATH As String = "SOFTWARE\Flagship\"
	Public Const REGISTRY_APP_SECTION As String = "iAddress"
	
	''' <summary>
	''' One shared instance, created when the module is first used and reachable from anywhere in
	''' the program as C.
	''' </summary>
	Public C As New Constants
	
    'Font sizes for PDF generation
    Public Const STATIC_FONT_SIZE_ARIAL5 = 1.993196
    Public Const STATIC_FONT_SIZE_ARIAL6 = 2.41653
    Public Const STATIC_FONT_SIZE_ARIAL7 = 2.786947
    Public Const STATIC_FONT_SIZE_ARIAL8 = 3.175003
    Public Const STATIC_FONT_SIZE_ARIAL9 = 3.510142
    Public Const STATIC_FONT_SIZE_ARIAL10 = 3.986393
    Public Const STATIC_FONT_SIZE_ARIAL11 = 4.35681
    Public Const STATIC_FONT_SIZE_ARIAL12 = 4.744866
    Public Const STATIC_FONT_SIZE_ARIAL13 = 5.1682
    Public Const STATIC_FONT_SIZE_ARIAL14 = 5.538617
    Public Const STATIC_FONT_SIZE_ARIAL15 = 5.891395
    Public Const STATIC_FONT_SIZE_ARIAL16 = 6.314728
    Public Const STATIC_FONT_SIZE_ARIAL17 = 6.685145
    Public Const STATIC_FONT_SIZE_ARIAL18 = 7.108479
    Public Const STATIC_FONT_SIZE_ARIAL19 = 7.443618
    Public Const STATIC_FONT_SIZE_ARIAL20 = 7.919869
    Public Const STATIC_FONT_SIZE_ARIAL21 = 8.21973
    Public Const STATIC_FONT_SIZE_ARIAL22 = 8.643064
    Public Const STATIC_FONT_SIZE_ARIAL23 = 9.013481
    Public Const STATIC_FONT_SIZE_ARIAL24 = 9.436815
    Public Const STATIC_FONT_SIZE_ARIAL25 = 9.824871
    Public Const STATIC_FONT_SIZE_ARIAL26 = 10.2482
    Public Const STATIC_FONT_SIZE_ARIAL27 = 10.61862
    Public Const STATIC_FONT_SIZE_ARIAL28 = 11.04195
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD5 = 2.081391
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD6 = 2.504725
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD7 = 2.928058
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD8 = 3.298476
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD9 = 3.721809
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD10 = 4.109865
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD11 = 4.533199
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD12 = 4.868338
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD13 = 5.291672
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD14 = 5.679728
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD15 = 6.103062
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD16 = 6.473479
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD17 = 6.949729
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD18 = 7.320146
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD19 = 7.655285
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD20 = 8.043342
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD21 = 8.466675
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD22 = 8.854731
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD23 = 9.278065
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD24 = 9.648481
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD25 = 10.12473
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD26 = 10.49515
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD27 = 10.88321
    Public Const STATIC_FONT_SIZE_ARIAL_BOLD28 = 11.34182
	
	''' <summary>
	''' Hands back its argument unchanged, so an empty string stays empty and Nothing stays Nothing.
	''' </summary>
	Public Function lt(ByVal val As String) As String
		lt = val
	End Function
	
	''' <summary>
	''' Works the same way as lt and returns the input string as is.
	''' </summary>
	Public Function le(ByVal val As String) As String
		le = val
	End Function
End Module
