Imports System.Windows.Forms
Public Class Dialog_Query
    ''' <summary>
    ''' Stays False until the first Load finishes building the checkboxes; later loads see True and
    ''' only refocus the panel, so the controls are not created a second time.
    ''' </summary>
    Dim IsInit As Boolean
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles a category checkbox. It stores the checked state as show "1" or "0" on the node
    ''' whose id equals the checkbox Name, saves the file, and then enables or disables that
    ''' category's info checkboxes so they follow their parent.
    ''' </summary>
    Private Sub Check_CheckedChanged(sender As Object, e As EventArgs)
        Dim Check As CheckBox = sender
        Func.QueryXML.GetNode(Check.Name).SetAttributeValue("show", IIf(Check.Checked, "1", "0"))
        Func.QueryXML.Save()
        ' A category with only whitespace inside has no info children, and SelectNodes gives Nothing.
        If Func.QueryXML.RulesXML.DocumentNode.SelectNodes("//*[@id='" & Check.Name & "']/info") IsNot Nothing Then
            For Each Node As HtmlAgilityPack.HtmlNode In Func.QueryXML.RulesXML.DocumentNode.SelectNodes("//*[@id='" & Check.Name & "']/info")
                Dim ID As String = Node.GetAttributeValue("id", "")
                ' Panel1.Controls is looked up by control Name, which Load sets to the info id, so
                ' this finds the matching child checkbox.
                Dim PanelCheck As CheckBox = Panel1.Controls(ID)
                PanelCheck.Enabled = Check.Checked
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handles an info checkbox: it saves only its own show flag and does not change the enabled
    ''' state of any other checkbox.
    ''' </summary>
    Private Sub InfoCheck_CheckedChanged(sender As Object, e As EventArgs)
        Dim Check As CheckBox = sender
        Func.QueryXML.GetNode(Check.Name).SetAttributeValue("show", IIf(Check.Checked, "1", "0"))
        Func.QueryXML.Save()
    End Sub

    Private Sub Dialog_Query_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The panel is sized to fill the whole client area of the dialog.
        Panel1.Top = 0
        Panel1.Left = 0
        Panel1.Height = Me.ClientRectangle.Height
        Panel1.Width = Me.ClientRectangle.Width

        Me.Show()
        If IsInit Then
            Panel1.Focus()
            Exit Sub
        End If

        ' Each category adds 2 to i: once after its own checkbox and once after its info row.
        ' Categories therefore sit 40 pixels apart, so the third category (i = 4) gets Top 10 +
        ' 4*20 = 90.
        Dim i As Int32 = 0
        Dim NodeCheck As New CheckBox
        Dim check_font As New Font("微软雅黑", 10)

        For Each Node As HtmlAgilityPack.HtmlNode In Func.QueryXML.RulesXML.DocumentNode.SelectNodes("/query/*")
            NodeCheck = New CheckBox
            NodeCheck.Text = Node.GetAttributeValue("name", "")
            NodeCheck.Name = Node.GetAttributeValue("id", "")
            ' If the node has no width attribute, the default of 100 is used.
            NodeCheck.Width = Node.GetAttributeValue("width", 100)
            NodeCheck.Height = 26
            NodeCheck.Left = 10
            NodeCheck.Top = 10 + i * 20
            ' Checked is set before the handler is attached, so loading the saved state
            ' does not write back to the file.
            NodeCheck.Checked = Node.GetAttributeValue("show", "") = "1"
            NodeCheck.ForeColor = Drawing.Color.Blue
            NodeCheck.Font = check_font
            NodeCheck.ContextMenuStrip = ContextMenuStrip1
            ' The category's saved state is kept here so that its info checkboxes start disabled
            ' whenever the category is unchecked.
            Dim Enable As Boolean = NodeCheck.Checked

            If Node.GetAttributeValue("tip", "") & "" <> "" Then
                ToolTip1.SetToolTip(NodeCheck, Node.GetAttributeValue("tip", "") & "")
            End If
            AddHandler NodeCheck.CheckedChanged, AddressOf Check_CheckedChanged
            Panel1.Controls.Add(NodeCheck)
            NodeCheck.Show()
            i += 1


            Dim CheckTop As Int32 = NodeCheck.Top
            ' This starts from the category's Width, not from Left plus Width. With a width of
            ' 100, the first info checkbox sits at 110; if that one is 80 wide, the next sits at
            ' 110+80+10 = 200.
            Dim CheckLeft As Int32 = NodeCheck.Width

            If Func.QueryXML.RulesXML.DocumentNode.SelectNodes("//*[@id='" & Node.GetAttributeValue("id", "") & "']/info") IsNot Nothing Then
                For Each Node2 As HtmlAgilityPack.HtmlNode In Func.QueryXML.RulesXML.DocumentNode.SelectNodes("//*[@id='" & Node.GetAttributeValue("id", "") & "']/info")
                    NodeCheck = New CheckBox
                    NodeCheck.Text = Node2.GetAttributeValue("name", "")
                    NodeCheck.Name = Node2.GetAttributeValue("id", "")
                    NodeCheck.Width = Node2.GetAttributeValue("width", 80)
                    NodeCheck.Height = 16
                    NodeCheck.Left = CheckLeft + 10
                    ' Info checkboxes go on the same row as their category, 5 pixels lower.
                    NodeCheck.Top = CheckTop + 5
                    NodeCheck.Enabled = Enable
                    NodeCheck.ContextMenuStrip = ContextMenuStrip1
                    ' This is set before the handler is attached, so loading does not
                    ' trigger a save.
                    NodeCheck.Checked = Node2.GetAttributeValue("show", "") = "1"
                    CheckLeft = NodeCheck.Left + NodeCheck.Width

                    If Node2.GetAttributeValue("tip", "") & "" <> "" Then
                        ToolTip1.SetToolTip(NodeCheck, Node2.GetAttributeValue("tip", "") & "")
                    End If
                    AddHandler NodeCheck.CheckedChanged, AddressOf InfoCheck_CheckedChanged
                    Panel1.Controls.Add(NodeCheck)
                    NodeCheck.Show()



                Next
            End If

            i += 1
        Next

        Panel1.Focus()
        ' After the loop, NodeCheck holds the last checkbox created, so the panel scrolls to the
        ' end of the list.
        Panel1.ScrollControlIntoView(NodeCheck)
        IsInit = True
    End Sub

    Private Sub ContextMenuStrip1_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip1.Click
        Dim Menu As ContextMenuStrip = sender
        ' SourceControl is the checkbox that was right-clicked. Its Name is handed to the edit
        ' dialog through Func.QueryEditID.
        Dim Ctrl As CheckBox = Menu.SourceControl
        Func.QueryEditID = Ctrl.Name
        My.Forms.Dialog_QueryEdit.ShowDialog()
        My.Forms.Dialog_QueryEdit.Close()
    End Sub

    Private Sub CheckBoxUn_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxUn.CheckedChanged
        ' Setting Checked raises each checkbox's CheckedChanged handler, so every change is saved
        ' to the file and categories also update the enabled state of their info checkboxes.
        For Each Item As Object In Panel1.Controls
            If TypeOf Item Is CheckBox Then
                Item.Checked = CheckBoxUn.Checked
            End If
        Next
        Panel1.Focus()
    End Sub
End Class
