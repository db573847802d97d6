Imports System.Drawing
Imports System.Text.RegularExpressions

''' <summary>域名查询：whois 与 HTTP 组、缓存、复查与停止</summary>
Public Class QueryTests

    ''' <summary>
    ''' ReCreateDataTable clears earlier results, then the names are loaded unfiltered onto the
    ''' query tab with three threads.
    ''' </summary>
    Private Shared Sub Load(ParamArray names As String())
        Reset()
        Ui(Sub()
               Form.ReCreateDataTable()
               Form.TabControl1.SelectedTab = Form.TabPage2
               Form.ThreadCount_SEO.Text = "3"
               Dim sr As New StreamReader(New MemoryStream(System.Text.Encoding.UTF8.GetBytes(String.Join(vbCrLf, names))))
               Form.TextToListView(sr, False)
           End Sub)
    End Sub

    Private Shared Function Run() As String
        ' One button both starts and stops a run; its caption returns to SEO查询 when the run ends.
        Ui(Sub() Form.Button_SEO.PerformClick())
        ' 按钮复原后，查询线程可能还有一次进度更新（“查询中”）和结束提示没有到
        Assert.True(WaitFor(Function() Form.Button_SEO.Text = "SEO查询" And Form.Button_SEO.Enabled And Not Form.ToolStripStatusLabel2.Text.StartsWith("查询中")))
        ' The status text summarises the run, such as 查询完毕! or the processed count.
        Return Ui(Function() Form.ToolStripStatusLabel2.Text)
    End Function

    Private Shared Function Cell(ByVal row As Integer, ByVal header As String) As ListViewItem.ListViewSubItem
        ' Columns are located by header text, because the field columns are built from query.xml.
        Return Ui(Function() Form.ListView1.Items(row).SubItems(Form.ListView1.Columns.Cast(Of ColumnHeader).First(Function(c) c.Text = header).Index))
    End Function

    <Fact>
    Public Sub QueryFillsEveryGroupAndTheSecondRunReadsTheCache()
        Load("baidu.com", "nobody-here.com")
        Run()
        Assert.Equal("已注册", Cell(0, "注册状态").Text)
        ' Freshly queried results are red when registered and green when unregistered.
        Assert.Equal(Color.Red, Cell(0, "注册状态").ForeColor)
        Assert.Matches("^\d{4}年\d\d月\d\d日$", Cell(0, "注册日期").Text)
        Assert.Matches("^\d{3,}$", Cell(0, "收录").Text)
        Assert.Equal("未注册", Cell(1, "注册状态").Text)
        Assert.Equal(Color.Green, Cell(1, "注册状态").ForeColor)
        Assert.Equal("0", Cell(1, "收录").Text)
        Dim figure As String = Cell(0, "收录").Text

        ' 再查一次：缓存期内不再查询，已注册从缓存读出为橙色
        Assert.Equal("查询完毕!", Run())
        Assert.Equal("已注册", Cell(0, "注册状态").Text)
        Assert.Equal(Color.FromArgb(252, 163, 8), Cell(0, "注册状态").ForeColor)
        ' The count must equal the first run's value, showing it came from the cache.
        Assert.Equal(figure, Cell(0, "收录").Text)
    End Sub

    <Fact>
    Public Sub FailedLookupsShowFailureAndAreQueuedAgain()
        ' .xyz 没有 whois 服务器，连接失败
        Load("broken.xyz")
        Run()
        ' Both whois fields fail and show red, while the HTTP group still falls back to its
        ' default 0.
        Assert.Equal("查询失败", Cell(0, "注册状态").Text)
        Assert.Equal(Color.Red, Cell(0, "注册状态").ForeColor)
        Assert.Equal("0", Cell(0, "收录").Text)
        ' 失败的两项再次排队复查，收录已在缓存里
        Assert.Equal("查询结束! 共处理了:2/2 条查询", Run())
        Assert.Equal("查询失败", Cell(0, "注册日期").Text)
    End Sub

    <Fact>
    Public Sub StopEndsTheRunEarly()
        ' 400 names on one thread keep the run busy long enough for the second click to stop it.
        Load(Enumerable.Range(1, 400).Select(Function(i) "n" & i & ".com").ToArray())
        Ui(Sub() Form.ThreadCount_SEO.Text = "1")
        Ui(Sub()
               Form.Button_SEO.PerformClick()
               Form.Button_SEO.PerformClick()
           End Sub)
        Assert.True(WaitFor(Function() Form.Button_SEO.Text = "SEO查询" And Form.Button_SEO.Enabled))
        ' 另一组的线程还在结束手上的那个域名
        Threading.Thread.Sleep(1000)
        Dim states As String() = Column(Ui(Function() Form.ListView1.Columns.Cast(Of ColumnHeader).First(Function(c) c.Text = "注册状态").Index))
        ' At least one row never received a state, so the run stopped before finishing.
        Assert.Contains("", states)
        ' 准备时（按钮已是“停止”）的一次单击也停下这次查询，一个也不查
        Load(Enumerable.Range(1, 400).Select(Function(i) "m" & i & ".com").ToArray())
        Ui(Sub() Form.ThreadCount_SEO.Text = "1")
        Ui(Sub()
               ' The posted click runs as soon as the synchronous one returns, while the run is
               ' still being prepared.
               Form.BeginInvoke(New Action(Sub() Form.Button_SEO.PerformClick()))
               Form.Button_SEO.PerformClick()
           End Sub)
        ' A five-second limit checks that stopping during preparation is prompt.
        Assert.True(WaitFor(Function() Form.Button_SEO.Text = "SEO查询" And Form.Button_SEO.Enabled, 5))
        Threading.Thread.Sleep(500)
        states = Column(Ui(Function() Form.ListView1.Columns.Cast(Of ColumnHeader).First(Function(c) c.Text = "注册状态").Index))
        Assert.All(states, Sub(s) Assert.Equal("", s))
    End Sub

    <Fact>
    Public Sub MatchRulesKeepTheCallersOptionsAndDollarsInTheText()
        ' Without IgnoreCase, "name:" does not match "Name:", so the result is empty; the caller's
        ' options are passed through.
        Assert.Equal("", 域名查询.m_RegEx.RegExgetString("Name: ABC", "name: (\w+)", "$1", RegexOptions.None))
        Assert.Equal("ABC", 域名查询.m_RegEx.RegExgetString("Name: ABC", "name: (\w+)", "$1", RegexOptions.IgnoreCase))
        ' The literal $2 in the input survives, because only $1 in the replacement pattern is
        ' expanded, not the text it captured.
        Assert.Equal("售价 $2 起", 域名查询.m_RegEx.RegExgetString("价格：售价 $2 起", "价格：(.+)", "$1", RegexOptions.IgnoreCase))
    End Sub
End Class
