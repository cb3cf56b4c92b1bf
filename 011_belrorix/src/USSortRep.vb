''' <summary>
''' Runs sort-report jobs described by an XML string and relays progress through the CurrentStatus
''' event. Each public entry point resets the global gReg, parses the XML into USSortOptions and
''' EFileOptions, opens the options' Access database and passes both option sets plus this instance
''' to a report routine, which reports progress back through SetCurrentStatus. Doit returns error
''' text, or an empty string on success. The Boolean entry points instead send any error text out as
''' a status with percent 0 and return False.
''' </summary>
Public Class USSortRep

    Public Event CurrentStatus(ByVal percent As Double, ByVal title As String)

    ' call backs to update progress to folder form
    Public Sub SetCurrentStatus(ByVal title As String, ByVal percent As Double)
        ' The argument order here is swapped relative to the event: title then percent in, percent
        ' then title out.
        RaiseEvent CurrentStatus(percent, title)
    End Sub

    ''' <summary>
    ''' Calls modUSReportsV2.CreateAllSortReports()
    ''' Calls CreateMailDat() unless DoMailDat option is false
    ''' </summary>
    ''' <param name="xmlString"></param>
    ''' <returns></returns>
    Public Function Doit(ByVal xmlString As String) As String
        ' Replaced before parsing on every call, so any previous registry object is dropped.
        gReg = New WinRegistry

        Dim result As String

        Dim sOptions = New USSortOptions()
        Dim eOptions = New EFileOptions()
        If Input_From_Xml(xmlString, sOptions, eOptions) = False Then
            Return "Failed to load xml"
        End If

        ' The Using block closes the database even when an error string is returned early.
        Using db As New DBOLE(sOptions.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
            result = CreateAllSortReports(db, sOptions, eOptions, Me)
            ' An empty string means success, so a report failure returns before the MailDat step.
            If "" <> result Then
                Return result
            End If

            If sOptions.DoMailDat = True Then
                result = CreateMailDat(db, sOptions, eOptions, Me)
                If "" <> result Then
                    Return result
                End If
            End If
        End Using

        Return ""
    End Function

    ''' <summary>
    ''' Calls CreateMailDat
    ''' </summary>
    ''' <param name="xmlString"></param>
    ''' <returns></returns>
    Public Function DoOnlyMailDat(ByRef xmlString As String) As Boolean
        gReg = New WinRegistry

        Dim result As String

        Dim sOptions = New USSortOptions()
        Dim eOptions = New EFileOptions()
        If Input_From_Xml(xmlString, sOptions, eOptions) = False Then
            Return False
        End If

        Using db As New DBOLE(sOptions.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
            result = CreateMailDat(db, sOptions, eOptions, Me)
            If "" <> result Then
                ' Error text goes out as a status title with percent 0.
                SetCurrentStatus(result, 0)
                Return False
            End If
        End Using

        Return True
    End Function

    Public Function DoShippingServicesOnly(ByRef xmlString As String) As Boolean
        gReg = New WinRegistry

        Dim result As String

        Dim sOptions = New USSortOptions()
        Dim eOptions = New EFileOptions()
        If Input_From_Xml(xmlString, sOptions, eOptions) = False Then
            Return False
        End If

        ' Opened read-only, unlike the other entry points.
        Using db As New DBOLE(sOptions.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")

            ' Any other piece type, or the flag being off, returns False without raising a status.
            If (sOptions.PieceType = "PARCEL" Or sOptions.PieceType = "IRREGULARPARCEL") And sOptions.DoShippingServicesFile = True Then
                SetCurrentStatus(Lt("Creating Reports - Shipping Service & Package Manifest File"), 80)
                result = modPackageServices.GenerateShippingServicesFile(db, sOptions, eOptions, Me)
                If "" <> result Then
                    SetCurrentStatus(result, 0)
                    Return False
                End If
            Else
                Return False
            End If

        End Using

        Return True
    End Function

    ''' <summary>
    ''' This function only used by the REST application to launch PDX from console
    ''' </summary>
    ''' <returns></returns>
    Public Function OpenPDX() As String
        gReg = New WinRegistry

        ' The form is disposed after LaunchPDX returns its string.
        Using f As FormPDX = New FormPDX
            Return f.LaunchPDX
        End Using
    End Function

End Class
