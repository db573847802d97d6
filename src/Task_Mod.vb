''' <summary>
''' Runs a background scheduler over the task nodes of the XML config. A polling loop asks
''' Task_GetNextRunTime whether each enabled, unfinished task is due. For a due register task it
''' marks the node running, stamps lasttime, saves, and hands the task ID to a worker thread. The
''' worker calls Ajax_DomainReg, which sends HTTP requests built from the node's attributes and
''' joins their replies with "|", then stores that text as the result and writes the next run time.
''' Task_DateInterval must be filled by StartThread before any time is computed, and Task_IgnoreList
''' keeps the task and domain pairs to skip for as long as the process runs.
''' </summary>
Module Task_Mod
    Dim Task_DateInterval As New Hashtable
    ' Worker threads of different tasks write this table at once, so it is synchronized.
    Dim Task_IgnoreList As Hashtable = Hashtable.Synchronized(New Hashtable)
    ''' <summary>
    ''' Must run before anything calls Task_GetNextRunTime, because that function looks up every
    ''' unit text in this table. Each unit is registered both bare and with the 每 prefix, so either
    ''' spelling in startunit, intervalunit or durationunit resolves. Each call starts another
    ''' polling thread.
    ''' </summary>
    Sub StartThread()
        Task_DateInterval.Item("秒") = DateInterval.Second
        Task_DateInterval.Item("分") = DateInterval.Minute
        Task_DateInterval.Item("时") = DateInterval.Hour
        Task_DateInterval.Item("天") = DateInterval.Day
        Task_DateInterval.Item("周") = DateInterval.Weekday
        Task_DateInterval.Item("季") = DateInterval.Quarter
        Task_DateInterval.Item("月") = DateInterval.Month
        Task_DateInterval.Item("年") = DateInterval.Year
        Task_DateInterval.Item("每秒") = DateInterval.Second
        Task_DateInterval.Item("每分") = DateInterval.Minute
        Task_DateInterval.Item("每时") = DateInterval.Hour
        Task_DateInterval.Item("每天") = DateInterval.Day
        Task_DateInterval.Item("每周") = DateInterval.Weekday
        Task_DateInterval.Item("每季") = DateInterval.Quarter
        Task_DateInterval.Item("每月") = DateInterval.Month
        Task_DateInterval.Item("每年") = DateInterval.Year
        Dim WaitTask_Thread = New Threading.Thread(AddressOf ThreadTask)
        ' As a background thread, the loop does not keep the process alive once the foreground
        ' threads end.
        WaitTask_Thread.IsBackground = True
        WaitTask_Thread.Start()
    End Sub

    Private Sub ThreadTask()
        Do
            ' The task list is fetched on every pass, so the loop works from the config's current
            ' nodes.
            Dim nodes = Func.ConfigXML.Task()
            If nodes IsNot Nothing Then
                For Each node As HtmlAgilityPack.HtmlNode In nodes
                    Dim result_s As String = node.GetAttributeValue("result", "") & ""
                    ' A task whose result is still "正在运行" is passed over, so a second worker is
                    ' not started while the first has not yet written its result.
                    If ((result_s <> "任务完成") And (result_s <> "正在运行")) And node.GetAttributeValue("start", 0) = 1 Then
                        ' Task_GetNextRunTime sets isrun through its ByRef parameter only when it
                        ' decides the task is due now. The returned time text is not used here.
                        Dim isrun As Boolean = False
                        Dim nextTime As String
                        ' A start date or time that does not parse leaves the task unrun instead of
                        ' ending this thread.
                        Try
                            nextTime = Task_GetNextRunTime(node.GetAttributeValue("id", ""), isrun)
                        Catch ex As Exception
                        End Try
                        ' Only register tasks have a worker to clear the running mark again.
                        If isrun And node.GetAttributeValue("type", "") = "register" Then
                            ' The running mark and lasttime are written and saved before the
                            ' worker starts. The next pass, about 10 ms later, then skips the
                            ' task, and lasttime becomes the base for the next interval.
                            node.SetAttributeValue("result", "正在运行")
                            node.SetAttributeValue("lasttime", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"))
                            ConfigXML.Save()
                            Dim WaitTask_Thread = New Threading.Thread(AddressOf Task_DomainReg)
                            WaitTask_Thread.IsBackground = True
                            WaitTask_Thread.Start(node.GetAttributeValue("id", ""))
                        End If
                    End If
                Next
                ' When there is no task list, the loop waits 1000 ms instead of 10 ms.
                Threading.Thread.Sleep(10)
            Else
                Threading.Thread.Sleep(1000)
            End If
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Both the success path and the failure path overwrite result, which clears the running mark
    ''' so that the poller considers the task again. The nexttime written here is stored only; the
    ''' poller works out due-ness afresh each pass.
    ''' </summary>
    Private Sub Task_DomainReg(ByVal TaskID As String)
        Dim node As HtmlAgilityPack.HtmlNode = ConfigXML.Task(TaskID)
        Try
            Dim resulttext As String = Ajax_DomainReg(TaskID) & ""
            Dim stopexpr As String = node.GetAttributeValue("stopexpr", "") & ""
            If stopexpr <> "" Then
                ' stopexpr is tested against the raw reply, before the return tags are stripped.
                ' Setting start to "0" takes the task out of the poller, which only runs tasks
                ' whose start is 1.
                If System.Text.RegularExpressions.Regex.IsMatch(resulttext, stopexpr, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    node.SetAttributeValue("start", "0")
                End If
            End If
            resulttext = resulttext.Replace("<return>", "").Replace("</return>", "")
            node.SetAttributeValue("result", resulttext)
            ' A literal is passed for the ByRef flag, so any due decision made by this call is
            ' discarded.
            node.SetAttributeValue("nexttime", Task_GetNextRunTime(TaskID, False))
            ConfigXML.Save()
        Catch ex As Exception
            ' An exception from Ajax_DomainReg is recorded as the result. This also lifts the
            ' running mark.
            node.SetAttributeValue("result", ex.Message)
            node.SetAttributeValue("nexttime", Task_GetNextRunTime(TaskID, False))
            ConfigXML.Save()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the reply bodies or exception messages of every request, in line order, joined with
    ''' "|". Skipped domains add nothing. For example, with lines a.com and b.com, where the first
    ''' request throws and the second replies "ok", the result is the first request's message, then
    ''' "|ok".
    ''' </summary>
    Public Function Ajax_DomainReg(ByVal TaskID As String) As String
        Dim node As HtmlAgilityPack.HtmlNode = ConfigXML.GetNode(TaskID)
        Dim result As String = ""
        Dim encode As String = node.GetAttributeValue("encode", "") & ""
        ' The default of 10000 is used directly as HttpWebRequest.Timeout, which is in
        ' milliseconds.
        Dim timeout As Integer = node.GetAttributeValue("timeout", 10000)
        Dim referer As String = node.GetAttributeValue("referer", "") & ""
        Dim contenttype As String = node.GetAttributeValue("contenttype", "") & ""
        Dim cookie As String = node.GetAttributeValue("cookie", "") & ""
        Dim posturl As String = node.GetAttributeValue("url", "")
        Dim postdata As String = node.GetAttributeValue("post", "") & ""
        Dim domains As String = node.GetAttributeValue("domains", "")
        Dim methodtype As String
        ' The method is chosen once from the raw post attribute. An empty post leaves the request
        ' at its default GET.
        If postdata <> "" Then
            methodtype = "post"
        Else
            methodtype = ""
        End If
        Dim arr As String()
        Dim domain As String
        ' Without a {domain} slot in post or a {0} or {domain} slot in url, the whole domains text
        ' is sent as one request. Otherwise it is split per line.
        If Not postdata.Contains("{domain}") And Not posturl.Contains("{0}") And Not posturl.Contains("{domain}") Then
            ReDim arr(0)
            arr.SetValue(domains, 0)
        Else
            ' Lines split on LF, which both CRLF and LF text end with. A leftover CR is removed by
            ' the whitespace strip below.
            arr = Trim(domains).Split(vbLf)
        End If
        For Each line As String In arr
            ' All whitespace is removed, line breaks included. In the single-request case,
            ' "a.com", a line break and "b.com" therefore become "a.comb.com". An empty line gives
            ' an empty domain, which still gets a request.
            domain = System.Text.RegularExpressions.Regex.Replace(line, "\s+", "")
            ' The key joins task ID and domain, so ignoring a domain in one task does not affect
            ' another task.
            If Task_IgnoreList.ContainsKey(TaskID & "_" & domain) Then
                GoTo tiao
            End If
            ' The templates are reloaded for every domain because posturl and postdata are
            ' rewritten in place below. Reloading encode also keeps one reply's charset from
            ' carrying over to the next domain.
            encode = node.GetAttributeValue("encode", "") & ""
            timeout = node.GetAttributeValue("timeout", 10000)
            referer = node.GetAttributeValue("referer", "") & ""
            contenttype = node.GetAttributeValue("contenttype", "") & ""
            cookie = node.GetAttributeValue("cookie", "") & ""
            posturl = node.GetAttributeValue("url", "")
            postdata = node.GetAttributeValue("post", "") & ""
            Try
                Dim request As System.Net.HttpWebRequest
                ' The url takes the domain through String.Format, so its slot is {0}; the tags
                ' {domains}, {domain}, {user} and {pass} become the slots {0}, {0}, {1} and {2}. A
                ' failure here is caught and recorded as that domain's entry.
                posturl = Replace(Replace(Replace(Replace(posturl, "{domains}", "{0}"), "{domain}", "{0}"), "{user}", "{1}"), "{pass}", "{2}")
                request = System.Net.HttpWebRequest.Create(String.Format(posturl, domain, node.GetAttributeValue("user", "") & "", node.GetAttributeValue("pass", "") & ""))
                ' With no proxy set, the request bypasses the system proxy settings.
                request.Proxy = Nothing
                request.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1; SV1)"
                ' AutomaticDecompression is not set, so a compressed body reaches
                ' ResponseStreamToHTML as sent.
                request.Headers.Add("Accept-Encoding", "gzip, deflate")
                If contenttype <> "" Then
                    ' For a POST with a non-empty body, this value is replaced by the form content
                    ' type below.
                    request.ContentType = contenttype
                End If
                If cookie <> "" Then
                    request.Headers.Add("Cookie", cookie)
                End If
                If methodtype = "post" Then
                    request.Method = "POST"
                    ' The post body uses plain text replacement rather than format slots, and both
                    ' {domains} and {domain} take the current single domain. The values are
                    ' inserted without URL encoding.
                    postdata = Replace(postdata, "{domains}", domain)
                    postdata = Replace(postdata, "{domain}", domain)
                    postdata = Replace(postdata, "{user}", node.GetAttributeValue("user", "") & "")
                    postdata = Replace(postdata, "{pass}", node.GetAttributeValue("pass", "") & "")
                    ' A post made only of tags whose values are empty ends up empty here, and it
                    ' is then sent as a POST with no body.
                    If postdata <> "" Then
                        Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(postdata)
                        request.ContentLength = byteArray.Length
                        request.ContentType = "application/x-www-form-urlencoded"
                        ' ContentLength has to be set before the stream is opened, and the body
                        ' must be written before GetResponse.
                        Using newStream As System.IO.Stream = request.GetRequestStream
                            newStream.Write(byteArray, 0, byteArray.Length)
                            newStream.Close()
                        End Using
                    End If
                End If
                If referer <> "" Then
                    request.Referer = referer
                End If
                ' Redirects are not followed, so the body of a 3xx reply becomes this domain's
                ' entry. Status codes that make GetResponse throw are recorded as the exception
                ' message instead.
                request.AllowAutoRedirect = False
                request.Timeout = timeout
                Dim response As System.Net.HttpWebResponse
                response = request.GetResponse()
                ' The charset is taken first from the node's encode attribute, then from the
                ' reply's CharacterSet, and finally falls back to UTF-8.
                If encode = "" Then
                    encode = response.CharacterSet
                    If encode = "" Then
                        encode = "UTF-8"
                    End If
                End If
                Dim retval As String = ResponseStreamToHTML(response, encode)
                Dim ignoreexpr As String = node.GetAttributeValue("ignoreexpr", "") & ""
                If ignoreexpr <> "" Then
                    If System.Text.RegularExpressions.Regex.IsMatch(retval, ignoreexpr, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                        ' The current reply is still added to the result. Only later runs skip
                        ' this domain.
                        Task_IgnoreList.Item(TaskID & "_" & domain) = 1
                    End If
                End If
                If result = "" Then
                    result = retval
                Else
                    result = result & "|" & retval
                End If
                request = Nothing
            Catch ex As Exception
                ' A failure is recorded for this domain and the loop continues with the next line.
                If result = "" Then
                    result = ex.Message
                Else
                    result = result & "|" & ex.Message
                End If
            End Try
tiao:
        Next
        Return result
    End Function

    ''' <summary>
    ''' Returns either a run time text or "任务完成", and sets IsRun to True only when the task is due
    ''' at the moment of the call. Most times use the "yyyy-MM-dd HH:mm:ss" pattern. Next-day and
    ''' today-start returns join a date with the raw starttime text.
    ''' </summary>
    Public Function Task_GetNextRunTime(ByVal TaskID As String, Optional ByRef IsRun As Boolean = False) As String
        Dim node As HtmlAgilityPack.HtmlNode = ConfigXML.Task(TaskID)
        ' The joined text is converted implicitly, and it throws if startdate and starttime do not
        ' form a date.
        Dim dt_start As DateTime = node.GetAttributeValue("startdate", "") & " " & node.GetAttributeValue("starttime", "")
        Dim dt_startunit As String = node.GetAttributeValue("startunit", "")
        Dim dt_interval As Long = node.GetAttributeValue("interval", 0)
        Dim dt_intervalunit As String = node.GetAttributeValue("intervalunit", "")
        Dim dt_duration As Long = node.GetAttributeValue("duration", 0)
        Dim dt_end_dt As DateTime
        ' A duration of -1 means no end, which is shown as a far-off fixed end date.
        If dt_duration = -1 Then
            dt_end_dt = CDate("2099-1-1 00:00:00")
        Else
            ' The end is start plus duration in durationunit. For example, duration 2 with unit 时
            ' and a start at 08:00 gives an end at 10:00.
            dt_end_dt = DateAndTime.DateAdd(Task_DateInterval.Item(node.GetAttributeValue("durationunit", "")), node.GetAttributeValue("duration", 0), dt_start)
        End If
        Dim dt_window_start As DateTime
        Dim dt_window_end As DateTime
        ' Before the start, the start itself is returned and IsRun is left untouched.
        If DateAndTime.DateDiff(DateInterval.Second, dt_start, Now) < 0 Then
            Return dt_start.ToString("yyyy-MM-dd HH:mm:ss")
        End If
        ' When both interval and duration are -1, a started task is due on every call. Only the
        ' poller's running mark keeps it from being launched twice at once.
        If (dt_interval = -1 And dt_duration = -1) Then
            If DateAndTime.DateDiff(DateInterval.Second, dt_start, Now) >= 0 Then
                IsRun = True
                Return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            Else
                Return dt_start.ToString("yyyy-MM-dd HH:mm:ss")
            End If
        End If
        ' If interval or duration is 0, a task with no valid lasttime is due at once. Start units
        ' other than 单次 and 每天 fall through to the checks below.
        If dt_interval = 0 Or dt_duration = 0 Then
            If IsDate(node.GetAttributeValue("lasttime", "")) Then
                dt_window_start = DateTime.Now.ToString("yyyy-MM-dd") & " " & node.GetAttributeValue("starttime", "")
                dt_window_end = DateAndTime.DateAdd(Task_DateInterval.Item(node.GetAttributeValue("durationunit", "")), node.GetAttributeValue("duration", 0), dt_window_start)
                Dim lasttime As DateTime = node.GetAttributeValue("lasttime", "")
                If dt_startunit = "单次" Then
                    ' A 单次 task whose lasttime is at or after its start has already run.
                    If DateAndTime.DateDiff(DateInterval.Second, dt_start, lasttime) >= 0 Then
                        Return "任务完成"
                    Else
                        IsRun = True
                        Return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
                    End If
                End If
                If dt_startunit = "每天" Then
                    ' Run once a day: done when lasttime is at or after today's start, waiting
                    ' until today's start time otherwise.
                    If DateAndTime.DateDiff(DateInterval.Second, dt_window_start, lasttime) >= 0 Then
                        ' The return is tomorrow's date plus starttime. With starttime 08:00 and
                        ' lasttime at 08:00:05 today, it yields tomorrow's date followed by "
                        ' 08:00".
                        Return CDate(DateAndTime.DateAdd(Task_DateInterval.Item(dt_startunit), 1, Now)).ToString("yyyy-MM-dd") & " " & node.GetAttributeValue("starttime", "")
                    ElseIf DateAndTime.DateDiff(DateInterval.Second, dt_window_start, Now) < 0 Then
                        Return dt_window_start.ToString("yyyy-MM-dd HH:mm:ss")
                    Else
                        IsRun = True
                        Return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
                    End If
                End If
            Else
                IsRun = True
                Return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            End If
        End If
        ' The comparison is below zero when the end lies before now.
        If DateAndTime.DateDiff(DateInterval.Second, Now, dt_end_dt) < 0 And dt_startunit = "单次" Then
            Return "任务完成"
        End If

        ' On a first run, a non-单次 task is due only inside today's window. With starttime 08:00
        ' and 2 时, it is due at 09:30, while at 11:00 the return is tomorrow's date plus " 08:00".
        If node.GetAttributeValue("lasttime", "") & "" = "" Then
            If dt_startunit = "单次" Then
                IsRun = True
                Return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            End If
            dt_window_start = DateTime.Now.ToString("yyyy-MM-dd") & " " & node.GetAttributeValue("starttime", "")

            dt_window_end = DateAndTime.DateAdd(Task_DateInterval.Item(node.GetAttributeValue("durationunit", "")), node.GetAttributeValue("duration", 0), dt_window_start)

            If DateAndTime.DateDiff(DateInterval.Second, dt_window_start, Now) >= 0 And DateAndTime.DateDiff(DateInterval.Second, dt_window_end, Now) <= 0 Then
                IsRun = True
                Return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            Else
                Return DateAndTime.DateAdd(DateInterval.Day, 1, Now).ToString("yyyy-MM-dd") & " " & node.GetAttributeValue("starttime", "")
            End If
        End If
        ' Past this point lasttime is non-empty, and it must parse as a date.
        Dim dt_lasttime As DateTime = node.GetAttributeValue("lasttime", "")
        ' A 单次 task that has run before and whose end has not passed is due again on every call.
        If dt_startunit = "单次" Then
            IsRun = True
            Return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
        End If
        ' Later runs anchor the window to lasttime's date, so a window that runs past midnight
        ' goes on; once that window has ended, today's window is the one that counts.
        dt_window_start = dt_lasttime.ToString("yyyy-MM-dd") & " " & node.GetAttributeValue("starttime", "")
        dt_window_end = DateAndTime.DateAdd(Task_DateInterval.Item(node.GetAttributeValue("durationunit", "")), node.GetAttributeValue("duration", 0), dt_window_start)
        ' The window is replaced only when lasttime's window ended before now.
        If DateAndTime.DateDiff(DateInterval.Second, dt_window_end, Now) > 0 Then
            dt_window_start = DateTime.Now.ToString("yyyy-MM-dd") & " " & node.GetAttributeValue("starttime", "")
            dt_window_end = DateAndTime.DateAdd(Task_DateInterval.Item(node.GetAttributeValue("durationunit", "")), node.GetAttributeValue("duration", 0), dt_window_start)
        End If
        ' Before today's window opens, the return is today's date plus starttime.
        If DateAndTime.DateDiff(DateInterval.Second, dt_window_start, Now) < 0 Then
            Return DateTime.Now.ToString("yyyy-MM-dd") & " " & node.GetAttributeValue("starttime", "")
        End If
        If DateAndTime.DateDiff(DateInterval.Second, dt_window_end, Now) > 0 Then
            Return DateAndTime.DateAdd(DateInterval.Day, 1, Now).ToString("yyyy-MM-dd") & " " & node.GetAttributeValue("starttime", "")
        End If

        ' The next run is lasttime plus interval in intervalunit. With 15 分 and lasttime 09:00 it
        ' is 09:15, which is due at 09:20 and returned as the next time at 09:10. Only a run time
        ' strictly before the window end counts, otherwise tomorrow's start is returned.
        Dim realnext_dt As DateTime = DateAndTime.DateAdd(Task_DateInterval.Item(dt_intervalunit), dt_interval, dt_lasttime)
        If DateAndTime.DateDiff(DateInterval.Second, dt_window_end, realnext_dt) < 0 Then
            If DateAndTime.DateDiff(DateInterval.Second, realnext_dt, Now) > 0 Then
                IsRun = True
                Return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            Else
                ' This DateTime is turned into text with the current culture's default format, not
                ' the fixed pattern used by the other returns.
                Return realnext_dt
            End If
        Else
            Return DateAndTime.DateAdd(DateInterval.Day, 1, Now).ToString("yyyy-MM-dd") & " " & node.GetAttributeValue("starttime", "")
        End If
    End Function
End Module
