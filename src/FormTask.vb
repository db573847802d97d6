' Window that lists the scheduled tasks stored as task nodes in the config XML and lets the user
' create, edit, delete, pause and resume them. loadData rebuilds the list from ConfigXML.Task(),
' turning each node's attributes into a description, last run time, next run time and result. Each
' row is keyed by its task id, and the edit, delete and toggle handlers use that key to find the
' node again. Create and edit hand off to DomainReg through the shared G_Cur_TaskID. Delete and
' toggle save the config and then call loadData so the list matches the file.
Imports HtmlAgilityPack

Public Class FormTask

    Sub loadData()
        ' Five slots, one for each column after the number column; every slot is rewritten for
        ' each task before it is added.
        Dim TaskParm(4) As String
        For index = 0 To TaskParm.Length - 1
            TaskParm(index) = ""
        Next

        '列出当前任务列表
        TaskList.Items.Clear()
        Dim qTask As HtmlNodeCollection = ConfigXML.Task()

        If Not qTask Is Nothing Then
            For Each t As HtmlNode In qTask

                TaskParm(0) = t.GetAttributeValue("name", "")
                ' Picks the description by interval and duration. If either is 0, the task runs
                ' once. If both are -1, it runs continuously forever. If interval is -1 and
                ' duration is positive, it runs continuously for that duration. Any other
                ' combination uses the last branch, so interval 30 with duration 2 reads
                ' "每隔30<intervalunit>执行一次,持续2<durationunit>".
                If t.GetAttributeValue("interval", 0) = 0 Or t.GetAttributeValue("duration", 0) = 0 Then
                    ' All seven attributes are passed to every format, and String.Format ignores
                    ' the arguments a pattern does not reference.
                    TaskParm(1) = String.Format("{0}日起,{1}{2}开始 执行一次", t.GetAttributeValue("startdate", ""), t.GetAttributeValue("startunit", ""), t.GetAttributeValue("starttime", ""), t.GetAttributeValue("interval", 0), t.GetAttributeValue("intervalunit", ""), t.GetAttributeValue("duration", ""), t.GetAttributeValue("durationunit", ""))
                ElseIf t.GetAttributeValue("interval", 0) = -1 And t.GetAttributeValue("duration", 0) = -1 Then
                    TaskParm(1) = String.Format("{0}日起,{1}{2}开始 无间隔不断执行,永久", t.GetAttributeValue("startdate", ""), t.GetAttributeValue("startunit", ""), t.GetAttributeValue("starttime", ""), t.GetAttributeValue("interval", 0), t.GetAttributeValue("intervalunit", ""), t.GetAttributeValue("duration", ""), t.GetAttributeValue("durationunit", ""))
                ElseIf t.GetAttributeValue("interval", 0) = -1 And t.GetAttributeValue("duration", 0) > 0 Then
                    TaskParm(1) = String.Format("{0}日起,{1}{2}开始 无间隔不断执行,持续{5}{6}", t.GetAttributeValue("startdate", ""), t.GetAttributeValue("startunit", ""), t.GetAttributeValue("starttime", ""), t.GetAttributeValue("interval", 0), t.GetAttributeValue("intervalunit", ""), t.GetAttributeValue("duration", ""), t.GetAttributeValue("durationunit", ""))
                Else
                    TaskParm(1) = String.Format("{0}日起,{1}{2}开始 每隔{3}{4}执行一次,持续{5}{6}", t.GetAttributeValue("startdate", ""), t.GetAttributeValue("startunit", ""), t.GetAttributeValue("starttime", ""), t.GetAttributeValue("interval", 0), t.GetAttributeValue("intervalunit", ""), t.GetAttributeValue("duration", ""), t.GetAttributeValue("durationunit", ""))
                End If
                TaskParm(2) = t.GetAttributeValue("lasttime", "")

                ' A missing start attribute reads as 0, so such a task shows as paused.
                ' A start date or time that does not parse shows its error here instead.
                Try
                    TaskParm(3) = If(t.GetAttributeValue("start", 0) <> 1, "已经暂停", Task_GetNextRunTime(t.GetAttributeValue("id", ""), False))
                Catch ex As Exception
                    TaskParm(3) = ex.Message
                End Try

                TaskParm(4) = t.GetAttributeValue("result", "")
                Dim item As ListViewItem
                ' The key becomes the item's Name, which the other handlers read as the task id.
                ' The text is the count before adding, giving 0-based numbers, so the third task
                ' shows "2".
                item = TaskList.Items.Add(t.GetAttributeValue("id", ""), TaskList.Items.Count.ToString, 0)
                item.SubItems.AddRange(TaskParm)
            Next
        End If

        ' Scrolls to the last row, and DoEvents lets the list repaint before returning.
        If TaskList.Items.Count > 0 Then
            TaskList.Items.Item(TaskList.Items.Count - 1).EnsureVisible()
            Application.DoEvents()
        End If
    End Sub

    Private Sub FormTask_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TaskList.FullRowSelect = True
        TaskList.View = View.Details
        TaskList.ContextMenuStrip = Me.ContextMenuStrip1
        ' The column order must match the TaskParm slots, with the number column first and
        ' SubItems(1) holding the task name.
        TaskList.Columns.Add("编号", 50)
        TaskList.Columns.Add("任务名称", "任务名称", 120)
        TaskList.Columns.Add("任务描述", "任务描述", 380)
        TaskList.Columns.Add("上次执行时间", "上次执行时间", 130)
        TaskList.Columns.Add("下次执行时间", "下次执行时间", 130)
        TaskList.Columns.Add("执行结果", "执行结果", 100)
        loadData()
    End Sub

    ''' <summary>
    ''' Keeps the list filling the whole client area.
    ''' </summary>
    Private Sub FormTask_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        TaskList.Left = 0
        TaskList.Top = 0
        TaskList.Width = Me.ClientRectangle.Width
        TaskList.Height = Me.ClientRectangle.Height
    End Sub

    Private Sub 新建任务ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 新建任务ToolStripMenuItem.Click
        ' Clears the shared task id before opening DomainReg, whereas editing sets it to the
        ' selected row's id. The list is not reloaded afterwards; the refresh item does that.
        G_Cur_TaskID = ""
        DomainReg.ShowDialog()
    End Sub

    Private Sub 刷新ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 刷新ToolStripMenuItem.Click
        loadData()
    End Sub

    Private Sub 编辑ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 编辑ToolStripMenuItem.Click
        If TaskList.SelectedItems.Count > 0 Then
            G_Cur_TaskID = TaskList.SelectedItems(0).Name
            DomainReg.ShowDialog()
        End If
    End Sub

    Private Sub 删除任务ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除任务ToolStripMenuItem.Click
        If TaskList.SelectedItems.Count > 0 Then
            ' The shared id is set before the confirmation, so it stays changed even if the user
            ' answers No.
            G_Cur_TaskID = TaskList.SelectedItems(0).Name
            If MsgBox("确定删除计划任务 [" + TaskList.SelectedItems(0).SubItems(1).Text + "] ？", MsgBoxStyle.YesNo) = vbYes Then
                ' The node is found by id, removed, and the file saved before the list is rebuilt.
                ConfigXML.GetNode(G_Cur_TaskID).Remove()
                ConfigXML.Save()
                loadData()
            End If
        End If
    End Sub

    Private Sub TaskList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TaskList.SelectedIndexChanged

    End Sub


    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' The label follows the selected task's start flag; with no selection it keeps whatever
        ' text it last had.
        If TaskList.SelectedItems.Count > 0 Then
            Dim t As HtmlNode
            Dim strTaskID As String = TaskList.SelectedItems(0).Name
            t = ConfigXML.Task(strTaskID)
            If t.GetAttributeValue("start", 0) = 1 Then
                开启任务ToolStripMenuItem.Text = "暂停任务"
            Else
                开启任务ToolStripMenuItem.Text = "开启任务"
            End If
        End If
    End Sub

    Private Sub 开启任务ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 开启任务ToolStripMenuItem.Click

        If TaskList.SelectedItems.Count > 0 Then
            Dim t As HtmlNode
            Dim strTaskID As String = TaskList.SelectedItems(0).Name
            t = ConfigXML.Task(strTaskID)
            ' Only a start value of 1 counts as running, so any other or missing value is switched
            ' to 1.
            If t.GetAttributeValue("start", 0) = 1 Then
                t.SetAttributeValue("start", "0")
            Else
                t.SetAttributeValue("start", "1")
            End If
            ConfigXML.Save()
            loadData()
        End If

    End Sub
End Class
