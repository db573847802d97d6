Imports System.Windows.Forms

''' <summary>
''' Each time the dialog becomes visible it loads the clipboard text into the text box, and OK
''' passes that text, as edited, line by line to Form1.TextToListView before closing with an OK
''' result, while Cancel only closes.
''' </summary>
Public Class Dialog1

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' 剪切板内容逐行导入，不检查长度与后缀
        Dim sr As New IO.StreamReader(New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(TextBox1.Text)))
        ' The text is turned back into UTF-8 bytes so it can be read through a StreamReader, which
        ' is closed only after TextToListView has finished reading it.
        Form1.TextToListView(sr, False)
        sr.Close()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Dialog1_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        ' 每次打开都重新读取剪切板
        If Me.Visible Then TextBox1.Text = Clipboard.GetText()
    End Sub
End Class
