''' <summary>
''' Where the web service proxies send their calls. The program's .config may name another base
''' address in the appSettings entry ZensaLioWebServices; each proxy then keeps its own .asmx name
''' under that base. Without the entry the proxy's own address stays.
''' </summary>
Friend Module modServiceUrl

    Friend Function ServiceUrl(ByVal strUrl As String) As String
        Dim strBase As String = System.Configuration.ConfigurationManager.AppSettings("ZensaLioWebServices")

        If strBase = "" Then Return strUrl
        Return strBase.TrimEnd("/"c) & strUrl.Substring(strUrl.LastIndexOf("/"c))
    End Function

End Module
