Imports HtmlAgilityPack

''' <summary>
''' 按 query.xml 的组节点查询一个域名，返回供匹配规则分析的文本
''' </summary>
Public Class SEO

    Public Function Cha(ByVal headKey As String, ByVal domain As String) As String
        ' A stop request answers at once with this text and makes no request, and DomainSEOToList
        ' keeps this text in the cell.
        If Func.StopDomainSEO Then Return "手工终止"
        Dim node As HtmlNode = Func.QueryXML.GetNode(headKey)
        If node.Name = "sys" Then
            '域名 whois 查询，失败时按 retrycount 重试
            Dim result As String = Func.Whois.WhoIs(domain)
            ' A result starting with "查询失败" is retried up to retrycount more times. For example, 2
            ' allows at most 3 calls, and a stop request ends the retries.
            Dim retry As Integer = node.GetAttributeValue("retrycount", 0)
            While result.StartsWith("查询失败") And retry > 0 And Not Func.StopDomainSEO
                result = Func.Whois.WhoIs(domain)
                retry -= 1
            End While
            Return result
        End If
        Try
            Dim encode As String = node.GetAttributeValue("encode", "") & ""
            Dim referer As String = node.GetAttributeValue("referer", "") & ""
            Dim cookie As String = node.GetAttributeValue("cookie", "") & ""
            ' The url attribute is a format string whose {0} becomes the domain.
            Dim request As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(String.Format(node.GetAttributeValue("url", ""), domain))
            request.Proxy = Nothing
            request.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1; SV1)"
            request.Headers.Add("Accept-Encoding", "gzip, deflate")
            If cookie <> "" Then request.Headers.Add("Cookie", cookie)
            If referer <> "" Then request.Referer = referer
            request.Timeout = node.GetAttributeValue("timeout", 10000)
            Using response As System.Net.HttpWebResponse = request.GetResponse()
                ' The group's encode attribute wins. Otherwise the response charset is used, and
                ' UTF-8 when the server sends none.
                If encode = "" Then encode = If(response.CharacterSet & "" = "", "UTF-8", response.CharacterSet)
                Return Func.ResponseStreamToHTML(response, encode)
            End Using
        Catch ex As Exception
            ' Any failure, including an unknown encoding name, comes back as the exception message
            ' in place of page text.
            Return ex.Message
        End Try
    End Function
End Class
