' Shared language constants; the values 1, 2 and 4 are distinct powers of two.
Option Strict Off
Option Explicit On
Module modInitConstant
	Public Const ENGLISH As Short = 1
	Public Const FRENCH As Short = 2
	Public Const TOENGLISH As Short = 4
	
End Module
