''' <summary>
''' Public Short language constants, visible project-wide as module members.
''' </summary>
Module modInitConstant
	Public Const ENGLISH As Short = 1
	Public Const FRENCH As Short = 2
	Public Const TOENGLISH As Short = 4
End Module
