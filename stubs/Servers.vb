' 替身服务器（stand-in）：程序所连的外部服务器在本机的简单替身，只在 localhost 上监听。
'   端口 43：whois 服务器，按自己的注册库回答；
'   端口 80：删除域名列表（.nx 格式）、更新检查、搜索收录页、注册商接口。
' 用法：mono stubs.exe [最新版本号]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module Servers
    ''' <summary>注册库：已注册的域名与注册时间</summary>
    Public Registered As New Dictionary(Of String, DateTime)
    ''' <summary>更新服务器持有的最新版本</summary>
    Public Latest As String = "3.0.0"
    Public Const User As String = "demo"
    Public Const Pass As String = "demo123"

    Private ReadOnly Bases As String() = {"abc", "zhongguo", "88", "a-b", "xinwen", "12345", "kuai", "my-shop", "tianqi", "q7", "hao123", "haoyun-tech", "mingtian", "bei", "x", "2024"}
    Private ReadOnly Suffixes As String() = {".com", ".net", ".cn", ".org"}

    Sub Main(ByVal args As String())
        If args.Length > 0 Then Latest = args(0)
        Start()
        Console.WriteLine("stubs: whois on 43, http on 80, latest version " & Latest)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Sub Start()
        SyncLock Registered
            For Each name As String In New String() {"baidu.com", "qq.com", "163.com", "sina.cn", "taobao.com", "abc.org"}
                Registered(name) = Created(name)
            Next
            ' 还未删除的域名（今天及以后的列表）仍是已注册
            For offset As Integer = 0 To 4
                For Each name As String In NamesOf(offset)
                    Registered(name) = Created(name)
                Next
            Next
        End SyncLock
        Listen(43, AddressOf Whois)
        Listen(80, AddressOf Http)
    End Sub

    ''' <summary>某天（相对今天的天数）删除的域名</summary>
    Public Function NamesOf(ByVal offset As Integer) As List(Of String)
        Dim names As New List(Of String)
        For j As Integer = 0 To Bases.Length - 1
            If (j + offset + 21) Mod 3 = 0 Then names.Add(Bases(j) & Suffixes((j + offset + 28) Mod 4))
        Next
        Return names
    End Function

    Private Function Created(ByVal name As String) As DateTime
        Dim sum As Integer = 0
        For Each c As Char In name
            sum += AscW(c)
        Next
        ' Creation dates come from the sum of the name's character codes, not from real records.
        ' E.g. abc.org sums to 668, giving 2008-09-25.
        Return New DateTime(2000 + sum Mod 20, 1 + sum Mod 12, 1 + sum Mod 28)
    End Function

    Private Function IsRegistered(ByVal name As String) As Boolean
        SyncLock Registered
            Return Registered.ContainsKey(name)
        End SyncLock
    End Function

    Private Sub Listen(ByVal port As Integer, ByVal handler As Action(Of TcpClient))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim t As New Threading.Thread(Sub()
                                          Do
                                              Dim client As TcpClient = listener.AcceptTcpClient()
                                              Threading.ThreadPool.QueueUserWorkItem(Sub() Serve(client, handler))
                                          Loop
                                      End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Serve(ByVal client As TcpClient, ByVal handler As Action(Of TcpClient))
        Try
            handler(client)
        Catch ex As Exception
            Console.WriteLine("stubs: " & ex.Message)
        Finally
            client.Close()
        End Try
    End Sub

    Private Sub Whois(ByVal client As TcpClient)
        Dim stream As NetworkStream = client.GetStream()
        Dim name As String = New StreamReader(stream, Encoding.ASCII).ReadLine().Trim().ToLower()
        Dim answer As String
        If IsRegistered(name) Then
            Dim dt As DateTime
            SyncLock Registered
                dt = Registered(name)
            End SyncLock
            answer = "Domain Name: " & name.ToUpper() & vbCrLf &
                     "Registrar: Stand-in Registrar Ltd." & vbCrLf &
                     "Creation Date: " & dt.ToString("yyyy-MM-ddTHH:mm:ssZ") & vbCrLf &
                     "Registry Expiry Date: " & dt.AddYears(DateTime.Now.Year - dt.Year + 1).ToString("yyyy-MM-ddTHH:mm:ssZ") & vbCrLf
        Else
            ' An unregistered name gets a fixed reply chosen only by its last label.
            Select Case name.Substring(name.LastIndexOf(".") + 1)
                Case "cn"
                    answer = "No matching record." & vbCrLf
                Case "org", "info"
                    answer = "NOT FOUND" & vbCrLf
                Case Else
                    answer = "No match for """ & name.ToUpper() & """." & vbCrLf
            End Select
        End If
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(answer)
        stream.Write(bytes, 0, bytes.Length)
    End Sub

    Private Sub Http(ByVal client As TcpClient)
        Dim stream As NetworkStream = client.GetStream()
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim requestLine As String() = reader.ReadLine().Split(" "c)
        Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim line As String = reader.ReadLine()
        ' Header names are split at the first colon. A header line without one would throw, and
        ' Serve only logs the error.
        While line <> ""
            headers(line.Substring(0, line.IndexOf(":"))) = line.Substring(line.IndexOf(":") + 1).Trim()
            line = reader.ReadLine()
        End While
        Dim body As String = ""
        If headers.ContainsKey("Content-Length") Then
            Dim chars(CInt(headers("Content-Length")) - 1) As Char
            Dim read As Integer = 0
            While read < chars.Length
                read += reader.Read(chars, read, chars.Length - read)
            End While
            body = New String(chars)
        End If
        ' 经代理来的请求行是完整地址，只取路径部分
        Dim path As String = requestLine(1)
        If path.StartsWith("http://") Then path = path.Substring(path.IndexOf("/", 7))
        Dim query As String = If(path.Contains("?"), path.Substring(path.IndexOf("?") + 1), "")
        Dim params As Dictionary(Of String, String) = Parse(query & "&" & body)

        Dim status As String = "200 OK"
        Dim content As Byte()
        Dim type As String = "text/html; charset=utf-8"
        ' The HTTP method is ignored, and the route is picked from the path or from parameters
        ' taken from both the query string and the body.
        If path.StartsWith("/DomainName/") Then
            Dim day As DateTime
            If DateTime.TryParse(IO.Path.GetFileNameWithoutExtension(path), day) Then
                content = NxList(NamesOf(CInt((day.Date - DateTime.Today).TotalDays)))
                type = "application/octet-stream"
            Else
                status = "404 Not Found"
                content = Encoding.UTF8.GetBytes("not found")
            End If
        ElseIf params.ContainsKey("ver") Then
            content = Encoding.UTF8.GetBytes(VersionXml(params("ver")))
            type = "text/xml; charset=utf-8"
        ElseIf params.ContainsKey("wd") Then
            content = Encoding.UTF8.GetBytes(SearchPage(params("wd").Replace("site:", "")))
        ElseIf path.StartsWith("/reg") Then
            content = Encoding.UTF8.GetBytes(Register(params))
        Else
            status = "404 Not Found"
            content = Encoding.UTF8.GetBytes("not found")
        End If

        Dim gzip As Boolean = headers.ContainsKey("Accept-Encoding") AndAlso headers("Accept-Encoding").Contains("gzip")
        If gzip Then content = Compress(content)
        ' 列表文件像许多下载服务器那样分块发送，不带 Content-Length
        Dim chunked As Boolean = path.StartsWith("/DomainName/")
        Dim head As String = "HTTP/1.1 " & status & vbCrLf & "Content-Type: " & type & vbCrLf &
            If(gzip, "Content-Encoding: gzip" & vbCrLf, "") &
            If(chunked, "Transfer-Encoding: chunked", "Content-Length: " & content.Length) & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
        ' The whole body is sent as a single chunk followed by the zero-length terminator.
        If chunked Then head &= content.Length.ToString("x") & vbCrLf
        Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head)
        stream.Write(headBytes, 0, headBytes.Length)
        stream.Write(content, 0, content.Length)
        If chunked Then stream.Write(Encoding.ASCII.GetBytes(vbCrLf & "0" & vbCrLf & vbCrLf), 0, 7)
    End Sub

    Private Function Parse(ByVal text As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        For Each pair As String In text.Split("&"c)
            If pair.Contains("=") Then result(pair.Substring(0, pair.IndexOf("="))) = Uri.UnescapeDataString(pair.Substring(pair.IndexOf("=") + 1).Replace("+", " "))
        Next
        Return result
    End Function

    Private Function Compress(ByVal data As Byte()) As Byte()
        Using ms As New MemoryStream
            Using gz As New Compression.GZipStream(ms, Compression.CompressionMode.Compress)
                gz.Write(data, 0, data.Length)
            End Using
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>.nx 列表格式：每行一个域名，gzip 压缩后，偶数位字节逐个与密钥字符异或</summary>
    Public Function NxList(ByVal names As List(Of String)) As Byte()
        Dim data As Byte() = Compress(Encoding.UTF8.GetBytes(String.Join(vbCrLf, names.ToArray()) & vbCrLf))
        For Each c As Char In "PelteNo"
            For i As Integer = 0 To data.Length - 1 Step 2
                data(i) = data(i) Xor CByte(AscW(c))
            Next
        Next
        Return data
    End Function

    Private Function VersionXml(ByVal posted As String) As String
        Dim isNew As Boolean = New Version(Latest) > New Version(posted)
        Dim ad As String = " height=""20"" width=""300"" top=""26"" left=""392"" hide=""1"" open=""0"" url="""""
        Return "<?xml version=""1.0"" encoding=""utf-8""?><root>" &
            "<soft new=""" & If(isNew, "1", "0") & """ msg=""发现新版本 " & Latest & "，是否前往下载？"" url=""http://localhost/""/>" &
            "<ad1" & ad & "/><ad2" & ad & "/></root>"
    End Function

    Private Function SearchPage(ByVal domain As String) As String
        If Not IsRegistered(domain.ToLower()) Then
            Return "<html><body>抱歉，没有找到与""site:" & domain & """相关的网页。</body></html>"
        End If
        Dim sum As Integer = 0
        For Each c As Char In domain
            sum += AscW(c)
        Next
        ' The result count is the character-code sum times 97 modulo 90000 plus 100, not a real
        ' index.
        Return "<html><body>百度为您找到相关结果数约" & ((sum * 97) Mod 90000 + 100).ToString("N0") & "个</body></html>"
    End Function

    Private Function Register(ByVal params As Dictionary(Of String, String)) As String
        Dim name As String = If(params.ContainsKey("domain"), params("domain").Trim().ToLower(), "")
        If Not params.ContainsKey("user") OrElse params("user") <> User OrElse Not params.ContainsKey("pass") OrElse params("pass") <> Pass Then
            Return "<return>failed: wrong user or password</return>"
        End If
        If Not name.Contains(".") Then Return "<return>failed: bad domain " & name & "</return>"
        SyncLock Registered
            If Registered.ContainsKey(name) Then Return "<return>failed: " & name & " is taken</return>"
            ' Registrations live only in memory and are lost when the process exits.
            Registered(name) = DateTime.Now
        End SyncLock
        Return "<return>success: " & name & " registered</return>"
    End Function
End Module
