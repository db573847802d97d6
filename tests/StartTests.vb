''' <summary>
''' Checks the state left after start-up. It reads the table names from the SQLite catalogue over
''' the shared connection and expects the YM_whois and YM_seo cache tables. It then compares the
''' suffix and query check boxes on three tab pages with fixed lists, sorting each list first so
''' that the order of controls on a page does not matter.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartMakesCacheTablesAndCheckBoxes()
        Dim tables As New List(Of String)
        Ui(Sub()
               Dim cmd As New System.Data.SQLite.SQLiteCommand("select name from sqlite_master where type='table'", 域名查询.Func.conn)
               Dim dr = cmd.ExecuteReader()
               While dr.Read()
                   tables.Add(dr(0))
               End While
               dr.Close()
           End Sub)
        Assert.Contains("YM_whois", tables)
        Assert.Contains("YM_seo", tables)
        ' Each entry is the box text with its Checked value appended, so ".com" ticked becomes
        ' ".comTrue".
        Dim suffixes = Ui(Function() Form.TabPage1.Controls.OfType(Of CheckBox).Where(Function(c) c.Tag = "Suffix").Select(Function(c) c.Text & c.Checked).ToArray())
        Assert.Equal({".cnFalse", ".comTrue"}, suffixes.OrderBy(Function(s) s))
        Dim makeSuffixes = Ui(Function() Form.TabPage3.Controls.OfType(Of CheckBox).Where(Function(c) c.Tag = "MakeSuffix").Select(Function(c) c.Text & c.Checked).ToArray())
        Assert.Equal({".cnTrue", ".comTrue"}, makeSuffixes.OrderBy(Function(s) s))
        Dim queries = Ui(Function() Form.TabPage2.Controls.OfType(Of CheckBox).Select(Function(c) c.Text).ToArray())
        ' Sorting by length, then by text, puts the two-character caption before the
        ' four-character one.
        Assert.Equal({"收录", "域名查询"}, queries.OrderBy(Function(s) s.Length).ThenBy(Function(s) s))
    End Sub
End Class
