' Holds the settings for an address-mining run as serializable auto-properties, each starting at
' false, an empty string or zero until it is set.
Option Strict On
<Serializable()> Public Class AddressMinerOptions
    Public Property admRun As Boolean = False
    Public Property admLabelFile As Boolean = False
    Public Property admInputFile As String = ""
    Public Property admRejectFile As String = ""
    Public Property admLabelType As String = ""
    ''' <summary>
    ''' Int16 caps these counts at 32767, and with Option Strict a wider integer must be converted
    ''' explicitly before it can be assigned.
    ''' </summary>
    Public Property admLabelFixedLines As Int16 = 0
    Public Property admHasHeader As Boolean = False
    Public Property admFieldsPre As Int16 = 0
    Public Property admFieldsPost As Int16 = 0

End Class
