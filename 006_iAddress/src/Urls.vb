''' <summary>
''' Gives the base URLs of two servers. Each comes from an environment variable when that variable
''' is set to non-blank text, and otherwise from a built-in default. Both functions normalise an
''' override in the same way and read the variable again on every call, so nothing is cached.
''' </summary>
Module Urls
    Public Function SASSERVER_URL() As String
        Dim URL As String = "https://sas.vendor.example/iAddressSAS/"
        Dim ServerURL As String = System.Environment.GetEnvironmentVariable("IADDRESS_SAS_SERVER")
        D.FileLog("Act.log", "Environment.GetEnvironmentVariable(""IADDRESS_SAS_SERVER"")=" & ServerURL)
        If Not String.IsNullOrWhiteSpace(ServerURL) Then
            URL = ServerURL
            If Not URL.ToUpper.StartsWith("HTTP") Then
                URL = "http://" & URL
            End If
            If Not URL.EndsWith("/") Then
                URL = URL & "/"
            End If
        End If
        Return URL
    End Function
    Public Function WLSERVER_URL() As String
        Dim URL As String = "https://online.vendor.example/SASWL/"
        Dim ServerURL As String = System.Environment.GetEnvironmentVariable("IADDRESS_WL_SERVER")
        D.FileLog("Act.log", "Environment.GetEnvironmentVariable(""IADDRESS_WL_SERVER"")=" & ServerURL)
        If Not String.IsNullOrWhiteSpace(ServerURL) Then
            URL = ServerURL
            If Not URL.ToUpper.StartsWith("HTTP") Then
                URL = "http://" & URL
            End If
            ' Adding a trailing slash makes the result always end with "/", matching the defaults.
            If Not URL.EndsWith("/") Then
                URL = URL & "/"
            End If
        End If
        Return URL
    End Function
End Module
