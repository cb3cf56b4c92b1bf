''' <summary>
''' Shows categorized message boxes and stores or reads single settings in the Access Save table,
''' keyed by Idx. IAddressMessageErr and iAddressMessage build the same text and box style, one from
''' explicit error fields and the other from an ErrObject, and both return the MsgBox result.
''' SaveField runs a count query and then an update or an insert. The two LoadStringSpecific
''' overloads read a value back, and one of them opens its own read-only connection for the read.
''' </summary>
Module modQRCCustom

    ''' <summary>
    ''' The error number, description and source are added to the message only when errNumber is
    ''' nonzero, and a tag chosen by msgType is then put in front. The result is 0 without any box
    ''' for mtloginfo, or when SilenceMode or SimulationMode is 1 at compile time; otherwise it is
    ''' the button code from MsgBox.
    ''' </summary>
    Public Function IAddressMessageErr(ByVal msgType As modGenericError.MessageType, ByVal text As String, ByVal title As String, Optional ByVal errNumber As Integer = 0, Optional ByVal errDescription As String = "", Optional ByVal errSource As String = "") As Short
        Dim msg As String
        Dim style As Short

        If errNumber <> 0 Then
            msg = Lt("Error:") & " " & errNumber & Environment.NewLine & errDescription & Environment.NewLine & Lt("Source:") & " " & errSource & Environment.NewLine & text
        Else
            msg = text
        End If


        If String.IsNullOrEmpty(title) Then title = "iAddress™"
        ' A type not handled here leaves style at 0, which is a plain OK box, and adds no tag.
        Select Case msgType
            Case modGenericError.MessageType.mtInformation
                style = MsgBoxStyle.Information + MsgBoxStyle.OkOnly
                msg = Lt("[Info]") & " " & msg
            Case modGenericError.MessageType.mtQuestionYesNo
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNo
                msg = Lt("[Prompt]") & " " & msg
            Case modGenericError.MessageType.mtQuestionYesNoCancel
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel
                msg = Lt("[Prompt]") & " " & msg
            Case modGenericError.MessageType.mtWarningOKOnly
                style = MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation
                msg = Lt("[Warning]") & " " & msg
            Case modGenericError.MessageType.mtWarningOKCancel
                style = MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation
                msg = Lt("[Warning]") & " " & msg
            Case modGenericError.MessageType.mtFatal
                style = MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly
                msg = Lt("[Fatal]") & " " & msg
        End Select
        ' mtloginfo exits after the text is built, so nothing is shown and 0 is returned.
        If msgType = modGenericError.MessageType.mtloginfo Then Exit Function

#If SilenceMode = 1 Or SimulationMode = 1 Then
#Else
        IAddressMessageErr = MsgBox(msg, style, title)
#End If

    End Function

    ''' <summary>
    ''' Same layout as IAddressMessageErr, but the error block appears whenever myerr is not
    ''' Nothing. The number and description come from the global Err object, and only the source
    ''' comes from myerr.
    ''' </summary>
    Public Function iAddressMessage(ByVal myerr As ErrObject, ByVal msgType As modGenericError.MessageType, ByVal text As String, ByVal title As String) As Short
        Dim msg, typ, src As String
        Dim errnum As Integer
        Dim style As Short
        If Not myerr Is Nothing Then
            typ = Err.Description
            errnum = Err.Number
            src = myerr.Source
            msg = Lt("Error:") & " " & errnum & Environment.NewLine & typ & Environment.NewLine & Lt("Source:") & " " & src & Environment.NewLine & text
        Else
            msg = text
        End If


        ' Trim makes a title of only spaces count as blank, whereas IAddressMessageErr replaces
        ' only an empty or Nothing title.
        If Trim(title) = vbNullString Then title = "iAddress™"
        Select Case msgType
            Case modGenericError.MessageType.mtInformation
                style = MsgBoxStyle.Information + MsgBoxStyle.OkOnly
                msg = Lt("[Info]") & " " & msg
            Case modGenericError.MessageType.mtQuestionYesNo
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNo
                msg = Lt("[Prompt]") & " " & msg
            Case modGenericError.MessageType.mtQuestionYesNoCancel
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel
                msg = Lt("[Prompt]") & " " & msg
            Case modGenericError.MessageType.mtWarningOKOnly
                style = MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation
                msg = Lt("[Warning]") & " " & msg
            Case modGenericError.MessageType.mtWarningOKCancel
                style = MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation
                msg = Lt("[Warning]") & " " & msg
            Case modGenericError.MessageType.mtFatal
                style = MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly
                msg = Lt("[Fatal]") & " " & msg
        End Select
        If msgType = modGenericError.MessageType.mtloginfo Then Exit Function

#If SilenceMode = 1 Or SimulationMode = 1 Then
#Else
        iAddressMessage = MsgBox(msg, style, title)
#End If

    End Function
    ''' <summary>
    ''' Updates the row for Idx if one exists, otherwise inserts it. A Nothing key is stored as an
    ''' empty string and the value is cut to 255 characters. Any error is shown in a warning
    ''' message and is not raised. OLE DB binds by position, so parameters are added in each statement's
    ''' own placeholder order.
    ''' </summary>
    Public Sub SaveField(ByVal db As DBOLE, ByVal pIdx As String, ByVal pValue As String)
        Dim recFound As Boolean = False
        Try
            Using cmd As New OleDb.OleDbCommand("select count(*) as cc from Save where Idx=@idx", db.connection)
                cmd.Parameters.Add("@idx", OleDb.OleDbType.VarWChar).Value = If(pIdx, String.Empty)
                Using reader = cmd.ExecuteReader
                    reader.Read()
                    ' More than one matching row also counts as found, and the update then changes
                    ' every one of them.
                    recFound = 0 < FVI(reader, "cc")
                End Using
            End Using
            If recFound Then
                Using updateCmd As New OleDb.OleDbCommand("update Save set [Value]=@value where Idx=@idx", db.connection)
                    updateCmd.Parameters.Add("@value", OleDb.OleDbType.VarWChar).Value = Left(pValue, 255)
                    updateCmd.Parameters.Add("@idx", OleDb.OleDbType.VarWChar).Value = If(pIdx, String.Empty)
                    updateCmd.ExecuteNonQuery()
                End Using
            Else
                ' INSERT with a SELECT and no FROM adds exactly one row built from the two
                ' parameters.
                Using insertCmd As New OleDb.OleDbCommand("insert into Save (Idx, [Value]) select @idx, @value", db.connection)
                    insertCmd.Parameters.Add("@idx", OleDb.OleDbType.VarWChar).Value = If(pIdx, String.Empty)
                    insertCmd.Parameters.Add("@value", OleDb.OleDbType.VarWChar).Value = Left(pValue, 255)
                    insertCmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            IAddressMessageErr(modGenericError.MessageType.mtWarningOKOnly, Lt("The setting could not be saved.") & " " & If(pIdx, String.Empty), "", Err.Number, ex.Message, ex.Source)
        End Try
    End Sub
    ''' <summary>
    ''' Opens a read-only connection that is disposed after the read, and delegates the query to the
    ''' overload that takes an open DBOLE.
    ''' </summary>
    Public Function LoadStringSpecific(ByVal pIdx As String, ByVal dbPath As String) As String
        Using db As New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
            Return LoadStringSpecific(pIdx, db)
        End Using
    End Function
    ''' <summary>
    ''' Returns the Value of the first matching row, or an empty string when Idx has no row. A
    ''' Nothing key looks up the empty-string key, which is how SaveField stores it.
    ''' </summary>
    Public Function LoadStringSpecific(ByVal pIdx As String, ByRef db As DBOLE) As String
        Using readCmd As New OleDb.OleDbCommand
            readCmd.Connection = db.connection
            readCmd.CommandText = "select Value from Save where Idx=@idx"
            readCmd.Parameters.Add("@idx", OleDb.OleDbType.VarWChar).Value = If(pIdx, String.Empty)
            Using reader As OleDb.OleDbDataReader = readCmd.ExecuteReader
                ' HasRows guards the Read, so a missing key falls through to the empty-string
                ' return.
                If reader.HasRows Then
                    reader.Read()
                    Return FVS(reader, "Value")
                End If
            End Using
        End Using
        Return String.Empty
    End Function

End Module
