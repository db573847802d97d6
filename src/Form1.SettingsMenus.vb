' Menu and settings handlers for the main form: copying rows to the clipboard, opening the task
' window and the configuration dialogs, saving text box values into the config XML, and rebuilding
' the cache table. Each configuration dialog is shown modally and then closed, and only then does
' the form rebuild the UI that depends on it (query check boxes, suffix list), so the rebuild sees
' what the dialog changed. The file also declares delegate signatures for callbacks that carry
' HTML, list entries, downloaded bytes, progress and thread-end codes.
Imports HtmlAgilityPack
Imports System.data.SQLite
Imports System.Runtime.InteropServices


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Delegate Sub Delegate_CheckVerOK(strHTML As String)
    Public Delegate Sub Delegate_DomainSEOToList(itemKey As String, headKey As String, itemText As String)
    Public Delegate Sub Delegate_DownComplete(Content As Byte(), FileName As String, IsErr As Integer)
    Public Delegate Sub Delegate_Prog(Value As Integer, Maximum As Integer)
    Public Delegate Sub Delegate_ProgAdd()
    Public Delegate Sub Delegate_ThreadEnd(action As Integer)

    ''' <summary>
    ''' Copies every row whose m_MBRindex column text differs from m_MBRText, with columns joined by
    ''' tabs and rows by CRLF; two such rows with cells a,b and c,d give
    ''' "a&lt;TAB&gt;b&lt;CRLF&gt;c&lt;TAB&gt;d".
    ''' </summary>
    Private Sub 复制非的行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 复制非的行ToolStripMenuItem.Click
        Dim strData As String = ""
        Dim Ldata As New List(Of String)

        For Each vItem As ListViewItem In ListView1.Items
            If vItem.SubItems(m_MBRindex).Text <> m_MBRText Then
                '获取数据
                Dim tmp As New List(Of String)
                For Each subitem As ListViewItem.ListViewSubItem In vItem.SubItems
                    tmp.Add(subitem.Text)
                Next
                ' Testing for an empty buffer keeps the first row from starting with a CRLF.
                If strData = "" Then
                    strData = Join(tmp.ToArray(), vbTab)
                Else
                    strData += vbCrLf + Join(tmp.ToArray(), vbTab)
                End If
            End If
        Next
        ' Clipboard.SetText rejects an empty string, so it is skipped when no row qualifies and
        ' the clipboard keeps its old contents.
        If strData <> "" Then
            Clipboard.SetText(strData)
        End If
    End Sub


    Private Sub 计划任务ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 计划任务ToolStripMenuItem.Click
        '设置后台任务
        FormTask.Show()
    End Sub

    Private Sub 域名查询配置ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 域名查询配置ToolStripMenuItem.Click
        ' ShowDialog blocks, so the check boxes are rebuilt only after the user dismisses the
        ' dialog.
        Dialog_Query.ShowDialog()
        Dialog_Query.Close()
        CreateQueryCheckBox()
    End Sub

    Private Sub 域名后缀管理ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 域名后缀管理ToolStripMenuItem.Click
        Dialog_Suffix.ShowDialog()
        Dialog_Suffix.Close()
        LoadSuffix()
    End Sub

    ''' <summary>
    ''' Same path as the 域名查询配置 menu item, reached from the label on the form.
    ''' </summary>
    Private Sub Label_QuerySetting_Click(sender As System.Object, e As System.EventArgs) Handles Label_QuerySetting.Click
        Dialog_Query.ShowDialog()
        Dialog_Query.Close()
        CreateQueryCheckBox()
    End Sub

    Private Sub ThreadCount_SEO_TextChanged(sender As System.Object, e As System.EventArgs) Handles ThreadCount_SEO.TextChanged
        ' Runs on every keystroke and writes the whole config each time; the raw text is stored
        ' unvalidated, and a failed save is ignored so typing is never interrupted.
        Try
            ConfigXML.SetAppAttr("querythread", ThreadCount_SEO.Text)
            ConfigXML.Save()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MakeCount_TextChanged(sender As System.Object, e As System.EventArgs) Handles MakeCount.TextChanged
        Try
            ConfigXML.SetAppAttr("makecount", MakeCount.Text)
            ConfigXML.Save()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub 清空数据库缓存ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 清空数据库缓存ToolStripMenuItem.Click
        ' The table is rebuilt only after the user confirms with OK.
        If MsgBox("确定清空缓存数据？", MsgBoxStyle.OkCancel, "缓存清理") = vbOK Then
            ReCreateDataTable()
            MsgBox("清理完毕")
        End If
    End Sub

End Class
