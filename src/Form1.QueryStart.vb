' Runs the SEO query when the button is clicked, or asks a running query to stop. It first makes
' the ListView columns match the visible query items and pads every row with blank cells. For each
' group it then takes cached results from SQLite, marks the cells that need a query, and queues
' each such domain under the group id in ThreadDomainList. Finally it starts background threads
' that run DomainSEOCha with the group id, and sets ChaCount, ChaRemaining and the progress bar
' for the pending work. Column indexes come from M_ListHeadIndex, so ListHeadIndexToVar must run
' after the columns change and before any cell lookup.
Imports HtmlAgilityPack
Imports System.Threading
Imports System.Data.SQLite

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '显示状态

    Private Sub Button_SEO_Click(sender As System.Object, e As System.EventArgs) Handles Button_SEO.Click

        ' The button text doubles as the run state: "停止" means a run is active, so a click here
        ' only sets StopDomainSEO, disables the button and returns.
        If Button_SEO.Text = "停止" Then
            Button_SEO.Text = "正在停止"
            ToolStripStatusLabel2.Text = "正在退出线程,请稍等……"
            Button_SEO.Enabled = False
            StopDomainSEO = True

            ToolTip1.SetToolTip(Button_SEO, "单击查询域名SEO信息")
            Exit Sub
        End If

        ' With no rows there is nothing to query, and the button keeps its text.
        If ListView1.Items.Count <= 0 Then
            Exit Sub
        End If

        Button_SEO.Text = "停止"
        ToolTip1.SetToolTip(Button_SEO, "单击停止查询")
        ToolStripStatusLabel2.Text = "正在准备…"
        Application.DoEvents()

        Dim SelectCmd As New SQLiteCommand
        SelectCmd.Connection = conn

        For Each N As HtmlNode In QueryXML.ItemsEx
            Dim ColumnText As String = N.GetAttributeValue("name", "")
            Dim ColumnID As String = N.GetAttributeValue("id", "")
            ' A column is kept when the item has show=1 and is either an "info" node or also has
            ' checked=1, and ParentChecked accepts its id. For example, show=1 and checked=0 on a
            ' non-info item removes its column.
            If ((N.GetAttributeValue("show", 0) = 1 And N.GetAttributeValue("checked", 0) = 1 And N.Name <> "info") Or (N.GetAttributeValue("show", 0) = 1 And N.Name = "info")) And QueryXML.ParentChecked(ColumnID) Then
                If ListView1.Columns.ContainsKey(ColumnID) = False Then
                    ListView1.Columns.Add(ColumnID, ColumnText, 70)
                End If
            Else
                ' The column and the sub-item at the same index are removed from every row
                ' together, so sub-items stay aligned with columns, and SubItemsCount follows the
                ' per-row count.
                If ListView1.Columns.ContainsKey(ColumnID) Then
                    Dim idx As Integer = ListView1.Columns.IndexOfKey(ColumnID)

                    ListView1.Columns.RemoveByKey(ColumnID)

                    For Each lvi As ListViewItem In ListView1.Items
                        lvi.SubItems.RemoveAt(idx)
                    Next

                    SubItemsCount -= 1
                End If

            End If
        Next

        If SubItemsCount < ListView1.Columns.Count Then
            ' VB declares arrays by upper bound, so sA holds Columns.Count - SubItemsCount blank
            ' strings, one for each new column.
            Dim sA(ListView1.Columns.Count - SubItemsCount - 1) As String
            ' This sets SubItemsCount to Columns.Count. For example, 5 columns and a count of 3
            ' give sA two blanks and a new count of 5.
            SubItemsCount += ListView1.Columns.Count - SubItemsCount
            For q As Integer = 0 To UBound(sA)
                sA(q) = ""
            Next
            For Each LI As ListViewItem In ListView1.Items
                LI.SubItems.AddRange(sA)
            Next
        End If

        ThreadDomainList.Clear()
        ' Indexes shift when columns are removed or added, so the header index map is rebuilt
        ' here, before any cell is read by key.
        ListHeadIndexToVar()
        ' A click during the DoEvents above has asked to stop, and that request stands.
        StopDomainSEO = (Button_SEO.Text = "正在停止")
        Dim SysGetInfo As Boolean = False

        ' Groups are scanned only when GetInfoCount is above 0; otherwise ChaCount stays 0 and the
        ' run ends at once through ThreadEnd(1).
        If QueryXML.GetInfoCount > 0 Then
            SysGetInfo = True
        End If
        ChaCount = 0

        ' ------------查询
        If SysGetInfo Then
            For Each N As HtmlNode In QueryXML.Groups

                Dim ID As String = N.GetAttributeValue("id", "")
                ' Every group gets a fresh list, even one that ends up with no domains.
                ThreadDomainList(ID) = New ArrayList
            Next

            For Each LI As ListViewItem In ListView1.Items
                ' Without this the row style would override the per-cell colours set below.
                LI.UseItemStyleForSubItems = False
                Dim sys_domain As String
                Dim LvisubItems As ListViewItem.ListViewSubItemCollection = LI.SubItems
                ' The "域名" column must be in M_ListHeadIndex, because its text is the key for both
                ' the cache lookup and the queue.
                sys_domain = LI.SubItems(M_ListHeadIndex.Item("域名")).Text


                For Each N As HtmlNode In QueryXML.Groups
                    Dim ID As String = N.GetAttributeValue("id", "")
                    Dim cache As String = N.GetAttributeValue("cache", "") & ""
                    Dim cachetime As Integer = N.GetAttributeValue("cachetime", 0)
                    Dim cacheing As Boolean = False
                    ' The stale-cache path below also sets 3; any value above 0 queues the domain
                    ' for this group.
                    Dim change As Integer = 0 '0不更新,缓存;1,查询;2,复查

                    If cache <> "" Then
                        ' The cache attribute picks the table YM_<cache>, and only the first row
                        ' for the domain is read.
                        SelectCmd.CommandText = "SELECT * FROM YM_" + cache + "  Where domain=@domain limit 0,1"
                        SelectCmd.Parameters.Clear()
                        SelectCmd.Parameters.AddWithValue("@domain", sys_domain)
                        Dim RDS As SQLiteDataReader = SelectCmd.ExecuteReader
                        If RDS.Read Then
                            cacheing = True
                            For Each N_c As HtmlNode In QueryXML.Items(ID)
                                Dim C_ID As String = N_c.GetAttributeValue("id", "")
                                Dim idx As Integer = M_ListHeadIndex.Item(C_ID)
                                ' cachetime is in minutes. With cachetime 60 and a row dated 90
                                ' minutes ago, the current cell is marked "更新缓存" and the loop
                                ' exits. cacheing stays True, so the uncached checks below are
                                ' skipped for this group.
                                If cachetime > 0 And DateDiff(DateInterval.Minute, RDS.Item("date"), Now) > cachetime Then
                                    LI.SubItems.Item(M_ListHeadIndex.Item(C_ID)).Text = "更新缓存"
                                    LI.SubItems.Item(M_ListHeadIndex.Item(C_ID)).ForeColor = Color.FromArgb(255, 36, 255)
                                    ChaCount += 1
                                    change = 3
                                    Exit For
                                End If

                                ' Each cached value comes from the column named "YM_" plus the
                                ' item's name attribute.
                                LI.SubItems.Item(idx).Text = RDS.Item("YM_" + N_c.GetAttributeValue("name", "") + "") & ""
                                ' A cached registration status is orange when registered and green
                                ' otherwise; other values turn blue when they differ from the
                                ' item's default and black when they match.
                                If N.Name = "sys" And N_c.GetAttributeValue("name", "") = "注册状态" Then
                                    If LI.SubItems.Item(idx).Text = "已注册" Then
                                        LI.SubItems.Item(idx).ForeColor = Color.FromArgb(252, 163, 8)
                                    Else
                                        LI.SubItems.Item(idx).ForeColor = Color.Green
                                    End If
                                Else
                                    If N_c.GetAttributeValue("default", "") <> LI.SubItems.Item(idx).Text Then
                                        LI.SubItems.Item(idx).ForeColor = Color.Blue
                                    Else
                                        LI.SubItems.Item(idx).ForeColor = Color.Black
                                    End If
                                End If
                            Next
                        End If
                        ' The reader is closed before the next group runs SelectCmd again on the
                        ' same connection.
                        RDS.Close()

                    End If

                    If cacheing = False Then
                        For Each N_c As HtmlNode In QueryXML.Items(ID)
                            Dim C_ID As String = N_c.GetAttributeValue("id", "")
                            ' A blank cell needs a query. A red cell or one reading "复查" is
                            ' rechecked, and "更新缓存" is queried again. Any other text is kept.
                            ' ChaCount rises once per cell, so three blank cells in a group add 3.
                            If LvisubItems.Item(M_ListHeadIndex.Item(C_ID)).Text = "" Then
                                ChaCount += 1
                                change = 1
                            ElseIf LvisubItems.Item(M_ListHeadIndex.Item(C_ID)).ForeColor = Color.Red Or LvisubItems.Item(M_ListHeadIndex.Item(C_ID)).Text = "复查" Then
                                LI.SubItems.Item(M_ListHeadIndex.Item(C_ID)).Text = "复查"
                                LI.SubItems.Item(M_ListHeadIndex.Item(C_ID)).ForeColor = Color.FromArgb(255, 36, 255)
                                ChaCount += 1
                                change = 2
                            ElseIf LvisubItems.Item(M_ListHeadIndex.Item(C_ID)).Text = "更新缓存" Then
                                LI.SubItems.Item(M_ListHeadIndex.Item(C_ID)).Text = "更新缓存"
                                LI.SubItems.Item(M_ListHeadIndex.Item(C_ID)).ForeColor = Color.FromArgb(255, 36, 255)
                                ChaCount += 1
                                change = 2
                            End If

                        Next
                    End If
                    If change > 0 Then
                        ' The domain is queued once per group, however many of its cells need
                        ' work.
                        ThreadDomainList(ID).Add(sys_domain)
                    End If
                Next
            Next
        End If

        ChaRemaining = ChaCount
        Dim ThreadCount As Integer
        ' Val gives 0 for text that is not a number, which is raised to 1 and written back to the
        ' box.
        ThreadCount = Val(ThreadCount_SEO.Text)
        If ThreadCount < 1 Then
            ThreadCount = 1
        End If
        ThreadCount_SEO.Text = ThreadCount
        ' The cap applies per group. With 3 groups, 4 threads and 10 rows, 12 threads start.
        If ListView1.Items.Count <= ThreadCount Then
            ThreadCount = ListView1.Items.Count
        End If

        ' The progress bar counts cells (ChaCount), not domains.
        ToolStripProgressBar2.Maximum = ChaCount
        ToolStripProgressBar2.Value = 0

        ToolStripStatusLabel2.Text = "正在查询中……"
        Application.DoEvents()


        ' taskCount is reset before any thread starts.
        taskCount = 0

        If ChaCount > 0 Then
            For Each N As HtmlNode In QueryXML.Groups

                Dim ID As String
                ID = N.GetAttributeValue("id", "")
                For i As Integer = 1 To ThreadCount
                    Dim t As Thread

                    ' All threads started for one group receive the same group id as their
                    ' parameter.
                    t = New Thread(AddressOf DomainSEOCha)
                    '设置为后台线程
                    t.IsBackground = True
                    '开始执行新线程
                    t.Start(ID)
                Next
            Next
        Else
            ' When nothing needs querying, no thread starts, and ThreadEnd(1) and the finished
            ' status run here instead.
            ThreadEnd(1)
            ToolStripStatusLabel2.Text = "查询完毕!"
        End If

    End Sub
End Class
