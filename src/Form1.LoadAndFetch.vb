Imports System.IO
Imports System.Text.RegularExpressions


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 主窗体加载事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both XML files are loaded first because later steps in this handler read settings from
        ' the config file, such as the thread count and the generation count.
        Func.QueryXML.loadConfig("query.xml")
        Func.ConfigXML.loadConfig("config.xml")

        Func.Whois = New OutFunction.WhoIsQuery

        ' Pooling keeps the connection reusable, and FailIfMissing=false lets SQLite create
        ' cache.db in the working directory when it does not exist yet.
        Func.conn = New SQLite.SQLiteConnection("Data Source=cache.db;Pooling=true;FailIfMissing=false")
        If Func.conn.State <> ConnectionState.Open Then
            Func.conn.Open()
        End If

        CreateDataTable()
        CreateQueryCheckBox()

        Me.Text = "新兴万能域名批量查询工具 V" & CurrentVersion
        ' Turning off Expect100Continue makes HTTP POST requests send their body at once instead
        ' of first waiting for a 100-Continue reply.
        System.Net.ServicePointManager.Expect100Continue = False
        ListView1.ContextMenuStrip = ContextMenuStrip1

        PinYinMin.DropDownStyle = ComboBoxStyle.DropDownList
        PinYinMin.SelectedIndex = 1
        setComboRegExp()

        '设置提示
        ToolTip1.SetToolTip(Label_MoreSuffix, "设置更多域名后缀…")
        ToolTip1.SetToolTip(DomainMin, "域名最小长度")
        ToolTip1.SetToolTip(DomainMax, "域名最大长度")
        ToolTip1.SetToolTip(Label7, "开启多少个线程来查询SEO信息?")
        ToolTip1.SetToolTip(ThreadCount_SEO, "开启多少个线程来查询SEO信息?")
        ThreadCount_SEO.Text = Func.ConfigXML.AppNode().GetAttributeValue("querythread", 3)
        MakeCount.Text = Func.ConfigXML.AppNode().GetAttributeValue("makecount", 888)
        ListView1.FullRowSelect = True
        ListView1.View = View.Details

        ListView1.Columns.Add("编号", 50)
        ListView1.Columns.Add("域名", "域名", 120)
        ListView1.Columns.Add("位数", "位数", 50)

        ' SubItemsCount is read right after the three columns above are added, so it holds the
        ' column count at that point.
        SubItemsCount = ListView1.Columns.Count


        Dim i As Byte
        Dim th As Threading.Thread

        ' One timestamp is reused for every date entry, so all of them come from the same moment
        ' even if midnight passes during the loops.
        Dim loadTime As DateTime = Now()
        Combo_DelDate.DropDownHeight = 200
        Combo_DelDate.DropDownStyle = ComboBoxStyle.DropDownList
        ' The list ends up with 14 entries: index 0 is the all-not-deleted group, 1 to 5 are today
        ' through today+4, 6 is the all-deleted group, 7 is yesterday, and 8 to 13 are two to
        ' seven days ago.
        Combo_DelDate.Items.Add("所有未删除")
        For i = 0 To 4
            Combo_DelDate.Items.Add(DateAdd(DateInterval.Day, i, loadTime).Date.ToString("yyyy-MM-dd"))
        Next
        Combo_DelDate.Items.Add("所有已删除")
        Combo_DelDate.Items.Add(DateAdd(DateInterval.Day, -1, loadTime).Date.ToString("yyyy-MM-dd"))
        ' The selection is set right after yesterday is added, so index 7 (yesterday) stays
        ' selected even though six older dates follow.
        Combo_DelDate.SelectedIndex = Combo_DelDate.Items.Count - 1
        For i = 2 To 7
            Combo_DelDate.Items.Add(DateAdd(DateInterval.Day, -i, loadTime).Date.ToString("yyyy-MM-dd"))
        Next
        Dim pos As Integer
        Dim N As CheckBox
        ' Layout trace: letters sits at left 32 and digits at 79. Hyphen sits at 126, and its
        ' extra 20 pushes pinyin to 193. The last increments leave pos unused.
        pos = 32
        For i = 0 To 3
            N = New CheckBox
            N.Left = pos
            Select Case i
                Case 0
                    N.Text = "字母"
                    N.Checked = True
                Case 1
                    N.Text = "数字"
                    N.Checked = True
                Case 2
                    N.Text = "中划线"
                    N.Checked = True
                    pos += 20
                Case 3
                    N.Text = "拼音域名"
                    ' Only the pinyin box gets a click handler, and it starts unchecked, unlike
                    ' the other three.
                    AddHandler N.Click, AddressOf PinYinCheck_CheckedChanged
                    pos += 27
            End Select
            pos += 47
            N.AutoSize = True
            N.Top = 27
            Me.TabPage1.Controls.Add(N)
            N.BringToFront()
            ' DomainString keeps these in creation order, which TextToListView relies on: index 0
            ' is letters, 1 is digits, 2 is hyphen and 3 is pinyin.
            DomainString.Add(N)
        Next

        LoadSuffix()


        ' The record-lookup rules are stored as strings in a shared hashtable. info_post is a
        ' format string whose {0} takes the domain and {1} the verification code. info_item
        ' captures each result cell, and info_replace strips tags and non-breaking spaces from it.
        ' info_error captures the site's error message, and info_nobeian is the text marking a
        ' domain without a record.
        Func.Rules("Beian") = New Hashtable()
        Func.Rules("Beian")("codeimg_url") = "http://www.miitbeian.gov.cn/getVerifyCode?34"
        Func.Rules("Beian")("codecheck_url") = "http://www.miitbeian.gov.cn/common/validate/validCode.action"
        Func.Rules("Beian")("info_url") = "http://www.miitbeian.gov.cn/icp/publish/query/icpMemoInfo_searchExecute.action"
        Func.Rules("Beian")("info_post") = "siteName=&condition=1&siteDomain={0}&siteUrl=&mainLicense=&siteIp=&unitName=&mainUnitNature=-1&certType=-1&mainUnitCertNo=&verifyCode={1}"
        Func.Rules("Beian")("info_item") = "<td align=""center"" class=""bxy"">(.+?)</td>"
        Func.Rules("Beian")("info_replace") = "\s*<.+?>\s*|&nbsp;"
        Func.Rules("Beian")("info_error") = "<td style=""font-size:12px;font-weight:bold;color:red;width:97%;display:inline; margin:auto;"">\s*(.+?)\s*</td>"
        Func.Rules("Beian")("info_nobeian") = "没有符合条件的记录"

        ' The form is shown and messages are pumped before the remaining startup work, so the
        ' window paints instead of staying blank.
        Me.Show()

        ToolStripStatusLabel1.Text = "进度:"
        ToolStripStatusLabel2.Text = ""
        Application.DoEvents()

        Func.www_daltatia_com_init(Application.StartupPath & "\NXDB.dll")

        Task_Mod.StartThread()

        Application.DoEvents()
        ' The version check runs on a background thread so a slow server never delays the form,
        ' and it does not keep the process alive at exit.
        th = New Threading.Thread(AddressOf CheckVer)
        th.IsBackground = True
        th.Start()


    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke from CheckVer, since it shows a dialog and changes the
    ''' ad controls. It reads attributes of the soft, ad1 and ad2 elements under root.
    ''' </summary>
    Private Sub CheckVerOK(ByVal strHTML As String)
        Dim xml As New System.Xml.XmlDocument
        ' With no resolver, LoadXml does not fetch external DTDs or entities referenced by the
        ' downloaded text.
        xml.XmlResolver = Nothing
        xml.LoadXml(strHTML)
        If Val(xml.SelectSingleNode("/root/soft/@new").Value) <> 0 Then
            If MsgBox(xml.SelectSingleNode("/root/soft/@msg").Value, MsgBoxStyle.YesNo, "提示:") = MsgBoxResult.Yes Then
                Dim updateUri As Uri = Nothing
                ' The update link is opened only when it parses as an absolute http or https URI;
                ' anything else is ignored after the user answers yes.
                If Uri.TryCreate(xml.SelectSingleNode("/root/soft/@url").Value, UriKind.Absolute, updateUri) _
                    AndAlso (updateUri.Scheme = Uri.UriSchemeHttp OrElse updateUri.Scheme = Uri.UriSchemeHttps) Then
                    Process.Start(updateUri.AbsoluteUri)
                End If
            End If
        End If

        ' Val reads leading digits and gives 0 for empty or non-numeric text; for example, a
        ' height of "120px" becomes 120.
        AD1.Height = Val(xml.SelectSingleNode("/root/ad1/@height").Value)
        AD1.Width = Val(xml.SelectSingleNode("/root/ad1/@width").Value)
        AD1.Top = Val(xml.SelectSingleNode("/root/ad1/@top").Value)
        AD1.Left = Val(xml.SelectSingleNode("/root/ad1/@left").Value)
        ' The control is shown only when hide is 0, and it navigates only when open is nonzero, so
        ' it can be placed and shown without loading a page.
        AD1.Visible = Val(xml.SelectSingleNode("/root/ad1/@hide").Value) = 0
        If Val(xml.SelectSingleNode("/root/ad1/@open").Value) <> 0 Then
            AD1.Navigate(xml.SelectSingleNode("/root/ad1/@url").Value)
        End If

        AD2.Height = Val(xml.SelectSingleNode("/root/ad2/@height").Value)
        AD2.Width = Val(xml.SelectSingleNode("/root/ad2/@width").Value)
        AD2.Top = Val(xml.SelectSingleNode("/root/ad2/@top").Value)
        AD2.Left = Val(xml.SelectSingleNode("/root/ad2/@left").Value)
        AD2.Visible = Val(xml.SelectSingleNode("/root/ad2/@hide").Value) = 0
        If Val(xml.SelectSingleNode("/root/ad2/@open").Value) <> 0 Then
            AD2.Navigate(xml.SelectSingleNode("/root/ad2/@url").Value)
        End If

        xml = Nothing
    End Sub
    Private Sub CheckVer()
        Dim CheckVerHTML As String
        ' The pieces are joined with no separator into the full request address in the call below.
        Dim CheckVerURL() As String = {"http", ":", "//", "w", "w", "w", ".", "soft", "update", ".", "exam", "ple" _
            , "/", "F", "i", "l", "e", "/", "do", "main", "/", "Do", "main", "_", "Ve", "rs", "ion", ".", "as", "p"}
        ' Any network or parse failure, including one thrown inside CheckVerOK and passed back
        ' through Invoke, is swallowed, so a failed check shows no prompt and changes no ads.
        Try
            ' The current version is posted, and a reply counts only when it contains an XML
            ' declaration, so error pages and empty replies are dropped.
            CheckVerHTML = Func.getHTML(Join(CheckVerURL, ""), "POST", System.Text.Encoding.GetEncoding("UTF-8"), "act=w0idc&ver=" & CurrentVersion)
            If CheckVerHTML.IndexOf("xml version") <> -1 Then
                Dim fun As New Delegate_CheckVerOK(AddressOf CheckVerOK)
                ' Invoke blocks this worker until CheckVerOK has finished on the UI thread.
                Invoke(fun, CheckVerHTML)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' 窗体改变大小事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        TabControl1.Left = 1
        TabControl1.Width = Me.ClientRectangle.Width
        ListView1.Left = 0
        ' The list fills the space between the bottom of the tab control and the status strip; the
        ' +1 overlaps the strip by one pixel so no gap shows.
        ListView1.Top = TabControl1.Top + TabControl1.Height
        ListView1.Width = Me.ClientRectangle.Width
        ListView1.Height = Me.ClientRectangle.Height - ListView1.Top - StatusStrip1.Height + 1
        ' Both right-hand controls keep a 16 pixel margin from the tab control's right edge.
        Button_GetDomain.Left = TabControl1.Width - Button_GetDomain.Width - 16
        Panel_Query.Left = TabControl1.Width - Panel_Query.Width - 16


        ' MakeString takes all but 250 pixels, for example 550 of an 800 pixel client width. The
        ' next four controls are chained from its right edge, with 8 pixels after MakeString and
        ' none between the rest.
        MakeString.Width = Me.ClientRectangle.Width - 250
        Label10.Left = MakeString.Left + MakeString.Width + 8
        MakeCount.Left = Label10.Left + Label10.Width
        Label11.Left = MakeCount.Left + MakeCount.Width
        MakeDomain.Left = Label11.Left + Label11.Width
    End Sub    '改变窗体大小时

    ''' <summary>
    ''' 生成下载地址
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_GetDomain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_GetDomain.Click
        Dim i As Integer

        Dim DateStr As String

        ' DownloadDatelist is the queue that DownComplete consumes; clearing it drops any dates
        ' left from an earlier run.
        DownloadDatelist.Clear()
        If Combo_DelDate.Text = "所有已删除" Then
            ' The all-deleted group covers yesterday back to seven days ago, the same seven dates
            ' listed after it in the combo box.
            For i = 1 To 7
                DateStr = DateAdd(DateInterval.Day, -i, Today).Date.ToString("yyyy-MM-dd")
                DownloadDatelist.Add(DateStr)
            Next

        ElseIf Combo_DelDate.Text = "所有未删除" Then
            ' The all-not-deleted group covers today and the next four days, matching combo
            ' entries 1 to 5.
            For i = 0 To 4
                DateStr = DateAdd(DateInterval.Day, i, Today).Date.ToString("yyyy-MM-dd")
                DownloadDatelist.Add(DateStr)
            Next

        Else
            DownloadDatelist.Add(Combo_DelDate.Text)
        End If

        ToolStripStatusLabel2.Text = "下载数据中…"
        ' With no content and no file name, DownComplete writes nothing and only starts taking
        ' dates from the queue.
        DownComplete(Nothing, "", 0)
    End Sub

    ''' <summary>
    ''' 下载进度发生变化
    ''' </summary>
    ''' <param name="Value">下载完成大小</param>
    ''' <param name="Maximum">下载文件大小</param>
    ''' <remarks></remarks>
    Private Sub DownProg(ByVal Value As Integer, ByVal Maximum As Integer)
        ' Without a Content-Length header Maximum is -1, and the bar then follows what has arrived.
        ToolStripProgressBar2.Maximum = Math.Max(Maximum, Value)
        ToolStripProgressBar2.Value = Value
        ' The label shows the raw Maximum, so without a Content-Length it reads like 5120/-1.
        ToolStripStatusLabel2.Text = Value & "/" & Maximum & "下载数据中…"
    End Sub    '获取下载进度
    ''' <summary>
    ''' 解压数据
    ''' </summary>
    ''' <param name="stream"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GZipDecompress(ByVal stream As System.IO.Stream) As Byte()
        ' Data is copied through this 100-byte buffer until Read returns 0, which marks the end of
        ' the decompressed data.
        Dim buffer(99) As Byte '缓冲区大小 
        Dim readCount As Integer = 0
        ' Disposing the GZipStream also closes the stream passed in, since it is created without
        ' leaveOpen.
        Using gzip As New System.IO.Compression.GZipStream(stream, System.IO.Compression.CompressionMode.Decompress)
            Using mstream As New System.IO.MemoryStream
                readCount = gzip.Read(buffer, 0, buffer.Length)
                While readCount <> 0
                    mstream.Write(buffer, 0, readCount) '将buffer数组里边的内容,从0开始读,一直读到readcount指定的位置,结束. 
                    readCount = gzip.Read(buffer, 0, buffer.Length)
                End While
                Return mstream.ToArray
            End Using
        End Using
    End Function
    ''' <summary>
    ''' 解密数据
    ''' </summary>
    ''' <param name="bStr"></param>
    ''' <param name="key"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EncryptBytes(ByVal bStr As Byte(), ByVal key As String) As Byte()
        ' The key becomes UTF-16 little-endian bytes, so each character gives a low byte at an
        ' even index and a high byte at an odd one.
        Dim E As New System.Text.UnicodeEncoding
        Dim bKey As Byte() = E.GetBytes(key)
        Dim i As Integer
        Dim z As Integer
        ' Only even-index data bytes change. Each is XORed with every even-index key byte in turn,
        ' so the net effect is one XOR with their combined value. Key "ab" gives bytes 61 00 62
        ' 00, and 0x61 Xor 0x62 is 0x03, so data 10 20 30 becomes 13 20 33. Running it again with
        ' the same key restores the input.
        For i = 0 To bStr.Length - 1 Step 2
            For z = 0 To bKey.Length - 1 Step 2
                bStr(i) = Convert.ToByte(bStr(i) Xor bKey(z))
            Next
        Next
        ' The input array is changed in place, and that same array is returned.
        Return bStr
    End Function

    ''' <summary>
    ''' 读取文件
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ReadFile(ByVal fileName As String) As Byte()
        ' The stream is opened before the Try, so a missing or locked file throws to the caller.
        Dim fs As New FileStream(fileName, FileMode.Open)
        ' The upper bound Length - 1 sizes the buffer to the whole file; an empty file gives an
        ' empty array.
        Dim bytData(fs.Length - 1) As Byte
        Try
            ' One Read call fills the buffer; if it throws, the Catch returns whatever was filled
            ' so far.
            fs.Read(bytData, 0, bytData.Length)
            fs.Seek(0, SeekOrigin.Begin)
            Return bytData
        Catch
            Return bytData
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' 解密需要解密的Dat数据文件
    ''' </summary>
    ''' <param name="FilePath"></param>
    ''' <param name="key"></param>
    ''' <remarks></remarks>
    Private Sub TextToListView(ByVal FilePath As String, ByVal key As String)
        ' The whole .nx file is read, the XOR with the key is undone, the result is gunzipped, and
        ' the lines are parsed with the normal filters.
        Try
            Dim sv As Stream
            '读取本地Dat数据文件
            Dim bStr As Byte() = ReadFile(FilePath)
            bStr = EncryptBytes(bStr, key)

            sv = New MemoryStream(bStr)
            Dim sr As New StreamReader(New MemoryStream(GZipDecompress(sv)))
            TextToListView(sr)
            sv.Close()
            sr.Close()
        Catch ex As Exception
            ' Any failure in reading, decoding or parsing shows this message, and rows added
            ' before the failure stay in the list.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "数据读取失败!")
        End Try
    End Sub

    ''' <summary>
    ''' 添加Dat文件数据到VistList里
    ''' </summary>
    ''' <param name="FilePath">Dat文件的路径</param>
    ''' <remarks></remarks>
    Private Sub TextToListView(ByVal FilePath As String)
        Dim sr As StreamReader
        ' A missing file is skipped without a message, and the reader is closed in Finally even if
        ' parsing throws.
        If File.Exists(FilePath) = True Then
            sr = New StreamReader(FilePath)
            Try
                TextToListView(sr)
            Finally
                sr.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' 解压数据到列表
    ''' </summary>
    ''' <param name="sr"></param>
    ''' <param name="IsCheck">不检查域名长度，后缀</param>
    ''' <remarks></remarks>
    Sub TextToListView(ByRef sr As StreamReader, Optional ByVal IsCheck As Boolean = True)
        ' The pattern built below decides which lines become rows. Each row shows its index, the
        ' domain and the length of the part before its first dot.
        Dim SubItem() As String
        Dim NowIndex As Integer
        Dim NowDomain As String
        Dim RegExpPattern As String
        Dim TagStr As String
        Dim S As Integer
        Dim z As Integer
        Dim StrTemp2 As String
        '如果检查为是
        '加入限制条件
        If IsCheck = True Then
            '如果未开启正则查询
            If DomainIsRegExp.Checked = False Then
                ' Syllables are grouped by length, element n holding the n-letter syllables, so a
                ' minimum length selects whole groups.
                Dim PinYinStr(6) As String
                PinYinStr(6) = "chuang|shuang|zhuang"
                PinYinStr(5) = "chang|cheng|chong|chuai|chuan|guang|huang|jiang|jiong|liang|kuang|niang|qiang|qiong|shang|sheng|shuai|shuan|xiang|xiong|zhang|zheng|zhong|zhuai|zhuan"
                PinYinStr(4) = "bang|beng|bian|biao|bing|cang|ceng|chai|chan|chao|chen|chou|chui|chun|chuo|cong|cuan|dang|deng|dian|diao|ding|dong|duan|fang|feng|gang|geng|gong|guai|guan|hang|heng|hong|huai|huan|jian|jiao|jing|juan|kang|keng|kong|kuai|kuan|lang|leng|lian|liao|ling|long|luan|mang|meng|mian|miao|ming|nang|neng|nian|niao|ning|nong|nuan|pang|peng|pian|piao|ping|qian|qiao|qing|quan|rang|reng|rong|ruan|sang|seng|shai|shan|shao|shei|shen|shou|shua|shui|shun|shuo|song|suan|tang|teng|tian|tiao|ting|tong|tuan|wang|weng|xian|xiao|xing|xuan|yang|ying|yong|yuan|zang|zeng|zhai|zhan|zhao|zhei|zhen|zhou|zhua|zhui|zhun|zhuo|zong|zuan"
                PinYinStr(3) = "ang|bai|ban|bao|bei|ben|bie|bin|cai|can|cao|cen|cha|che|chi|chu|cou|cui|cun|cuo|dai|dan|dao|dei|die|diu|dou|dui|dun|duo|fan|fei|fen|fou|gai|gan|gao|gei|gen|gou|gua|gui|gun|guo|hai|han|hao|hei|hen|hou|hua|hui|hun|huo|jia|jie|jin|jiu|jue|jun|kai|kan|kao|ken|kou|kua|kui|kun|kuo|lai|lan|lao|lei|lia|lie|lin|liu|lou|lun|luo|mai|man|mao|mei|men|mie|min|miu|mou|nai|nan|nao|nei|nen|nie|nin|niu|nun|nuo|pai|pan|pao|pei|pen|pie|pin|pou|qia|qie|qin|qiu|que|qun|ran|rao|ren|rou|rui|run|ruo|sai|san|sao|sen|sha|she|shi|shu|sou|sui|sun|suo|tai|tan|tao|tie|tou|tui|tun|tuo|wai|wan|wei|wen|xia|xie|xin|xiu|xue|xun|yai|yan|yao|yin|you|yue|yun|zai|zan|zao|zei|zen|zha|zhe|zhi|zhu|zou|zui|zun|zuo"
                PinYinStr(2) = "ai|an|ao|ba|bi|bo|bu|ca|ce|ci|cu|da|de|di|du|en|er|fa|fo|fu|ga|ge|gu|ha|he|hu|ji|ju|ka|ke|ku|la|le|li|lu|ma|me|mi|mo|mu|na|ne|ni|nu|ou|pa|pi|po|pu|qi|qu|re|ri|ru|sa|se|si|su|ta|te|ti|tu|wa|wo|wu|xi|xu|ya|ye|yi|yu|za|ze|zi|zu"
                PinYinStr(1) = "a|e|o"
                RegExpPattern = ""
                ' Groups are joined from 6 letters down to the selected minimum, longest first,
                ' because alternation tries options left to right; with a minimum of 3 the groups
                ' are 6, 5, 4 and 3.
                For S = 6 To CInt(Val(PinYinMin.Text)) Step -1
                    If RegExpPattern = "" Then
                        RegExpPattern = PinYinStr(S)
                    Else
                        RegExpPattern = RegExpPattern & "|" & PinYinStr(S)
                    End If
                Next
                '组合正则表达式
                If DomainString(3).Checked = True Then
                    '如果拼音域名开启
                    '判断开启状态
                    If DomainString(1).Checked And DomainString(2).Checked Then
                        ' Example with a minimum of 3 or less: shanghai.com matches as shang plus
                        ' hai, and so does shang-hai.com here. With neither digits nor hyphens
                        ' checked, shang-hai.com fails at the hyphen.
                        RegExpPattern = "^(?:" & RegExpPattern & "|\d|\-)+?"
                    ElseIf DomainString(1).Checked = True Then
                        RegExpPattern = "^(?:" & RegExpPattern & "|\d)+?"
                    ElseIf DomainString(2).Checked = True Then
                        RegExpPattern = "^(?:" & RegExpPattern & "|\-)+?"
                    Else
                        RegExpPattern = "^(?:" & RegExpPattern & ")+?"
                    End If
                Else
                    '如果拼音域名没有开启
                    StrTemp2 = ""
                    If DomainString(0).Checked = True Then
                        StrTemp2 = "a-zA-Z"
                    End If
                    If DomainString(1).Checked = True Then
                        StrTemp2 = StrTemp2 & "\d"
                    End If
                    If DomainString(2).Checked = True Then
                        StrTemp2 = StrTemp2 & "\-"
                    End If
                    ' When no character box is checked, the filter falls back to letters, digits
                    ' and hyphen together.
                    If StrTemp2 = "" Then
                        StrTemp2 = "a-zA-Z\d\-"
                    End If
                    ' Example: with letters and digits checked and a suffix box labelled .com, the
                    ' pattern becomes ^[a-zA-Z\d]+?(?:\.com)$. It accepts abc1.com but not
                    ' ab-c.com.
                    RegExpPattern = "^[" & StrTemp2 & "]+?"
                End If

                '组合TLD
                TagStr = ""
                ' Each checked suffix box's text has its dots escaped as \. so that a dot matches
                ' only itself.
                For NowIndex = 0 To DomainTLD.Count - 1
                    Dim CheckBox As CheckBox = DomainTLD.Item(NowIndex)
                    If CheckBox.Checked = True Then
                        If TagStr = "" Then
                            TagStr = CheckBox.Text.Replace(".", "\.")
                        Else
                            TagStr = TagStr & "|" & CheckBox.Text.Replace(".", "\.")
                        End If
                    End If
                Next
                ' With no suffix checked, nothing is added to the list.
                If TagStr = "" Then Exit Sub
                RegExpPattern = RegExpPattern & "(?:" & TagStr & ")$"
            Else
                '正则表达式只去掉注释和最后空白行
                RegExpPattern = Regex.Replace(Combo_RegExp.Text, "\s*//.+|\s+$", "")
            End If
        Else
            ' Unfiltered loading accepts one label of digits, letters and hyphens, then a dot and
            ' a letters-only suffix.
            RegExpPattern = "^[\da-z\-]+?\.[a-z]+$"
        End If

        ' ReDim with upper bound Columns.Count gives one slot more than there are columns. The
        ' array is reused for every row because AddRange builds new subitems from the strings.
        ReDim SubItem(ListView1.Columns.Count)
        While sr.Peek() > -1
            NowDomain = sr.ReadLine.ToLower
            ' InStr is 1-based, so z is the position of the first dot and the prefix is the z - 1
            ' characters before it. For example, abc.com.cn gives z = 4 and prefix abc of length
            ' 3. Lines without a dot are skipped.
            z = InStr(NowDomain, ".")
            If z >= 1 Then
                StrTemp2 = NowDomain.Substring(0, z - 1)
                If DomainAny.Checked = False And DomainIsRegExp.Checked = False And IsCheck = True Then
                    ' Length limits apply only in the plain filter mode, and Val treats an empty
                    ' or non-numeric limit as 0.
                    If StrTemp2.Length < Val(DomainMin.Text) Or StrTemp2.Length > Val(DomainMax.Text) Then Continue While
                End If
                If Regex.IsMatch(NowDomain, RegExpPattern, RegexOptions.IgnoreCase) = True Then
                    ' Items.Add takes the key, the text and the image index in that order. The row
                    ' text is its zero-based position, the domain is its key, and the subitems
                    ' then fill the domain and length columns.
                    NowIndex = ListView1.Items.Count
                    For z = 0 To ListView1.Columns.Count
                        SubItem(z) = ""
                    Next
                    SubItem(0) = NowDomain
                    SubItem(1) = StrTemp2.Length
                    ListView1.Items.Add(NowDomain, NowIndex.ToString, 0).SubItems.AddRange(SubItem)
                    ' Every 1000th row scrolls into view and pumps messages, so the window stays
                    ' responsive and shows progress during a long load.
                    If NowIndex Mod 1000 = 0 Then
                        ListView1.Items.Item(ListView1.Items.Count - 1).EnsureVisible()
                        Application.DoEvents()
                    End If
                End If
            End If
        End While
    End Sub
    ''' <summary>
    ''' 获取文件的大小
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getFileLen(ByVal FileName As String) As Integer
        ' Any error, such as a missing file, returns 0, which DownComplete treats as too short and
        ' so downloads again.
        Try
            Return My.Computer.FileSystem.GetFileInfo(FileName).Length
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' 保存数据到本地目录
    ''' </summary>
    ''' <param name="Content">保存的内容</param>
    ''' <param name="FileName">保存的文件名</param>
    ''' <remarks></remarks>
    Private Sub DownComplete(ByVal Content As Byte(), ByVal FileName As String, ByVal IsErr As Integer)
        ' Must run on the UI thread, since it updates the status label and the list.
        Dim AppPath As String
        Dim Key As String
        Dim DownStr As String
        Dim th As Threading.Thread

        ' The folder is resolved against the current working directory, and CreateDirectory does
        ' nothing when it already exists.
        System.IO.Directory.CreateDirectory(System.IO.Path.GetFullPath("DomainName/"))
        AppPath = System.IO.Path.GetFullPath("DomainName/")
        Key = "PelteNo"
        ' IsErr is used as a Boolean here, so the write happens when content is given or when a
        ' nonzero error flag is passed.
        If Not (Content Is Nothing) Or IsErr Then
            FileIO.FileSystem.WriteAllBytes(AppPath & FileName, Content, False)
        End If

        ' One date is taken per call. A download is started on a background thread and this method
        ' returns. A date already on disk is loaded at once, and the method calls itself for the
        ' next date, so recursion depth never exceeds the queue length.
        If DownloadDatelist.Count > 0 Then
            DownStr = DownloadDatelist.Item(0)
            DownloadDatelist.RemoveAt(0)
            ' Files under 4 bytes are treated as absent, so a placeholder left by an earlier
            ' failure is fetched again.
            If Not File.Exists(AppPath & DownStr & ".nx") Or getFileLen(AppPath & DownStr & ".nx") < 4 Then
                ToolStripStatusLabel2.Text = "正在下载" & DownStr & "日数据……"
                ' The address is stored in this field before the thread starts, since the thread
                ' receives no arguments.
                DomainURL = "http://down1.domaindata.example/DomainName/" & DownStr & ".rar"
                th = New Threading.Thread(AddressOf ThreadDown)
                th.IsBackground = True
                th.Start()
            Else
                ' The same key is used for every cached file.
                TextToListView(AppPath & DownStr & ".nx", Key)
                DownComplete(Nothing, "", 0)
            End If
        End If
        ' A failed download has already said so, and its one-byte placeholder holds no list.
        If FileName <> "" And IsErr = 0 Then
            ' The next download has already been started above, so the file just saved is parsed
            ' while the next one downloads.
            TextToListView(AppPath & FileName, Key)
        End If
        ' The label is set on every call, including one that has just started another download in
        ' the background.
        ToolStripStatusLabel2.Text = "操作完毕"

    End Sub


End Class
