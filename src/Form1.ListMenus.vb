' Handles the main form's list and menu behaviour: a download of a domain list into memory,
' digit-only input boxes, column sorting, export of ListView1 to comma- or tab-separated text,
' file and clipboard imports, clipboard copies and the regular-expression picker. A right click on
' ListView1 stores the clicked column index and cell text in m_MBRindex and m_MBRText and relabels
' the context menu. The delete and copy handlers later filter rows by that pair, so they act on
' whatever cell was right-clicked last. ThreadDown reports progress and completion through Invoke
' of DownProg and DownComplete, which runs them on the form's thread. RegExpList and
' Combo_RegExp.Items are filled in the same order, so a combo index also finds a pattern's
' description.
Imports System.Data.SQLite
Imports System.Net
Imports System.Runtime.InteropServices
Imports HtmlAgilityPack
Imports System.Text
Imports System.Net.Dns
Imports System.Net.Sockets

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Downloads DomainURL into memory in 1024-byte reads. After each chunk it calls DownProg
    ''' through Invoke with the bytes read so far and the total, then calls DownComplete with the
    ''' data, the file name and status 0. On any exception the response is closed, a message box is
    ''' shown and DownComplete gets a one-byte array and status 1, so the caller can tell success
    ''' from failure by the last argument.
    ''' </summary>
    Private Sub ThreadDown()
        Dim dm As New Delegate_Prog(AddressOf DownProg)
        Dim dc As New Delegate_DownComplete(AddressOf DownComplete)
        Dim ContentLength As Integer = 0
        Dim FileName As String = System.IO.Path.GetFileName(DomainURL)
        Dim MyFileStream As IO.MemoryStream
        Dim myHttpWebResponse As HttpWebResponse = Nothing
        ' The local name is the last URL segment with ".rar" replaced by ".nx", e.g. "list.rar"
        ' yields "list.nx", the extension the file-import handler loads with the "PelteNo" option.
        ' Replace acts on every occurrence of ".rar", not just the ending.
        FileName = FileName.Replace(".rar", ".nx")
        Try
            Dim myHttpWebRequest As HttpWebRequest = CType(WebRequest.Create(DomainURL), HttpWebRequest)
            ' With Proxy set to Nothing the request connects directly instead of going through the
            ' system default proxy.
            myHttpWebRequest.Proxy = Nothing
            myHttpWebResponse = CType(myHttpWebRequest.GetResponse(), HttpWebResponse)
            ContentLength = CInt(myHttpWebResponse.ContentLength)
            ' The first progress call reports 0 of ContentLength before any bytes are read.
            Invoke(dm, 0, ContentLength)
            ' ContentLength is -1 when the server sends no Content-Length, so no capacity is given.
            MyFileStream = New IO.MemoryStream()
            Using MyFileStream
                Dim myStream As IO.Stream = myHttpWebResponse.GetResponseStream
                Dim DownLength As Long = 0
                Dim DownByte As Byte()
                DownByte = New [Byte](1023) {}
                Dim DownCount As Integer = myStream.Read(DownByte, 0, DownByte.Length)
                While DownCount > 0
                    ' DownLength accumulates the bytes actually returned by each Read, which can
                    ' be fewer than 1024; after three full reads it is 3072.
                    DownLength = DownCount + DownLength
                    System.Windows.Forms.Application.DoEvents()
                    MyFileStream.Write(DownByte, 0, DownCount)
                    Invoke(dm, CInt(DownLength), ContentLength)
                    DownCount = myStream.Read(DownByte, 0, DownByte.Length)
                End While
                ' ToArray copies only the bytes written, so the array length equals DownLength
                ' whatever the stream's internal capacity.
                Dim BinaryData As Byte() = MyFileStream.ToArray
                myStream.Close()
                Invoke(dc, BinaryData, FileName, 0)
                System.Windows.Forms.Application.DoEvents()
            End Using
            myHttpWebResponse.Close()
        Catch ex As System.Exception
            If myHttpWebResponse IsNot Nothing Then myHttpWebResponse.Close()
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "数据获取失败!")
            Invoke(dc, New Byte() {0}, FileName, 1)
        End Try
    End Sub
    Private Sub DomainMin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DomainMin.KeyPress
        ' Only digits and backspace are accepted; every other key is swallowed.
        If Not e.KeyChar = ControlChars.Back And Not Char.IsNumber(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub DomainMax_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DomainMax.KeyPress
        If Not e.KeyChar = ControlChars.Back And Not Char.IsNumber(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub ThreadCount_SEO_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ThreadCount_SEO.KeyPress
        If Not e.KeyChar = ControlChars.Back And Not Char.IsNumber(e.KeyChar) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it fires only where it is attached with AddHandler.
    ''' </summary>
    Private Sub ThreadCount_Cha_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not e.KeyChar = ControlChars.Back And Not Char.IsNumber(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub MakeCount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MakeCount.KeyPress
        If Not e.KeyChar = ControlChars.Back And Not Char.IsNumber(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim myListViewItemSorter = New ColumnSort(e.Column)
        ' bAscending records the order in effect before the click, and Sorting is then flipped.
        ' For example, Ascending gives bAscending True and leaves Sorting as Descending, so
        ' repeated clicks on a column alternate.
        myListViewItemSorter.bAscending = ListView1.Sorting = SortOrder.Ascending
        If myListViewItemSorter.bAscending Then
            ListView1.Sorting = SortOrder.Descending
        Else
            ListView1.Sorting = SortOrder.Ascending
        End If

        ' Set the ListView1 column sorter.
        ListView1.ListViewItemSorter = myListViewItemSorter

        ListView1.ListViewItemSorter = Nothing
    End Sub

    ''' <summary>
    ''' Asks for a target file and writes ListView1 as delimited text in GB2312. With FileType "csv"
    ''' the filter reads "csv 文件(*.csv)|*.csv|所有文件(*.*)|*.*" and the suggested name is
    ''' Combo_DelDate's text followed by "_.csv".
    ''' </summary>
    Private Sub ToCSV(ByVal IsSelect As Boolean, ByVal FileType As String)
        Dim sf As New SaveFileDialog
        sf.InitialDirectory = Application.StartupPath
        sf.Filter = FileType + " 文件(*." + FileType + ")|*." + FileType + "|所有文件(*.*)|*.*"
        sf.FileName = Combo_DelDate.Text + "_." + FileType
        If sf.ShowDialog() = DialogResult.OK Then
            Dim csvdata As StringBuilder
            ' "txt" selects a tab separator and any other type a comma; every row ends with CRLF.
            csvdata = ListViewToCSV(ListView1, IIf(FileType = "txt", vbTab, ","), vbCrLf, IsSelect)
            ' WriteAllText replaces any existing file of that name.
            System.IO.File.WriteAllText(sf.FileName, csvdata.ToString, Encoding.GetEncoding("GB2312"))
        End If
    End Sub

    ''' <summary>
    ''' Builds one header line from the column captions, then one line per item from its subitems,
    ''' taken from SelectedItems when IsSelect is True and from Items otherwise. Cell text is
    ''' appended as-is, without quoting. Each line ends with p_RowChar after its last field, so
    ''' columns "A" and "B" with "," and CRLF give "A,B" plus CRLF. A row with fewer subitems than
    ''' columns yields a shorter line.
    ''' </summary>
    Private Function ListViewToCSV(ByVal p_ListView As ListView, ByVal p_ColumnChar As String, ByVal p_RowChar As String, ByVal IsSelect As Boolean) As StringBuilder
        Dim sb As New StringBuilder
        Dim lvti As ListViewItem
        Dim i As Integer = 0
        Do Until i = p_ListView.Columns.Count
            sb.Append(p_ListView.Columns(i).Text)
            If i <> p_ListView.Columns.Count - 1 Then
                sb.Append(p_ColumnChar)
            Else
                sb.Append(p_RowChar)
            End If
            i += 1
        Loop

        If IsSelect Then
            For Each lvti In p_ListView.SelectedItems
                i = 0
                Do Until i = lvti.SubItems.Count
                    sb.Append(lvti.SubItems(i).Text)
                    If i <> lvti.SubItems.Count - 1 Then
                        sb.Append(p_ColumnChar)
                    Else
                        sb.Append(p_RowChar)
                    End If
                    i += 1
                Loop
            Next
        Else
            For Each lvti In p_ListView.Items
                i = 0
                Do Until i = lvti.SubItems.Count
                    sb.Append(lvti.SubItems(i).Text)
                    If i <> lvti.SubItems.Count - 1 Then
                        sb.Append(p_ColumnChar)
                    Else
                        sb.Append(p_RowChar)
                    End If
                    i += 1
                Loop
            Next
        End If
        Return sb
    End Function

    ''' <summary>
    ''' The four export items differ only in their arguments: True exports the selected rows and
    ''' False all rows, in "csv" or "txt" format.
    ''' </summary>
    Private Sub 导出为csvToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出为csvToolStripMenuItem.Click
        ToCSV(True, "csv")
    End Sub

    Private Sub 导出为csvToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出为csvToolStripMenuItem1.Click
        ToCSV(False, "csv")
    End Sub

    Private Sub 导出为txtToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出为txtToolStripMenuItem1.Click
        ToCSV(False, "txt")
    End Sub

    Private Sub 导出为txtToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出为txtToolStripMenuItem.Click
        ToCSV(True, "txt")
    End Sub

    Private Sub 清空列表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空列表ToolStripMenuItem.Click
        ListView1.Items.Clear()
    End Sub

    Private Sub 删除选中ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中ToolStripMenuItem1.Click
        For Each lvt As ListViewItem In ListView1.SelectedItems
            ListView1.Items.Remove(lvt)
        Next
    End Sub

    Private Sub 关于ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 关于ToolStripMenuItem.Click
        ' The address is kept as fragments and joined with Join before Process.Start hands it to
        ' the shell's default handler.
        Dim str As String() = {"ht", "tp", ":", "//", "ww", "w", ".", "domain", "tool", ".", "example", "/", "ab", "out", ".", "ht", "ml"}
        Process.Start(Join(str, ""))
    End Sub

    ''' <summary>
    ''' Finds the item and subitem under a client point and the subitem's position in item.SubItems.
    ''' 0 is also returned when no item or subitem lies under the point; in that case item or
    ''' subItem is Nothing, which a caller can check.
    ''' </summary>
    Public Function GetColumnAt(ByVal x As Integer, ByVal y As Integer, ByRef item As ListViewItem, ByRef subItem As ListViewItem.ListViewSubItem) As Integer
        subItem = Nothing
        item = ListView1.GetItemAt(x, y)
        If item Is Nothing Then Return 0
        subItem = item.GetSubItemAt(x, y)
        If subItem Is Nothing Then Return 0
        Dim i As Integer

        ' 通过判断单元格的hashcode确定所在列序号
        For i = 0 To item.SubItems.Count - 1
            ' Returns the column index of the cell under (x, y), or 0 when none matches. item and
            ' subItem are set even when 0 is returned.
            If item.SubItems(i).GetHashCode = subItem.GetHashCode Then Return i
        Next
        Return 0

    End Function

    ''' <summary>
    ''' Acts only on a right click while rows are selected. Records the cursor point, the cell text
    ''' and its column index in the form fields read by the delete and copy handlers, then rewrites
    ''' the context-menu captions to name that column and value.
    ''' </summary>
    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        If ListView1.SelectedItems.Count > 0 And e.Button = Windows.Forms.MouseButtons.Right Then
            m_MBRpt = ListView1.PointToClient(Control.MousePosition)
            Dim Lvt As ListViewItem = ListView1.GetItemAt(m_MBRpt.X, m_MBRpt.Y)
            Dim Lst As ListViewItem.ListViewSubItem = Lvt.GetSubItemAt(m_MBRpt.X, m_MBRpt.Y)
            m_MBRText = Lst.Text
            For I As Integer = 0 To Lvt.SubItems.Count - 1
                ' ReferenceEquals finds the exact subitem object; if none matches, m_MBRindex
                ' keeps the value from an earlier click.
                If Object.ReferenceEquals(Lvt.SubItems(I), Lst) Then
                    m_MBRindex = I
                    Exit For
                End If
            Next
            ' For a column captioned "状态" and a cell "已注册" this caption becomes 删除所有[状态]为"已注册"的记录.
            Me.删除所有xx记录ToolStripMenuItem.Text = "删除所有[" + ListView1.Columns.Item(m_MBRindex).Text + "]为""" + Lst.Text + """的记录"
            Me.删除所有非xx的记录ToolStripMenuItem.Text = "删除所有[" + ListView1.Columns.Item(m_MBRindex).Text + "]非""" + Lst.Text + """的记录"
            Me.复制选中ToolStripMenuItem.Text = "复制选中[" + ListView1.Columns.Item(m_MBRindex).Text + "]"
            Me.复制xx为xx的域名ToolStripMenuItem.Text = "复制[" + ListView1.Columns.Item(m_MBRindex).Text + "]为""" + Lst.Text + """的域名"
            Me.复制xx为xx的行ToolStripMenuItem.Text = "复制[" + ListView1.Columns.Item(m_MBRindex).Text + "]为""" + Lst.Text + """的行"
            Me.复制非的域名ToolStripMenuItem.Text = "复制[" + ListView1.Columns.Item(m_MBRindex).Text + "]非""" + Lst.Text + """的域名"
            Me.复制非的行ToolStripMenuItem.Text = "复制[" + ListView1.Columns.Item(m_MBRindex).Text + "]非""" + Lst.Text + """的行"
        End If
    End Sub

    ''' <summary>
    ''' Copies column 1 of the first selected row, the same column the copy-by-value handlers take
    ''' from each matching row.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        If ListView1.SelectedItems.Count > 0 Then
            Clipboard.SetText(ListView1.SelectedItems(0).SubItems(1).Text)
        End If
    End Sub

    ''' <summary>
    ''' Turns the pattern-building controls on or off: every control in DomainString and DomainTLD
    ''' plus the length, wildcard and pinyin inputs. The loop variables are Object, so Enabled is
    ''' resolved at run time.
    ''' </summary>
    Private Sub setEnabled(ByVal Enabled As Boolean)
        For Each _CheckBox As Object In DomainString
            _CheckBox.Enabled = Enabled
        Next
        For Each _CheckBox As Object In DomainTLD
            _CheckBox.Enabled = Enabled
        Next
        Me.Label2.Enabled = Enabled
        Me.DomainMin.Enabled = Enabled
        Me.Label5.Enabled = Enabled
        Me.DomainMax.Enabled = Enabled
        Me.DomainAny.Enabled = Enabled
        Me.Label6.Enabled = Enabled
        Me.PinYinMin.Enabled = Enabled
    End Sub
    Private Sub DomainIsRegExp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DomainIsRegExp.CheckedChanged
        ' Checking DomainIsRegExp disables those controls and enables Combo_RegExp, and unchecking
        ' reverses it, so only one way of describing domains is editable at a time.
        Call setEnabled(Not sender.Checked)
        Me.Combo_RegExp.Enabled = sender.Checked
    End Sub

    ''' <summary>
    ''' Fills RegExpList with pattern/description pairs and adds each pattern to Combo_RegExp in the
    ''' same order. DrawItem looks up the description by combo index, so both lists must stay
    ''' aligned. RegExpList is not cleared first, so a second call appends duplicates.
    ''' </summary>
    Private Sub setComboRegExp()
        RegExpList.Add(New String() {".", "任意域名"})
        RegExpList.Add(New String() {"abc|123", "匹配包含有abc或者123字符的域名"})
        RegExpList.Add(New String() {"^(?:abc|123)", "匹配开头为abc或者123的域名"})
        RegExpList.Add(New String() {"(?:ing|88)\.(?:com|net)$", "匹配结尾为ing或88的com或net域名"})
        RegExpList.Add(New String() {".+?\.(?:com|net|org)$", "匹配所有com 或 net 或 org 域名"})
        RegExpList.Add(New String() {"^[0-9]+?\.(?:com|net|org)$", "纯数字的com 或 net 或 org 域名"})
        RegExpList.Add(New String() {"^[0-9]{3,6}\.com$", "3-6位纯数字com域名"})
        RegExpList.Add(New String() {"^[0-9a-z]{3,6}\.com$", "3-6位数字+字母的com域名"})
        RegExpList.Add(New String() {"^(?:(?!74|13).)+?\.com$", "不包含74或13的com域名"})
        ' With OwnerDrawVariable, items are drawn by Combo_RegExp_DrawItem and sized by
        ' Combo_RegExp_MeasureItem, which gives 18 pixels per row. The box starts disabled until
        ' DomainIsRegExp is checked.
        Me.Combo_RegExp.DrawMode = DrawMode.OwnerDrawVariable
        Me.Combo_RegExp.ItemHeight = 15
        Me.Combo_RegExp.DropDownHeight = 300
        Me.Combo_RegExp.Enabled = False
        For Each Item() As String In RegExpList
            Me.Combo_RegExp.Items.Add(Item(0))
        Next
    End Sub

    ''' <summary>
    ''' Every item is first filled bisque, and unselected items are then painted white, so only the
    ''' highlighted row stays bisque. While a row is highlighted, its description from RegExpList is
    ''' shown in ToolTip1 15 pixels right of the cursor and 30 pixels below the row's bottom edge.
    ''' </summary>
    Private Sub Combo_RegExp_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles Combo_RegExp.DrawItem
        e.DrawBackground()
        e.Graphics.FillRectangle(Brushes.Bisque, e.Bounds)
        ' A new font is created for each draw and disposed at the end of the handler.
        Dim font As Font = New Font("宋体", 9)
        Dim xy As Point = Me.Combo_RegExp.PointToClient(MousePosition)
        If (e.State And DrawItemState.Selected) <> 0 Then
            ToolTip1.Show(RegExpList(e.Index)(1), Me.Combo_RegExp, xy.X + 15, e.Bounds.Bottom + 30)
        Else
            ToolTip1.Hide(Me.Combo_RegExp)
            e.Graphics.FillRectangle(Brushes.White, e.Bounds)
        End If
        e.Graphics.DrawString(Me.Combo_RegExp.Items.Item(e.Index).ToString(), font, Brushes.Blue, New Point(3, e.Bounds.Y + 3))
        font.Dispose()
    End Sub

    Private Sub Combo_RegExp_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles Combo_RegExp.MeasureItem
        e.ItemHeight = 18
    End Sub

    ''' <summary>
    ''' The tooltip opened by DrawItem stays until it is hidden, so it is hidden when a choice is
    ''' committed, when the box loses focus and when TabPage1 is clicked.
    ''' </summary>
    Private Sub Combo_RegExp_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo_RegExp.SelectionChangeCommitted
        ToolTip1.Hide(Me.Combo_RegExp)
    End Sub

    Private Sub Combo_RegExp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo_RegExp.LostFocus
        ToolTip1.Hide(Me.Combo_RegExp)
    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click
        ToolTip1.Hide(Me.Combo_RegExp)
    End Sub

    ''' <summary>
    ''' Several files can be chosen. Each ".nx" file, the extension ThreadDown gives downloads, is
    ''' loaded with the extra "PelteNo" argument, and any other file with TextToListView's default.
    ''' ToLower makes the extension test case-insensitive.
    ''' </summary>
    Private Sub 从文件导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 从文件导入ToolStripMenuItem.Click
        Dim OpenFile As New OpenFileDialog
        OpenFile.InitialDirectory = Application.StartupPath
        OpenFile.Filter = "域名文件(*.txt;*.nx)|*.txt;*.nx|所有文件(*.*)|*.*"
        OpenFile.Multiselect = True
        If OpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each FileName As String In OpenFile.FileNames
                If System.IO.Path.GetExtension(FileName).ToLower = ".nx" Then
                    TextToListView(FileName, "PelteNo")
                Else
                    TextToListView(FileName)
                End If
            Next
        End If
    End Sub

    Private Sub 剪切板导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 剪切板导入ToolStripMenuItem.Click
        Dialog1.ShowDialog()
    End Sub

    Private Sub Label_MoreSuffix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label_MoreSuffix.Click
        Dialog_Suffix.ShowDialog()
        Dialog_Suffix.Close()
        ' LoadSuffix is called only after the modal suffix dialog has returned and been closed.
        LoadSuffix()
    End Sub

    ''' <summary>
    ''' Removes every row whose cell in column m_MBRindex equals m_MBRText, the cell taken from the
    ''' last right click.
    ''' </summary>
    Private Sub 删除所有xx记录ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有xx记录ToolStripMenuItem.Click
        For Each Lvt As ListViewItem In ListView1.Items
            If Lvt.SubItems(m_MBRindex).Text = m_MBRText Then
                Lvt.Remove()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opposite filter: removes every row whose cell in the right-clicked column differs from
    ''' m_MBRText.
    ''' </summary>
    Private Sub 删除所有非xx的记录ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有非xx的记录ToolStripMenuItem.Click
        For Each Lvt As ListViewItem In ListView1.Items
            If Lvt.SubItems(m_MBRindex).Text <> m_MBRText Then
                Lvt.Remove()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the selected rows' cells from the right-clicked column, one per line with no trailing
    ''' CRLF. SetText is skipped when nothing was gathered, because Clipboard.SetText rejects an
    ''' empty string. The separator depends on ClipText still being empty, so a leading run of empty
    ''' cells adds no blank lines.
    ''' </summary>
    Private Sub 复制选中ToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制选中ToolStripMenuItem.Click
        Dim ClipText As String = ""
        For Each Lvt As ListViewItem In ListView1.SelectedItems
            If ClipText = "" Then
                ClipText = ClipText & Lvt.SubItems(m_MBRindex).Text
            Else
                ClipText = ClipText & vbCrLf & Lvt.SubItems(m_MBRindex).Text
            End If
        Next
        If ClipText <> "" Then Clipboard.SetText(ClipText)
    End Sub

    ''' <summary>
    ''' Copies each selected row as its subitems joined by tabs, with rows separated by CRLF; cells
    ''' "a.com" and "ok" give "a.com", a tab, then "ok".
    ''' </summary>
    Private Sub 复制整行ToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制整行ToolStripMenuItem.Click
        Dim ClipText As String = ""
        For Each Lvt As ListViewItem In ListView1.SelectedItems
            Dim List As New List(Of String)
            For Each Lst As ListViewItem.ListViewSubItem In Lvt.SubItems
                List.Add(Lst.Text)
            Next
            If ClipText = "" Then
                ClipText = ClipText & Join(List.ToArray, vbTab)
            Else
                ClipText = ClipText & vbCrLf & Join(List.ToArray, vbTab)
            End If
        Next
        If ClipText <> "" Then Clipboard.SetText(ClipText)
    End Sub

    ''' <summary>
    ''' Copies column 1 of every row, selected or not, whose right-clicked-column cell equals
    ''' m_MBRText.
    ''' </summary>
    Private Sub 复制xx为xx的域名ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制xx为xx的域名ToolStripMenuItem.Click
        Dim ClipText As String = ""
        For Each Lvt As ListViewItem In ListView1.Items
            If Lvt.SubItems(m_MBRindex).Text = m_MBRText Then
                If ClipText = "" Then
                    ClipText = ClipText & Lvt.SubItems(1).Text
                Else
                    ClipText = ClipText & vbCrLf & Lvt.SubItems(1).Text
                End If
            End If
        Next
        If ClipText <> "" Then Clipboard.SetText(ClipText)
    End Sub

    ''' <summary>
    ''' Same filter as above, but copies whole rows with tab-joined cells, as 复制整行 does for the
    ''' selection.
    ''' </summary>
    Private Sub 复制xx为xx的行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制xx为xx的行ToolStripMenuItem.Click
        Dim ClipText As String = ""
        For Each Lvt As ListViewItem In ListView1.Items
            If Lvt.SubItems(m_MBRindex).Text = m_MBRText Then
                Dim List As New List(Of String)
                For Each Lst As ListViewItem.ListViewSubItem In Lvt.SubItems
                    List.Add(Lst.Text)
                Next
                If ClipText = "" Then
                    ClipText = ClipText & Join(List.ToArray, vbTab)
                Else
                    ClipText = ClipText & vbCrLf & Join(List.ToArray, vbTab)
                End If
            End If
        Next
        If ClipText <> "" Then Clipboard.SetText(ClipText)
    End Sub

    ''' <summary>
    ''' Opposite filter: copies column 1 of every row whose right-clicked-column cell differs from
    ''' m_MBRText.
    ''' </summary>
    Private Sub 复制非的域名ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制非的域名ToolStripMenuItem.Click
        Dim ClipText As String = ""
        For Each Lvt As ListViewItem In ListView1.Items
            If Lvt.SubItems(m_MBRindex).Text <> m_MBRText Then
                If ClipText = "" Then
                    ClipText = ClipText & Lvt.SubItems(1).Text
                Else
                    ClipText = ClipText & vbCrLf & Lvt.SubItems(1).Text
                End If
            End If
        Next
        If ClipText <> "" Then Clipboard.SetText(ClipText)
    End Sub
End Class
