' Holds the program's run options, with Settings_Options as a serializable holder of two string
' options that start empty. Settings sets defaults in its constructor, and ParseCommandLine then
' overrides them from an argument list whose first entry is skipped. Each recognised switch sets a
' field. Unrecognised arguments are joined with single spaces into parsedCommandLine. Any
' exception during parsing makes ParseCommandLine return False, and fields set before the failure
' keep their new values.
Imports System.Security

<Serializable()> _
Public Class Settings_Options
    Public Property OELlineSetting As String = ""
    Public Property AUTOprefixAdded As String = ""
End Class

Friend Class Settings

    ''' <summary>
    ''' Chosen by the existingoutput argument; ooDatestamp is the constructor default, while a
    ''' missing or unknown value selects ooFatalError.
    ''' </summary>
    Enum OutputOption
        ooFatalError
        ooOverwrite
        ooDatestamp
    End Enum

    Public Property CloudStorageTotal As Int32
    Public Property CloudStorageUsed As Int32
    Public Property GeneratedSessionID As String

    Private m_logfile As String
    Private m_fastMode As Boolean
    Private m_quietMode As Boolean
    Private m_CADate As Boolean
    Private m_USDate As Boolean
    Private m_NCOASub As Boolean
    Private m_update As Boolean
    Private m_updateData As Boolean
    ''' <summary>
    ''' Not set in the constructor, so it stays 0 unless an ownerhandle argument is parsed.
    ''' </summary>
    Private m_ownerHandle As Integer
    Private m_existOutputMode As OutputOption
    Private m_useCSort As Boolean
    Private m_useNewVBSort As Boolean
    ''' <summary>
    ''' Stays Nothing until ParseCommands sees at least two entries.
    ''' </summary>
    Private m_parsedCommandLine As String
    Private m_integrationMode As Boolean
    Private m_omrMode As Boolean

    Public ReadOnly Property omrMode() As Boolean
        Get
            Return m_omrMode
        End Get
    End Property

    Public ReadOnly Property integrationMode() As Boolean
        Get
            Return m_integrationMode
        End Get
    End Property

    Public ReadOnly Property parsedCommandLine() As String
        Get
            Return m_parsedCommandLine
        End Get
    End Property

    Public Property logfile() As String
        Get
            Return m_logfile
        End Get
        Set(ByVal value As String)
            m_logfile = value
        End Set
    End Property

    Public Property quietMode() As Boolean
        Get
            Return m_quietMode
        End Get
        Set(ByVal value As Boolean)
            m_quietMode = value
        End Set
    End Property

    Public Property fastMode() As Boolean
        Get
            Return m_fastMode
        End Get
        Set(ByVal value As Boolean)
            m_fastMode = value
        End Set
    End Property

    Public Property Update() As Boolean
        Get
            Return m_update
        End Get
        Set(ByVal value As Boolean)
            m_update = value
        End Set
    End Property

    Public Property UpdateData() As Boolean
        Get
            Return m_updateData
        End Get
        Set(ByVal value As Boolean)
            m_updateData = value
        End Set
    End Property

    Public Property CADate() As Boolean
        Get
            Return m_CADate
        End Get
        Set(ByVal value As Boolean)
            m_CADate = value
        End Set
    End Property

    Public Property USDate() As Boolean
        Get
            Return m_USDate
        End Get
        Set(ByVal value As Boolean)
            m_USDate = value
        End Set
    End Property

    Public Property NCOASub() As Boolean
        Get
            Return m_NCOASub
        End Get
        Set(ByVal value As Boolean)
            m_NCOASub = value
        End Set
    End Property

    Public ReadOnly Property ownerHandle() As Integer
        Get
            Return m_ownerHandle
        End Get
    End Property

    Public Property existOutputMode() As OutputOption
        Get
            Return m_existOutputMode
        End Get
        Set(ByVal value As OutputOption)
            m_existOutputMode = value
        End Set
    End Property

    Public Property useCSort() As Boolean
        Get
            Return m_useCSort
        End Get
        Set(ByVal value As Boolean)
            m_useCSort = value
        End Set
    End Property

    Public Property useNewVBSort() As Boolean
        Get
            Return m_useNewVBSort
        End Get
        Set(ByVal value As Boolean)
            m_useNewVBSort = value
        End Set
    End Property

    ''' <summary>
    ''' Sets every default except ownerHandle, useCSort and useNewVBSort, which keep 0 and False.
    ''' The log file default is built from the application directory path.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        m_logfile = AddDirSep(My.Application.Info.DirectoryPath) & Le("automate.log")
        m_quietMode = False
        m_fastMode = False
        m_CADate = False
        m_USDate = False
        m_NCOASub = False
        m_update = False
        m_updateData = False
        m_existOutputMode = OutputOption.ooDatestamp
        m_integrationMode = False
        m_omrMode = False
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Returns False instead of throwing. For example, "-ownerhandle=abc" fails the Integer
    ''' conversion, and the exception is caught here.
    ''' </summary>
    Public Function ParseCommandLine(ByVal commandList As List(Of String)) As Boolean

        Dim success As Boolean

        Try
            ParseCommands(commandList)
            success = True

        Catch ex As Exception
            success = False
        End Try

        Return success
    End Function

    'Private Methods

    Private Sub ParseCommands(ByRef rawCommands As List(Of String))

        ' Index 0 is never parsed, so with zero or one entry nothing changes.
        If rawCommands.Count <= 1 Then Exit Sub

        Dim strHolder As String
        strHolder = ""

        Dim i As Short

        ' The loop counter is a Short, so a list needing an index above 32767 overflows in the
        ' conversion and ParseCommandLine returns False.
        For i = 1 To CType(rawCommands.Count - 1, Short)
            If Not ParseParameter(rawCommands(i)) Then
                ' Trimming before each append keeps one space between items:
                ' {"app","-fast","in.txt","out.txt"} builds " in.txt", then "in.txt out.txt". The
                ' raw argument is kept, dash included.
                strHolder = strHolder.Trim & (" " + rawCommands(i))
            End If
        Next

        m_parsedCommandLine = (strHolder.Trim)

    End Sub 'ParseCommands

    Private Function ParseParameter(ByVal arg As String) As Boolean

        Dim pTmp() As String 'For holding the argument and the value
        Dim argument As String
        Dim value As String

        ' The split is on every '=', so only the text up to a second '=' is used as the value:
        ' "logfile=a=b" gives "a".
        pTmp = Split(arg, "=")

        ' Only one leading dash is removed, so "--fast" stays "-fast" and is unrecognised, while a
        ' bare "fast" is accepted.
        If InStr(1, pTmp(0), "-") = 1 Then
            pTmp(0) = Right(pTmp(0), pTmp(0).Length - 1)
        End If

        argument = pTmp(0)
        ' Without '=' the value is Nothing, which only matters to existingoutput, ownerhandle and
        ' logfile.
        If pTmp.Length - 1 < 1 Then
            value = Nothing
        Else
            value = pTmp(1)
        End If

        Dim retValue As Boolean = True
        ' The name is trimmed and lower-cased, and the on/off switches ignore any value, so
        ' "-FAST=no" still turns fast mode on.
        Select Case argument.Trim.ToLower
            Case "existingoutput"
                Select Case LCase(value)
                    Case "overwrite"
                        m_existOutputMode = OutputOption.ooOverwrite
                    Case "error"
                        m_existOutputMode = OutputOption.ooFatalError
                    Case "datestamp"
                        m_existOutputMode = OutputOption.ooDatestamp
                    Case Else
                        m_existOutputMode = OutputOption.ooFatalError
                End Select
            Case "fast"
                m_fastMode = True
            Case "quiet"
                m_quietMode = True
            Case "update"
                m_update = True
            Case "updatedata"
                m_updateData = True
            Case "cadate"
                m_CADate = True
            Case "usdate"
                m_USDate = True
            Case "ncoasub"
                m_NCOASub = True
            Case "ownerhandle"
                m_ownerHandle = CType(value, Integer)
            Case "logfile"
                ' "-logfile" with no value sets the path to Nothing and replaces the default.
                m_logfile = value
            Case "c"
                m_useCSort = True
            Case "vb"
                m_useNewVBSort = True
            Case "integration"
                m_integrationMode = True
            Case "omr"
                m_omrMode = True
            Case Else
                ' Returning False tells ParseCommands to keep the argument in parsedCommandLine.
                retValue = False
        End Select
        Return retValue
    End Function

End Class
