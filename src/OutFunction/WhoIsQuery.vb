' Answers domain whois queries over raw TCP, using a server and a not-found text for each suffix,
' read from the domain entries of the rules configuration when an instance is built. A query picks
' the server from the domain's last label and sends the domain through TcpWhoIs. A reply
' containing that server's not-found text becomes the unregistered message. WhoIs also follows a
' "Whois Server:" referral in the first reply and returns both replies joined. Failures come back
' as message strings, not exceptions.
Imports System.Net.Sockets
Imports System.IO
Imports System.Text
Imports HtmlAgilityPack
Namespace OutFunction
    Public Class WhoIsQuery
        Dim WhoIs_ServersList As New Hashtable
        Dim Whois_NotFoundStringList As New Hashtable
        Public Sub New()
            For Each xn As HtmlNode In Func.ConfigXML.RulesXML.DocumentNode.SelectNodes("/config/domain")
                ' The suffix's first character is dropped, so ".com" is stored under "com" to
                ' match the last label that getWhoIsServer extracts. The not-found text is keyed
                ' by server, so suffixes sharing a server keep the last text read.
                WhoIs_ServersList(xn.GetAttributeValue("suffix", "").Substring(1)) = xn.GetAttributeValue("server", "")
                Whois_NotFoundStringList(xn.GetAttributeValue("server", "")) = xn.GetAttributeValue("notfound", "")
            Next
        End Sub
        '域名注册详细信息查询 , 返回字符串
        Public Function RegisterInfo(ByVal domain As String) As String
            Dim TServer As String = getWhoIsServer(domain)
            Dim TReString As String = TcpWhoIs(domain, TServer)
            Try
                If (TReString.Contains(getWhoIsServerNotFoundString(TServer))) Then
                    TReString = "未注册"
                End If
            Catch ex As Exception
                TReString = "查询失败:发送错误"
            End Try
            Return TReString
        End Function
        '域名 Whois 查询
        Public Function WhoIs(ByVal domain As String) As String
            Return WhoIs(domain, getWhoIsServer(domain))
        End Function
        '域名 Whois 查询
        Private Function WhoIs(ByVal domain As String, ByVal server As String) As String
            Dim Tstring As String = TcpWhoIs(domain, server)
            Dim FirstReply As String = ""
            Try
                If (Tstring.Contains(getWhoIsServerNotFoundString(server))) Then
                    Tstring = "未注册"
                Else
                    If (Tstring.Contains("Whois Server:")) Then
                        FirstReply = Tstring
                        ' TcpWhoIs ends each reply line with "<br/>" and CrLf, so the referral
                        ' host is the text between "Whois Server:" and that line end, trimmed; the
                        ' second reply is fetched from that host.
                        Tstring = Tstring.Substring(Tstring.IndexOf("Whois Server:"))
                        Tstring = Tstring.Substring(0, Tstring.IndexOf("<br/>" & vbCrLf)).Replace("Whois Server:", "")
                        Tstring = TcpWhoIs(domain, Tstring.Trim)
                    End If
                End If
            Catch ex As Exception
                Tstring = "查询失败:查询发送错误"
            End Try
            ' FirstReply is empty unless a referral was followed, in which case the first reply is
            ' put before the second.
            Tstring = FirstReply + Tstring
            Return Tstring
        End Function
        '通过 TcpClient 将字符串发送到 whois 服务器，得到的返回也是字符串。
        Public Shared Function TcpWhoIs(ByVal domain As String, ByVal server As String, Optional ByVal port As Integer = 43) As String
            Dim tcp As New TcpClient
            Dim content As String = "查询失败:分析错误"
            Try
                tcp.ReceiveTimeout = 5000
                tcp.SendTimeout = 3000
                tcp.Connect(server, port)
            Catch ex As SocketException
                content = "查询失败:连接 Whois 服务器失败 ,请检查您输入的域名是否正确！！ "
                ' With no connection there is no stream to read, so this message is the answer.
                tcp.Close()
                Return content
            End Try
            Try
                ' The request is the domain followed by CrLf. The reply is read line by line until
                ' the server closes the connection or the five-second receive timeout throws,
                ' which yields the no-response message.
                domain += vbCrLf
                Dim Send As Byte() = Encoding.ASCII.GetBytes(domain)

                Dim NetStream As Stream = tcp.GetStream()
                NetStream.Write(Send, 0, domain.Length)
                Dim srStream As StreamReader = New StreamReader(NetStream, Encoding.UTF8)
                Dim sb As StringBuilder = New StringBuilder()
                Dim line As String = srStream.ReadLine()
                While line IsNot Nothing
                    sb.Append(line & "<br/>" & vbCrLf)
                    line = srStream.ReadLine()
                End While
                content = sb.ToString()
            Catch ex As Exception
                content = "查询失败:网络无响应，或者是您的域名输入有误，查询失败"
            Finally
                tcp.Close()
            End Try
            Return content
        End Function
        '根据不同的域名，返回不同的服务器地址
        Private Function getWhoIsServer(ByVal domain As String) As String

            Dim TArray As String() = domain.Split(New Char() {"."c}, StringSplitOptions.RemoveEmptyEntries)
            Dim TDomain As String = TArray(TArray.Length - 1)
            Dim ReString As String = WhoIs_ServersList(TDomain)

            If ReString <> "" Then
                Return ReString
            Else
                Return "String Error"
            End If
        End Function
        '返回找不到此域名的时候返回的字符串
        Private Function getWhoIsServerNotFoundString(ByVal server As String) As String
            Dim Tstring As String = Whois_NotFoundStringList(server)
            ' A server with no configured not-found text falls back to matching "No match".
            Return If((Tstring <> ""), Tstring, "No match")
        End Function
    End Class
End Namespace
