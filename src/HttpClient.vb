' A WebClient subclass whose HTTP requests share one cookie container and use a redirect setting
' held on the instance. GetWebRequest copies both onto each request as it is created, so changing
' Cookies or AllowAutoRedirect affects only requests made afterwards.
Imports System
Imports System.Net
Public Class HttpClient
    Inherits WebClient
    Private cookieContainer As CookieContainer
    Private m_allowAutoRedirect As Boolean = True

    Public Sub New()
        Me.cookieContainer = New CookieContainer()
    End Sub

    Public Sub New(ByVal cookies As CookieContainer)
        Me.cookieContainer = cookies
    End Sub

    Public Property AllowAutoRedirect() As Boolean
        Get
            Return m_allowAutoRedirect
        End Get
        Set(ByVal value As Boolean)
            m_allowAutoRedirect = value
        End Set
    End Property

    Public Property Cookies() As CookieContainer
        Get
            Return cookieContainer
        End Get
        Set(ByVal value As CookieContainer)
            cookieContainer = value
        End Set
    End Property

    Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
        Dim request As WebRequest = MyBase.GetWebRequest(address)
        ' Requests that are not HttpWebRequest pass through unchanged, since only that type has
        ' these two settings.
        If TypeOf request Is HttpWebRequest Then
            Dim webRequest As HttpWebRequest = TryCast(request, HttpWebRequest)
            webRequest.AllowAutoRedirect = m_allowAutoRedirect
            webRequest.CookieContainer = cookieContainer
        End If
        Return request
    End Function
End Class
