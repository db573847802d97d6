<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DomainReg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DomainReg))
        Me.StartTime = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StartDate = New System.Windows.Forms.DateTimePicker()
        Me.CheckStartTask = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextURL = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextPost = New System.Windows.Forms.TextBox()
        Me.TextUser = New System.Windows.Forms.TextBox()
        Me.TextPass = New System.Windows.Forms.TextBox()
        Me.TextDomain = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboIntervalUnit = New System.Windows.Forms.ComboBox()
        Me.TextInterval = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextDuration = New System.Windows.Forms.TextBox()
        Me.ComboDurationUnit = New System.Windows.Forms.ComboBox()
        Me.ComboStartUnit = New System.Windows.Forms.ComboBox()
        Me.TextTaskName = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextStopexpr = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextIgnoreExpr = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'StartTime
        '
        Me.StartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.StartTime.Location = New System.Drawing.Point(289, 10)
        Me.StartTime.Name = "StartTime"
        Me.StartTime.ShowUpDown = True
        Me.StartTime.Size = New System.Drawing.Size(97, 21)
        Me.StartTime.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(230, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "开始时间："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(228, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "持续时间："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "从："
        '
        'StartDate
        '
        Me.StartDate.Location = New System.Drawing.Point(36, 13)
        Me.StartDate.Name = "StartDate"
        Me.StartDate.Size = New System.Drawing.Size(112, 21)
        Me.StartDate.TabIndex = 5
        '
        'CheckStartTask
        '
        Me.CheckStartTask.AutoSize = True
        Me.CheckStartTask.Location = New System.Drawing.Point(706, 36)
        Me.CheckStartTask.Name = "CheckStartTask"
        Me.CheckStartTask.Size = New System.Drawing.Size(48, 16)
        Me.CheckStartTask.TabIndex = 7
        Me.CheckStartTask.Text = "开启"
        Me.CheckStartTask.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(391, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "用户："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(582, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "密码："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "接口："
        '
        'TextURL
        '
        Me.TextURL.Location = New System.Drawing.Point(53, 64)
        Me.TextURL.Name = "TextURL"
        Me.TextURL.Size = New System.Drawing.Size(135, 21)
        Me.TextURL.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.TextURL, "域名注册接口URL地址")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(150, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "起"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(214, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "POST："
        '
        'TextPost
        '
        Me.TextPost.Location = New System.Drawing.Point(249, 62)
        Me.TextPost.Name = "TextPost"
        Me.TextPost.Size = New System.Drawing.Size(137, 21)
        Me.TextPost.TabIndex = 14
        '
        'TextUser
        '
        Me.TextUser.Location = New System.Drawing.Point(432, 62)
        Me.TextUser.Name = "TextUser"
        Me.TextUser.Size = New System.Drawing.Size(144, 21)
        Me.TextUser.TabIndex = 15
        '
        'TextPass
        '
        Me.TextPass.Location = New System.Drawing.Point(626, 60)
        Me.TextPass.Name = "TextPass"
        Me.TextPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextPass.Size = New System.Drawing.Size(123, 21)
        Me.TextPass.TabIndex = 16
        '
        'TextDomain
        '
        Me.TextDomain.Location = New System.Drawing.Point(14, 91)
        Me.TextDomain.Multiline = True
        Me.TextDomain.Name = "TextDomain"
        Me.TextDomain.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextDomain.Size = New System.Drawing.Size(650, 236)
        Me.TextDomain.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label9.Font = New System.Drawing.Font("宋体", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(191, 66)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(12, 12)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "?"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(647, 33)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(53, 23)
        Me.Button2.TabIndex = 20
        Me.Button2.Text = "测试"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(588, 33)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(53, 23)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "保存"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(408, 39)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "任务名称："
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 12)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "每隔"
        '
        'ComboIntervalUnit
        '
        Me.ComboIntervalUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboIntervalUnit.FormattingEnabled = True
        Me.ComboIntervalUnit.Location = New System.Drawing.Point(98, 37)
        Me.ComboIntervalUnit.Name = "ComboIntervalUnit"
        Me.ComboIntervalUnit.Size = New System.Drawing.Size(52, 20)
        Me.ComboIntervalUnit.TabIndex = 25
        '
        'TextInterval
        '
        Me.TextInterval.Location = New System.Drawing.Point(53, 36)
        Me.TextInterval.Name = "TextInterval"
        Me.TextInterval.Size = New System.Drawing.Size(40, 21)
        Me.TextInterval.TabIndex = 26
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(156, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "执行一次"
        '
        'TextDuration
        '
        Me.TextDuration.Location = New System.Drawing.Point(289, 34)
        Me.TextDuration.Name = "TextDuration"
        Me.TextDuration.Size = New System.Drawing.Size(40, 21)
        Me.TextDuration.TabIndex = 29
        '
        'ComboDurationUnit
        '
        Me.ComboDurationUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDurationUnit.FormattingEnabled = True
        Me.ComboDurationUnit.Location = New System.Drawing.Point(334, 35)
        Me.ComboDurationUnit.Name = "ComboDurationUnit"
        Me.ComboDurationUnit.Size = New System.Drawing.Size(52, 20)
        Me.ComboDurationUnit.TabIndex = 28
        '
        'ComboStartUnit
        '
        Me.ComboStartUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboStartUnit.FormattingEnabled = True
        Me.ComboStartUnit.Location = New System.Drawing.Point(173, 12)
        Me.ComboStartUnit.Name = "ComboStartUnit"
        Me.ComboStartUnit.Size = New System.Drawing.Size(50, 20)
        Me.ComboStartUnit.TabIndex = 30
        '
        'TextTaskName
        '
        Me.TextTaskName.Location = New System.Drawing.Point(468, 34)
        Me.TextTaskName.Name = "TextTaskName"
        Me.TextTaskName.Size = New System.Drawing.Size(114, 21)
        Me.TextTaskName.TabIndex = 22
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label13.Font = New System.Drawing.Font("宋体", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(391, 38)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(12, 12)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "?"
        '
        'TextStopexpr
        '
        Me.TextStopexpr.Location = New System.Drawing.Point(425, 10)
        Me.TextStopexpr.Name = "TextStopexpr"
        Me.TextStopexpr.Size = New System.Drawing.Size(83, 21)
        Me.TextStopexpr.TabIndex = 32
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(393, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 12)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "出现:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(507, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 12)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "暂停任务"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(699, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 12)
        Me.Label16.TabIndex = 37
        Me.Label16.Text = "跳过请求"
        '
        'TextIgnoreExpr
        '
        Me.TextIgnoreExpr.Location = New System.Drawing.Point(605, 8)
        Me.TextIgnoreExpr.Name = "TextIgnoreExpr"
        Me.TextIgnoreExpr.Size = New System.Drawing.Size(92, 21)
        Me.TextIgnoreExpr.TabIndex = 35
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(572, 13)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 12)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "出现:"
        '
        'DomainReg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(757, 385)
        Me.Controls.Add(Me.TextStopexpr)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TextIgnoreExpr)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextTaskName)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ComboStartUnit)
        Me.Controls.Add(Me.TextDuration)
        Me.Controls.Add(Me.ComboDurationUnit)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextInterval)
        Me.Controls.Add(Me.ComboIntervalUnit)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextPost)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextDomain)
        Me.Controls.Add(Me.TextPass)
        Me.Controls.Add(Me.TextUser)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextURL)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CheckStartTask)
        Me.Controls.Add(Me.StartDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.StartTime)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DomainReg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "新建域名抢注任务"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents StartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckStartTask As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextURL As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextPost As System.Windows.Forms.TextBox
    Friend WithEvents TextUser As System.Windows.Forms.TextBox
    Friend WithEvents TextPass As System.Windows.Forms.TextBox
    Friend WithEvents TextDomain As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents ComboIntervalUnit As System.Windows.Forms.ComboBox
    Friend WithEvents TextInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextDuration As System.Windows.Forms.TextBox
    Private WithEvents ComboDurationUnit As System.Windows.Forms.ComboBox
    Private WithEvents ComboStartUnit As System.Windows.Forms.ComboBox
    Friend WithEvents TextTaskName As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextStopexpr As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextIgnoreExpr As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
End Class
