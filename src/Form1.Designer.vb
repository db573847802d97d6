Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar2 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label_MoreSuffix = New System.Windows.Forms.Label
        Me.AD1 = New System.Windows.Forms.WebBrowser
        Me.Combo_RegExp = New System.Windows.Forms.ComboBox
        Me.DomainIsRegExp = New System.Windows.Forms.CheckBox
        Me.PinYinMin = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.DomainAny = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.DomainMax = New System.Windows.Forms.TextBox
        Me.DomainMin = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Combo_DelDate = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button_GetDomain = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Panel_Query = New System.Windows.Forms.Panel
        Me.Label_QuerySetting = New System.Windows.Forms.Label
        Me.ThreadCount_SEO = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Button_SEO = New System.Windows.Forms.Button
        Me.AD2 = New System.Windows.Forms.WebBrowser
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.MakeDomain = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.MakeCount = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.MakeString = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.复制ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.复制选中ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.复制整行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.复制xx为xx的域名ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.复制xx为xx的行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.复制非的域名ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.复制非的行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.清空列表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.删除选中ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.删除选中ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.删除所有xx记录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.删除所有非xx的记录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.导入域名ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.从文件导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.剪切板导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.导出数据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.所有数据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.导出为csvToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.导出为txtToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.选中数据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.导出为csvToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.导出为txtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.设置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.域名查询配置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.域名后缀管理ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.计划任务ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.关于ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.清空数据库缓存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.StatusStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel_Query.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Location = New System.Drawing.Point(0, 135)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(589, 152)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1, Me.ToolStripProgressBar2, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 423)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(779, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(35, 17)
        Me.ToolStripStatusLabel1.Text = "进度:"
        '
        'ToolStripProgressBar2
        '
        Me.ToolStripProgressBar2.Name = "ToolStripProgressBar2"
        Me.ToolStripProgressBar2.Size = New System.Drawing.Size(150, 16)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(24, 17)
        Me.ToolStripStatusLabel2.Text = "    "
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(2, 1)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(734, 119)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label_MoreSuffix)
        Me.TabPage1.Controls.Add(Me.AD1)
        Me.TabPage1.Controls.Add(Me.Combo_RegExp)
        Me.TabPage1.Controls.Add(Me.DomainIsRegExp)
        Me.TabPage1.Controls.Add(Me.PinYinMin)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.DomainAny)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.DomainMax)
        Me.TabPage1.Controls.Add(Me.DomainMin)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Combo_DelDate)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Button_GetDomain)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(726, 93)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "获取域名"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label_MoreSuffix
        '
        Me.Label_MoreSuffix.AutoSize = True
        Me.Label_MoreSuffix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_MoreSuffix.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label_MoreSuffix.ForeColor = System.Drawing.Color.Blue
        Me.Label_MoreSuffix.Location = New System.Drawing.Point(0, 63)
        Me.Label_MoreSuffix.Name = "Label_MoreSuffix"
        Me.Label_MoreSuffix.Size = New System.Drawing.Size(35, 12)
        Me.Label_MoreSuffix.TabIndex = 17
        Me.Label_MoreSuffix.Text = "更多."
        '
        'AD1
        '
        Me.AD1.Location = New System.Drawing.Point(392, 26)
        Me.AD1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.AD1.Name = "AD1"
        Me.AD1.ScrollBarsEnabled = False
        Me.AD1.Size = New System.Drawing.Size(328, 20)
        Me.AD1.TabIndex = 16
        Me.AD1.Visible = False
        '
        'Combo_RegExp
        '
        Me.Combo_RegExp.FormattingEnabled = True
        Me.Combo_RegExp.Location = New System.Drawing.Point(446, 5)
        Me.Combo_RegExp.Name = "Combo_RegExp"
        Me.Combo_RegExp.Size = New System.Drawing.Size(190, 20)
        Me.Combo_RegExp.TabIndex = 15
        Me.Combo_RegExp.Text = "^abc.+?\.com$"
        '
        'DomainIsRegExp
        '
        Me.DomainIsRegExp.AutoSize = True
        Me.DomainIsRegExp.Location = New System.Drawing.Point(336, 8)
        Me.DomainIsRegExp.Name = "DomainIsRegExp"
        Me.DomainIsRegExp.Size = New System.Drawing.Size(114, 16)
        Me.DomainIsRegExp.TabIndex = 14
        Me.DomainIsRegExp.Text = "自定义正则过滤:"
        Me.ToolTip1.SetToolTip(Me.DomainIsRegExp, "使用正则表达式过滤")
        Me.DomainIsRegExp.UseVisualStyleBackColor = True
        '
        'PinYinMin
        '
        Me.PinYinMin.FormattingEnabled = True
        Me.PinYinMin.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6"})
        Me.PinYinMin.Location = New System.Drawing.Point(353, 25)
        Me.PinYinMin.Name = "PinYinMin"
        Me.PinYinMin.Size = New System.Drawing.Size(33, 20)
        Me.PinYinMin.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(270, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 12)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "拼音最小长度:"
        '
        'DomainAny
        '
        Me.DomainAny.AutoSize = True
        Me.DomainAny.Location = New System.Drawing.Point(258, 8)
        Me.DomainAny.Name = "DomainAny"
        Me.DomainAny.Size = New System.Drawing.Size(72, 16)
        Me.DomainAny.TabIndex = 3
        Me.DomainAny.Text = "任意长度"
        Me.DomainAny.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(196, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(11, 12)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "-"
        '
        'DomainMax
        '
        Me.DomainMax.Location = New System.Drawing.Point(209, 6)
        Me.DomainMax.MaxLength = 2
        Me.DomainMax.Multiline = True
        Me.DomainMax.Name = "DomainMax"
        Me.DomainMax.Size = New System.Drawing.Size(34, 18)
        Me.DomainMax.TabIndex = 7
        Me.DomainMax.Text = "6"
        '
        'DomainMin
        '
        Me.DomainMin.Location = New System.Drawing.Point(160, 6)
        Me.DomainMin.MaxLength = 2
        Me.DomainMin.Multiline = True
        Me.DomainMin.Name = "DomainMin"
        Me.DomainMin.Size = New System.Drawing.Size(30, 18)
        Me.DomainMin.TabIndex = 6
        Me.DomainMin.Text = "1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(-1, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 12)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "后缀:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(-1, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "字符:"
        '
        'Combo_DelDate
        '
        Me.Combo_DelDate.FormattingEnabled = True
        Me.Combo_DelDate.Location = New System.Drawing.Point(32, 3)
        Me.Combo_DelDate.Name = "Combo_DelDate"
        Me.Combo_DelDate.Size = New System.Drawing.Size(83, 20)
        Me.Combo_DelDate.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-1, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "日期:"
        '
        'Button_GetDomain
        '
        Me.Button_GetDomain.Location = New System.Drawing.Point(424, 70)
        Me.Button_GetDomain.Name = "Button_GetDomain"
        Me.Button_GetDomain.Size = New System.Drawing.Size(71, 23)
        Me.Button_GetDomain.TabIndex = 0
        Me.Button_GetDomain.Text = "获取域名"
        Me.Button_GetDomain.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(127, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "长度:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel_Query)
        Me.TabPage2.Controls.Add(Me.AD2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(726, 93)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "域名查询"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel_Query
        '
        Me.Panel_Query.Controls.Add(Me.Label_QuerySetting)
        Me.Panel_Query.Controls.Add(Me.ThreadCount_SEO)
        Me.Panel_Query.Controls.Add(Me.Label7)
        Me.Panel_Query.Controls.Add(Me.Button_SEO)
        Me.Panel_Query.Location = New System.Drawing.Point(601, 35)
        Me.Panel_Query.Name = "Panel_Query"
        Me.Panel_Query.Size = New System.Drawing.Size(119, 52)
        Me.Panel_Query.TabIndex = 12
        '
        'Label_QuerySetting
        '
        Me.Label_QuerySetting.AutoSize = True
        Me.Label_QuerySetting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_QuerySetting.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label_QuerySetting.ForeColor = System.Drawing.Color.Blue
        Me.Label_QuerySetting.Location = New System.Drawing.Point(5, 30)
        Me.Label_QuerySetting.Name = "Label_QuerySetting"
        Me.Label_QuerySetting.Size = New System.Drawing.Size(29, 12)
        Me.Label_QuerySetting.TabIndex = 18
        Me.Label_QuerySetting.Text = "设置"
        '
        'ThreadCount_SEO
        '
        Me.ThreadCount_SEO.Location = New System.Drawing.Point(77, 3)
        Me.ThreadCount_SEO.MaxLength = 2
        Me.ThreadCount_SEO.Multiline = True
        Me.ThreadCount_SEO.Name = "ThreadCount_SEO"
        Me.ThreadCount_SEO.Size = New System.Drawing.Size(37, 18)
        Me.ThreadCount_SEO.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(44, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 12)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "线程:"
        '
        'Button_SEO
        '
        Me.Button_SEO.Location = New System.Drawing.Point(41, 25)
        Me.Button_SEO.Name = "Button_SEO"
        Me.Button_SEO.Size = New System.Drawing.Size(75, 23)
        Me.Button_SEO.TabIndex = 8
        Me.Button_SEO.Text = "开始查询"
        Me.Button_SEO.UseVisualStyleBackColor = True
        '
        'AD2
        '
        Me.AD2.Location = New System.Drawing.Point(1, 26)
        Me.AD2.MinimumSize = New System.Drawing.Size(20, 20)
        Me.AD2.Name = "AD2"
        Me.AD2.ScrollBarsEnabled = False
        Me.AD2.Size = New System.Drawing.Size(482, 64)
        Me.AD2.TabIndex = 11
        Me.AD2.Visible = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.MakeDomain)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.MakeCount)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.MakeString)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(726, 93)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "域名生成"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(57, 32)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(407, 12)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "[声母][韵母][数字][字母][拼音2][拼音3][拼音4][拼音5][拼音6][拼音全]"
        Me.ToolTip1.SetToolTip(Me.Label14, "[拼音2] 表示两位拼音,比如:ai,ei,ao,wo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[拼音全] 则包括[拼音2、3、4、5、6]")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 12)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "规则标签:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 51)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 12)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "生成后缀:"
        '
        'MakeDomain
        '
        Me.MakeDomain.Location = New System.Drawing.Point(550, 6)
        Me.MakeDomain.Name = "MakeDomain"
        Me.MakeDomain.Size = New System.Drawing.Size(75, 23)
        Me.MakeDomain.TabIndex = 5
        Me.MakeDomain.Text = "开始生成"
        Me.MakeDomain.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(524, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(17, 12)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "条"
        '
        'MakeCount
        '
        Me.MakeCount.Location = New System.Drawing.Point(487, 7)
        Me.MakeCount.Name = "MakeCount"
        Me.MakeCount.Size = New System.Drawing.Size(37, 21)
        Me.MakeCount.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(457, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "最大"
        '
        'MakeString
        '
        Me.MakeString.Location = New System.Drawing.Point(59, 7)
        Me.MakeString.Name = "MakeString"
        Me.MakeString.Size = New System.Drawing.Size(392, 21)
        Me.MakeString.TabIndex = 1
        Me.MakeString.Text = "[ku,my,ai][拼音3]"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 12)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "生成规则:"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.复制ToolStripMenuItem, Me.清空列表ToolStripMenuItem, Me.删除选中ToolStripMenuItem, Me.ToolStripMenuItem1, Me.导入域名ToolStripMenuItem, Me.导出数据ToolStripMenuItem, Me.ToolStripMenuItem5, Me.设置ToolStripMenuItem, Me.ToolStripMenuItem2, Me.关于ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(125, 176)
        '
        '复制ToolStripMenuItem
        '
        Me.复制ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.复制选中ToolStripMenuItem, Me.复制整行ToolStripMenuItem, Me.ToolStripMenuItem3, Me.复制xx为xx的域名ToolStripMenuItem, Me.复制xx为xx的行ToolStripMenuItem, Me.ToolStripMenuItem4, Me.复制非的域名ToolStripMenuItem, Me.复制非的行ToolStripMenuItem})
        Me.复制ToolStripMenuItem.Name = "复制ToolStripMenuItem"
        Me.复制ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.复制ToolStripMenuItem.Text = "复制"
        '
        '复制选中ToolStripMenuItem
        '
        Me.复制选中ToolStripMenuItem.Name = "复制选中ToolStripMenuItem"
        Me.复制选中ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.复制选中ToolStripMenuItem.Text = "复制"
        '
        '复制整行ToolStripMenuItem
        '
        Me.复制整行ToolStripMenuItem.Name = "复制整行ToolStripMenuItem"
        Me.复制整行ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.复制整行ToolStripMenuItem.Text = "复制选中行"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(165, 6)
        '
        '复制xx为xx的域名ToolStripMenuItem
        '
        Me.复制xx为xx的域名ToolStripMenuItem.Name = "复制xx为xx的域名ToolStripMenuItem"
        Me.复制xx为xx的域名ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.复制xx为xx的域名ToolStripMenuItem.Text = "复制[..]为..的域名"
        '
        '复制xx为xx的行ToolStripMenuItem
        '
        Me.复制xx为xx的行ToolStripMenuItem.Name = "复制xx为xx的行ToolStripMenuItem"
        Me.复制xx为xx的行ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.复制xx为xx的行ToolStripMenuItem.Text = "复制[..]为..的行"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(165, 6)
        '
        '复制非的域名ToolStripMenuItem
        '
        Me.复制非的域名ToolStripMenuItem.Name = "复制非的域名ToolStripMenuItem"
        Me.复制非的域名ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.复制非的域名ToolStripMenuItem.Text = "复制[..]非..的域名"
        '
        '复制非的行ToolStripMenuItem
        '
        Me.复制非的行ToolStripMenuItem.Name = "复制非的行ToolStripMenuItem"
        Me.复制非的行ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.复制非的行ToolStripMenuItem.Text = "复制[..]非..的行"
        '
        '清空列表ToolStripMenuItem
        '
        Me.清空列表ToolStripMenuItem.Name = "清空列表ToolStripMenuItem"
        Me.清空列表ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.清空列表ToolStripMenuItem.Text = "清空列表"
        '
        '删除选中ToolStripMenuItem
        '
        Me.删除选中ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.删除选中ToolStripMenuItem1, Me.删除所有xx记录ToolStripMenuItem, Me.删除所有非xx的记录ToolStripMenuItem})
        Me.删除选中ToolStripMenuItem.Name = "删除选中ToolStripMenuItem"
        Me.删除选中ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.删除选中ToolStripMenuItem.Text = "删除数据"
        '
        '删除选中ToolStripMenuItem1
        '
        Me.删除选中ToolStripMenuItem1.Name = "删除选中ToolStripMenuItem1"
        Me.删除选中ToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.删除选中ToolStripMenuItem1.Text = "删除选中行"
        '
        '删除所有xx记录ToolStripMenuItem
        '
        Me.删除所有xx记录ToolStripMenuItem.Name = "删除所有xx记录ToolStripMenuItem"
        Me.删除所有xx记录ToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.删除所有xx记录ToolStripMenuItem.Text = "删除所有为""...""的记录"
        '
        '删除所有非xx的记录ToolStripMenuItem
        '
        Me.删除所有非xx的记录ToolStripMenuItem.Name = "删除所有非xx的记录ToolStripMenuItem"
        Me.删除所有非xx的记录ToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.删除所有非xx的记录ToolStripMenuItem.Text = "删除所有非""...""的记录"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(121, 6)
        '
        '导入域名ToolStripMenuItem
        '
        Me.导入域名ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.从文件导入ToolStripMenuItem, Me.剪切板导入ToolStripMenuItem})
        Me.导入域名ToolStripMenuItem.Name = "导入域名ToolStripMenuItem"
        Me.导入域名ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.导入域名ToolStripMenuItem.Text = "导入域名"
        '
        '从文件导入ToolStripMenuItem
        '
        Me.从文件导入ToolStripMenuItem.Name = "从文件导入ToolStripMenuItem"
        Me.从文件导入ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.从文件导入ToolStripMenuItem.Text = "从文件导入"
        '
        '剪切板导入ToolStripMenuItem
        '
        Me.剪切板导入ToolStripMenuItem.Name = "剪切板导入ToolStripMenuItem"
        Me.剪切板导入ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.剪切板导入ToolStripMenuItem.Text = "剪切板导入"
        '
        '导出数据ToolStripMenuItem
        '
        Me.导出数据ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.所有数据ToolStripMenuItem, Me.选中数据ToolStripMenuItem})
        Me.导出数据ToolStripMenuItem.Name = "导出数据ToolStripMenuItem"
        Me.导出数据ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.导出数据ToolStripMenuItem.Text = "导出数据"
        '
        '所有数据ToolStripMenuItem
        '
        Me.所有数据ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.导出为csvToolStripMenuItem1, Me.导出为txtToolStripMenuItem1})
        Me.所有数据ToolStripMenuItem.Name = "所有数据ToolStripMenuItem"
        Me.所有数据ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.所有数据ToolStripMenuItem.Text = "所有数据"
        '
        '导出为csvToolStripMenuItem1
        '
        Me.导出为csvToolStripMenuItem1.Name = "导出为csvToolStripMenuItem1"
        Me.导出为csvToolStripMenuItem1.Size = New System.Drawing.Size(133, 22)
        Me.导出为csvToolStripMenuItem1.Text = "导出为.csv"
        '
        '导出为txtToolStripMenuItem1
        '
        Me.导出为txtToolStripMenuItem1.Name = "导出为txtToolStripMenuItem1"
        Me.导出为txtToolStripMenuItem1.Size = New System.Drawing.Size(133, 22)
        Me.导出为txtToolStripMenuItem1.Text = "导出为.txt"
        '
        '选中数据ToolStripMenuItem
        '
        Me.选中数据ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.导出为csvToolStripMenuItem, Me.导出为txtToolStripMenuItem})
        Me.选中数据ToolStripMenuItem.Name = "选中数据ToolStripMenuItem"
        Me.选中数据ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.选中数据ToolStripMenuItem.Text = "选中数据"
        '
        '导出为csvToolStripMenuItem
        '
        Me.导出为csvToolStripMenuItem.Name = "导出为csvToolStripMenuItem"
        Me.导出为csvToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.导出为csvToolStripMenuItem.Text = "导出为.csv"
        '
        '导出为txtToolStripMenuItem
        '
        Me.导出为txtToolStripMenuItem.Name = "导出为txtToolStripMenuItem"
        Me.导出为txtToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.导出为txtToolStripMenuItem.Text = "导出为.txt"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(121, 6)
        '
        '设置ToolStripMenuItem
        '
        Me.设置ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.域名查询配置ToolStripMenuItem, Me.域名后缀管理ToolStripMenuItem, Me.计划任务ToolStripMenuItem, Me.ToolStripMenuItem6, Me.清空数据库缓存ToolStripMenuItem})
        Me.设置ToolStripMenuItem.Name = "设置ToolStripMenuItem"
        Me.设置ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.设置ToolStripMenuItem.Text = "设置"
        '
        '域名查询配置ToolStripMenuItem
        '
        Me.域名查询配置ToolStripMenuItem.Name = "域名查询配置ToolStripMenuItem"
        Me.域名查询配置ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.域名查询配置ToolStripMenuItem.Text = "域名查询配置"
        '
        '域名后缀管理ToolStripMenuItem
        '
        Me.域名后缀管理ToolStripMenuItem.Name = "域名后缀管理ToolStripMenuItem"
        Me.域名后缀管理ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.域名后缀管理ToolStripMenuItem.Text = "域名后缀管理"
        '
        '计划任务ToolStripMenuItem
        '
        Me.计划任务ToolStripMenuItem.Name = "计划任务ToolStripMenuItem"
        Me.计划任务ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.计划任务ToolStripMenuItem.Text = "域名抢注计划任务"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(121, 6)
        Me.ToolStripMenuItem2.Visible = False
        '
        '关于ToolStripMenuItem
        '
        Me.关于ToolStripMenuItem.Name = "关于ToolStripMenuItem"
        Me.关于ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.关于ToolStripMenuItem.Text = "关于..."
        '
        '清空数据库缓存ToolStripMenuItem
        '
        Me.清空数据库缓存ToolStripMenuItem.Name = "清空数据库缓存ToolStripMenuItem"
        Me.清空数据库缓存ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.清空数据库缓存ToolStripMenuItem.Text = "清空数据库缓存"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(169, 6)
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(779, 445)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ListView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "新兴域名批量查询与生成工具"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel_Query.ResumeLayout(False)
        Me.Panel_Query.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
