Imports System.IO
Imports System.Net
Imports System.Text

''' <summary>
''' 全局共享的状态与公共函数
''' </summary>
Module Func
    Public QueryXML As New Config_Cls          '查询配置 query.xml
    Public ConfigXML As New Config_Cls         '程序配置 config.xml
    ''' <summary>
    ''' The UI thread and all query threads share this connection. DomainSEOToList writes to it
    ''' under DomainChaLock.
    ''' </summary>
    Public conn As SQLite.SQLiteConnection     '缓存数据库 cache.db
    Public Whois As OutFunction.WhoIsQuery
    Public Rules As New Hashtable
    ''' <summary>
    ''' Starts True, so nothing runs until a query starts. ThreadEnd(1) sets it again, and both the
    ''' worker loops and SEO.Cha check it to stop early.
    ''' </summary>
    Public StopDomainSEO As Boolean = True     '终止查询标志
    Public QueryEditID As String = ""          '正在编辑的查询节点
    Public G_Cur_TaskID As String = ""         '正在编辑的计划任务

    ''' <summary>
    ''' 替身：原程序在此载入外部 Windows 库 NXDB.dll，本机没有该库，这里什么也不做，让启动继续。
    ''' </summary>
    Public Sub www_daltatia_com_init(ByVal dllPath As String)
    End Sub

    ''' <summary>
    ''' 依次组合各组的每个选项，最多 max 条：[a,b][1,2] 得 a1 a2 b1 b2
    ''' </summary>
    Public Function combineList(ByVal groups As List(Of String()), ByVal index As Integer, ByVal max As Integer) As List(Of String)
        ' Builds the combinations of the groups from index onward by recursion. The end case
        ' returns one empty string, so each option of the last group is kept as it is. E.g.
        ' [a,b][1,2] with max 3: the tails are 1 and 2, then a1, a2 and b1 are added, and the
        ' limit returns early. An empty group gives an empty list at its level and at every level
        ' before it.
        Dim result As New List(Of String)
        If index >= groups.Count Then
            result.Add("")
            Return result
        End If
        Dim tails As List(Of String) = combineList(groups, index + 1, max)
        For Each head As String In groups(index)
            For Each tail As String In tails
                If result.Count >= max Then Return result
                result.Add(head & tail)
            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' 发送请求并返回解码后的页面
    ''' </summary>
    Public Function getHTML(ByVal url As String, ByVal method As String, ByVal encoding As Encoding, ByVal postdata As String) As String
        Dim request As HttpWebRequest = WebRequest.Create(url)
        request.Method = method
        If method = "POST" Then
            ' The POST body is encoded with the same encoding that later decodes the reply.
            Dim byteArray As Byte() = encoding.GetBytes(postdata)
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = byteArray.Length
            Using newStream As Stream = request.GetRequestStream
                newStream.Write(byteArray, 0, byteArray.Length)
            End Using
        End If
        Using response As HttpWebResponse = request.GetResponse()
            ' The reply is decoded with the caller's encoding, whatever charset the server states.
            Return ResponseStreamToHTML(response, encoding.WebName)
        End Using
    End Function

    ''' <summary>
    ''' 读取返回内容，按返回头解压 gzip 或 deflate，再按 encode 解码
    ''' </summary>
    Public Function ResponseStreamToHTML(ByVal response As HttpWebResponse, ByVal encode As String) As String
        Dim stream As Stream = response.GetResponseStream()
        ' & "" turns a missing header into an empty string, and gzip is tested before deflate.
        Dim contentEncoding As String = (response.ContentEncoding & "").ToLower
        If contentEncoding.Contains("gzip") Then
            stream = New Compression.GZipStream(stream, Compression.CompressionMode.Decompress)
        ElseIf contentEncoding.Contains("deflate") Then
            stream = New Compression.DeflateStream(stream, Compression.CompressionMode.Decompress)
        End If
        ' Disposing the reader also closes the decompression and response streams it wraps.
        Using sr As New StreamReader(stream, Encoding.GetEncoding(encode))
            Return sr.ReadToEnd()
        End Using
    End Function
End Module
