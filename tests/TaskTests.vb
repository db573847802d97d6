Imports 域名查询

''' <summary>域名抢注计划任务</summary>
Public Class TaskTests

    ''' <summary>
    ''' Builds a detached task element carrying the given attributes and appends it under /config in
    ''' ConfigXML. It returns the id attribute read back from the appended node, or an empty string
    ''' if that node has none.
    ''' </summary>
    Private Shared Function NewTask(ByVal attrs As Dictionary(Of String, String)) As String
        Return Ui(Function()
                      Dim node As HtmlAgilityPack.HtmlNode = (New HtmlAgilityPack.HtmlDocument).CreateElement("task")
                      For Each a In attrs
                          node.SetAttributeValue(a.Key, a.Value)
                      Next
                      Return Func.ConfigXML.AppendChild("/config", node).GetAttributeValue("id", "")
                  End Function)
    End Function

    Private Shared Function Unique(ByVal name As String) As String
        ' GUID format "N" gives 32 hex digits with no hyphens, so "reg" becomes "reg" plus six hex
        ' digits plus ".com". Each run therefore asks for a name that no earlier run has
        ' registered.
        Return name & Guid.NewGuid().ToString("N").Substring(0, 6) & ".com"
    End Function

    <Fact>
    Public Sub RegisterByPostSendsOneRequestPerLineAndIgnoresTakenNamesNextTime()
        Dim free As String = Unique("reg")
        ' Domains are separated by a bare vbLf here. The POST body uses the {user}, {pass} and
        ' {domain} tags, and ignoreexpr "taken" marks which replies should stop a name from being
        ' sent again.
        Dim id As String = NewTask(New Dictionary(Of String, String) From {
            {"name", "post"}, {"url", "http://localhost/reg"}, {"post", "user={user}&pass={pass}&domain={domain}"},
            {"user", "demo"}, {"pass", "demo123"}, {"domains", free & vbLf & "baidu.com"}, {"ignoreexpr", "taken"}, {"start", "0"}})
        ' One result is expected per domain line, each wrapped in <return>, joined by "|" in line
        ' order.
        Assert.Equal("<return>success: " & free & " registered</return>|<return>failed: baidu.com is taken</return>", Task_Mod.Ajax_DomainReg(id))
        ' 已注册的名字这次成了已占用；baidu.com 被 ignoreexpr 记下，不再请求
        Assert.Equal("<return>failed: " & free & " is taken</return>", Task_Mod.Ajax_DomainReg(id))
    End Sub

    <Fact>
    Public Sub RegisterByGetPutsEachLineIntoTheUrl()
        Dim free As String = Unique("get")
        ' Without a post attribute, {0} in the url takes each domain line in turn.
        Dim id As String = NewTask(New Dictionary(Of String, String) From {
            {"name", "get"}, {"url", "http://localhost/reg?user=demo&pass=demo123&domain={0}"},
            {"domains", "qq.com" & vbCrLf & free}, {"start", "0"}})
        ' Lines split on vbCrLf give the same per-line results as the vbLf list above.
        Assert.Equal("<return>failed: qq.com is taken</return>|<return>success: " & free & " registered</return>", Task_Mod.Ajax_DomainReg(id))
        ' A bad password is expected to return a single account error rather than one result per
        ' domain.
        Dim wrong As String = NewTask(New Dictionary(Of String, String) From {
            {"name", "wrong"}, {"url", "http://localhost/reg?user=demo&pass=nope&domain={0}"}, {"domains", Unique("w")}, {"start", "0"}})
        Assert.Equal("<return>failed: wrong user or password</return>", Task_Mod.Ajax_DomainReg(wrong))
        ' 帮助里的标签 {user} {pass} {domain} 也可以写在地址里
        Dim tags As String = NewTask(New Dictionary(Of String, String) From {
            {"name", "tags"}, {"url", "http://localhost/reg?user={user}&pass={pass}&domain={domain}"},
            {"user", "demo"}, {"pass", "demo123"}, {"domains", "qq.com" & vbCrLf & free}, {"start", "0"}})
        ' The free name was registered at the first assert of this test, so the tag form now
        ' reports both lines as taken.
        Assert.Equal("<return>failed: qq.com is taken</return>|<return>failed: " & free & " is taken</return>", Task_Mod.Ajax_DomainReg(tags))
    End Sub

    <Fact>
    Public Sub NextRunTimeFollowsStartUnitIntervalAndDuration()
        ' Dates use the same yyyy-MM-dd and yyyy-MM-dd HH:mm:ss layouts as the task attributes
        ' startdate and lasttime.
        Dim today As String = Now.ToString("yyyy-MM-dd")
        Dim yesterday As String = Now.AddDays(-1).ToString("yyyy-MM-dd")
        Dim stamp As Func(Of DateTime, String) = Function(d) d.ToString("yyyy-MM-dd HH:mm:ss")
        Dim run As Boolean

        ' 还没到开始时间
        Dim future As String = NewTask(New Dictionary(Of String, String) From {{"startdate", Now.AddDays(2).ToString("yyyy-MM-dd")}, {"starttime", "08:00:00"}, {"startunit", "单次"}, {"interval", "0"}, {"duration", "0"}})
        run = False
        ' Before the start date, the returned text is the start date and start time, and run stays
        ' False.
        Assert.Equal(Now.AddDays(2).ToString("yyyy-MM-dd") & " 08:00:00", Task_Mod.Task_GetNextRunTime(future, run))
        Assert.False(run)

        ' -1 与 -1：每一轮都执行
        Dim always As String = NewTask(New Dictionary(Of String, String) From {{"startdate", yesterday}, {"starttime", "00:00:00"}, {"startunit", "每天"}, {"interval", "-1"}, {"duration", "-1"}})
        run = False
        ' Only the run flag is checked here, not the returned time.
        Task_Mod.Task_GetNextRunTime(always, run)
        Assert.True(run)

        ' 单次：没执行过就执行，执行过就完成
        Dim once As New Dictionary(Of String, String) From {{"startdate", yesterday}, {"starttime", "00:00:00"}, {"startunit", "单次"}, {"interval", "0"}, {"duration", "0"}}
        run = False
        Task_Mod.Task_GetNextRunTime(NewTask(once), run)
        Assert.True(run)
        ' The same attributes plus a lasttime one minute ago now mark the one-off task as done.
        once("lasttime") = stamp(Now.AddMinutes(-1))
        run = False
        Assert.Equal("任务完成", Task_Mod.Task_GetNextRunTime(NewTask(once), run))
        Assert.False(run)

        ' 每天：今天执行过，下次是明天的开始时间
        Dim daily As New Dictionary(Of String, String) From {{"startdate", yesterday}, {"starttime", "00:00:00"}, {"startunit", "每天"}, {"interval", "0"}, {"duration", "0"}, {"lasttime", stamp(Now.AddMinutes(-1))}}
        ' A literal False is passed for the run argument, so only the returned string is checked:
        ' tomorrow's date with the start time.
        Assert.Equal(Now.AddDays(1).ToString("yyyy-MM-dd") & " 00:00:00", Task_Mod.Task_GetNextRunTime(NewTask(daily), False))
        ' 昨天执行过：今天到了开始时间就执行，没到就等今天的开始时间
        daily("lasttime") = yesterday & " 00:00:01"
        run = False
        Task_Mod.Task_GetNextRunTime(NewTask(daily), run)
        Assert.True(run)
        ' A start time of 23:59:59 is normally still ahead today, so the expected result is
        ' today's start time with run left False.
        daily("starttime") = "23:59:59"
        run = False
        Assert.Equal(today & " 23:59:59", Task_Mod.Task_GetNextRunTime(NewTask(daily), run))
        Assert.False(run)

        ' 每天在窗口内每隔 1 分执行：过了间隔就执行，没过就等到上次加 1 分
        Dim every As New Dictionary(Of String, String) From {{"startdate", yesterday}, {"starttime", "00:00:00"}, {"startunit", "每天"}, {"interval", "1"}, {"intervalunit", "分"}, {"duration", "1"}, {"durationunit", "天"}, {"lasttime", stamp(Now.AddMinutes(-2))}}
        run = False
        Task_Mod.Task_GetNextRunTime(NewTask(every), run)
        Assert.True(run)
        ' The last run is set ten seconds ago, which is inside the one-minute interval, so the
        ' task must wait.
        Dim last As DateTime = Now.AddSeconds(-10)
        every("lasttime") = stamp(last)
        run = False
        ' The expected value goes through stamp and CDate to drop fractional seconds, and CStr
        ' renders it in the current culture's date format.
        Assert.Equal(CStr(CDate(stamp(last)).AddMinutes(1)), Task_Mod.Task_GetNextRunTime(NewTask(every), run))
        Assert.False(run)
        ' 上次在昨天的窗口里：今天的窗口照样执行
        every("lasttime") = yesterday & " 12:00:00"
        run = False
        Task_Mod.Task_GetNextRunTime(NewTask(every), run)
        Assert.True(run)
    End Sub

    <Fact>
    Public Sub SchedulerRunsAStartedTaskAndStopexprPausesIt()
        ' 开始日期读不出的任务不妨碍计划线程
        NewTask(New Dictionary(Of String, String) From {{"name", "bad"}, {"type", "register"}, {"startdate", ""}, {"starttime", ""}, {"start", "1"}})
        Dim free As String = Unique("sched")
        ' stopexpr "success" matches the first registration result, and interval -1 with duration
        ' -1 makes the task due on every pass.
        Dim id As String = NewTask(New Dictionary(Of String, String) From {
            {"name", "sched"}, {"type", "register"}, {"url", "http://localhost/reg"}, {"post", "user={user}&pass={pass}&domain={domain}"},
            {"user", "demo"}, {"pass", "demo123"}, {"domains", free}, {"stopexpr", "success"},
            {"startdate", Now.AddDays(-1).ToString("yyyy-MM-dd")}, {"starttime", "00:00:00"}, {"startunit", "每天"}, {"interval", "-1"}, {"duration", "-1"}, {"start", "1"}})
        ' Both conditions are polled with WaitFor. start turning "0" shows that the stopexpr match
        ' paused the task after its run.
        Assert.True(WaitFor(Function() Func.ConfigXML.Task(id).GetAttributeValue("start", "") = "0"))
        Assert.True(WaitFor(Function() Func.ConfigXML.Task(id).GetAttributeValue("result", "") = "success: " & free & " registered"))
        Assert.NotEqual("", Ui(Function() Func.ConfigXML.Task(id).GetAttributeValue("lasttime", "")))
        ' The pause must also reach config.xml on disk, not only the in-memory document.
        Assert.Contains("start=""0""", File.ReadAllText(Path.Combine(Dir, "config.xml")))
    End Sub

    <Fact>
    Public Sub TaskWindowsCreateTestPauseAndDelete()
        Ui(Sub() Form.计划任务ToolStripMenuItem.PerformClick())
        Dim list As FormTask = OpenForm("FormTask")
        Click(list.新建任务ToolStripMenuItem)
        Dim reg As DomainReg = OpenForm("DomainReg")
        ' Button2 tests the task and Button1 saves it. Testing an unsaved new task is refused
        ' first.
        Click(reg.Button2)
        Assert.Equal("只能测试已保存的编辑任务", Answer("OK"))
        Click(reg.Button1)
        ' Save checks the task name before the interface URL, so each empty field gives its own
        ' message in turn.
        Assert.Equal("任务名称不能为空", Answer("OK"))
        Ui(Sub() reg.TextTaskName.Text = "界面任务")
        Click(reg.Button1)
        Assert.Equal("接口地址不能为空", Answer("OK"))
        Dim free As String = Unique("ui")
        Ui(Sub()
               reg.TextURL.Text = "http://localhost/reg"
               reg.TextPost.Text = "user={user}&pass={pass}&domain={domain}"
               reg.TextUser.Text = "demo"
               reg.TextPass.Text = "demo123"
               reg.TextDomain.Text = free
               reg.Button1.PerformClick()
               reg.Close()
           End Sub)
        ' Rows are found by the task name in sub-item 1. Sub-item 4 holds the status and sub-item
        ' 2 the schedule text.
        Dim row As ListViewItem = Ui(Function() list.TaskList.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "界面任务"))
        Assert.Equal("已经暂停", Ui(Function() row.SubItems(4).Text))
        Assert.EndsWith("开始 执行一次", Ui(Function() row.SubItems(2).Text))

        ' 编辑已保存的任务并测试
        Ui(Sub() row.Selected = True)
        Click(list.编辑ToolStripMenuItem)
        reg = OpenForm("DomainReg")
        Assert.Equal("界面任务", Ui(Function() reg.TextTaskName.Text))
        ' The saved task is tested through the edit window, and this registers the free name for
        ' real.
        Click(reg.Button2)
        Assert.Equal("<return>success: " & free & " registered</return>", Answer("OK"))
        Ui(Sub() reg.Close())
        ' The window is disposed only after it has hidden.
        WaitFor(Function() Not reg.Visible)
        Ui(Sub() reg.Dispose())

        ' 开启，再删除
        Ui(Sub() list.开启任务ToolStripMenuItem.PerformClick())
        row = Ui(Function() list.TaskList.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "界面任务"))
        Assert.NotEqual("已经暂停", Ui(Function() row.SubItems(4).Text))
        ' 开启后计划线程执行它一次
        Dim id As String = Ui(Function() row.Name)
        ' The free name was already registered by the test above, so the scheduler's run is
        ' expected to report it as taken.
        Assert.True(WaitFor(Function() Func.ConfigXML.Task(id).GetAttributeValue("result", "") = "failed: " & free & " is taken"))
        ' Refresh reloads the list so that the status column shows the finished state.
        Ui(Sub() list.刷新ToolStripMenuItem.PerformClick())
        row = Ui(Function() list.TaskList.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "界面任务"))
        Assert.Equal("任务完成", Ui(Function() row.SubItems(4).Text))
        ' 暂停立即存进 config.xml
        Ui(Sub()
               row.Selected = True
               ' Clicking the toggle again on the selected row pauses it.
               list.开启任务ToolStripMenuItem.PerformClick()
           End Sub)
        ' The regex requires start="0" to appear after the name within the same element in
        ' config.xml.
        Assert.Matches("name=""界面任务""[^>]* start=""0""", File.ReadAllText(Path.Combine(Dir, "config.xml")))
        row = Ui(Function() list.TaskList.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "界面任务"))
        Ui(Sub() row.Selected = True)
        Click(list.删除任务ToolStripMenuItem)
        ' Deletion asks for confirmation naming the task, and the test answers Yes before the row
        ' disappears.
        Assert.Equal("确定删除计划任务 [界面任务] ？", Answer("Yes"))
        Assert.True(WaitFor(Function() Not list.TaskList.Items.Cast(Of ListViewItem).Any(Function(i) i.SubItems(1).Text = "界面任务")))
        Ui(Sub() list.Close())
    End Sub
End Class
