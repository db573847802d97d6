' Loads an XML config file with HtmlAgilityPack and stamps every element with a sequential
' generated id. Callers then find, read and change nodes by that id or by fixed paths under
' /config and /query. loadConfig must run before any other member, since they all use RulesXML.
' NodeID is shared by AddNodeId and AppendChild, so appended nodes get numbers above the loaded
' ones. The ids live only in memory: Save and OuterHtml write a copy with them removed.
Imports System.Threading

Public Class Config_Cls

    Public RulesXML As HtmlAgilityPack.HtmlDocument '用于操作数据的节点类

    Private xmlFilename As String
    ''' <summary>
    ''' The last issued id number is never reset, so a second loadConfig on the same instance keeps
    ''' counting upward.
    ''' </summary>
    Private NodeID As Integer

    ''' <summary>
    ''' The mutex is Shared, so Save calls on any instance in this process run one at a time.
    ''' </summary>
    Private Shared SaveLock As Mutex = New Mutex

    Public Sub loadConfig(ByVal filename As String)
        Me.xmlFilename = filename
        Me.RulesXML = New HtmlAgilityPack.HtmlDocument
        Me.RulesXML.Load(Me.xmlFilename)
        ' AddNodeId overwrites any id attributes already in the file, so id lookups only ever see
        ' generated values.
        AddNodeId()
    End Sub

    Public Function AppendChild(ByVal xPath As String, ByRef Node As HtmlAgilityPack.HtmlNode) As HtmlAgilityPack.HtmlNode
        ' With 12 loaded elements, the first appended node gets "id13". Only Node itself is
        ' stamped, and if xPath matches nothing the counter has still advanced.
        NodeID += 1
        Node.SetAttributeValue("id", "id" & NodeID)
        Return Me.RulesXML.DocumentNode.SelectSingleNode(xPath).AppendChild(Node)
    End Function

    Public Function GetAttr(ByVal id As String, ByVal name As String) As String
        Dim node As HtmlAgilityPack.HtmlNode
        ' The id is placed inside single quotes in the XPath, so it must not contain a quote. An
        ' unknown id gives Nothing, and the next line throws.
        node = Me.RulesXML.DocumentNode.SelectSingleNode("//*[@id='" & id & "']")

        Return node.GetAttributeValue(name, "")
    End Function

    Public Function GetNode(ByVal id As String) As HtmlAgilityPack.HtmlNode
        Return Me.RulesXML.DocumentNode.SelectSingleNode("//*[@id='" & id & "']")
    End Function

    Public Function Task(ByVal id As String) As HtmlAgilityPack.HtmlNode
        ' Only task elements directly under /config are searched, unlike GetNode.
        Return Me.RulesXML.DocumentNode.SelectSingleNode("/config/task[@id='" & id & "']")
    End Function

    Public Function Task() As HtmlAgilityPack.HtmlNodeCollection
        Return Me.RulesXML.DocumentNode.SelectNodes("/config/task")
    End Function

    Public Function AppNode() As HtmlAgilityPack.HtmlNode
        Return Me.RulesXML.DocumentNode.SelectSingleNode("/config/app")
    End Function

    Public Function GetAppAttr(ByVal name As String, Optional ByVal def As Object = "") As String
        Return Me.RulesXML.DocumentNode.SelectSingleNode("/config/app").GetAttributeValue(name, def)
    End Function

    Public Sub SetAppAttr(ByVal name As String, ByVal value As String)
        Me.RulesXML.DocumentNode.SelectSingleNode("/config/app").SetAttributeValue(name, value)
    End Sub

    Public Function HasAttr(ByVal id As String, ByVal name As String) As Boolean
        Dim node As HtmlAgilityPack.HtmlNode
        node = Me.RulesXML.DocumentNode.SelectSingleNode("//*[@id='" & id & "']")
        ' The sentinel separates a missing attribute from an empty one. A value that is literally
        ' "{=null}" reads as absent.
        Return node.GetAttributeValue(name, "{=null}") <> "{=null}"
    End Function

    Public Function IsGroup(ByVal id As String) As Boolean
        Dim node As HtmlAgilityPack.HtmlNode
        node = Me.RulesXML.DocumentNode.SelectSingleNode("//*[@id='" & id & "']")
        ' Any child node counts, not only elements.
        Return node.HasChildNodes
    End Function

    Public Function Groups(ByVal id As String) As HtmlAgilityPack.HtmlNodeCollection
        Return Me.RulesXML.DocumentNode.SelectNodes("//*[@id='" & id & "']/info[@show='1']")
    End Function

    Public Function Groups() As HtmlAgilityPack.HtmlNodeCollection
        ' Only direct children of /query with show and checked both '1' are returned. GroupsEx
        ' drops the checked test.
        Return Me.RulesXML.DocumentNode.SelectNodes("/query/*[@show='1' and @checked='1']")
    End Function

    Public Function GroupsEx() As HtmlAgilityPack.HtmlNodeCollection
        Return Me.RulesXML.DocumentNode.SelectNodes("/query/*[@show='1']")
    End Function

    Public Function Items(ByVal id As String) As HtmlAgilityPack.HtmlNodeCollection
        ' The union covers two cases. For a group, it returns the group's shown info children. For
        ' an element with no element children that is shown and checked, it returns the element
        ' itself.
        Return Me.RulesXML.DocumentNode.SelectNodes("//*[@id='" & id & "']/info[@show='1']|//*[@id='" & id & "' and count(*)=0 and @show='1' and @checked='1']")
    End Function

    Public Function Items() As HtmlAgilityPack.HtmlNodeCollection
        ' An info child is included by its own show flag and its parent's flags. Its own checked
        ' value is ignored.
        Return Me.RulesXML.DocumentNode.SelectNodes("/query/*[@show='1' and @checked='1' and count(*)=0]|/query/*[@show='1' and @checked='1']/info[@show='1']")
    End Function

    Public Function GetInfoCount() As Integer
        Try
            ' SelectNodes returns Nothing when nothing matches, so Count throws and the Catch
            ' turns that into 0.
            Return Me.RulesXML.DocumentNode.SelectNodes("/query/*[@show='1' and @checked='1' and count(*)=0]|/query/*[@show='1' and @checked='1']/info[@show='1']").Count
        Catch ex As Exception
            Return 0
        End Try

    End Function

    Public Function ItemsEx() As HtmlAgilityPack.HtmlNodeCollection
        ' Show and checked are ignored here: every leaf and every info child is returned.
        Return Me.RulesXML.DocumentNode.SelectNodes("/query/*[count(*)=0]|/query/*[count(*)>0]/info")
    End Function

    Public Function ParentChecked(ByVal id As String) As Boolean
        Dim node As HtmlAgilityPack.HtmlNode
        node = Me.RulesXML.DocumentNode.SelectSingleNode("//*[@id='" & id & "']")
        ' For info nodes the parent's flags decide. A missing attribute defaults to 0, which reads
        ' as unchecked.
        If node.Name = "info" Then
            Return (node.ParentNode.GetAttributeValue("show", 0) = 1) And (node.ParentNode.GetAttributeValue("checked", 0) = 1)
        Else
            Return (node.GetAttributeValue("show", 0) = 1) And (node.GetAttributeValue("checked", 0) = 1)
        End If
    End Function

    Public Function ItemChecked(ByVal id As String) As Boolean
        Dim node As HtmlAgilityPack.HtmlNode
        node = Me.RulesXML.DocumentNode.SelectSingleNode("//*[@id='" & id & "']")
        Return (node.GetAttributeValue("show", 0) = 1) And (node.GetAttributeValue("checked", 0) = 1)
    End Function

    Public Sub Save()
        Dim xml As HtmlAgilityPack.HtmlDocument = New HtmlAgilityPack.HtmlDocument
        ' The content is copied through WriteContentTo and LoadHtml, so removing ids does not
        ' touch the live document.
        xml.LoadHtml(Me.RulesXML.DocumentNode.WriteContentTo)

        Dim node As HtmlAgilityPack.HtmlNodeCollection
        node = xml.DocumentNode.SelectNodes("//*")
        For Each n As HtmlAgilityPack.HtmlNode In node
            ' Child elements of an appended node carry no id; removing a missing one does nothing.
            n.Attributes.Remove("id")
        Next
        SaveLock.WaitOne()
        xml.Save(Me.xmlFilename)
        SaveLock.ReleaseMutex()
    End Sub

    Public Function OuterHtml() As String
        ' Ids are stripped from a copy, as in Save, so the live document keeps them for lookups.
        Dim xml As HtmlAgilityPack.HtmlDocument = New HtmlAgilityPack.HtmlDocument
        xml.LoadHtml(Me.RulesXML.DocumentNode.WriteContentTo)
        RemoveAllNodeId(xml)
        Return xml.DocumentNode.WriteContentTo()
    End Function

    Private Sub AddNodeId() ' 配置文件初始化时调用 
        Dim node As HtmlAgilityPack.HtmlNodeCollection
        Dim n As HtmlAgilityPack.HtmlNode
        node = Me.RulesXML.DocumentNode.SelectNodes("//*")
        For Each n In node
            ' Numbering follows document order. For <config><app/><task/></config>, config gets
            ' id1, app id2 and task id3.
            NodeID += 1
            n.SetAttributeValue("id", "id" & NodeID)
        Next
    End Sub

    Private Sub RemoveAllNodeId(ByVal xml As HtmlAgilityPack.HtmlDocument)
        Dim node As HtmlAgilityPack.HtmlNodeCollection
        Dim n As HtmlAgilityPack.HtmlNode
        node = xml.DocumentNode.SelectNodes("//*")
        For Each n In node
            n.Attributes.Remove("id")
        Next
    End Sub


End Class
