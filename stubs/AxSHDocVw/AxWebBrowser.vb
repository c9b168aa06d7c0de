' Stands in for the ActiveX web browser host (AxSHDocVw.AxWebBrowser), which exists only on
' Windows. It fetches and draws no page: navigating raises the browser events with the new URL,
' so the chat window's own flow runs on them, and Document is the empty mshtml stand-in.
Namespace Global.AxSHDocVw

    Public Class AxWebBrowser
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event BeforeNavigate2 As DWebBrowserEvents2_BeforeNavigate2EventHandler
        Public Event NavigateComplete2 As DWebBrowserEvents2_NavigateComplete2EventHandler
        Public Event DocumentComplete As DWebBrowserEvents2_DocumentCompleteEventHandler
        Public Event NewWindow2 As DWebBrowserEvents2_NewWindow2EventHandler
        Public Event TitleChange As DWebBrowserEvents2_TitleChangeEventHandler
        Public Event WindowClosing As DWebBrowserEvents2_WindowClosingEventHandler

        Public Property OcxState As System.Windows.Forms.AxHost.State
        Public Property Silent As Boolean
        Public Property RegisterAsBrowser As Boolean

        Private _LocationURL As String = ""
        Private ReadOnly _Document As New mshtml.HTMLDocumentClass
        Private ReadOnly history As New List(Of String)
        Private place As Integer = -1

        Public ReadOnly Property LocationURL As String
            Get
                Return _LocationURL
            End Get
        End Property

        ' One document for the browser's life: it holds no frames or elements, only the cookie
        ' and the window name, which outlive a page.
        Public ReadOnly Property Document As mshtml.HTMLDocument
            Get
                Return _Document
            End Get
        End Property

        Public ReadOnly Property Application As Object
            Get
                Return Me
            End Get
        End Property

        Public Sub Navigate(ByVal URL As String)
            Go(URL, 0)
        End Sub

        Public Sub Navigate2(ByVal URL As String)
            Go(URL, 0)
        End Sub

        Public Sub GoBack()
            If place > 0 Then Go(history(place - 1), -1)
        End Sub

        Public Sub GoForward()
            If place < history.Count - 1 Then Go(history(place + 1), 1)
        End Sub

        ' A new URL (move 0) drops the forward entries and is added to the history; Back and
        ' Forward move one place. A cancelled BeforeNavigate2 leaves everything as it was.
        Private Sub Go(ByVal URL As String, ByVal move As Integer)
            Dim e As New DWebBrowserEvents2_BeforeNavigate2Event(URL)
            RaiseEvent BeforeNavigate2(Me, e)
            If e.cancel Then Exit Sub
            If move = 0 Then
                history.RemoveRange(place + 1, history.Count - place - 1)
                history.Add(URL)
                place = history.Count - 1
            Else
                place += move
            End If
            _LocationURL = URL
            RaiseEvent NavigateComplete2(Me, New DWebBrowserEvents2_NavigateComplete2Event(URL))
            RaiseEvent DocumentComplete(Me, New DWebBrowserEvents2_DocumentCompleteEvent(Me, URL))
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Delegate Sub DWebBrowserEvents2_BeforeNavigate2EventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_BeforeNavigate2Event)
    Public Delegate Sub DWebBrowserEvents2_NavigateComplete2EventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NavigateComplete2Event)
    Public Delegate Sub DWebBrowserEvents2_DocumentCompleteEventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_DocumentCompleteEvent)
    Public Delegate Sub DWebBrowserEvents2_NewWindow2EventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NewWindow2Event)
    Public Delegate Sub DWebBrowserEvents2_TitleChangeEventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_TitleChangeEvent)
    Public Delegate Sub DWebBrowserEvents2_WindowClosingEventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_WindowClosingEvent)

    Public Class DWebBrowserEvents2_BeforeNavigate2Event
        Public uRL As String
        Public cancel As Boolean
        Public Sub New(ByVal uRL As String)
            Me.uRL = uRL
        End Sub
    End Class

    Public Class DWebBrowserEvents2_NavigateComplete2Event
        Public uRL As String
        Public Sub New(ByVal uRL As String)
            Me.uRL = uRL
        End Sub
    End Class

    Public Class DWebBrowserEvents2_DocumentCompleteEvent
        Public pDisp As Object
        Public uRL As String
        Public Sub New(ByVal pDisp As Object, ByVal uRL As String)
            Me.pDisp = pDisp
            Me.uRL = uRL
        End Sub
    End Class

    ' NewWindow2, TitleChange and WindowClosing come from a page's scripts and title, which this
    ' stand-in does not run or read, so they are never raised.
    Public Class DWebBrowserEvents2_NewWindow2Event
        Public ppDisp As Object
        Public cancel As Boolean
    End Class

    Public Class DWebBrowserEvents2_TitleChangeEvent
        Public text As String
    End Class

    Public Class DWebBrowserEvents2_WindowClosingEvent
        Public cancel As Boolean
    End Class

End Namespace
