' Stands in for the browser's HTML document object model (mshtml), which exists only on Windows.
' No page is fetched or drawn, so the document holds no frames and no elements: every frame and
' element collection is empty, script is not run, and written text is not shown. The cookie
' keeps what the program assigns to it.
Namespace Global.mshtml

    Public Interface IHTMLDocument2
        ReadOnly Property frames As FramesCollection
        ReadOnly Property all As IHTMLElementCollection
        ReadOnly Property parentWindow As IHTMLWindow2
        ReadOnly Property body As IHTMLElement
        Property cookie As String
        Sub writeln(ByVal text As String)
    End Interface

    Public Interface HTMLDocument
        Inherits IHTMLDocument2
    End Interface

    Public Interface IHTMLWindow2
        Property name As String
        ReadOnly Property document As IHTMLDocument2
        Function execScript(ByVal code As String, ByVal language As String) As Object
    End Interface

    Public Interface IHTMLElementCollection
        Inherits System.Collections.IEnumerable
        ReadOnly Property length As Integer
        Default ReadOnly Property item(ByVal name As Object, Optional ByVal index As Object = Nothing) As Object
        Function tags(ByVal tagName As Object) As IHTMLElementCollection
    End Interface

    Public Interface IHTMLElement
        ReadOnly Property id As String
        Property innerHTML As String
        ReadOnly Property outerHTML As String
    End Interface

    Public Interface IHTMLInputElement
        ReadOnly Property name As String
        Property value As String
        Property disabled As Boolean
        ReadOnly Property outerHTML As String
        Sub click()
    End Interface

    Public Interface IHTMLScriptElement
        Property text As String
    End Interface

    Public Interface IHTMLAnchorElement
        ReadOnly Property href As String
    End Interface

    Public Class HTMLDocumentClass
        Implements HTMLDocument

        Private ReadOnly _frames As FramesCollection
        Private ReadOnly _all As New HTMLElementCollectionClass
        Private ReadOnly _parentWindow As IHTMLWindow2
        Private _cookie As String = ""

        Public Sub New()
            _frames = New FramesCollection(Me)
            _parentWindow = New HTMLWindow2Class(Me)
        End Sub

        Public ReadOnly Property frames As FramesCollection Implements IHTMLDocument2.frames
            Get
                Return _frames
            End Get
        End Property

        Public ReadOnly Property all As IHTMLElementCollection Implements IHTMLDocument2.all
            Get
                Return _all
            End Get
        End Property

        Public ReadOnly Property parentWindow As IHTMLWindow2 Implements IHTMLDocument2.parentWindow
            Get
                Return _parentWindow
            End Get
        End Property

        ' The document holds no elements, so it has no body either.
        Public ReadOnly Property body As IHTMLElement Implements IHTMLDocument2.body
            Get
                Return Nothing
            End Get
        End Property

        Public Property cookie As String Implements IHTMLDocument2.cookie
            Get
                Return _cookie
            End Get
            Set(ByVal value As String)
                _cookie = value
            End Set
        End Property

        ' Written text would be parsed and drawn by the renderer, which this stand-in is not.
        Public Sub writeln(ByVal text As String) Implements IHTMLDocument2.writeln
        End Sub
    End Class

    Public Class HTMLWindow2Class
        Implements IHTMLWindow2

        Private ReadOnly _document As IHTMLDocument2

        Public Sub New(ByVal document As IHTMLDocument2)
            _document = document
        End Sub

        Public Property name As String = "" Implements IHTMLWindow2.name

        Public ReadOnly Property document As IHTMLDocument2 Implements IHTMLWindow2.document
            Get
                Return _document
            End Get
        End Property

        ' There is no script engine here: the script is not run.
        Public Function execScript(ByVal code As String, ByVal language As String) As Object Implements IHTMLWindow2.execScript
            Return Nothing
        End Function
    End Class

    ' The frames of a document, reached as document.frames; Document is the document they belong
    ' to. The stand-in document has none.
    Public Class FramesCollection
        Private ReadOnly _Document As IHTMLDocument2

        Public Sub New(ByVal document As IHTMLDocument2)
            _Document = document
        End Sub

        Public ReadOnly Property Document As IHTMLDocument2
            Get
                Return _Document
            End Get
        End Property

        Public ReadOnly Property length As Integer
            Get
                Return 0
            End Get
        End Property

        Default Public ReadOnly Property item(ByVal index As Object) As IHTMLWindow2
            Get
                Throw New ArgumentOutOfRangeException("index", "The document has no frames.")
            End Get
        End Property
    End Class

    ' An element collection of a document that holds no elements: it is empty, and so is every
    ' collection of its tags.
    Public Class HTMLElementCollectionClass
        Implements IHTMLElementCollection

        Public ReadOnly Property length As Integer Implements IHTMLElementCollection.length
            Get
                Return 0
            End Get
        End Property

        Default Public ReadOnly Property item(ByVal name As Object, Optional ByVal index As Object = Nothing) As Object Implements IHTMLElementCollection.item
            Get
                Return Nothing
            End Get
        End Property

        Public Function tags(ByVal tagName As Object) As IHTMLElementCollection Implements IHTMLElementCollection.tags
            Return Me
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New Object() {}.GetEnumerator()
        End Function
    End Class

End Namespace
