' Holds the settings for one duplicate-detection run as serializable properties with defaults, and
' gives callers an independent deep copy through Clone. Clone writes the whole object into a
' memory stream with BinaryFormatter and reads it back. Nested objects such as priorities and
' killFileList are therefore copied rather than shared, and every property type must be marked
' serializable or Serialize throws.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

<Serializable()>
Public Class DupeOptions
    Implements ICloneable

    Public Property doDupe As Boolean = False

    Public Property checkAddress1 As Boolean = True
    Public Property checkAddress2 As Boolean = False
    Public Property checkFname As Boolean = False
    Public Property checkLname As Boolean = False
    Public Property checkCity As Boolean = False
    Public Property checkPC As Boolean = True
    Public Property checkZip As Boolean = True
    Public Property checkProv As Boolean = True
    Public Property checkState As Boolean = True
    Public Property checkName1 As Boolean = False
    Public Property checkName2 As Boolean = False
    Public Property checkName3 As Boolean = False
    Public Property percentMatch As Double = 75.0
    Public Property partialName As Boolean = False

    Public Property ignoreRural As Boolean = False
    Public Property LVRNoAddress As Boolean = False
    Public Property performPreCorrection As Boolean = True
    Public Property quickDupe As Boolean = False
    Public Property blankNamesAreDupes As Boolean = True
    Public Property doubleBlankExclude As Boolean = False
    Public Property deleteDupes As Boolean = False
    Public Property dupeReportFilename As String = ""
    Public Property commonReportFilename As String = ""
    Public Property exportDuplicate As Boolean = False
    Public Property exportCommon As Boolean = False
    Public Property exportDupes As Boolean = False
    Public Property exportDupesPlusOriginal As Boolean = False

    Public Property subtract As Boolean = False
    ''' <summary>
    ''' Each instance starts with its own DupePriorities object, and a clone gets a separate one
    ''' rather than a shared reference.
    ''' </summary>
    Public Property priorities As New DupePriorities
    Public Property userLang As Boolean = False
    Public Property sequential As Boolean = False

    Public Property killFile As Int16 = 0
    Public Property killFileList As New List(Of Integer)
#Region "Constructor"
    Public Sub New()

    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        Dim s As New MemoryStream()
        Dim f As New BinaryFormatter()
        f.Serialize(s, Me)
        ' Serialize leaves the stream position at the end, so rewinding to the start is what lets
        ' Deserialize read back the data just written.
        s.Seek(0, SeekOrigin.Begin)
        ' The return type is Object because of ICloneable, so callers must cast the result back to
        ' DupeOptions.
        Return f.Deserialize(s)
    End Function
#End Region


End Class
