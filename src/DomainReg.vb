' Edits one domain registration task, stored as a "task" element in ConfigXML and keyed by the
' shared G_Cur_TaskID. When that ID is set, LoadData copies the task's attributes into the
' controls and Button1 writes them back onto the same element. When the ID is empty, Button1
' builds a new element of type register, appends it under /config, and resets the form for the
' next entry. Load fills the unit combo lists before calling LoadData, because LoadData selects
' units by matching their text. After either save path, FormTask.loadData refreshes the task list.
Imports System.Windows.Forms
Imports HtmlAgilityPack
Public Class DomainReg

    ''' <summary>
    ''' Resets every control to new-task defaults first, so nothing from an earlier task survives.
    ''' When editing, it then overwrites the controls from the stored attributes; a missing
    ''' attribute falls back to the default passed to GetAttributeValue.
    ''' </summary>
    Sub LoadData()
        TextTaskName.Text = ""
        TextDomain.Text = ""
        TextUser.Text = ""
        TextPass.Text = ""
        TextURL.Text = ""
        TextPost.Text = ""
        TextStopexpr.Text = ""
        TextIgnoreExpr.Text = ""

        ' The formatted date string converts back to today's date at midnight, which drops the
        ' time of day.
        StartDate.Value = DateTime.Now.ToString("yyyy-MM-dd") '降低精度,这样比较时，差值为0
        ' The default start time is 2:00:00 on today's date.
        StartTime.Value = DateTime.Now.ToString("yyyy-MM-dd") & " 2:00:00"

        ComboIntervalUnit.SelectedIndex = 0
        ComboStartUnit.SelectedIndex = 0
        ComboDurationUnit.SelectedIndex = 0

        TextInterval.Text = 0
        TextDuration.Text = 0
        CheckStartTask.Checked = False
        Me.Text = "新建域名抢注任务"

        If G_Cur_TaskID <> "" Then
            Dim myTask As HtmlNode = ConfigXML.Task(G_Cur_TaskID)
            TextTaskName.Text = myTask.GetAttributeValue("name", "")
            TextDomain.Text = myTask.GetAttributeValue("domains", "")
            TextUser.Text = myTask.GetAttributeValue("user", "")
            TextPass.Text = myTask.GetAttributeValue("pass", "")
            TextURL.Text = myTask.GetAttributeValue("url", "")
            TextPost.Text = myTask.GetAttributeValue("post", "")
            TextStopexpr.Text = myTask.GetAttributeValue("stopexpr", "") & ""
            TextIgnoreExpr.Text = myTask.GetAttributeValue("ignoreexpr", "") & ""


            If IsDate(myTask.GetAttributeValue("startdate", "") & "") Then StartDate.Value = CDate(myTask.GetAttributeValue("startdate", "")).ToString("yyyy-MM-dd")
            ' Only the time is stored, as HH:mm:ss, so it is joined to today's date before
            ' parsing; a value IsDate rejects leaves the 2:00 default in place.
            If IsDate(myTask.GetAttributeValue("starttime", "") & "") Then StartTime.Value = CDate(DateTime.Now.ToString("yyyy-MM-dd") & " " & myTask.GetAttributeValue("starttime", "")).ToString("yyyy-MM-dd HH:mm:ss")
            ' A stored unit that is not in the list gives IndexOf -1, which leaves the combo with
            ' nothing selected.
            ComboStartUnit.SelectedIndex = ComboStartUnit.Items.IndexOf(myTask.GetAttributeValue("startunit", "") & "")
            TextInterval.Text = myTask.GetAttributeValue("interval", 0)
            ComboIntervalUnit.SelectedIndex = ComboIntervalUnit.Items.IndexOf(myTask.GetAttributeValue("intervalunit", "") & "")
            TextDuration.Text = myTask.GetAttributeValue("duration", 0)
            ComboDurationUnit.SelectedIndex = ComboDurationUnit.Items.IndexOf(myTask.GetAttributeValue("durationunit", "") & "")
            ' Only a stored value of 1 checks the box; 0 or a missing attribute leaves it
            ' unchecked.
            CheckStartTask.Checked = myTask.GetAttributeValue("start", 0) = 1
            Me.Text = TextTaskName.Text & " 编辑"
        End If

    End Sub

    ''' <summary>
    ''' Only the name and the URL are required; every other field may be saved empty.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextTaskName.Text = "" Then MsgBox("任务名称不能为空", MsgBoxStyle.Exclamation) : Exit Sub
        If TextURL.Text = "" Then MsgBox("接口地址不能为空", MsgBoxStyle.Exclamation) : Exit Sub
        Dim myTask As HtmlNode
        If G_Cur_TaskID <> "" Then
            myTask = ConfigXML.Task(G_Cur_TaskID)
            myTask.SetAttributeValue("name", TextTaskName.Text)
            myTask.SetAttributeValue("domains", TextDomain.Text)
            myTask.SetAttributeValue("user", TextUser.Text)
            myTask.SetAttributeValue("pass", TextPass.Text)
            myTask.SetAttributeValue("url", TextURL.Text)
            myTask.SetAttributeValue("post", TextPost.Text)

            myTask.SetAttributeValue("startdate", StartDate.Value.ToString("yyyy-MM-dd"))
            myTask.SetAttributeValue("startunit", ComboStartUnit.Text)
            myTask.SetAttributeValue("starttime", StartTime.Value.ToString("HH:mm:ss"))
            ' Val reads the leading number, CLng rounds it, and anything below -1 becomes -1. For
            ' example, "-5" saves -1, "2.5" saves 2, and "abc" saves 0.
            myTask.SetAttributeValue("interval", If(CLng(Val(TextInterval.Text)) < -1, -1, CLng(Val(TextInterval.Text))))
            myTask.SetAttributeValue("intervalunit", ComboIntervalUnit.Text)
            myTask.SetAttributeValue("duration", If(CLng(Val(TextDuration.Text)) < -1, -1, CLng(Val(TextDuration.Text))))
            myTask.SetAttributeValue("durationunit", ComboDurationUnit.Text)

            myTask.SetAttributeValue("stopexpr", TextStopexpr.Text)
            myTask.SetAttributeValue("ignoreexpr", TextIgnoreExpr.Text)
            myTask.SetAttributeValue("start", If(CheckStartTask.Checked, 1, 0))

            ' Clearing these attributes drops the last run time, next run time and result recorded
            ' under the old settings.
            myTask.SetAttributeValue("lasttime", "")
            myTask.SetAttributeValue("nexttime", "")
            myTask.SetAttributeValue("result", "")

            ConfigXML.Save()
            FormTask.loadData()
            Me.Text = TextTaskName.Text & " 编辑"
            ' The form stays open with G_Cur_TaskID unchanged, so a second save edits the same
            ' element again.
            Return
        Else
            ' The element comes from a throwaway document and is then handed to
            ' ConfigXML.AppendChild to be placed under /config.
            myTask = (New HtmlAgilityPack.HtmlDocument).CreateElement("task")
            ' The scheduler runs only tasks of type register.
            myTask.SetAttributeValue("type", "register")
            myTask.SetAttributeValue("name", TextTaskName.Text)
            myTask.SetAttributeValue("domains", TextDomain.Text)
            myTask.SetAttributeValue("user", TextUser.Text)
            myTask.SetAttributeValue("pass", TextPass.Text)
            myTask.SetAttributeValue("url", TextURL.Text)
            myTask.SetAttributeValue("post", TextPost.Text)

            myTask.SetAttributeValue("startdate", StartDate.Value.ToString("yyyy-MM-dd"))
            myTask.SetAttributeValue("startunit", ComboStartUnit.Text)
            myTask.SetAttributeValue("starttime", StartTime.Value.ToString("HH:mm:ss"))
            ' Clamped and rounded as in the edit path above.
            myTask.SetAttributeValue("interval", If(CLng(Val(TextInterval.Text)) < -1, -1, CLng(Val(TextInterval.Text))))
            myTask.SetAttributeValue("intervalunit", ComboIntervalUnit.Text)
            myTask.SetAttributeValue("duration", If(CLng(Val(TextDuration.Text)) < -1, -1, CLng(Val(TextDuration.Text))))
            myTask.SetAttributeValue("durationunit", ComboDurationUnit.Text)

            myTask.SetAttributeValue("stopexpr", TextStopexpr.Text)
            myTask.SetAttributeValue("ignoreexpr", TextIgnoreExpr.Text)
            myTask.SetAttributeValue("start", If(CheckStartTask.Checked, 1, 0))

            ConfigXML.AppendChild("/config", myTask)
            ConfigXML.Save()
            ' Clearing the ID before LoadData blanks the form into new-task mode, so the next save
            ' creates another task instead of editing this one.
            G_Cur_TaskID = ""
            FormTask.loadData()
            LoadData()
        End If

    End Sub

    ''' <summary>
    ''' The tooltips list the placeholders {user}, {pass}, {domain} and {domains}, and note that an
    ''' empty POST field means a GET request.
    ''' </summary>
    Private Sub DomainReg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ToolTip1.SetToolTip(TextUser, "调用标签：{user}")
        ToolTip1.SetToolTip(TextPass, "调用标签：{pass}")
        ToolTip1.SetToolTip(TextPost, "为空则采用GET方式提交")
        ToolTip1.SetToolTip(TextInterval, "设置为0则只执行一次，设置为-1将无间隔不断执行!")
        ToolTip1.SetToolTip(TextDomain, "调用标签：" & vbCrLf & "单域名逐行:{domain}" & vbCrLf & "全部域名：{domains}")
        ToolTip1.SetToolTip(Label13, "单击查看帮助")
        ToolTip1.SetToolTip(Label9, "单击查看帮助")
        Dim T As String = "当请求返回结果存在以下字符串时，那么暂停该任务！" & vbCrLf & "留空为不处理。" & vbCrLf & "提示：该值为正则表达式匹配"
        ToolTip1.SetToolTip(TextStopexpr, T)
        ToolTip1.SetToolTip(Label14, T)
        T = "当请求返回结果存在以下字符串时，下次不再发送请求！" & vbCrLf & "留空为不处理。" & vbCrLf & "提示：该值为正则表达式匹配"
        ToolTip1.SetToolTip(TextIgnoreExpr, T)
        ToolTip1.SetToolTip(Label17, T)


        ' The lists are filled only when empty, so a repeated Load does not add duplicate items.
        If ComboIntervalUnit.Items.Count = 0 Then ComboIntervalUnit.Items.AddRange(New Object() {"秒", "分", "时", "天", "月", "年"}) : ComboIntervalUnit.SelectedIndex = 0
        If ComboStartUnit.Items.Count = 0 Then ComboStartUnit.Items.AddRange(New Object() {"单次", "每天"}) : ComboStartUnit.SelectedIndex = 0
        ' No selection is made for the duration unit here; LoadData, called next, sets it to index
        ' 0.
        If ComboDurationUnit.Items.Count = 0 Then ComboDurationUnit.Items.AddRange(New Object() {"秒", "分", "时", "天", "月", "年"}) : TextDuration.Text = 0
        LoadData()
    End Sub

    ''' <summary>
    ''' Stretches the domain box to the full client width and to the height left below its top edge.
    ''' Any error raised by these assignments is ignored, so resizing is never interrupted.
    ''' </summary>
    Private Sub DomainReg_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        TextDomain.Left = 0
        TextDomain.Width = Me.ClientRectangle.Width
        TextDomain.Height = Me.ClientRectangle.Height - TextDomain.Top
    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click
        MsgBox("接口地址或POST数据中可使用以下标签：" & vbCrLf & "用户名：{user}" & vbCrLf & "密码：{pass}" & vbCrLf & "-------------------" & vbCrLf & "域名：" & vbCrLf & "单域名逐行:{domain}" & vbCrLf & "全部域名：{domains}", MsgBoxStyle.OkOnly, "温馨提示:")
    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click
        ' Both fields use the same rule: 0 means run once, and -1 means no gap for the interval or
        ' no end for the duration.
        MsgBox("间隔时间：设置为0则只执行一次，设置为-1将无间隔不断执行!" & vbCrLf & "持续时间：设置为0则只执行一次，设置为-1将持续永久!", MsgBoxStyle.OkOnly, "温馨提示:")

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' A new, unsaved task has no ID, so there is nothing to test yet.
        If G_Cur_TaskID = "" Then MsgBox("只能测试已保存的编辑任务", MsgBoxStyle.Exclamation, "提示") : Return
        ' Shows the text that Ajax_DomainReg returns for the current task ID.
        MsgBox(Ajax_DomainReg(G_Cur_TaskID), MsgBoxStyle.Exclamation, "返回结果：")
    End Sub

End Class
