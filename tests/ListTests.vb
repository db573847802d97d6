''' <summary>获取、过滤、导入与生成域名</summary>
Public Class ListTests

    ''' <summary>
    ''' Replaces the list by passing the lines through the form's own text importer, then returns
    ''' the domains that survived the current filters.
    ''' </summary>
    Private Shared Function Feed(ParamArray names As String()) As String()
        Ui(Sub()
               Form.ListView1.Items.Clear()
               Dim sr As New StreamReader(New MemoryStream(Text.Encoding.UTF8.GetBytes(String.Join(vbCrLf, names))))
               Form.TextToListView(sr)
           End Sub)
        Return Column(1)
    End Function

    <Fact>
    Public Sub GetDomainDownloadsTheDayAndFiltersIt()
        Reset()
        ' Yesterday's list is requested; any earlier copy is deleted so the final existence check
        ' proves this run saved the download as DomainName/<day>.nx.
        Dim day As String = Today.AddDays(-1).ToString("yyyy-MM-dd")
        Dim saved As String = Path.Combine(Dir, "DomainName", day & ".nx")
        If File.Exists(saved) Then File.Delete(saved)
        Ui(Sub()
               Form.Combo_DelDate.SelectedItem = day
               Form.Button_GetDomain.PerformClick()
           End Sub)
        ' The download finishes later than the click, so the test polls for rows.
        Assert.True(WaitFor(Function() Form.ListView1.Items.Count > 0))
        ' 列表替身这一天有 zhongguo.com xinwen.org my-shop.cn hao123.net bei.com，只勾选了 .com，长度 1-6
        Assert.Equal({"bei.com"}, Column(1))
        ' The length column counts only the name, 3 for "bei".
        Assert.Equal({"3"}, Column(2))
        Assert.True(File.Exists(saved))
    End Sub

    <Fact>
    Public Sub LengthRangeAndAnyLength()
        Reset()
        Ui(Sub()
               Form.DomainMin.Text = "3"
               Form.DomainMax.Text = "5"
           End Sub)
        ' With length 3 to 5 and only .com checked: ab (2) and abcdef (6) fail the length, and
        ' abc.cn fails the suffix.
        Assert.Equal({"abc.com", "abcde.com"}, Feed("ab.com", "abc.com", "abcde.com", "abcdef.com", "abc.cn"))
        ' Any-length drops only the length check; abc.cn is still removed by its suffix.
        Ui(Sub() Form.DomainAny.Checked = True)
        Assert.Equal({"ab.com", "abc.com", "abcde.com", "abcdef.com"}, Feed("ab.com", "abc.com", "abcde.com", "abcdef.com", "abc.cn"))
    End Sub

    <Fact>
    Public Sub CharacterClasses()
        Reset()
        Ui(Sub()
               ' With letters and hyphens off, only digits are allowed: a1 has a letter, 1-2 a
               ' hyphen and abc letters, so only 123 passes.
               Box(Form.TabPage1, "字母").Checked = False
               Box(Form.TabPage1, "中划线").Checked = False
           End Sub)
        Assert.Equal({"123.com"}, Feed("123.com", "a1.com", "1-2.com", "abc.com"))
    End Sub

    <Fact>
    Public Sub PinYinNamesWithMinimumLength()
        Reset()
        Ui(Sub()
               ' 像鼠标点击一样：OnClick 勾上并引发 Click
               Dim pinyin As CheckBox = Box(Form.TabPage1, "拼音域名")
               ' OnClick is protected and is reached through reflection; called on a CheckBox, it
               ' toggles the box and raises Click, just as a mouse click does.
               GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pinyin, {EventArgs.Empty})
               Form.PinYinMin.SelectedIndex = 2
           End Sub)
        ' 勾选拼音域名会取消字母、数字、中划线；最短拼音为 3 个字母
        Assert.False(Ui(Function() Box(Form.TabPage1, "字母").Checked))
        ' kuai and zhuang pass; bai2 has a digit, ai is shorter than the three-letter minimum, and
        ' xq is dropped by the pinyin check.
        Assert.Equal({"kuai.com", "zhuang.com"}, Feed("kuai.com", "bai2.com", "xq.com", "zhuang.com", "ai.com"))
    End Sub

    <Fact>
    Public Sub RegularExpressionFromTheExampleList()
        Reset()
        Ui(Sub()
               Form.DomainIsRegExp.Checked = True
               Form.Combo_RegExp.SelectedItem = "^[0-9]{3,6}\.com$"
           End Sub)
        ' In regex mode the length boxes are disabled, since the pattern alone decides what
        ' passes.
        Assert.False(Ui(Function() Form.DomainMin.Enabled))
        ' The pattern needs 3 to 6 digits followed by .com: 12 is too short, abcd is letters,
        ' 1234.net has another suffix and 1234567 is too long.
        Assert.Equal({"1234.com", "123456.com"}, Feed("1234.com", "12.com", "abcd.com", "1234.net", "123456.com", "1234567.com"))
    End Sub

    <Fact>
    Public Sub ImportNxFileFromTheMenu()
        Reset()
        Dim file As String = Path.Combine(Dir, "import.nx")
        ' The stub's NxList builds a list file; hello.com and a-1.com pass the .com and 1-6 length
        ' filters, toolongname has 11 characters, and .cn is unchecked on this page.
        IO.File.WriteAllBytes(file, stubs.Servers.NxList(New List(Of String) From {"hello.com", "toolongname.com", "hi.cn", "a-1.com"}))
        Click(Form.从文件导入ToolStripMenuItem)
        PickFile(file)
        Assert.True(WaitFor(Function() Form.ListView1.Items.Count = 2))
        Assert.Equal({"hello.com", "a-1.com"}, Column(1))
        ' 读不出的文件要告诉用户
        Dim bad As String = Path.Combine(Dir, "bad.nx")
        ' Plain text cannot be read as a list, so the import reports an error in a message box and
        ' keeps the two earlier rows.
        IO.File.WriteAllText(bad, "not a list")
        Click(Form.从文件导入ToolStripMenuItem)
        PickFile(bad)
        Assert.NotNull(Answer("OK"))
        Assert.Equal(2, Column(1).Length)
    End Sub

    <Fact>
    Public Sub ImportFromTheClipboardTakesEveryDomainLine()
        Reset()
        ' The text includes a blank line, a non-domain line, an over-long name and a mixed-case
        ' name.
        Ui(Sub() Clipboard.SetText("Abc.com" & vbCrLf & vbCrLf & "not a domain" & vbCrLf & "verylongname.cn" & vbCrLf & "x.org"))
        Click(Form.剪切板导入ToolStripMenuItem)
        Dim dlg As 域名查询.Dialog1 = OpenForm("Dialog1")
        Assert.Contains("verylongname.cn", Ui(Function() dlg.TextBox1.Text))
        ' Confirming Dialog1 imports the lines; Abc.com comes back lower-cased.
        Ui(Sub() dlg.OK_Button.PerformClick())
        ' 不检查长度与后缀，只取形如域名的行
        Assert.Equal({"abc.com", "verylongname.cn", "x.org"}, Column(1))
    End Sub

    <Fact>
    Public Sub GenerateCombinesTheRuleWithTheCheckedSuffixes()
        Reset()
        Ui(Sub()
               Form.TabControl1.SelectedTab = Form.TabPage3
               ' [a,b] gives two letters and [数字] ten digits, so 20 names times the two suffixes
               ' checked for generation (.com, .cn) make 40, under the limit of 100; suffixes vary
               ' fastest, so a0.com and a0.cn come first and b9.cn last.
               Form.MakeString.Text = "[a,b][数字]"
               Form.MakeCount.Text = "100"
               Form.MakeDomain.PerformClick()
           End Sub)
        Dim names As String() = Column(1)
        Assert.Equal(40, names.Length)
        Assert.Equal({"a0.com", "a0.cn", "a1.com"}, names.Take(3))
        Assert.Equal("b9.cn", names.Last())
        Assert.Equal("2", Column(2)(0))
        ' 最大条数截断
        Ui(Sub()
               Form.ListView1.Items.Clear()
               ' A count of 3 cuts the much larger initial-and-final combination after the first
               ' three names in generation order.
               Form.MakeString.Text = "[声母][韵母]"
               Form.MakeCount.Text = "3"
               Form.MakeDomain.PerformClick()
           End Sub)
        Assert.Equal({"ba.com", "ba.cn", "bo.com"}, Column(1))
    End Sub

    <Fact>
    Public Sub GenerateRejectsEmptyAndMalformedRules()
        Reset()
        Ui(Sub()
               Form.TabControl1.SelectedTab = Form.TabPage3
               Form.MakeString.Text = "  "
           End Sub)
        ' Click queues the press rather than using Ui, because the validation message box is modal
        ' and would block Invoke.
        Click(Form.MakeDomain)
        Assert.Equal("规则不能为空", Answer("OK"))
        ' An unclosed bracket is rejected as malformed; neither rejected rule adds rows.
        Ui(Sub() Form.MakeString.Text = "[a,b")
        Click(Form.MakeDomain)
        Assert.Equal("规则格式不正确", Answer("OK"))
        Assert.Empty(Column(1))
    End Sub
End Class
