' Edits the attributes of one node from QueryXML, the node looked up by QueryEditID, and saves
' them back. On load, the node's name ("info", "sys" or another) and whether it has children
' decide which attributes fill the form and which groups are disabled. The save button looks the
' node up again and writes back under the same conditions. It then persists QueryXML and closes
' with OK.
Imports HtmlAgilityPack
Public Class Dialog_QueryEdit

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click
        ' Shows that {0} in the URL is replaced by the domain being queried.
        MsgBox("{0}作为域名变量，可在URL中插入" & vbCrLf & "比如：http://www.baidu.com/s?wd=site%3A{0}")
    End Sub

    Private Sub Dialog_QueryEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox_encode.Items.Clear()
        ComboBox_encode.Items.Add("utf-8")
        ComboBox_encode.Items.Add("gb2312")
        ComboBox_encode.Items.Add("gbk")
        ' The first item is preselected, so info nodes, whose encode attribute is never loaded,
        ' show utf-8.
        ComboBox_encode.SelectedIndex = 0
        ' Load and save each fetch the node through QueryEditID, so it must name the same node for
        ' the whole time the dialog is open.
        Dim node As HtmlNode = QueryXML.GetNode(QueryEditID)
        Me.Text = node.GetAttributeValue("name", "") & " 编辑"
        '组1  
        TextBox_name.Text = node.GetAttributeValue("name", "")
        TextBox_width.Text = node.GetAttributeValue("width", "")
        TextBox_tip.Text = node.GetAttributeValue("tip", "")
        '组2  请求设置
        If node.Name <> "info" Then
            TextBox_url.Text = node.GetAttributeValue("url", "")
            ComboBox_encode.Text = node.GetAttributeValue("encode", "")
            TextBox_timeout.Text = node.GetAttributeValue("timeout", "")
            TextBox_referer.Text = node.GetAttributeValue("referer", "")
            TextBox_cookie.Text = node.GetAttributeValue("cookie", "")
            TextBox_cache.Text = node.GetAttributeValue("cache", "")
            TextBox_cachetime.Text = node.GetAttributeValue("cachetime", "")
        End If
        If node.Name = "info" Or node.HasChildNodes = False Then
            '组3 匹配规则
            TextBox_pattern.Text = node.GetAttributeValue("pattern", "")
            TextBox_value.Text = node.GetAttributeValue("value", "")
            TextBox_error.Text = node.GetAttributeValue("error", "")
            TextBox_find.Text = node.GetAttributeValue("find", "")
            TextBox_replace.Text = node.GetAttributeValue("replace", "")
            TextBox_default.Text = node.GetAttributeValue("default", "")
            TextBox_format.Text = node.GetAttributeValue("format", "")
        End If
        ' For sys nodes, request fields stay visible but read-only, and the retry count is loaded
        ' in their place.
        If node.Name = "sys" Then '请求设置禁止编辑
            TextBox_url.Enabled = False
            ComboBox_encode.Enabled = False
            TextBox_timeout.Enabled = False
            TextBox_referer.Enabled = False
            TextBox_cookie.Enabled = False
            TextBox_retrycount.Text = node.GetAttributeValue("retrycount", "")
        End If
        If node.Name = "info" Then
            GroupBox1.Enabled = False '请求设置禁止编辑
        End If
        If (node.HasChildNodes = True) Or (node.Name = "sys") Then
            GroupBox2.Enabled = False '结果匹配禁止编辑
        End If
        '隐藏重试次数
        TextBox_retrycount.Visible = (node.Name = "sys")
        Label20.Visible = TextBox_retrycount.Visible
    End Sub

    '保存
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim node As HtmlNode = QueryXML.GetNode(QueryEditID)
        '组2  请求设置
        If node.Name <> "info" Then
            ' A sys node writes only retrycount here instead of url, encode, timeout, referer and
            ' cookie, while cache and cachetime are written for every node that is not info.
            If node.Name <> "sys" Then
                node.SetAttributeValue("url", TextBox_url.Text)
                node.SetAttributeValue("encode", ComboBox_encode.Text)
                node.SetAttributeValue("timeout", TextBox_timeout.Text)
                node.SetAttributeValue("referer", TextBox_referer.Text)
                node.SetAttributeValue("cookie", TextBox_cookie.Text)
            Else
                node.SetAttributeValue("retrycount", TextBox_retrycount.Text)
            End If
            node.SetAttributeValue("cache", TextBox_cache.Text)
            node.SetAttributeValue("cachetime", TextBox_cachetime.Text)
        End If
        ' This uses the same condition as loading, so only rule fields that were filled from the
        ' node are written back.
        If node.Name = "info" Or node.HasChildNodes = False Then
            '组3 匹配规则
            node.SetAttributeValue("pattern", TextBox_pattern.Text)
            node.SetAttributeValue("value", TextBox_value.Text)
            node.SetAttributeValue("error", TextBox_error.Text)
            node.SetAttributeValue("find", TextBox_find.Text)
            node.SetAttributeValue("replace", TextBox_replace.Text)
            node.SetAttributeValue("default", TextBox_default.Text)
            node.SetAttributeValue("format", TextBox_format.Text)
        End If
        '保存
        QueryXML.Save()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


End Class
