''' <summary>
''' A WebClient whose requests share one CookieContainer, so that a cookie a page sets goes with the
''' next requests of the crawl, and which decompresses gzip and deflate responses.
''' </summary>
Public Class CookieAwareWebClient
    Inherits Net.WebClient

    Private ReadOnly cookies As New Net.CookieContainer

    Protected Overrides Function GetWebRequest(ByVal address As Uri) As Net.WebRequest
        Dim request As Net.WebRequest = MyBase.GetWebRequest(address)
        If TypeOf request Is Net.HttpWebRequest Then
            CType(request, Net.HttpWebRequest).CookieContainer = cookies
            CType(request, Net.HttpWebRequest).AutomaticDecompression = Net.DecompressionMethods.GZip Or Net.DecompressionMethods.Deflate
        End If
        Return request
    End Function
End Class
