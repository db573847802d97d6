''' <summary>
''' Shows one checkbox per domain entry of the rules configuration, inside a panel that fills the
''' form, and writes each box's checked state back to the configuration as its "show" attribute. The
''' boxes are built on the first Load only, and Suffix_CheckedChanged is attached to each of them.
''' CheckBoxUn sets every checkbox in the panel at once, which fires that handler and saves each
''' box.
''' </summary>
Public Class Dialog_Suffix

    Private IsInit As Boolean

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Suffix_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim TBox As CheckBox = CType(sender, CheckBox)
        If (TBox.Checked) Then
            TBox.ForeColor = Color.Red
        Else
            TBox.ForeColor = Color.Black
        End If
        ' The checkbox Name holds the domain's id attribute, set in Load, so it selects the
        ' matching configuration node; the file is saved after every single change.
        Func.ConfigXML.GetNode(TBox.Name).SetAttributeValue("show", IIf(TBox.Checked, "1", "0"))
        Func.ConfigXML.Save()
    End Sub
    Private Sub Dialog_Suffix_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Panel1.Top = 0
        Panel1.Left = 0
        Panel1.Height = Me.ClientRectangle.Height
        Panel1.Width = Me.ClientRectangle.Width
        Me.Show()
        ' IsInit keeps the boxes from being added twice; once they are built, a later Load only
        ' refocuses the panel.
        If (IsInit = True) Then
            Panel1.Focus()
            Return
        End If
        Dim DistanceLeft As Integer = 8
        Dim DistanceRow As Integer = 0
        Dim RowNum As Integer = 0
        Dim TSuffix As CheckBox = New CheckBox()

        For Each xn As HtmlAgilityPack.HtmlNode In Func.ConfigXML.RulesXML.DocumentNode.SelectNodes("/config/domain")
            TSuffix = New CheckBox()
            TSuffix.Left = DistanceLeft
            TSuffix.Text = xn.GetAttributeValue("suffix", "")
            ' A missing show attribute counts as 0, so that domain starts unchecked and black.
            TSuffix.Checked = (xn.GetAttributeValue("show", 0) = 1)
            TSuffix.Name = xn.GetAttributeValue("id", "")
            TSuffix.Tag = "Suffix"
            TSuffix.AutoSize = True
            If (xn.GetAttributeValue("show", 0) = 1) Then
                TSuffix.ForeColor = Color.Red
            End If
            ' Boxes sit 90 pixels apart in rows 20 pixels apart. On a 400-pixel-wide form the
            ' lefts are 8, 98, 188 and 278; after the fourth, 368 plus 90 exceeds 400, so the next
            ' box starts a new row at 8.
            TSuffix.Top = 10 + DistanceRow * 20
            AddHandler TSuffix.CheckedChanged, AddressOf Suffix_CheckedChanged
            DistanceLeft = DistanceLeft + 80 + 10
            Panel1.Controls.Add(TSuffix)
            TSuffix.BringToFront()

            If (DistanceLeft + 90 > Me.Width) Then
                DistanceRow = DistanceRow + 1
                DistanceLeft = 8
                Application.DoEvents()
            End If
        Next
        Panel1.Focus()
        Panel1.ScrollControlIntoView(TSuffix)
        IsInit = True
    End Sub

    Private Sub Dialog_Suffix_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        Panel1.Top = 0
        Panel1.Left = 0
        Panel1.Height = Me.ClientRectangle.Height
        Panel1.Width = Me.ClientRectangle.Width
    End Sub

    ''' <summary>
    ''' Setting Checked fires Suffix_CheckedChanged only on boxes whose state actually changes, so
    ''' each of those is saved to the configuration one by one.
    ''' </summary>
    Private Sub CheckBoxUn_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxUn.CheckedChanged
        For Each obj As Object In Panel1.Controls
            If (TypeOf obj Is CheckBox) Then
                obj.Checked = CheckBoxUn.Checked
            End If
        Next
        Panel1.Focus()
    End Sub
End Class
