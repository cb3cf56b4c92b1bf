Option Explicit On
Option Strict On
Option Infer Off

Public Class Subscription
    ''' <summary>Product ids of the subscriptions that menu items check, as Product numbers them.</summary>
    Public Enum ProductCodes As Short
        iFuse = Product.IADDRESS_IFUSE
    End Enum

    Public ReadOnly Property Productid As Short
    Public ReadOnly Property Type As String

    Public Property StartDate As DateTime
    Public Property EndDate As DateTime

    Public Property RecordsRemaining As Integer

    Public ReadOnly Property KnownProduct As Boolean
    Public ReadOnly Property ProductName As String

    Public Sub New()
        _Productid = 0
        RecordsRemaining = 0
        StartDate = New DateTime(0)
        EndDate = New DateTime(0)
    End Sub

    Public Sub New(pipeDelimitedList As String)
        Dim sL() As String = pipeDelimitedList.Split("|"c)
        If (5 = sL.Length) Then
            Try
                _Productid = Convert.ToInt16(sL(0))
                _Type = sL(1)
                StartDate = GetDateFromStandardDate(sL(2))
                EndDate = GetDateFromStandardDate(sL(3))
                RecordsRemaining = Convert.ToInt32(sL(4))

                _ProductName = Product.GetProductName(Productid)
                _KnownProduct = Not ProductName.StartsWith(Lt("Unknown Product")) AndAlso Not ProductName.StartsWith(Le("Unknown Product"))
                Return
            Catch ex As Exception
            End Try
        End If
        _Productid = 0
        RecordsRemaining = 0
        StartDate = New DateTime(0)
        EndDate = New DateTime(0)
    End Sub

    ''' <summary>
    ''' Claim a subscription for this installation.
    ''' </summary>
    Public Shared Function ClaimSubscription(productid As Short) As String
        Dim result As String = String.Empty
        Using wcGet As New WebClientEx
            wcGet.AddParameters({"action=CLAIM", "product=" & productid.ToString}, GetUserPasswordScodeArray())
            result = wcGet.Post(C.SERVER_SASWL_URL(), "ClaimSubscription", wcGet.GetParameters, False)
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Retrieve new subscription claimed to this installation.
    ''' </summary>
    Public Shared Sub UpdateLocalSubscriptionsClaimed()

        ' XP cannot use packages for now and therefore no subscription checking
        If (6 > Environment.OSVersion.Version.Major) Then
            Return
        End If

        Try
            Dim response As String
            Using wcGet As New WebClientEx
                wcGet.AddParameters({"action=ALLSUBSCLAIMED"}, GetUserPasswordScodeArray())
                response = wcGet.Post(C.SERVER_SASWL_URL(), "AccountWL", wcGet.GetParameters, False)
            End Using
            WriteSubscriptionFile(response)
        Catch ex As Exception
            D.FileLog("Subscription.log", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sorta temporary, and not cached for alternate credential verification.
    ''' </summary>
    Public Shared Function ReadSubscriptionsClaimedByUser(alternateUsername As String) As Byte()
        ' XP cannot use packages for now and therefore no subscription checking
        If (6 > Environment.OSVersion.Version.Major) Then
            Return Nothing
        End If

        Try
            Dim response As String
            Using wcGet As New WebClientEx
                wcGet.AddParameters({"action=ALLSUBSCLAIMEDUSER", "altUser=" & alternateUsername}, GetUserPasswordScodeArray())
                response = wcGet.Post(C.SERVER_SASWL_URL(), "AccountWL", wcGet.GetParameters, False)
            End Using
            Return CreateSubscriptionFileBytesFromData(response)
        Catch ex As Exception
            D.FileLog("Subscription.log", ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Retrieve new subscription records for the customer.
    ''' </summary>
    Public Shared Sub UpdateLocalSubscription()
        ' XP cannot use packages for now and therefore no subscription checking
        If (6 > Environment.OSVersion.Version.Major) Then
            Return
        End If

        Try
            Dim response As String
            Using wcGet As New WebClientEx
                wcGet.AddParameters({"action=ALLSUB"}, GetUserPasswordScodeArray())
                response = wcGet.Post(C.SERVER_SASWL_URL(), "AccountWL", wcGet.GetParameters, False)
            End Using
            WriteSubscriptionFile(response)
        Catch ex As Exception
            D.FileLog("Subscription.log", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Get the subscription local file data, parse to make sure this response is a subscription response not some other error.
    ''' Base64 decode subscription data, encrypt, and write to file.
    ''' </summary>
    Public Shared Sub WriteSubscriptionFile(ByRef data As String)

        If ("Invalid customer" = data) Then
            If (IO.File.Exists(GetSubscriptionFile)) Then
                IO.File.Delete(GetSubscriptionFile)
            End If
            Return
        ElseIf ("" = data) Then
            Return
        End If

        data = Base64DecodeString(data)

        If ("ID|TYPE|SDATE|EDATE|REC" <> Left(data, InStr(data, Environment.NewLine) - 1)) Then
            ' Irregular content. Do not save over a possibly valid file.
            Return
        End If

        Dim fs As IO.FileStream
        Dim sL As Simple3Des = New Simple3Des("SUBSCRIPTION_FILE_KEY_PLACEHOLDER")
        Dim encrypted() As Byte = sL.EncryptData(data)
        fs = GetWriteStream(GetSubscriptionFile, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
        fs.Write(encrypted, 0, encrypted.Length)
        fs.Close()
    End Sub

    ''' <summary>
    ''' Inspect and validate the subscription file data, and return the encrypted file data in this function.
    ''' </summary>
    Public Shared Function CreateSubscriptionFileBytesFromData(ByVal data As String) As Byte()
        If ("Invalid customer" = data) Then
            Return Nothing
        End If

        If (Not String.IsNullOrWhiteSpace(data)) Then
            data = Base64DecodeString(data)

            If ("ID|TYPE|SDATE|EDATE|REC" = Left(data, InStr(data, Environment.NewLine) - 1)) Then
                Dim sL As Simple3Des = New Simple3Des("SUBSCRIPTION_FILE_KEY_PLACEHOLDER")
                Dim encrypted() As Byte = sL.EncryptData(data)
                Return encrypted
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Get the number of records available with the subscription associated with the productid.
    ''' </summary>
    Public Shared Function getRecordsRemaining(ProductID As Short) As Long
        getRecordsRemaining = 0

        ' XP cannot use packages for now and therefore no subscription checking
        If (6 > Environment.OSVersion.Version.Major) Then
            Return getRecordsRemaining
        End If

        UpdateLocalSubscription()
        Dim sub1 As New Subscription
        Dim x As String = sub1.ReadSubscriptions
        If (0 = x.Length) Then
            Return getRecordsRemaining
        End If

        ' Subscription file with no records? At least two entries are there - one is the field names.
        Dim sa() As String = Split(x, Environment.NewLine)
        If (2 > sa.Length - 1) Then
            Return getRecordsRemaining
        End If

        ' Wrong file?
        If ("ID|TYPE|SDATE|EDATE|REC" <> sa(0)) Then
            Return getRecordsRemaining
        End If

        ' Tally the number of Productid's Total invoices available
        Dim cmpDate As DateTime = Now
        For i As Integer = 1 To sa.Length - 1
            Dim s As New Subscription(sa(i))
            ' Looking for our Productid
            If (ProductID = s.Productid) Then
                ' Not available until it starts. 
                If (s.EndDate >= cmpDate) AndAlso
                        (s.StartDate <= cmpDate) Then
                    getRecordsRemaining += s.RecordsRemaining
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Is the given prodcutID subscribed, use Now for the time date check.
    ''' </summary>
    Public Overloads Shared Function VerifyProductSub(subscriptionID As Short) As Boolean
        Dim dt As DateTime = Now()
        Return VerifyProductSub(subscriptionID.ToString, dt)
    End Function

    ''' <summary>
    ''' Given a subscription/productid, validate the subscription
    ''' for the given date, either now or sometime in the past.
    ''' return true if it is valid.
    ''' </summary>
    Public Overloads Shared Function VerifyProductSub(subscriptionList As String, ByRef dateCheck As DateTime) As Boolean

        Try
            If (6 > Environment.OSVersion.Version.Major) Then
                ' XP cannot use packages for now and therefore no subscription checking
                Return False
            End If

            If String.IsNullOrWhiteSpace(subscriptionList) Then
                Return False
            End If

            subscriptionList = subscriptionList.Trim()
            If (Not subscriptionList.StartsWith("|")) Then
                subscriptionList = "|" & subscriptionList
            End If
            If (Not subscriptionList.EndsWith("|")) Then
                subscriptionList &= "|"
            End If

            Dim sub1 As New Subscription
            Dim x As String = sub1.ReadSubscriptions
            If (0 = x.Length) Then
                Return False
            End If

            ' Subscription file with no records? At least two entries are there - one is the field names.
            Dim sa() As String = Split(x, Environment.NewLine)
            If (2 > sa.Length - 1) Then
                Return False
            End If

            ' Wrong file?
            If ("ID|TYPE|SDATE|EDATE|REC" <> sa(0)) Then
                Return False
            End If

            For i As Integer = 1 To sa.Length - 1
                ' Construct the current subscription object.
                Dim s As New Subscription(sa(i))
                ' The subscription must not start in the future AND must not end before to be valid.
                If (0 < s.Productid) _
                        AndAlso (0 < InStr(subscriptionList, "|" & s.Productid & "|")) _
                        AndAlso (s.EndDate >= dateCheck) _
                        AndAlso (s.StartDate <= dateCheck) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            GenericException(ex, "IADD:2373")
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Return full list of subscriptions.
    ''' </summary>
    Public Shared Function FullSubscriptionList() As List(Of Subscription)
        Dim skeleton As New List(Of Subscription)

        Dim sub1 As New Subscription
        Dim x As String = sub1.ReadSubscriptions
        If (0 = x.Length) Then
            Return skeleton
        End If

        ' Subscription file with no records? At least two entries are there - one is the field names.
        Dim sa() As String = Split(x, Environment.NewLine)
        If (2 > sa.Length - 1) Then
            Return skeleton
        End If

        ' Wrong file?
        If ("ID|TYPE|SDATE|EDATE|REC" <> sa(0)) Then
            Return skeleton
        End If

        For Each item As String In sa
            Dim s As New Subscription(item)
            If (0 <> s.Productid) Then
                skeleton.Add(s)
            End If
        Next
        Return skeleton
    End Function

    ''' <summary>
    ''' List of subscriptions a user has access to.
    ''' </summary>
    Public Shared Function FullSubscriptionListByUser(username As String) As List(Of Subscription)
        Dim skeleton As New List(Of Subscription)

        Dim sub1 As New Subscription
        Dim x As String = sub1.ReadTemporarySubscriptions(username)
        If (0 = x.Length) Then
            Return skeleton
        End If

        ' Subscription file with no records? At least two entries are there - one is the field names.
        Dim sa() As String = Split(x, Environment.NewLine)
        If (2 > sa.Length - 1) Then
            Return skeleton
        End If

        ' Wrong file?
        If ("ID|TYPE|SDATE|EDATE|REC" <> sa(0)) Then
            Return skeleton
        End If

        ' Items must be active, known, and not end date.
        For Each item As String In sa
            Dim s As New Subscription(item)
            If (0 <> s.Productid) AndAlso
                (s.StartDate <= DateTime.Now) AndAlso
                (s.EndDate >= DateTime.Now) AndAlso
                s.KnownProduct Then
                skeleton.Add(s)
            End If
        Next
        Return skeleton
    End Function

    ''' <summary>
    ''' Returns a full list of subscriptions. Only soonest expiring active product for Each productID, and the first to expire of all expired products.
    ''' For example... Two site licenses with 100 invoices each and different expiration dates would end up as one single entry with 200 invoices. 
    ''' </summary>
    Public Shared Function FullCompiledSubscriptionList() As List(Of Subscription)
        Dim fullList As List(Of Subscription) = FullSubscriptionList()
        Dim dicActive As New Dictionary(Of Integer, Subscription)
        Dim dicExpired As New Dictionary(Of Integer, Subscription)

        ' Separate the subscriptions with active ProductID's from the expired or future ones.
        For Each item As Subscription In fullList
            If (item.EndDate >= DateTime.Now) Then
                ' Merge existing active subscriptions
                If (dicActive.ContainsKey(item.Productid)) Then
                    item.CombineSubscriptions(dicActive(item.Productid))
                End If
                ' Add new subscriptions
                ' or overwrite existing subscription to add the earliest up soonest expiration date new entry
                dicActive(item.Productid) = item
            Else
                ' Merge existing expired subscriptions
                If (dicExpired.ContainsKey(item.Productid)) Then
                    item.CombineSubscriptions(dicExpired(item.Productid))
                End If
                ' Add new subscriptions
                ' or overwrite existing subscription to add the earliest up soonest expiration date new entry
                dicExpired(item.Productid) = item
            End If
        Next

        ' Build the full list, with active product ID's having priority.
        Dim listCompiled As New List(Of Subscription)
        For Each kvpair As KeyValuePair(Of Integer, Subscription) In dicActive
            listCompiled.Add(kvpair.Value)
        Next
        For Each kvpair As KeyValuePair(Of Integer, Subscription) In dicExpired
            If (Not dicActive.ContainsKey(kvpair.Key)) Then
                listCompiled.Add(kvpair.Value)
            End If
        Next

        Return listCompiled
    End Function

    Private Sub CombineSubscriptions(ByRef otherSub As Subscription)
        ' Adds the other subscription's records remaining to this one.
        RecordsRemaining += otherSub.RecordsRemaining
        ' This date range is expanded to cover both.
        If (EndDate < otherSub.EndDate) Then
            EndDate = otherSub.EndDate
        End If
        If (StartDate > otherSub.StartDate) Then
            StartDate = otherSub.StartDate
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string if there is no file, or somehow something is wrong,.
    ''' The file is a pipe delimited set of data records blocked by CRLF
    ''' </summary>
    Private Function ReadSubscriptions() As String
        If (Not IO.File.Exists(GetSubscriptionFile)) Then
            ' Really need to do this once per day per machine. Must be healthy to call home to customer center server.
            UpdateLocalSubscriptionsClaimed()

            If (Not IO.File.Exists(GetSubscriptionFile)) Then
                Return String.Empty
            End If
        End If
        Dim fileData() As Byte = ReadAllBinaryFileAndWait(GetSubscriptionFile, 60, 1000)

        Dim sl As Simple3Des = New Simple3Des("SUBSCRIPTION_FILE_KEY_PLACEHOLDER")
        Dim decrypted As String = sl.DecryptData(fileData)
        Return decrypted
    End Function

    ''' <summary>
    ''' Temporary.
    ''' </summary>
    Private Function ReadTemporarySubscriptions(username As String) As String
        Dim fileData() As Byte = ReadSubscriptionsClaimedByUser(username)
        If (fileData Is Nothing) Then
            Return String.Empty
        End If

        Dim sl As Simple3Des = New Simple3Des("SUBSCRIPTION_FILE_KEY_PLACEHOLDER")
        Dim decrypted As String = sl.DecryptData(fileData)
        Return decrypted
    End Function

    Public Shared Function VerifyAnyiAddressProduct() As Boolean
        ' Verify they are allowed at least one iAddress product
        Dim apList As String = CByte(IdentifierEnum.Chilliwack_CA_Data) & "|" &
                    CByte(IdentifierEnum.Chilliwack_CA_Correction) & "|" &
                    CByte(IdentifierEnum.CA_Pro) & "|" &
                    CByte(IdentifierEnum.US_Data_Asc_Online_UpdatePlus) & "|" &
                    CByte(IdentifierEnum.US_Data_Asc_Online_CurrentOnly) & "|" &
                    CByte(IdentifierEnum.US_Pro)
        Return VerifyProductSub(apList, Now())
    End Function

    Public Shared Function VerifyAnyProProduct() As Boolean
        Return VerifyProductSub(CByte(IdentifierEnum.CA_Pro) & "|" & CByte(IdentifierEnum.US_Pro) & "|", Now())
    End Function
    ''' <summary>
    ''' Verify they are allowed CA Pro
    ''' </summary>
    Public Shared Function VerifyCAProProduct() As Boolean
        Return VerifyProductSub(CByte(IdentifierEnum.CA_Pro).ToString, Now())
    End Function

    Public Shared Function VerifyAnyCADataProduct() As Boolean
        Return VerifyProductSub(CByte(IdentifierEnum.CA_Pro) & "|" &
            CByte(IdentifierEnum.Chilliwack_CA_Data) & "|" &
            CByte(IdentifierEnum.Chilliwack_CA_Correction) & "|",
            Now())
    End Function
    Public Shared Function VerifyCACorrectionProduct() As Boolean
        Return VerifyProductSub(CByte(IdentifierEnum.CA_Pro) & "|" &
            CByte(IdentifierEnum.Chilliwack_CA_Data) & "|" &
            CByte(IdentifierEnum.Chilliwack_CA_Correction) & "|",
            Now())
    End Function
    Public Shared Function VerifyCASortProduct() As Boolean
        Return VerifyProductSub(CByte(IdentifierEnum.CA_Pro) & "|" &
            CByte(IdentifierEnum.Chilliwack_CA_Data) & "|",
            Now())
    End Function
    ''' <summary>
    ''' Verify they are allowed Any US Data
    ''' </summary>
    Public Shared Function VerifyAnyUSDataProduct() As Boolean
        Return VerifyProductSub(CByte(IdentifierEnum.US_Pro) & "|" & CByte(IdentifierEnum.US_Data_Asc_Online_UpdatePlus) & "|" &
            CByte(IdentifierEnum.US_Data_Asc_Online_CurrentOnly),
            Now)
    End Function

    Public Shared Function VerifyUSCorrectionProduct() As Boolean
        Return VerifyProductSub(CByte(IdentifierEnum.US_Pro) & "|" & CByte(IdentifierEnum.US_Data_Asc_Online_UpdatePlus) & "|" &
            CByte(IdentifierEnum.US_Data_Asc_Online_CurrentOnly),
            Now)
    End Function

    Public Shared Function VerifyUSProProduct() As Boolean
        Return VerifyProductSub(CByte(IdentifierEnum.US_Pro).ToString, Now())
    End Function

    ''' <summary>
    ''' Verify International subscription is purchased.
    ''' </summary>
    Public Shared Function VerifyAnyInternationalProduct() As Boolean
        Return VerifyProductSub(CByte(IdentifierEnum.Global_International).ToString, Now())
    End Function

    ''' <summary>
    ''' Verfiy Correction Subscription
    ''' </summary>
    Public Function VerifyCorrectionSubscription(ByRef currentCountry As String) As Boolean
        VerifyCorrectionSubscription = False

        If "CA_DB" = currentCountry Then
            VerifyCorrectionSubscription = VerifyAnyCADataProduct()
        ElseIf "US_DB" = currentCountry Then
            VerifyCorrectionSubscription = VerifyAnyUSDataProduct()
        ElseIf "INT_DB" = currentCountry Then
            VerifyCorrectionSubscription = VerifyAnyInternationalProduct()
        End If
    End Function

    Public Shared Function VerifyProductCANCOAOrderAllowed() As Boolean
        UpdateLocalSubscription()
        Return VerifyAnyCADataProduct()
    End Function

    Public Shared Function VerifyProductDSFOrderAllowed() As Boolean
        Return VerifyProductSub(CByte(IdentifierEnum.US_Data_Asc_Online_UpdatePlus) & "|" & CByte(IdentifierEnum.US_Data_Asc_Online_CurrentOnly), Now)
    End Function

    Public Shared Function VerifyAnyiAddressOnlineProduct() As Boolean
        ' Verify they are allowed at least one iAddress Online product
        Dim apList As String = CByte(IdentifierEnum.A_iAddress_Online_NA_TestCancel) & "|" &
                    CByte(IdentifierEnum.A_iAddressOnline_NA_10_Classic_NoReval_GATT) & "|" &
                    CByte(IdentifierEnum.A_iAddressOnline_NA_VBP_GATT_AllStates) & "|" &
                    CByte(IdentifierEnum.A_iAddressOnline_NA_Advanced_BR1_GATT)
        Return VerifyProductSub(apList, Now())
    End Function

End Class
