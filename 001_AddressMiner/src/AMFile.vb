' Keeps a file's full path and its parts (folder, name with extension, name without extension, and
' extension) in step, so that setting any one part rebuilds the parts that depend on it. Setting
' file splits the full path into every other part. Setting the name, the bare name or the
' extension rebuilds the name and the full path against the current folder. Setting the folder
' rebuilds only the full path.
Option Strict Off
Option Explicit On

Friend Class AMFile

	Dim mvarfileName As String 'local copy
	Dim mvarfilePath As String 'local copy
	Dim mvarfileExt As String 'local copy
	Dim mvarfile As String 'local copy
	Dim mvarfileNameOnly As String 'local copy

	Public Property fileNameOnly() As String
		Get
			fileNameOnly = mvarfileNameOnly
		End Get
		Set(ByVal Value As String)
			mvarfileNameOnly = Value
			mvarfileName = mvarfileNameOnly & mvarfileExt
			' AddDirSep is applied on every rebuild, so a folder may be stored with or without a
			' trailing separator.
			mvarfile = AddDirSep(mvarfilePath) & mvarfileName
		End Set
	End Property

	Public Property file() As String
		Get
			file = mvarfile
		End Get
		Set(ByVal Value As String)
			mvarfile = Value
			mvarfileName = StripPathName(mvarfile)
			mvarfileExt = StripButExtension(mvarfile)
			mvarfilePath = StripFileName(mvarfile)
			mvarfileNameOnly = StripExtension(mvarfileName)
		End Set
	End Property

	Public Property fileExt() As String
		Get
			fileExt = mvarfileExt
		End Get
		Set(ByVal Value As String)
			mvarfileExt = Value
			mvarfileName = mvarfileNameOnly & mvarfileExt
			mvarfile = AddDirSep(mvarfilePath) & mvarfileName
		End Set
	End Property

	Public Property filepath() As String
		Get
			filepath = mvarfilePath
		End Get
		Set(ByVal Value As String)
			mvarfilePath = Value
			mvarfile = AddDirSep(mvarfilePath) & mvarfileName
		End Set
	End Property

	Public Property fileName() As String
		Get
			fileName = mvarfileName
		End Get
		Set(ByVal Value As String)
			mvarfileName = Value
			mvarfileNameOnly = StripExtension(mvarfileName)
			mvarfileExt = StripButExtension(mvarfileName)
			mvarfile = AddDirSep(mvarfilePath) & mvarfileName
		End Set
	End Property


	Public Sub GenerateFolder()
		' Assigns through the filepath property, so the full path is rebuilt with the new folder;
		' the parentheses pass copies of both values rather than the properties themselves.
		filepath = generateFolderName((filepath), (fileNameOnly))
	End Sub


End Class
