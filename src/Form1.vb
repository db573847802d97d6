' Partial half of the main window class: it declares menu items, a query panel with a thread-count
' text box and button, and form-level state that other members share, such as string lists,
' ArrayLists, hashtables and Long counters. The constructor only builds the designer layout, and
' Dispose releases the component container before the base form releases its own resources.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 计划任务ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 域名查询配置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 域名后缀管理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel_Query As System.Windows.Forms.Panel
    Friend WithEvents ThreadCount_SEO As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button_SEO As System.Windows.Forms.Button
    Friend WithEvents Label_QuerySetting As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 清空数据库缓存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Const CurrentVersion As String = "3.0.0"


    Private m_MBRpt As Point
    Private m_MBRindex As Integer
    Private m_MBRText As String

    Private RegExpList As New System.Collections.Generic.List(Of String())

    Private DownloadDatelist As New List(Of String)

    Private DomainURL As String

    Private DomainString As New System.Collections.ArrayList

    Private DomainTLD As New System.Collections.ArrayList

    Private MakeDomainTLD As New System.Collections.ArrayList

    Private QueryCheckBoxList As New System.Collections.ArrayList

    Private taskCount As Integer = 0

    Private ChaCount As Long

    Private ChaRemaining As Long

    Private ThreadDomainList As New System.Collections.Hashtable

    Public M_ListHeadIndex As New System.Collections.Hashtable

    Public SubItemsCount As Integer

    ''' <summary>
    ''' The control fields above have no initializer, so they stay Nothing until
    ''' InitializeComponent, called first here, sets them up.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if releasing the container throws.
        Try
            ' When disposing is False (the finalizer path), managed objects are left alone, and a
            ' form with no container skips the call.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
