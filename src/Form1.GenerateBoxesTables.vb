' Builds candidate domain names from a bracketed rule typed by the user and adds them to the list
' view. It also lays out checkboxes for suffixes and query items from the XML configuration, and
' writes each checkbox toggle straight back to that XML. The rest manages the SQLite cache: one
' table per query node that carries a cache attribute, plus a drop-everything-and-rebuild path.
' LoadSuffix and CreateQueryCheckBox remove their previous boxes first, so they can be called
' again after the configuration changes.
Imports System.Text.RegularExpressions
Imports HtmlAgilityPack
Imports System.Data.SQLite

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "生成列表"
    Private Sub MakeDomain_Click(sender As Object, e As EventArgs) Handles MakeDomain.Click
        Dim m As Match, mc As MatchCollection
        Dim shu() As String = New String() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}
        Dim zimu() As String = New String() {"a", "b", "c", "d", "e", "f", "g", "h", "i", "j", "k", "l", "m", "n", "o", "p", "q", "r", "s", "t", "u", "v", "w", "x", "y", "z"}
        Dim shengmu() As String = New String() {"b", "p", "m", "f", "d", "t", "n", "l", "g", "k", "h", "j", "q", "x", "zh", "ch", "sh", "r", "z", "c", "s", "y", "w"}
        Dim yunmu() As String = New String() {"a", "o", "e", "i", "u", "v", "ai", "ei", "ui", "ao", "ou", "iu", "ie", "ve", "er", "an", "en", "in", "un", "vn", "ang", "eng", "ing", "ong"}
        Dim pinyin() As String = New String() {"ai|an|ao|ba|bi|bo|bu|ca|ce|ci|cu|da|de|di|du|en|er|fa|fo|fu|ga|ge|gu|ha|he|hu|ji|ju|ka|ke|ku|la|le|li|lu|ma|me|mi|mo|mu|na|ne|ni|nu|ou|pa|pi|po|pu|qi|qu|re|ri|ru|sa|se|si|su|ta|te|ti|tu|wa|wo|wu|xi|xu|ya|ye|yi|yu|za|ze|zi|zu", "ang|bai|ban|bao|bei|ben|bie|bin|cai|can|cao|cen|cha|che|chi|chu|cou|cui|cun|cuo|dai|dan|dao|dei|die|diu|dou|dui|dun|duo|fan|fei|fen|fou|gai|gan|gao|gei|gen|gou|gua|gui|gun|guo|hai|han|hao|hei|hen|hou|hua|hui|hun|huo|jia|jie|jin|jiu|jue|jun|kai|kan|kao|ken|kou|kua|kui|kun|kuo|lai|lan|lao|lei|lia|lie|lin|liu|lou|lun|luo|mai|man|mao|mei|men|mie|min|miu|mou|nai|nan|nao|nei|nen|nie|nin|niu|nun|nuo|pai|pan|pao|pei|pen|pie|pin|pou|qia|qie|qin|qiu|que|qun|ran|rao|ren|rou|rui|run|ruo|sai|san|sao|sen|sha|she|shi|shu|sou|sui|sun|suo|tai|tan|tao|tie|tou|tui|tun|tuo|wai|wan|wei|wen|xia|xie|xin|xiu|xue|xun|yai|yan|yao|yin|you|yue|yun|zai|zan|zao|zei|zen|zha|zhe|zhi|zhu|zou|zui|zun|zuo", "bang|beng|bian|biao|bing|cang|ceng|chai|chan|chao|chen|chou|chui|chun|chuo|cong|cuan|dang|deng|dian|diao|ding|dong|duan|fang|feng|gang|geng|gong|guai|guan|hang|heng|hong|huai|huan|jian|jiao|jing|juan|kang|keng|kong|kuai|kuan|lang|leng|lian|liao|ling|long|luan|mang|meng|mian|miao|ming|nang|neng|nian|niao|ning|nong|nuan|pang|peng|pian|piao|ping|qian|qiao|qing|quan|rang|reng|rong|ruan|sang|seng|shai|shan|shao|shei|shen|shou|shua|shui|shun|shuo|song|suan|tang|teng|tian|tiao|ting|tong|tuan|wang|weng|xian|xiao|xing|xuan|yang|ying|yong|yuan|zang|zeng|zhai|zhan|zhao|zhei|zhen|zhou|zhua|zhui|zhun|zhuo|zong|zuan", "chang|cheng|chong|chuai|chuan|guang|huang|jiang|jiong|liang|kuang|niang|qiang|qiong|shang|sheng|shuai|shuan|xiang|xiong|zhang|zheng|zhong|zhuai|zhuan", "chuang|shuang|zhuang"}
        Dim groups = New List(Of String())
        ' The whole text must be one or more bracket groups, with optional whitespace only at the
        ' ends. Each group is either one of the fixed keywords or a comma list of ASCII letters
        ' and digits, so "[a,b][数字]" passes and "[a b]" fails.
        Dim isMatch = Regex.IsMatch(MakeString.Text, "^\s*(?:\[(?:字母|声母|韵母|数字|拼音2|拼音3|拼音4|拼音5|拼音6|拼音全|[a-zA-Z\d\,]+)\])+\s*$")
        If Not isMatch Then
            If MakeString.Text.Trim = "" Then
                MsgBox("规则不能为空")
            Else
                MsgBox("规则格式不正确")
            End If
            Exit Sub
        End If
        ' Groups are taken in order, and each one adds one array to groups. That order becomes the
        ' left-to-right order of the parts of each generated name.
        mc = Regex.Matches(MakeString.Text.Trim, "\[(.+?)\]")
        For Each m In mc
            ' Leading and trailing commas are stripped, and runs of two or more are collapsed into
            ' one. For example, "[,a,,b,]" yields "a,b", and then the split gives {"a","b"} with
            ' no empty entries.
            Dim group = Regex.Replace(m.Groups(1).ToString(), "^[\s,]+|[\s,]+$", "")
            group = Regex.Replace(group, "[\s,]{2,}", ",")
            Select Case group
                Case "数字"
                    groups.Add(shu)
                Case "字母"
                    groups.Add(zimu)
                Case "声母"
                    groups.Add(shengmu)
                Case "韵母"
                    groups.Add(yunmu)
                Case "拼音2"
                    groups.Add(pinyin(0).Split("|"c))
                Case "拼音3"
                    groups.Add(pinyin(1).Split("|"c))
                Case "拼音4"
                    groups.Add(pinyin(2).Split("|"c))
                Case "拼音5"
                    groups.Add(pinyin(3).Split("|"c))
                Case "拼音6"
                    groups.Add(pinyin(4).Split("|"c))
                Case "拼音全"
                    ' The full pinyin list joins all five length buckets into one pipe-separated
                    ' string and splits it again, giving a single flat array.
                    groups.Add(Join(pinyin, "|").Split("|"c))
                Case Else
                    ' Any non-keyword group is a literal choice list, so "[ab,cd]" contributes the
                    ' two whole strings "ab" and "cd" rather than single characters.
                    groups.Add(group.Split(New Char() {","c}))
            End Select
        Next
        ' The checked suffixes on the generate page are appended as the last group, so suffixes
        ' always come at the end of the combination order.
        Dim tlds = New List(Of String)
        For Each cb As CheckBox In MakeDomainTLD
            If cb.Checked Then tlds.Add(cb.Text)
        Next
        groups.Add(tlds.ToArray())
        ' Val returns 0 for text that is not numeric, so an empty or non-numeric count makes the
        ' click do nothing after validation.
        If Val(MakeCount.Text) > 0 Then
            Dim DomainArray = Func.combineList(groups, 0, CInt(Val(MakeCount.Text)))
            SubItemsCount = ListView1.Columns.Count
            ' In VB the bound is the upper index, so this array has one more slot than there are
            ' columns. It is filled with empty strings once and reused for every row.
            Dim SubItemsArray(SubItemsCount) As String '查询项目的数量数组
            For i As Integer = 0 To UBound(SubItemsArray)
                SubItemsArray(i) = ""
            Next
            For Each str As String In DomainArray
                SubItemsArray(0) = str
                ' The second value is the position of the first dot. For "abc.com" it is "3",
                ' which is the length of the part before the suffix.
                SubItemsArray(1) = CStr(str.IndexOf("."))
                ' Each item's key is the item count before the add, so keys run 0, 1, 2 and so on
                ' within one click. The added subitems follow the item's own text.
                ListView1.Items.Add(str, ListView1.Items.Count.ToString, 0).SubItems.AddRange(SubItemsArray) '初始化列表
            Next
            ToolStripStatusLabel2.Text = "生成完毕! 共生成了" & DomainArray.Count.ToString & "个域名."
        End If
    End Sub

#End Region

#Region "控件"
    Private Sub PinYinCheck_CheckedChanged(sender As Object, e As EventArgs)
        ' This uses a late-bound Checked on sender. Turning the box on clears the first three
        ' DomainString boxes, and turning it off leaves them alone.
        If sender.Checked Then
            DomainString(0).Checked = False
            DomainString(1).Checked = False
            DomainString(2).Checked = False
        End If
    End Sub
    Private Sub QueryCheckBox_CheckedChanged(sender As Object, e As EventArgs)
        Dim box = CType(sender, CheckBox)
        ' The box's Name is the id of its XML node. The file is saved on every toggle, so the
        ' state survives a restart without any separate save step.
        Func.QueryXML.GetNode(box.Name).SetAttributeValue("checked", CStr(IIf(box.Checked, "1", "0")))
        Func.QueryXML.Save()
    End Sub
    Private Sub Suffix_CheckedChanged(sender As Object, e As EventArgs)
        Dim box = CType(sender, CheckBox)
        Func.ConfigXML.GetNode(box.Name).SetAttributeValue("checked", CStr(IIf(box.Checked, "1", "0")))
        Func.ConfigXML.Save()
    End Sub
    Private Sub MakeSuffix_CheckedChanged(sender As Object, e As EventArgs)
        Dim box = CType(sender, CheckBox)
        ' The same suffix node is written here, but under makechecked instead of checked. The
        ' search-page and generate-page selections are therefore stored independently.
        Func.ConfigXML.GetNode(box.Name).SetAttributeValue("makechecked", CStr(IIf(box.Checked, "1", "0")))
        Func.ConfigXML.Save()
    End Sub
#End Region

    ''' <summary>
    ''' Suffix boxes flow left to right and wrap to a new 20-pixel row. Width is estimated at 10
    ''' pixels per character plus a 10-pixel gap. For example, ".com" starting at 32 moves the next
    ''' box to 82.
    ''' </summary>
    Sub LoadSuffix()
        Dim mLeft = 32
        Dim Line = 0
        ' Old boxes are taken off both pages and the lists are cleared first, so a reload does not
        ' stack duplicates.
        For Each box As CheckBox In DomainTLD
            TabPage1.Controls.Remove(box)
        Next
        DomainTLD.Clear()
        For Each box As CheckBox In MakeDomainTLD
            TabPage3.Controls.Remove(box)
        Next
        MakeDomainTLD.Clear()

        ' Only domain nodes whose show attribute is '1' get a box. SelectNodes returns Nothing
        ' when none match, which is why the result is checked before looping.
        Dim nodes = Func.ConfigXML.RulesXML.DocumentNode.SelectNodes("/config/domain[@show='1']")
        If nodes IsNot Nothing Then
            For Each Config As HtmlNode In nodes
                Dim box = New CheckBox
                box.Left = mLeft
                box.Text = Config.GetAttributeValue("suffix", "")
                ' With an integer default, a missing or non-numeric checked attribute reads as 0,
                ' so the box starts unchecked.
                box.Checked = (Config.GetAttributeValue("checked", 0) = 1)
                box.Name = Config.GetAttributeValue("id", "")
                box.Tag = "Suffix"
                box.AutoSize = True
                box.Top = 47 + Line * 20
                AddHandler box.CheckedChanged, AddressOf Suffix_CheckedChanged

                mLeft += box.Text.Length * 10 + 10
                TabPage1.Controls.Add(box)
                box.BringToFront()
                DomainTLD.Add(box)
                ' The wrap test runs after placement and uses the current box's text length as a
                ' guess for the next box's width.
                If (mLeft + box.Text.Length * 10) > TabPage1.Width Then
                    Line += 1
                    mLeft = 32
                End If
            Next
        End If

        ' The second set of boxes is on another page, so it starts on its own first row.
        Line = 0
        mLeft = 62
        MakeDomainTLD.Clear()
        nodes = Func.ConfigXML.RulesXML.DocumentNode.SelectNodes("/config/domain[@show='1']")
        If nodes IsNot Nothing Then
            For Each Config As HtmlNode In nodes
                Dim box = New CheckBox
                box.Left = mLeft
                box.Text = Config.GetAttributeValue("suffix", "")
                box.Checked = (Config.GetAttributeValue("makechecked", 0) = 1)
                box.Name = Config.GetAttributeValue("id", "")
                box.Tag = "MakeSuffix"
                box.AutoSize = True
                box.Top = 49 + Line * 20
                AddHandler box.CheckedChanged, AddressOf MakeSuffix_CheckedChanged
                mLeft += box.Text.Length * 10 + 10
                TabPage3.Controls.Add(box)
                box.BringToFront()
                MakeDomainTLD.Add(box)
                If (mLeft + box.Text.Length * 10) > TabPage1.Width Then
                    Line += 1
                    mLeft = 62
                End If
            Next
        End If

    End Sub
    Function tableIsExist(ByVal tableName As String) As Boolean

        Dim Result As Boolean = False
        ' An empty name returns False without touching the database. The name is passed as a
        ' parameter, not spliced into the SQL.
        If tableName = "" Then Return False
        Dim command As SQLiteCommand = New SQLiteCommand
        command.Connection = Func.conn
        command.CommandText = "SELECT COUNT(*) FROM sqlite_master where type='table' and name=@name"
        command.Parameters.AddWithValue("@name", tableName)
        Dim dr As SQLiteDataReader = command.ExecuteReader()
        dr.Read()
        ' True only for a count of exactly 1. The reader and command are closed so that no
        ' statement on sqlite_master stays open to lock a later drop.
        Result = (dr(0) = 1)
        dr.Close()
        command.Dispose()
        Return Result
    End Function
    ''' <summary>
    ''' The command is disposed even when execution throws, and the exception still reaches the
    ''' caller's handler.
    ''' </summary>
    Sub SQLExecute(ByVal SQL As String)
        Dim command As SQLiteCommand = New SQLiteCommand
        command.Connection = Func.conn
        command.CommandText = SQL
        Try
            command.ExecuteNonQuery()
        Finally
            command.Dispose()
        End Try
    End Sub
    Sub ReCreateDataTable()
        Try
            Dim command As SQLiteCommand = New SQLiteCommand
            command.Connection = Func.conn
            command.CommandText = "select name from sqlite_master where type='table';"
            Dim dr As SQLiteDataReader = command.ExecuteReader()
            Dim TableNames = New List(Of String)
            While dr.Read()
                ' sqlite_sequence is the internal counter table used by AUTOINCREMENT, and it is
                ' left out of the drop list.
                If dr("name").ToString <> "sqlite_sequence" Then TableNames.Add(dr("name").ToString)
            End While
            dr.Close()
            command.Dispose()
            command = Nothing
            ' Every name is read and the reader closed before the first drop, so the schema does
            ' not change while sqlite_master is being listed.
            For Each nTable In TableNames
                ' Square brackets quote each name, so names that are keywords or contain spaces
                ' still drop.
                SQLExecute("drop table [" & nTable & "];")
            Next
            ' VACUUM rebuilds the file after the drops so the freed pages are given back.
            SQLExecute("VACUUM;") '清理无用数据
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "清理缓存数据发生异常")
        End Try
        ' Tables are recreated outside the Try, so they are rebuilt even when dropping or VACUUM
        ' failed partway.
        CreateDataTable()
    End Sub
    Sub CreateDataTable()
        Try
            ' Only children of query that carry a cache attribute get a table. A table is named
            ' "YM_" plus that value.
            Dim Nodes = Func.QueryXML.RulesXML.DocumentNode.SelectNodes("/query/*[@cache]")
            If Nodes IsNot Nothing Then

                Dim command As SQLiteCommand = New SQLiteCommand
                command.Connection = Func.conn
                Dim tableName As String
                For Each node As HtmlNode In Nodes
                    tableName = node.GetAttributeValue("cache", "") & ""
                    ' Existing tables are skipped entirely, so new info columns in the XML reach
                    ' the database only after ReCreateDataTable drops the table.
                    If tableName <> "" And Not tableIsExist("YM_" & tableName) Then
                        ' One command text holds two statements: the table, and a unique index on
                        ' domain, so a domain can be stored once per table. The date column
                        ' defaults to local time at insert.
                        command.CommandText = "CREATE TABLE ""YM_" & tableName & """ (""id""  INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL,""domain""  TEXT(255) NOT NULL,""date""  datetime(24) DEFAULT (datetime('now', 'localtime')) );" &
                        "CREATE UNIQUE INDEX ""main"".""YM_" & tableName & "_domain"" ON ""YM_" & tableName & """ (""domain"" ASC);"
                        command.ExecuteNonQuery()
                        ' For DDL, ExecuteNonQuery reports the row count of the last insert, so it is no
                        ' test of success; a failing create throws instead.
                        ' A node with only whitespace inside has no info children, and SelectNodes
                        ' gives Nothing.
                        If node.SelectNodes("info") IsNot Nothing Then

                            For Each Config As HtmlNode In node.SelectNodes("info")
                                ' Each info child adds one text column named "YM_" plus its name
                                ' attribute. For cache "x" with infos "p" and "q", the result is
                                ' YM_x(id, domain, date, YM_p, YM_q).
                                command.CommandText = "alter table YM_" & tableName & " add " &
                                                        "YM_" &
                                                        Config.GetAttributeValue("name", "") &
                                                        " TEXT(255)"
                                command.ExecuteNonQuery()
                            Next
                        Else
                            ' A node without info children gets a single column from its own name
                            ' attribute.
                            command.CommandText = "alter table YM_" & tableName & " add " &
                                                   "YM_" &
                                                   node.GetAttributeValue("name", "") &
                                                   " TEXT(255)"
                            command.ExecuteNonQuery()
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "缓存数据表创建出错")
        End Try

    End Sub
    ''' <summary>
    ''' Query checkboxes are placed eight per row, 20 pixels apart vertically. Each box starts 10
    ''' pixels after the previous box's right edge.
    ''' </summary>
    Sub CreateQueryCheckBox()
        Try
            For Each box As CheckBox In QueryCheckBoxList
                Me.TabPage2.Controls.Remove(box)
            Next
            QueryCheckBoxList.Clear()
            Dim col = 0
            Dim row = 0
            Dim colCount = 8
            Dim CheckX = 5
            ' GroupsEx supplies the nodes. Their id becomes the box Name, which
            ' QueryCheckBox_CheckedChanged later uses to find the node again.
            For Each Config As HtmlNode In Func.QueryXML.GroupsEx()
                Dim box = New CheckBox
                box.Text = Config.GetAttributeValue("name", "")
                box.Name = Config.GetAttributeValue("id", "")
                ' A width attribute that is missing or not numeric falls back to 80 pixels.
                box.Width = Config.GetAttributeValue("width", 80)
                box.Height = 16
                box.Left = CheckX + 10
                box.Top = 10 + row * 20
                ' Only the exact string "1" counts as checked. Any other value, or no attribute at
                ' all, leaves the box unchecked.
                box.Checked = Config.GetAttributeValue("checked", "") = "1"

                CheckX = box.Left + box.Width
                ' A tooltip is set only when the tip attribute is non-empty.
                If "" & Config.GetAttributeValue("tip", "") & "" <> "" Then ToolTip1.SetToolTip(box, "" & Config.GetAttributeValue("tip", "") & "")

                AddHandler box.CheckedChanged, AddressOf QueryCheckBox_CheckedChanged
                Me.TabPage2.Controls.Add(box)
                box.Show()
                QueryCheckBoxList.Add(box)
                col += 1
                ' After the eighth box, the row advances and CheckX resets to 5, so the next box
                ' again starts at 15.
                If col = colCount Then
                    col = 0
                    row += 1
                    CheckX = 5
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub
End Class
