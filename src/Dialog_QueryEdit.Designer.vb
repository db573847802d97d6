<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_QueryEdit
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dialog_QueryEdit))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox_cachetime = New System.Windows.Forms.TextBox()
        Me.TextBox_retrycount = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox_cookie = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox_referer = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox_timeout = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox_cache = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBox_encode = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox_url = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox_width = New System.Windows.Forms.TextBox()
        Me.TextBox_tip = New System.Windows.Forms.TextBox()
        Me.TextBox_default = New System.Windows.Forms.TextBox()
        Me.TextBox_format = New System.Windows.Forms.TextBox()
        Me.TextBox_error = New System.Windows.Forms.TextBox()
        Me.TextBox_pattern = New System.Windows.Forms.TextBox()
        Me.TextBox_value = New System.Windows.Forms.TextBox()
        Me.TextBox_find = New System.Windows.Forms.TextBox()
        Me.TextBox_replace = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TextBox_name = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(738, 434)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 39)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "保存"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox_cachetime)
        Me.GroupBox1.Controls.Add(Me.TextBox_retrycount)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.TextBox_cookie)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.TextBox_referer)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.TextBox_timeout)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TextBox_cache)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.ComboBox_encode)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.TextBox_url)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 91)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(817, 169)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "请求设置"
        '
        'TextBox_cachetime
        '
        Me.TextBox_cachetime.Location = New System.Drawing.Point(265, 92)
        Me.TextBox_cachetime.Name = "TextBox_cachetime"
        Me.TextBox_cachetime.Size = New System.Drawing.Size(107, 21)
        Me.TextBox_cachetime.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.TextBox_cachetime, "cachetime" & Global.Microsoft.VisualBasic.ChrW(9) & " :(可选) - 数据缓存过期时间 单位(分钟) ")
        '
        'TextBox_retrycount
        '
        Me.TextBox_retrycount.Location = New System.Drawing.Point(493, 92)
        Me.TextBox_retrycount.Name = "TextBox_retrycount"
        Me.TextBox_retrycount.Size = New System.Drawing.Size(107, 21)
        Me.TextBox_retrycount.TabIndex = 47
        Me.ToolTip1.SetToolTip(Me.TextBox_retrycount, "retrycount :请求失败重试次数(仅限sys标签使用)")
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(432, 96)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 12)
        Me.Label20.TabIndex = 46
        Me.Label20.Text = "重试次数："
        Me.ToolTip1.SetToolTip(Me.Label20, "retrycount :请求失败重试次数(仅限sys标签使用)")
        '
        'TextBox_cookie
        '
        Me.TextBox_cookie.Location = New System.Drawing.Point(552, 55)
        Me.TextBox_cookie.Name = "TextBox_cookie"
        Me.TextBox_cookie.Size = New System.Drawing.Size(248, 21)
        Me.TextBox_cookie.TabIndex = 45
        Me.ToolTip1.SetToolTip(Me.TextBox_cookie, "cookie :(可选) - HTTP请求头 cookie")
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(491, 59)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 12)
        Me.Label19.TabIndex = 44
        Me.Label19.Text = "Cookie："
        Me.ToolTip1.SetToolTip(Me.Label19, "cookie :(可选) - HTTP请求头 cookie")
        '
        'TextBox_referer
        '
        Me.TextBox_referer.Location = New System.Drawing.Point(265, 54)
        Me.TextBox_referer.Name = "TextBox_referer"
        Me.TextBox_referer.Size = New System.Drawing.Size(209, 21)
        Me.TextBox_referer.TabIndex = 43
        Me.ToolTip1.SetToolTip(Me.TextBox_referer, "referer :(可选) - HTTP请求头 来路")
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(204, 58)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 12)
        Me.Label18.TabIndex = 42
        Me.Label18.Text = "网站来路："
        Me.ToolTip1.SetToolTip(Me.Label18, "referer :(可选) - HTTP请求头 来路")
        '
        'TextBox_timeout
        '
        Me.TextBox_timeout.Location = New System.Drawing.Point(78, 54)
        Me.TextBox_timeout.Name = "TextBox_timeout"
        Me.TextBox_timeout.Size = New System.Drawing.Size(107, 21)
        Me.TextBox_timeout.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.TextBox_timeout, "timeout :(可选) - 请求超时时间 默认6000毫秒")
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(17, 58)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 12)
        Me.Label17.TabIndex = 40
        Me.Label17.Text = "超时时间："
        Me.ToolTip1.SetToolTip(Me.Label17, "timeout :(可选) - 请求超时时间 默认6000毫秒")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(370, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "(分)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(204, 96)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "缓存时间："
        Me.ToolTip1.SetToolTip(Me.Label6, "cachetime" & Global.Microsoft.VisualBasic.ChrW(9) & " :(可选) - 数据缓存过期时间 单位(分钟) ")
        '
        'TextBox_cache
        '
        Me.TextBox_cache.Location = New System.Drawing.Point(78, 91)
        Me.TextBox_cache.Name = "TextBox_cache"
        Me.TextBox_cache.Size = New System.Drawing.Size(107, 21)
        Me.TextBox_cache.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.TextBox_cache, "cache  :(可选) - 缓存名称(不许重复)")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 95)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "缓存名称："
        Me.ToolTip1.SetToolTip(Me.Label5, "cache  :(可选) - 缓存名称(不许重复)")
        '
        'ComboBox_encode
        '
        Me.ComboBox_encode.FormattingEnabled = True
        Me.ComboBox_encode.Location = New System.Drawing.Point(692, 26)
        Me.ComboBox_encode.Name = "ComboBox_encode"
        Me.ComboBox_encode.Size = New System.Drawing.Size(108, 20)
        Me.ComboBox_encode.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.ComboBox_encode, "encode :(可选) - 网页编码")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(631, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "网站编码："
        Me.ToolTip1.SetToolTip(Me.Label3, "encode :(可选) - 网页编码")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label13.Font = New System.Drawing.Font("宋体", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(613, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(12, 12)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "?"
        '
        'TextBox_url
        '
        Me.TextBox_url.Location = New System.Drawing.Point(78, 27)
        Me.TextBox_url.Name = "TextBox_url"
        Me.TextBox_url.Size = New System.Drawing.Size(529, 21)
        Me.TextBox_url.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TextBox_url, "url :(必填) - 请求的URL地址")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "请求连接："
        Me.ToolTip1.SetToolTip(Me.Label2, "url :(必填) - 请求的URL地址")
        '
        'TextBox_width
        '
        Me.TextBox_width.Location = New System.Drawing.Point(308, 32)
        Me.TextBox_width.Name = "TextBox_width"
        Me.TextBox_width.Size = New System.Drawing.Size(103, 21)
        Me.TextBox_width.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.TextBox_width, "在界面上显示的宽度，可不填")
        '
        'TextBox_tip
        '
        Me.TextBox_tip.Location = New System.Drawing.Point(488, 32)
        Me.TextBox_tip.Name = "TextBox_tip"
        Me.TextBox_tip.Size = New System.Drawing.Size(312, 21)
        Me.TextBox_tip.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.TextBox_tip, "鼠标指向时的提示信息")
        '
        'TextBox_default
        '
        Me.TextBox_default.Location = New System.Drawing.Point(101, 131)
        Me.TextBox_default.Name = "TextBox_default"
        Me.TextBox_default.Size = New System.Drawing.Size(262, 21)
        Me.TextBox_default.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.TextBox_default, "default :(必填) - 当表达式匹配不到结果时 使用该值")
        '
        'TextBox_format
        '
        Me.TextBox_format.Location = New System.Drawing.Point(443, 131)
        Me.TextBox_format.Name = "TextBox_format"
        Me.TextBox_format.Size = New System.Drawing.Size(107, 21)
        Me.TextBox_format.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.TextBox_format, "format :(可选) - 如果结果为时间格式，可根据需要进行格式化(yyyy-MM-dd HH:mm:ss)")
        '
        'TextBox_error
        '
        Me.TextBox_error.Location = New System.Drawing.Point(430, 50)
        Me.TextBox_error.Name = "TextBox_error"
        Me.TextBox_error.Size = New System.Drawing.Size(370, 21)
        Me.TextBox_error.TabIndex = 42
        Me.TextBox_error.Text = " "
        Me.ToolTip1.SetToolTip(Me.TextBox_error, "error :(可选) - 如果网页中匹配不到该值，则表示请求过程中发生了错误。")
        '
        'TextBox_pattern
        '
        Me.TextBox_pattern.Location = New System.Drawing.Point(101, 22)
        Me.TextBox_pattern.Name = "TextBox_pattern"
        Me.TextBox_pattern.Size = New System.Drawing.Size(699, 21)
        Me.TextBox_pattern.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.TextBox_pattern, "pattern - 用于匹配结果的正则表达式 如：(1\d{10})")
        '
        'TextBox_value
        '
        Me.TextBox_value.Location = New System.Drawing.Point(101, 49)
        Me.TextBox_value.Name = "TextBox_value"
        Me.TextBox_value.Size = New System.Drawing.Size(262, 21)
        Me.TextBox_value.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.TextBox_value, "value : (必填) - 用于获取正则表达式匹配的分组结果，如：手机号$1")
        '
        'TextBox_find
        '
        Me.TextBox_find.Location = New System.Drawing.Point(101, 93)
        Me.TextBox_find.Name = "TextBox_find"
        Me.TextBox_find.Size = New System.Drawing.Size(262, 21)
        Me.TextBox_find.TabIndex = 48
        Me.ToolTip1.SetToolTip(Me.TextBox_find, "find :(可选) - 查找 对匹配到的结果进行再次查找替换")
        '
        'TextBox_replace
        '
        Me.TextBox_replace.Location = New System.Drawing.Point(443, 93)
        Me.TextBox_replace.Name = "TextBox_replace"
        Me.TextBox_replace.Size = New System.Drawing.Size(107, 21)
        Me.TextBox_replace.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.TextBox_replace, "replace" & Global.Microsoft.VisualBasic.ChrW(9) & ":(可选) - 替换 用来替换的值")
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(394, 96)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 12)
        Me.Label16.TabIndex = 49
        Me.Label16.Text = "替换为："
        Me.ToolTip1.SetToolTip(Me.Label16, "replace" & Global.Microsoft.VisualBasic.ChrW(9) & ":(可选) - 替换 用来替换的值")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(15, 97)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(89, 12)
        Me.Label15.TabIndex = 47
        Me.Label15.Text = "结果替换查找："
        Me.ToolTip1.SetToolTip(Me.Label15, "find :(可选) - 查找 对匹配到的结果进行再次查找替换")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(17, 54)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(89, 12)
        Me.Label14.TabIndex = 45
        Me.Label14.Text = "匹配结果提取："
        Me.ToolTip1.SetToolTip(Me.Label14, "value : (必填) - 用于获取正则表达式匹配的分组结果，如：手机号$1")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(27, 27)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 12)
        Me.Label12.TabIndex = 43
        Me.Label12.Text = "匹配表达式："
        Me.ToolTip1.SetToolTip(Me.Label12, "pattern - 用于匹配结果的正则表达式 如：(1\d{10})")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(369, 54)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 12)
        Me.Label11.TabIndex = 41
        Me.Label11.Text = "错误匹配："
        Me.ToolTip1.SetToolTip(Me.Label11, "error :(可选) - 如果网页中匹配不到该值，则表示请求过程中发生了错误。")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(370, 134)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 12)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "数据格式化："
        Me.ToolTip1.SetToolTip(Me.Label10, "format :(可选) - 如果结果为时间格式，可根据需要进行格式化(yyyy-MM-dd HH:mm:ss)")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(50, 134)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "默认值："
        Me.ToolTip1.SetToolTip(Me.Label9, "default :(必填) - 当表达式匹配不到结果时 使用该值")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(427, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "提示信息："
        Me.ToolTip1.SetToolTip(Me.Label8, "鼠标指向时的提示信息")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(247, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "控件宽度："
        Me.ToolTip1.SetToolTip(Me.Label4, "在界面上显示的宽度，可不填")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox_replace)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.TextBox_find)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.TextBox_value)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.TextBox_pattern)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.TextBox_error)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.TextBox_format)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.TextBox_default)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 266)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(817, 162)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "结果匹配"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBox_tip)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.TextBox_width)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.TextBox_name)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(817, 73)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "基本设置"
        '
        'TextBox_name
        '
        Me.TextBox_name.BackColor = System.Drawing.Color.SeaShell
        Me.TextBox_name.Location = New System.Drawing.Point(52, 32)
        Me.TextBox_name.Name = "TextBox_name"
        Me.TextBox_name.Size = New System.Drawing.Size(179, 21)
        Me.TextBox_name.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "名称："
        '
        'Dialog_QueryEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(835, 485)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_QueryEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " 编辑"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox_url As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_encode As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox_cache As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox_cachetime As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_width As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox_name As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_tip As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox_default As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox_format As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox_value As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox_pattern As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox_error As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox_replace As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox_find As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox_referer As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox_timeout As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox_cookie As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox_retrycount As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
End Class
