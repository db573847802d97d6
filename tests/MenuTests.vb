Imports System.Reflection
Imports 域名查询

''' <summary>列表菜单与设置</summary>
Public Class MenuTests

    ''' <summary>列表里放三行：域名、位数，再加一列给定的文字</summary>
    Private Shared Sub Fill()
        ' Rows with domain lengths 2, 1 and 10; passing False keeps cccccccccc.net even though
        ' both its suffix and its length would fail the filter.
        Reset()
        Ui(Sub()
               Dim sr As New StreamReader(New MemoryStream(System.Text.Encoding.UTF8.GetBytes("bb.com" & vbLf & "a.cn" & vbLf & "cccccccccc.net")))
               Form.TextToListView(sr, False)
           End Sub)
    End Sub

    Private Shared Function Clip() As String
        ' Clipboard access is marshalled to the STA UI thread.
        Return Ui(Function() Clipboard.GetText())
    End Function

    <Fact>
    Public Sub ExportAllAndSelectedRows()
        Fill()
        Dim all As String = Path.Combine(Dir, "all.csv")
        ' With no rows selected, every row is exported.
        Click(Form.导出为csvToolStripMenuItem1)
        PickFile(all)
        Assert.True(WaitFor(Function() File.Exists(all)))
        ' The export is written in GB2312, so it is read back with the same encoding for the
        ' Chinese header to match.
        Dim lines As String() = File.ReadAllLines(all, Text.Encoding.GetEncoding("GB2312"))
        Assert.StartsWith("编号,域名,位数", lines(0))
        Assert.StartsWith("0,bb.com,2", lines(1))
        ' The header plus one line for each of the three rows, each line holding row number,
        ' domain and length.
        Assert.Equal(4, lines.Length)
        Dim selected As String = Path.Combine(Dir, "selected.txt")
        ' With a single row selected, the txt export holds the header and that row only,
        ' tab-separated.
        Ui(Sub() Form.ListView1.Items(2).Selected = True)
        Click(Form.导出为txtToolStripMenuItem)
        PickFile(selected)
        Assert.True(WaitFor(Function() File.Exists(selected)))
        lines = File.ReadAllLines(selected, Text.Encoding.GetEncoding("GB2312"))
        Assert.Equal(2, lines.Length)
        Assert.StartsWith("2" & vbTab & "cccccccccc.net" & vbTab & "10", lines(1))
    End Sub

    <Fact>
    Public Sub ListViewToCSVJoinsCellsAndEndsEveryLine()
        ' The method is private, so it is called by reflection with the list, the cell separator,
        ' the line separator and a flag; with the flag True it returns only the header line.
        Dim toCsv As MethodInfo = GetType(Form1).GetMethod("ListViewToCSV", BindingFlags.NonPublic Or BindingFlags.Instance)
        Ui(Sub()
               Dim lv As New ListView
               lv.Columns.Add("A")
               lv.Columns.Add("B")
               lv.Items.Add("1").SubItems.Add("x")
               lv.Items.Add("2").SubItems.Add("y")
               ' Every line, including the last, ends with the line separator.
               Assert.Equal("A;B|1;x|2;y|", toCsv.Invoke(Form, {lv, ";", "|", False}).ToString())
               Assert.Equal("A;B|", toCsv.Invoke(Form, {lv, ";", "|", True}).ToString())
           End Sub)
    End Sub

    <Fact>
    Public Sub CopyCellsRowsAndDomainsByValue()
        Fill()
        ' 第二行的位数为 1；右键单击它
        RightClick(1, 2)
        Assert.Equal("复制选中[位数]", Ui(Function() Form.复制选中ToolStripMenuItem.Text))
        Ui(Sub() Form.复制选中ToolStripMenuItem.PerformClick())
        Assert.Equal("1", Clip())
        Ui(Sub() Form.复制整行ToolStripMenuItem.PerformClick())
        Assert.StartsWith("1" & vbTab & "a.cn" & vbTab & "1", Clip())
        Ui(Sub() Form.复制xx为xx的域名ToolStripMenuItem.PerformClick())
        ' The by-value items use the clicked cell: the domains whose length is 1 give a.cn, and
        ' the domains whose length is not 1 give the other two, joined by CRLF.
        Assert.Equal("a.cn", Clip())
        Ui(Sub() Form.复制非的域名ToolStripMenuItem.PerformClick())
        Assert.Equal("bb.com" & vbCrLf & "cccccccccc.net", Clip())
        Ui(Sub() Form.复制xx为xx的行ToolStripMenuItem.PerformClick())
        Assert.StartsWith("1" & vbTab & "a.cn", Clip())
        Ui(Sub() Form.复制非的行ToolStripMenuItem.PerformClick())
        ' Two non-matching rows joined by CRLF with no trailing separator split into exactly two
        ' parts.
        Assert.Equal(2, Clip().Split({vbCrLf}, StringSplitOptions.None).Length)
        ' 双击复制域名
        Ui(Sub()
               ' Double-click copies the selected row's domain, so the selection is moved to row 2
               ' first.
               Form.ListView1.SelectedItems.Clear()
               Form.ListView1.Items(2).Selected = True
               Raise(Form.ListView1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
           End Sub)
        Assert.Equal("cccccccccc.net", Clip())
    End Sub

    <Fact>
    Public Sub DeleteSelectedRowsRowsByValueAndClear()
        Fill()
        Ui(Sub()
               Form.ListView1.Items(0).Selected = True
               Form.删除选中ToolStripMenuItem1.PerformClick()
           End Sub)
        Assert.Equal({"a.cn", "cccccccccc.net"}, Column(1))
        RightClick(0, 2)
        ' Right-clicking a.cn's length cell (1) and removing every row whose length is not 1 drops
        ' cccccccccc.net.
        Ui(Sub() Form.删除所有非xx的记录ToolStripMenuItem.PerformClick())
        Assert.Equal({"a.cn"}, Column(1))
        RightClick(0, 2)
        ' Removing every row whose length is 1 then empties the list.
        Ui(Sub() Form.删除所有xx记录ToolStripMenuItem.PerformClick())
        Assert.Empty(Column(1))
        ' Refilled so that the clear command is tested on a list that has rows.
        Fill()
        Ui(Sub() Form.清空列表ToolStripMenuItem.PerformClick())
        Assert.Empty(Column(1))
    End Sub

    <Fact>
    Public Sub ColumnClickSortsNumbersByValueAndReverses()
        Fill()
        ' 列表起初不排序，第一次单击按降序，再单击按升序
        Ui(Sub() Raise(Form.ListView1, "OnColumnClick", New ColumnClickEventArgs(2)))
        Assert.Equal({"10", "2", "1"}, Column(2))
        Ui(Sub() Raise(Form.ListView1, "OnColumnClick", New ColumnClickEventArgs(2)))
        Assert.Equal({"1", "2", "10"}, Column(2))
    End Sub

    <Fact>
    Public Sub ColumnSortComparesNumbersByValueAndTextOtherwise()
        ' Sorts on column 0: numbers compare by value, a number sorts before text, equal values
        ' give 0, and clearing bAscending flips the sign.
        Dim sorter As New ColumnSort(0)
        Dim item As Func(Of String, ListViewItem) = Function(t) New ListViewItem(t)
        Assert.True(sorter.Compare(item("9"), item("10")) < 0)
        Assert.True(sorter.Compare(item("b"), item("a")) > 0)
        Assert.True(sorter.Compare(item("10"), item("abc")) < 0)
        Assert.Equal(0, sorter.Compare(item("5"), item("5")))
        sorter.bAscending = False
        Assert.True(sorter.Compare(item("9"), item("10")) > 0)
        Assert.True(sorter.Compare(item("b"), item("a")) < 0)
    End Sub

    ''' <summary>让“收录”组里只有空白，像手工排版过的 query.xml 那样</summary>
    Private Shared Sub SpaceInsideSeo()
        ' Adds a whitespace-only text node to the seo element of the in-memory rules document, so
        ' the settings dialog and cache clearing below run over a group shaped like a
        ' hand-formatted file.
        Ui(Sub() Func.QueryXML.RulesXML.DocumentNode.SelectSingleNode("/query/seo").AppendChild(Func.QueryXML.RulesXML.CreateTextNode(vbLf & "  ")))
    End Sub

    <Fact>
    Public Sub QuerySettingsSaveShowFlagsAndNodeRules()
        SpaceInsideSeo()
        Click(Form.域名查询配置ToolStripMenuItem)
        Dim dlg As Dialog_Query = OpenForm("Dialog_Query")
        ' Each field has a check box captioned with its name; unchecking it writes show="0" to
        ' query.xml at once, without pressing OK.
        Dim dateBox As CheckBox = Ui(Function() dlg.Panel1.Controls.OfType(Of CheckBox).First(Function(c) c.Text = "注册日期"))
        Ui(Sub() dateBox.Checked = False)
        Assert.Contains("name=""注册日期"" show=""0""", File.ReadAllText(Path.Combine(Dir, "query.xml")))
        ' Setting CheckBoxUn turns the date field back on, written as show="1".
        Ui(Sub() dlg.CheckBoxUn.Checked = True)
        Assert.Contains("name=""注册日期"" show=""1""", File.ReadAllText(Path.Combine(Dir, "query.xml")))

        ' 类别可以关掉再打开
        Dim seo As CheckBox = Ui(Function() dlg.Panel1.Controls.OfType(Of CheckBox).First(Function(c) c.Text = "收录"))
        ' A group check box writes show on its group element the same way.
        Ui(Sub() seo.Checked = False)
        Assert.Contains("name=""收录"" show=""0""", File.ReadAllText(Path.Combine(Dir, "query.xml")))
        Ui(Sub() seo.Checked = True)

        ' 右键单击“收录”打开编辑，改缓存时间后保存
        Form.BeginInvoke(New Action(Sub()
                                        ' 右键单击时 Mono 记下菜单的来源控件
                                        GetType(ContextMenuStrip).GetMethod("SetSourceControl", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dlg.ContextMenuStrip1, {seo})
                                        ' OnClick on the menu, raised after its source is set,
                                        ' opens the editor for that group; it is posted with
                                        ' BeginInvoke because the editor is modal.
                                        Raise(dlg.ContextMenuStrip1, "OnClick", EventArgs.Empty)
                                    End Sub))
        Dim edit As Dialog_QueryEdit = OpenForm("Dialog_QueryEdit")
        ' The editor shows the group's url from query.xml, proving it opened on 收录.
        Assert.Equal("http://localhost/s?wd=site%3A{0}", Ui(Function() edit.TextBox_url.Text))
        Ui(Sub()
               edit.TextBox_cachetime.Text = "30"
               ' Button1 saves, and the file is polled because the write may land after the click
               ' returns.
               edit.Button1.PerformClick()
           End Sub)
        Assert.True(WaitFor(Function() File.ReadAllText(Path.Combine(Dir, "query.xml")).Contains("cachetime=""30""")))
        ' Closing the dialog re-enables the main window, which the next step waits for.
        Ui(Sub() dlg.OK_Button.PerformClick())
        ' 查询页的勾选框保存 checked
        Assert.True(WaitFor(Function() Form.Enabled))
        Ui(Sub() Box(Form.TabPage2, "收录").Checked = False)
        ' The query page's group box writes checked independently of show.
        Assert.Contains("name=""收录"" show=""1"" checked=""0""", File.ReadAllText(Path.Combine(Dir, "query.xml")))
        Ui(Sub() Box(Form.TabPage2, "收录").Checked = True)
    End Sub

    <Fact>
    Public Sub SuffixSettingsShowFlagsReloadTheTabs()
        ' Posted because clicking the label opens the modal suffix dialog.
        Form.BeginInvoke(New Action(Sub() Raise(Form.Label_MoreSuffix, "OnClick", EventArgs.Empty)))
        Dim dlg As Dialog_Suffix = OpenForm("Dialog_Suffix")
        ' 像点击一样取窗口上那一点最上面的控件：全选与确定要浮在铺满窗口的面板之上
        Dim r As Drawing.Rectangle = Ui(Function() dlg.TableLayoutPanel1.Bounds)
        ' The centre of the panel is hit-tested; getting the panel back means nothing is covering
        ' that point.
        Assert.Same(dlg.TableLayoutPanel1, Ui(Function() dlg.GetChildAtPoint(New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))))
        ' After CheckBoxUn no suffix in config.xml is left with show="0", .org included.
        Ui(Sub() dlg.CheckBoxUn.Checked = True)
        Assert.DoesNotContain("show=""0""", File.ReadAllText(Path.Combine(Dir, "config.xml")))
        Ui(Sub() dlg.OK_Button.PerformClick())
        ' OK rebuilds the suffix check boxes, so .org now appears on both the filter and generate
        ' pages.
        Assert.True(WaitFor(Function() Form.TabPage1.Controls.OfType(Of CheckBox).Any(Function(c) c.Text = ".org")))
        Assert.True(Ui(Function() Form.TabPage3.Controls.OfType(Of CheckBox).Any(Function(c) c.Text = ".org")))
        ' 页上的后缀框保存 checked 与 makechecked
        Ui(Sub()
               Box(Form.TabPage1, ".org").Checked = True
               Box(Form.TabPage3, ".org").Checked = True
           End Sub)
        ' Checking .org on both pages writes checked and makechecked while leaving its server and
        ' notfound untouched.
        Assert.Contains("suffix="".org"" server=""whois.pir.org"" notfound=""NOT FOUND"" show=""1"" checked=""1"" makechecked=""1""", File.ReadAllText(Path.Combine(Dir, "config.xml")))
        Form.BeginInvoke(New Action(Sub() Raise(Form.Label_MoreSuffix, "OnClick", EventArgs.Empty)))
        dlg = OpenForm("Dialog_Suffix")
        Ui(Sub()
               ' Unchecking .org in the dialog hides it again once OK rebuilds the pages.
               dlg.Panel1.Controls.OfType(Of CheckBox).First(Function(c) c.Text = ".org").Checked = False
               dlg.OK_Button.PerformClick()
           End Sub)
        Assert.True(WaitFor(Function() Not Form.TabPage1.Controls.OfType(Of CheckBox).Any(Function(c) c.Text = ".org")))
    End Sub

    <Fact>
    Public Sub ClearCacheEmptiesAndRemakesTheTables()
        SpaceInsideSeo()
        Ui(Sub()
               ' A cached whois row is inserted through the form's own connection so the clear has
               ' something to remove.
               Dim cmd As New System.Data.SQLite.SQLiteCommand("INSERT INTO YM_whois (domain,YM_注册状态) VALUES('x.com','已注册')", Func.conn)
               cmd.ExecuteNonQuery()
           End Sub)
        Click(Form.清空数据库缓存ToolStripMenuItem)
        ' A confirmation box comes first, then a completion box, and each is answered with OK.
        Assert.Equal("确定清空缓存数据？", Answer("OK"))
        Assert.Equal("清理完毕", Answer("OK"))
        ' COUNT of a column counts non-null values, so 0 shows the row is gone, and the query
        ' succeeding shows the field column still exists after the tables are remade.
        Dim count As Long = Ui(Function() New System.Data.SQLite.SQLiteCommand("SELECT COUNT(YM_注册状态) FROM YM_whois", Func.conn).ExecuteScalar())
        Assert.Equal(0L, count)
        count = Ui(Function() New System.Data.SQLite.SQLiteCommand("SELECT COUNT(YM_收录) FROM YM_seo", Func.conn).ExecuteScalar())
        Assert.Equal(0L, count)
    End Sub

    <Fact>
    Public Sub ThreadAndGenerateCountsAreKeptInConfig()
        Ui(Sub()
               ' Editing these boxes writes querythread and makecount straight to config.xml, with
               ' no save button involved.
               Form.ThreadCount_SEO.Text = "7"
               Form.MakeCount.Text = "50"
           End Sub)
        Dim config As String = File.ReadAllText(Path.Combine(Dir, "config.xml"))
        Assert.Contains("querythread=""7""", config)
        Assert.Contains("makecount=""50""", config)
    End Sub
End Class
