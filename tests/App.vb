Imports System.Reflection
Imports System.Threading

''' <summary>
''' 测试夹具：在测试自己的目录里写下 query.xml 与 config.xml，启动 stubs 的替身服务器，
''' 再在一个界面线程上像程序一样启动主窗体。
''' </summary>
Public Module App
    Public Form As 域名查询.Form1
    Public Dir As String

    Sub New()
        ' A fresh GUID-named folder under the temp path keeps separate runs from seeing each
        ' other's config, cache or downloaded list files.
        Dir = Path.Combine(Path.GetTempPath(), "ymtest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        ' Three worker threads and a generate count of 5; .com is shown and checked on both the
        ' filter and generate pages, .cn is shown but checked only for generation, and .org is
        ' hidden, which the suffix-settings test later depends on.
        File.WriteAllText(Path.Combine(Dir, "config.xml"),
            "<config><app querythread=""3"" makecount=""5""></app>" &
            "<domain suffix="".com"" server=""whois.verisign-grs.com"" notfound=""No match for"" show=""1"" checked=""1"" makechecked=""1""></domain>" &
            "<domain suffix="".cn"" server=""whois.cnnic.cn"" notfound=""No matching record"" show=""1"" checked=""0"" makechecked=""1""></domain>" &
            "<domain suffix="".org"" server=""whois.pir.org"" notfound=""NOT FOUND"" show=""0"" checked=""0"" makechecked=""0""></domain></config>")
        ' One whois group with two fields, registration state and creation date (reformatted to a
        ' Chinese date), and one HTTP group that scrapes a count from a localhost page; find and
        ' replace rewrite the captured value, so "Domain Name" becomes 已注册 and commas are stripped
        ' from the count.
        File.WriteAllText(Path.Combine(Dir, "query.xml"),
            "<query><sys name=""域名查询"" show=""1"" checked=""1"" cache=""whois"" cachetime=""1440"" retrycount=""1"">" &
            "<info name=""注册状态"" show=""1"" pattern=""^(?:(未注册)|[\s\S]*?(Domain Name):)"" value=""$1$2"" error=""未注册|Domain Name:"" find=""Domain Name"" replace=""已注册"" default=""未知""></info>" &
            "<info name=""注册日期"" show=""1"" pattern=""^[\s\S]*?Creation Date:\s*([\d\-]+T[\d:]+)"" value=""$1"" error=""未注册|Domain Name:"" format=""yyyy年MM月dd日""></info></sys>" &
            "<seo name=""收录"" show=""1"" checked=""1"" url=""http://localhost/s?wd=site%3A{0}"" encode=""utf-8"" timeout=""5000"" cache=""seo"" cachetime=""1440"" pattern=""找到相关结果数约([\d,]+)个"" value=""$1"" error=""找到相关结果数|没有找到"" find="","" replace="""" default=""0""></seo></query>")
        ' The tests later read config.xml and query.xml from this folder after the form changes
        ' them, so the working directory is switched before the form is created.
        Environment.CurrentDirectory = Dir
        ' Started before the form exists so every lookup the tests trigger finds a listening stub.
        stubs.Servers.Start()
        ' ready is set from the Shown handler, so this thread blocks until the window is on screen
        ' and has the handle that Invoke needs.
        Dim ready As New ManualResetEvent(False)
        Dim main As 域名查询.Form1 = Nothing
        ' Creating the form on this thread makes it the form's owner, so every control access from
        ' tests must be marshalled to it through the helpers below.
        Dim t As New Thread(Sub()
                                main = 域名查询.My.MyProject.Forms.Form1
                                AddHandler main.Shown, Sub() ready.Set()
                                Application.Run(main)
                            End Sub)
        ' WinForms dialogs and the clipboard require a single-threaded apartment.
        t.SetApartmentState(ApartmentState.STA)
        ' As a background thread it does not keep the process alive once the runner is done.
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
        Form = main
        ' 测试结束时在界面线程上关掉窗体，免得终结器在别的线程上释放控件
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() main.Invoke(New Action(AddressOf Application.Exit))
    End Sub

    ''' <summary>在界面线程上执行并等它完成</summary>
    Public Function Ui(Of T)(ByVal f As Func(Of T)) As T
        ' Invoke blocks until f has run on the UI thread and hands back its result as Object,
        ' which is converted to T on return.
        Return Form.Invoke(f)
    End Function

    Public Sub Ui(ByVal a As Action)
        ' Blocks like the function overload; an exception thrown on the UI thread surfaces here on
        ' the test thread.
        Form.Invoke(a)
    End Sub

    ''' <summary>不等待地点击（处理程序会弹出模态框时用）</summary>
    Public Sub Click(ByVal item As Object)
        ' BeginInvoke queues the click and returns at once, so a handler that opens a modal dialog
        ' does not block the test thread, which can then find and answer that dialog; item is
        ' late-bound, so any object with PerformClick works.
        Form.BeginInvoke(New Action(Sub() item.PerformClick()))
    End Sub

    ''' <summary>等到 cond 成立，最多 seconds 秒</summary>
    Public Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        ' Each check runs on the UI thread through Ui, with 100 ms sleeps between checks, so the
        ' default 20 seconds allows about 200 polls.
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        While DateTime.Now < until
            If Ui(cond) Then Return True
            Thread.Sleep(100)
        End While
        Return False
    End Function

    ''' <summary>等一个类型名为 typeName 的窗口打开并返回它</summary>
    Public Function OpenForm(ByVal typeName As String) As Form
        Dim found As Form = Nothing
        ' Mono 的消息框不在 Application.OpenForms 里，所以查它自己的窗口表
        Dim hwnd As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.Hwnd")
        ' Mono's private static windows table maps handles to Hwnd objects; each one's Handle
        ' property leads back to a Control.
        Dim windows As Hashtable = hwnd.GetField("windows", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        WaitFor(Function()
                    ' Searched afresh on every poll because the window appears only after the
                    ' queued click runs; only a visible form whose runtime type name matches
                    ' exactly is accepted.
                    found = windows.Values.Cast(Of Object).Select(Function(h) Control.FromHandle(hwnd.GetProperty("Handle").GetValue(h))) _
                        .OfType(Of Form).FirstOrDefault(Function(f) f.GetType().Name = typeName And f.Visible)
                    Return found IsNot Nothing
                End Function)
        ' Nothing when no such window appears before WaitFor gives up.
        Return found
    End Function

    ''' <summary>等消息框弹出，按下文字为 button 的按钮，返回消息文字</summary>
    Public Function Answer(ByVal button As String) As String
        Dim box As Form = OpenForm("MessageBoxForm")
        If box Is Nothing Then Return Nothing
        ' Read from Mono's private msgbox_text field before the click, because the box closes once
        ' a button is pressed.
        Dim text As String = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
        ' First throws if no button has that caption, so a wrong caption fails the test.
        Ui(Sub() box.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick())
        Return text
    End Function

    ''' <summary>列表的一列文字</summary>
    Public Function Column(ByVal index As Integer) As String()
        ' Snapshots one column on the UI thread; in these tests index 1 holds the domain and index
        ' 2 its length.
        Return Ui(Function() Form.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(index).Text).ToArray())
    End Function

    ''' <summary>在打开的文件对话框里填入文件名并确定</summary>
    Public Sub PickFile(ByVal file As String)
        ' Mono shows a file dialog as a DialogForm whose private owner field points back to the
        ' FileDialog, and that object's private combo box holds the typed file name.
        Dim dlg As Form = OpenForm("DialogForm")
        Dim owner As Object = dlg.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg)
        Dim combo As ComboBox = GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
        Ui(Sub()
               combo.Text = file
               ' Accepting either caption lets one helper drive both import and export dialogs.
               dlg.Controls.OfType(Of Button).First(Function(b) b.Text = "Open" Or b.Text = "Save").PerformClick()
           End Sub)
    End Sub

    ''' <summary>清空列表，过滤条件回到启动时的样子</summary>
    Public Sub Reset()
        ' All tests share one window, so each starts by restoring the first tab and the length,
        ' regex and character filters; suffix check boxes are left as they are.
        Ui(Sub()
               Form.ListView1.Items.Clear()
               Form.TabControl1.SelectedTab = Form.TabPage1
               Form.DomainIsRegExp.Checked = False
               Form.DomainAny.Checked = False
               Form.DomainMin.Text = "1"
               Form.DomainMax.Text = "6"
               Form.PinYinMin.SelectedIndex = 1
               For Each box As CheckBox In Form.TabPage1.Controls.OfType(Of CheckBox)
                   If box.Text = "字母" Or box.Text = "数字" Or box.Text = "中划线" Then box.Checked = True
                   If box.Text = "拼音域名" Then box.Checked = False
               Next
           End Sub)
    End Sub

    Public Function Box(ByVal page As TabPage, ByVal text As String) As CheckBox
        Return page.Controls.OfType(Of CheckBox).First(Function(b) b.Text = text)
    End Function

    ''' <summary>像用户一样右键单击列表的一个单元格（先选中该行，鼠标移到格子上）</summary>
    Public Sub RightClick(ByVal row As Integer, ByVal column As Integer)
        Ui(Sub()
               Dim item As ListViewItem = Form.ListView1.Items(row)
               item.Selected = True
               Dim r As Drawing.Rectangle = item.SubItems(column).Bounds
               Cursor.Position = Form.ListView1.PointToScreen(New Drawing.Point(r.X + 3, r.Y + 3))
               ' The event args take client coordinates, whereas Cursor.Position needs screen
               ' coordinates, hence PointToScreen above.
               Raise(Form.ListView1, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, r.X + 3, r.Y + 3, 0))
           End Sub)
    End Sub

    ''' <summary>引发控件的受保护事件方法，如 OnClick</summary>
    Public Sub Raise(ByVal target As Object, ByVal method As String, ByVal args As EventArgs)
        ' GetMethod with NonPublic and Instance also finds inherited protected methods such as
        ' Control.OnClick; the single argument is passed as a one-element array.
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {args})
    End Sub
End Module
