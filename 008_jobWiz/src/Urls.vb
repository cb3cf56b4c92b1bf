''' <summary>
''' Resolves the base URLs for two services, each from its own environment variable with a built-in
''' fallback, and normalizes any override so it has a scheme and a trailing slash. Both functions
''' read the variable afresh on every call, so nothing is cached.
''' </summary>
Module Urls
    ''' <summary>
    ''' The environment variable overrides the default. Unset or whitespace-only values keep the
    ''' default.
    ''' </summary>
    Function SASSERVER_URL() As String
        Dim retval = "https://sas.addressvendor.example/iAddressSAS/"   'default
        Dim serverName As String = Environment.GetEnvironmentVariable("IADDRESS_SAS_SERVER")
        D.FileLog("Act.log", "Environment.GetEnvironmentVariable(""IADDRESS_SAS_SERVER"")=" & serverName)
        If Not String.IsNullOrWhiteSpace(serverName) Then
            retval = serverName
            If Not retval.ToUpper.StartsWith("HTTP") Then retval = "http://" & retval
            If Not retval.EndsWith("/") Then retval = retval & "/"
        End If
        Return retval
    End Function
    Function WLSERVER_URL() As String
        Dim retval = "https://online.addressvendor.example/SASWL/"   'default
        Dim serverName As String = Environment.GetEnvironmentVariable("IADDRESS_WL_SERVER")
        D.FileLog("Act.log", "Environment.GetEnvironmentVariable(""IADDRESS_WL_SERVER"")=" & serverName)
        ' Uses the same normalization as SASSERVER_URL.
        If Not String.IsNullOrWhiteSpace(serverName) Then
            retval = serverName
            If Not retval.ToUpper.StartsWith("HTTP") Then retval = "http://" & retval
            If Not retval.EndsWith("/") Then retval = retval & "/"
        End If
        Return retval
    End Function

End Module
