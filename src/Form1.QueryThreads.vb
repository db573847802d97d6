' Worker threads take domain keys from a shared per-header queue and run a SEO lookup for each
' one. They hand each result to the form's thread through Me.Invoke. There, DomainSEOToList
' applies the regex rules from a config node to turn the raw text into ListView1 cells and,
' optionally, a cached database row. ChaRemaining goes down once per configured item, under
' DomainChaLock, and reaching zero calls ThreadEnd(1) to restore the button and report totals.
' ListHeadIndexToVar must fill M_ListHeadIndex before results arrive, because GetListHeadIndex
' reads only that map.
Imports System.Threading
Imports System.Data.SQLite
Imports System.Threading.Thread
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Guards three things: taking a key off ThreadDomainList, the ChaRemaining decrement and the
    ''' database insert.
    ''' </summary>
    Private Shared DomainChaLock As New System.Threading.Mutex    '域名查询锁
    Private Shared SQLLock As New System.Threading.Mutex    '数据库锁

    ''' <summary>
    ''' Action 0 does nothing. Action 1 also sets StopDomainSEO, so any worker still looping fails
    ''' its While test and leaves. It can run more than once for one query, from both the
    ''' zero-remaining path and the end of DomainSEOCha.
    ''' </summary>
    Private Sub ThreadEnd(ByVal action As Integer)    '终止线程
        Select Case action
            Case 0
            Case 1                                                '线程已完成
                Button_SEO.Text = "SEO查询"
                Button_SEO.Enabled = True
                Func.StopDomainSEO = True
                ToolTip1.SetToolTip(Button_SEO, "单击查询域名SEO信息")
                ' With ChaCount 10 and ChaRemaining 0, this shows 10/10.
                ToolStripStatusLabel2.Text = "查询结束! 共处理了:" & ChaCount - ChaRemaining & "/" & ChaCount & " 条查询"
        End Select
    End Sub

    ''' <summary>
    ''' itemKey is both the ListView row key and the domain, headKey picks the config node, and
    ''' itemText is the raw lookup response. Each child of the node describes one column.
    ''' </summary>
    Private Sub DomainSEOToList(ByVal itemKey As String, ByVal headKey As String, ByVal itemText As String)
        ' Any failing statement, such as a bad regex or a missing cell, is skipped, and processing
        ' continues with the next statement.
        On Error Resume Next
        Dim keyIndex As Integer         '域名在列表中的索引
        Dim headIndex As Integer        '列头在列表中的索引
        Dim Expression As String        '单个配置匹配表达式
        Dim ExpressionValue As String   '单个配置匹配表达式值
        Dim resultString As String      '匹配结果
        Dim find As String              '查找
        Dim replaceText As String       '替换
        Dim errorText As String         '错误表达式
        keyIndex = ListView1.Items.IndexOfKey(itemKey)
        Dim data As HtmlAgilityPack.HtmlNode = Func.QueryXML.GetNode(headKey)
        Dim resultFieldList As New List(Of String)   '结果字段列表
        Dim resultValueList As New List(Of String)   '结果列表
        ' The cache attribute supplies the table suffix. When it is empty, no row is written.
        Dim cachename As String = data.GetAttributeValue("cache", "") & ""
        For Each dataChil As HtmlAgilityPack.HtmlNode In Func.QueryXML.Items(headKey)
            headIndex = GetListHeadIndex(dataChil.GetAttributeValue("id", ""))
            DomainChaLock.WaitOne()
            ChaRemaining -= 1
            DomainChaLock.ReleaseMutex()
            If ChaRemaining <= 0 Then
                ThreadEnd(1)
            End If
            ' When the row or column is missing, the item is still counted as done but nothing is
            ' displayed.
            If keyIndex <> -1 And headIndex <> -1 Then    '域名索引存在并且头索引存在 
                ' The {$domain} placeholder in every rule attribute is replaced with the domain,
                ' so patterns can refer to it.
                errorText = Replace(dataChil.GetAttributeValue("error", ""), "{$domain}", itemKey) & ""
                Expression = Replace(dataChil.GetAttributeValue("pattern", ""), "{$domain}", itemKey) & ""
                ExpressionValue = Replace(dataChil.GetAttributeValue("value", ""), "{$domain}", itemKey) & ""
                find = Replace(dataChil.GetAttributeValue("find", ""), "{$domain}", itemKey) & ""
                replaceText = Replace(dataChil.GetAttributeValue("replace", ""), "{$domain}", itemKey) & ""
                ' The error attribute is a regex that a valid response must match. A non-empty
                ' rule that fails to match marks the cell red and keeps a manual-stop message
                ' distinct from a plain failure.
                If Not errorText = "" And Not Regex.IsMatch(itemText, errorText, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    '错误匹配不为空并且错误匹配相反为真
                    ListView1.Items(keyIndex).SubItems(headIndex).ForeColor = Color.Red
                    ListView1.Items(keyIndex).SubItems(headIndex).Text = IIf(itemText = "手工终止", "手工终止", "查询失败")
                Else

                    ' The value comes from m_RegEx.RegExgetString, given the pattern and value
                    ' templates. An optional find/replace regex then strips extra text, with find
                    ' trimmed but replaceText used as is.
                    resultString = m_RegEx.RegExgetString(itemText, Expression, ExpressionValue, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    '替换多余字符串
                    If Not find = "" Then
                        resultString = Regex.Replace(resultString, Trim(find), replaceText)
                    End If
                    '如果匹配结果为空，置为默认值
                    If resultString = "" Then
                        ' An empty match falls back to the default attribute. The
                        ' registration-status column of the domain query then shows orange, and
                        ' other columns show black.
                        resultString = dataChil.GetAttributeValue("default", "")
                        If (data.Name = "sys" And dataChil.GetAttributeValue("name", "") & "" = "注册状态" And data.GetAttributeValue("name", "") & "" = "域名查询") Then
                            ListView1.Items(keyIndex).SubItems(headIndex).ForeColor = Color.FromArgb(252, 163, 8)
                        Else
                            ListView1.Items(keyIndex).SubItems(headIndex).ForeColor = Color.Black
                        End If
                    Else
                        '将日期类型格式化
                        If Not dataChil.GetAttributeValue("format", "") & "" = "" And IsDate(resultString) Then
                            ' Reformatting happens only when a format is configured and IsDate
                            ' accepts the text. Otherwise the text is kept unchanged.
                            resultString = CDate(resultString).ToString(dataChil.GetAttributeValue("format", ""))
                        End If
                        '域名查询注册状态  域名未注册显示为绿色，已注册显示为红色
                        If (data.Name = "sys" And dataChil.GetAttributeValue("name", "") & "" = "注册状态" And data.GetAttributeValue("name", "") & "" = "域名查询") Then
                            If resultString = "未注册" Then
                                ListView1.Items(keyIndex).SubItems(headIndex).ForeColor = Color.Green
                            Else
                                ListView1.Items(keyIndex).SubItems(headIndex).ForeColor = Color.Red
                            End If
                        Else
                            ListView1.Items(keyIndex).SubItems(headIndex).ForeColor = Color.Blue
                        End If
                    End If
                    '将查询域名记录到数据库
                    If Not cachename = "" Then   '缓存名不为空则添加到数据库列表中
                        ' Field names and values are added in step, so index i in both lists
                        ' refers to the same column. Items that failed the error rule are never
                        ' stored.
                        resultFieldList.Add(dataChil.GetAttributeValue("name", "") & "")
                        resultValueList.Add(resultString)
                    End If
                    ListView1.Items(keyIndex).SubItems(headIndex).Text = resultString
                End If
            End If
        Next
        If resultFieldList.Count > 0 Then
            Dim SQLCom As New SQLiteCommand
            SQLCom.Connection = Func.conn
            ' The insert runs under the same mutex that protects the counters.
            DomainChaLock.WaitOne()
            Dim paramNames As New List(Of String)
            For paramIndex As Integer = 0 To resultValueList.Count - 1
                paramNames.Add("@v" & paramIndex)
                SQLCom.Parameters.AddWithValue("@v" & paramIndex, resultValueList(paramIndex))
            Next
            SQLCom.Parameters.AddWithValue("@domain", itemKey)
            SQLCom.Parameters.AddWithValue("@date", Now.ToString("yyyy-MM-dd HH:mm:ss"))
            ' With cachename abc and fields x and y, this builds: INSERT OR REPLACE INTO YM_abc
            ' (domain,date,YM_x,YM_y) VALUES(@domain,@date,@v0,@v1). Values are bound as
            ' parameters, while table and column names come from the config text.
            SQLCom.CommandText = "INSERT OR REPLACE INTO YM_" & cachename & " (domain,date,YM_" & Strings.Join(resultFieldList.ToArray, ",YM_") & ") VALUES(@domain,@date," & Strings.Join(paramNames.ToArray, ",") & ");"
            SQLCom.ExecuteNonQuery()
            DomainChaLock.ReleaseMutex()
            SQLCom.Dispose()
            SQLCom = Nothing
        End If
    End Sub

    '查询线程进度条增加
    Private Sub ProgAdd()
        ' The bar value is the number of items processed so far.
        ToolStripProgressBar2.Value = ChaCount - ChaRemaining
        ToolStripStatusLabel2.Text = "查询中 " & ChaCount - ChaRemaining & "/" & ChaCount
    End Sub

    '域名SEO查询线程
    Private Sub DomainSEOCha(ByVal headKey As String)
        Dim ThreadKey As String
        Dim toListCall As New Delegate_DomainSEOToList(AddressOf DomainSEOToList)
        Dim progAddCall As New Delegate_ProgAdd(AddressOf ProgAdd)
        Dim threadEndCall As New Delegate_ThreadEnd(AddressOf ThreadEnd)
        Dim SEOInstance As New SEO
        ' This unlocked count check is repeated inside the lock, because another worker may empty
        ' the queue between the two checks.
        While ThreadDomainList(headKey).Count > 0 And Func.StopDomainSEO = False
            DomainChaLock.WaitOne()
            If ThreadDomainList(headKey).Count > 0 Then
                ThreadKey = ThreadDomainList(headKey).Item(0)
                ThreadDomainList(headKey).RemoveAt(0)
            Else
                DomainChaLock.ReleaseMutex()
                Exit While
            End If
            DomainChaLock.ReleaseMutex()
            ' SEOInstance.Cha runs on this worker thread while the argument array is being built.
            ' Only the list update runs on the form's thread.
            Me.Invoke(toListCall, New Object() {ThreadKey, headKey, SEOInstance.Cha(headKey, ThreadKey)})   '调用查询函数
            Me.Invoke(progAddCall)
        End While
        ' StopDomainSEO is true after a manual stop or after ThreadEnd(1) has already run from the
        ' zero-remaining path.
        If Func.StopDomainSEO Then
            Me.Invoke(threadEndCall, New Object() {1})
        End If
    End Sub

    '将列表头与索引号的对应表存储到变量中，方便未来使用
    Private Sub ListHeadIndexToVar()
        Dim loopCount As Integer
        ' Clearing first keeps removed columns from leaving stale entries.
        M_ListHeadIndex.Clear()
        For loopCount = 0 To ListView1.Columns.Count - 1
            ' The map is keyed by column Name, not by header text.
            M_ListHeadIndex(ListView1.Columns(loopCount).Name) = loopCount
        Next
    End Sub

    '从关联表里面获取列表头
    Private Function GetListHeadIndex(ByVal strHead As String) As Integer
        On Error Resume Next
        ' If the lookup raises an error, the assignment below is skipped and -1 remains, which
        ' callers treat as "no such column".
        GetListHeadIndex = -1
        GetListHeadIndex = M_ListHeadIndex.Item(strHead)
    End Function
End Class
