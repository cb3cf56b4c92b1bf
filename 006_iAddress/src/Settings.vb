' Collects run options from a command-line argument list, starting from defaults set in the
' constructor. ParseCommandLine passes the list to ParseCommands, which skips the first entry and
' hands each remaining one to ParseParameter. Recognized switches set private fields, and
' unrecognized arguments are joined, space separated, into parsedCommandLine. The properties then
' expose those fields, several of them read-only so they change only through parsing.
Option Compare Text
Option Strict On
Option Explicit On
Imports System
Imports System.Collections.Generic

Friend Class Settings
    Public Property CloudStorageTotal As Integer
    Public Property CloudStorageUsed As Integer

    Private m_logfile As String

    Private m_fastMode As Boolean
    Private m_quietMode As Boolean
    Private m_CADate As Boolean
    Private m_USDate As Boolean
    Private m_NCOASub As Boolean
    Private m_update As Boolean
    Private m_updateData As Boolean '3.02n; Internet Update; May 18, 2016
    ''' <summary>
    ''' Not set by the constructor, so it stays 0 unless an ownerhandle= argument is given.
    ''' </summary>
    Private m_ownerHandle As Integer
    Public Property GeneratedSessionID As String
    Private m_existOutputMode As OutputOption
    Private m_useCSort As Boolean
    Private m_useNewVBSort As Boolean
    ''' <summary>
    ''' Stays Nothing, not empty, when the list has fewer than two entries, because ParseCommands
    ''' assigns it only inside its Count check.
    ''' </summary>
    Private m_parsedCommandLine As String
    Private m_integrationMode As Boolean '3.02n; Integration server option; Jun 02, 2016
    Private m_omrMode As Boolean '3.02n; OMR option; Jun 02, 2016

    Private Sub Class_Initialize_Renamed()
        ' The default log sits in the application's directory; a logfile= argument replaces it,
        ' and logfile given with no "=" value sets it to Nothing.
        m_logfile = AddDirSep(My.Application.Info.DirectoryPath) & Le("automate.log")
        m_quietMode = False
        m_fastMode = False
        m_CADate = False
        m_USDate = False
        m_NCOASub = False
        m_update = False
        m_updateData = False
        ' Default is ooDatestamp, while an unrecognized existingoutput value selects ooFatalError
        ' instead.
        m_existOutputMode = OutputOption.ooDatestamp
        m_integrationMode = False '3.02n; Integration server option; Jun 02, 2016
        m_omrMode = False '3.02n; OMR option; Jun 02, 2016
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Enum OutputOption
        ooFatalError
        ooOverwrite
        ooDatestamp
    End Enum

    Public ReadOnly Property omrMode() As Boolean
        Get
            omrMode = m_omrMode
        End Get
    End Property

    Public ReadOnly Property integrationMode() As Boolean
        Get
            integrationMode = m_integrationMode
        End Get
    End Property

    Public ReadOnly Property parsedCommandLine() As String
        Get
            parsedCommandLine = m_parsedCommandLine
        End Get
    End Property

    ''' <summary>
    ''' Returns False when parsing throws, for example on a non-numeric ownerhandle; fields set by
    ''' earlier arguments keep their new values, later arguments are not read, and parsedCommandLine
    ''' is not assigned.
    ''' </summary>
    Public Function ParseCommandLine(ByVal commandList As System.Collections.Generic.List(Of String)) As Boolean
        Try

            ParseCommands(commandList)


            ParseCommandLine = True

        Catch ex As Exception

            ParseCommandLine = False

        End Try


    End Function

    Private Sub ParseCommands(ByRef rawCommands As System.Collections.Generic.List(Of String))
        Dim rawCommand As String
        Dim i As Short

        ' Index 0 is never examined; with zero or one entries no parsing happens.
        If rawCommands.Count > 1 Then

            rawCommand = ""
            ' The counter is a Short, so a list with more than 32768 entries overflows the CShort
            ' conversion and the exception surfaces as a False result from ParseCommandLine.
            For i = 1 To CShort(rawCommands.Count - 1) Step +1

                If ParseParameter(rawCommands.Item(i)) = False Then
                    ' Example: {"prog", "in.txt", "-fast", "out.txt"} builds " in.txt", then
                    ' "in.txt out.txt"; trimming before each append and once at the end keeps one
                    ' space between items and none at the ends.
                    rawCommand = rawCommand.Trim & " " & rawCommands.Item(i)
                End If
            Next i
            m_parsedCommandLine = rawCommand.Trim
        End If
    End Sub

    Private Function ParseParameter(ByVal arg As String) As Boolean
        Dim s() As String
        Dim k As String
        Dim v As String
        Dim f As Boolean

        ' Splits on every "=" but only the first two pieces are used, so "logfile=a=b" yields the
        ' value "a".
        s = Split(arg, "=")
        ' Only one leading dash is removed, so "--fast" becomes "-fast" and is treated as
        ' unrecognized; a name with no dash is accepted too.
        If InStr(1, s(0), "-") = 1 Then s(0) = Right(s(0), s(0).Length - 1)
        ' Without "=", v is Nothing, so existingoutput alone falls to the Case Else branch below.
        If s.Length - 1 >= 1 Then v = s(1) Else v = Nothing

        f = True
        ' Names are trimmed and lowercased first, so "-FAST" and "-fast " both match.
        Select Case s(0).Trim.ToLower
            Case "existingoutput"
                Select Case LCase(v)
                    Case "overwrite"
                        m_existOutputMode = OutputOption.ooOverwrite
                    Case "error"
                        m_existOutputMode = OutputOption.ooFatalError
                    Case "datestamp"
                        m_existOutputMode = OutputOption.ooDatestamp
                    Case Else

                        m_existOutputMode = OutputOption.ooFatalError
                End Select
            ' Each flag switch only ever sets its field to True; no argument turns one off.
            Case "fast"
                m_fastMode = True
            Case "quiet"
                m_quietMode = True
            Case "update"
                m_update = True
            Case "updatedata" '3.02n; Internet Update; May 18, 2016
                m_updateData = True
            Case "cadate"
                m_CADate = True
            Case "usdate"
                m_USDate = True

            Case "ncoasub"
                m_NCOASub = True
            Case "ownerhandle"
                ' CInt rounds fractional text and throws on non-numeric text, which ends parsing
                ' through the exception path in ParseCommandLine.
                m_ownerHandle = CInt(v)
            Case "logfile"
                m_logfile = v
            ' "c" and "vb" set separate flags; both can be True together and nothing here chooses
            ' between them.
            Case "c"
                m_useCSort = True
            Case "vb"
                m_useNewVBSort = True
            Case "integration"
                m_integrationMode = True '3.02n; Integration server option; Jun 02, 2016
            Case "omr"
                m_omrMode = True '3.02n; OMR option; Jun 02, 2016
            Case Else
                ' A False result tells ParseCommands to keep the argument in the leftover command
                ' line.
                f = False
        End Select

        Return f
    End Function

    Public Property logfile() As String
        Get

            logfile = m_logfile
        End Get
        Set(ByVal value As String)
            m_logfile = value
        End Set
    End Property

    Public Property quietMode() As Boolean
        Get
            quietMode = m_quietMode
        End Get
        Set(ByVal value As Boolean)
            Me.m_quietMode = value
        End Set
    End Property

    Public Property fastMode() As Boolean
        Get
            fastMode = m_fastMode
        End Get
        Set(ByVal value As Boolean)
            Me.m_fastMode = value
        End Set
    End Property

    Public Property Update() As Boolean
        Get
            Update = m_update
        End Get
        Set(ByVal value As Boolean)
            Me.m_update = value
        End Set
    End Property

    'START: 3.02n; Internet Update; May 18, 2016
    Public Property UpdateData() As Boolean
        Get
            UpdateData = Me.m_updateData
        End Get
        Set(ByVal value As Boolean)
            Me.m_updateData = value
        End Set

    End Property 'END: 3.02n; Internet Update; May 18, 2016

    Public Property CADate() As Boolean
        Get
            CADate = m_CADate
        End Get
        Set(ByVal value As Boolean)
            Me.m_CADate = value
        End Set
    End Property

    Public Property USDate() As Boolean
        Get
            USDate = m_USDate
        End Get
        Set(ByVal value As Boolean)
            Me.m_USDate = value
        End Set
    End Property

    Public Property NCOASub() As Boolean
        Get
            NCOASub = m_NCOASub
        End Get
        Set(ByVal value As Boolean)
            Me.m_NCOASub = value
        End Set
    End Property

    Public ReadOnly Property ownerHandle() As Integer
        Get
            ownerHandle = m_ownerHandle
        End Get
    End Property

    Public Property existOutputMode() As OutputOption
        Get
            existOutputMode = m_existOutputMode
        End Get
        Set(ByVal value As OutputOption)
            Me.m_existOutputMode = value
        End Set
    End Property

    Public Property useCSort() As Boolean
        Get
            useCSort = m_useCSort
        End Get
        Set(ByVal value As Boolean)
            Me.m_useCSort = value
        End Set
    End Property

    Public Property useNewVBSort() As Boolean
        Get
            useNewVBSort = m_useNewVBSort
        End Get
        Set(ByVal value As Boolean)
            Me.m_useNewVBSort = value
        End Set
    End Property

End Class
