' Stand-in for the GeckoFX browser control (Gecko), used by the older frmMain. Like the EO.WebBrowser
' stand-in it draws nothing and runs no script: Navigate loads the page (see SavedPages), keeps the
' address and history and raises the control's events; Document answers from that page.
Namespace Gecko
    Public NotInheritable Class Xpcom
        Public Shared Property ProfileDirectory As String
        Public Shared Property BinDirectory As String

        ''' <summary>
        ''' Only records the path, where GeckoFX starts the XPCOM runtime from that folder.
        ''' </summary>
        Public Shared Sub Initialize(ByVal binDirectory As String)
            Xpcom.BinDirectory = binDirectory
        End Sub
    End Class

    Public Class GeckoPreferences
        Private ReadOnly _values As New Dictionary(Of String, Object)
        Public Shared ReadOnly Property User As New GeckoPreferences

        ''' <summary>
        ''' Values are only kept here, while GeckoFX applies them to the engine.
        ''' </summary>
        Default Public Property Item(ByVal name As String) As Object
            Get
                Dim value As Object = Nothing
                _values.TryGetValue(name, value)
                Return value
            End Get
            Set(ByVal value As Object)
                _values(name) = value
            End Set
        End Property
    End Class

    Public Class GeckoNavigatedEventArgs
        Inherits EventArgs
    End Class

    Public Class GeckoProgressEventArgs
        Inherits EventArgs
        Public ReadOnly Property CurrentProgress As Long
        Public ReadOnly Property MaximumProgress As Long

        Friend Sub New(ByVal current As Long, ByVal maximum As Long)
            CurrentProgress = current
            MaximumProgress = maximum
        End Sub
    End Class

    Public Class GeckoElement
        Private ReadOnly _node As HtmlAgilityPack.HtmlNode

        Friend Sub New(ByVal node As HtmlAgilityPack.HtmlNode)
            _node = node
        End Sub

        Public ReadOnly Property InnerHtml As String
            Get
                Return _node.InnerHtml
            End Get
        End Property

        Public ReadOnly Property OuterHtml As String
            Get
                Return _node.OuterHtml
            End Get
        End Property

        ''' <summary>
        ''' Drops script and style text and trims the result, unlike the DOM textContent that
        ''' GeckoFX gives, which keeps both.
        ''' </summary>
        Public ReadOnly Property TextContent As String
            Get
                Return SavedPages.PageText(_node.OuterHtml)
            End Get
        End Property
    End Class

    Public Class GeckoDocument
        Public ReadOnly Property Body As GeckoElement
        Public ReadOnly Property Links As New List(Of GeckoElement)

        Friend Sub New(ByVal html As String)
            Dim doc As New HtmlAgilityPack.HtmlDocument
            doc.LoadHtml(html)
            Body = New GeckoElement(If(doc.DocumentNode.SelectSingleNode("//body"), doc.DocumentNode))
            Dim anchors = doc.DocumentNode.SelectNodes("//a[@href]")
            If anchors IsNot Nothing Then Links.AddRange(anchors.Select(Function(a) New GeckoElement(a)))
        End Sub
    End Class

    Public Class GeckoWindow
        ''' <summary>
        ''' Does nothing here, while GeckoFX scrolls the page.
        ''' </summary>
        Public Sub ScrollTo(ByVal x As Integer, ByVal y As Integer)
        End Sub
    End Class

    Public Class GeckoWebBrowser
        Inherits Control
        Private ReadOnly _history As New PageHistory

        Public Property UseHttpActivityObserver As Boolean
        Public ReadOnly Property Url As New Uri("about:blank")
        Public ReadOnly Property Document As GeckoDocument
        Public ReadOnly Property Window As New GeckoWindow
        Public ReadOnly Property IsBusy As Boolean
        Public ReadOnly Property StatusText As String = ""

        Public Event Navigating As EventHandler(Of Events.GeckoNavigatingEventArgs)
        Public Event Navigated As EventHandler(Of GeckoNavigatedEventArgs)
        Public Event DocumentCompleted As EventHandler
        Public Event ProgressChanged As EventHandler(Of GeckoProgressEventArgs)
        Public Event StatusTextChanged As EventHandler

        Public Sub Navigate(ByVal url As String)
            _history.Add(url)
            Load(url)
        End Sub

        Public Sub GoBack()
            Load(_history.Move(-1))
        End Sub

        Public Sub GoForward()
            Load(_history.Move(1))
        End Sub

        ''' <summary>
        ''' Loads the page again.
        ''' </summary>
        Public Overrides Sub Refresh()
            Load(_history.Current)
        End Sub

        Public Sub [Stop]()
        End Sub

        ''' <summary>
        ''' Finishes and raises its events on the calling thread before the navigating call returns,
        ''' while GeckoFX loads asynchronously and raises them later.
        ''' </summary>
        Private Sub Load(ByVal url As String)
            If url Is Nothing Then Return
            Dim uri As New Uri(url)
            RaiseEvent Navigating(Me, New Events.GeckoNavigatingEventArgs)
            _IsBusy = True
            RaiseEvent ProgressChanged(Me, New GeckoProgressEventArgs(0, 1))
            Dim html As String
            Try
                html = SavedPages.ReadText(url)
                _StatusText = ""
            Catch ex As Exception
                html = ""
                _StatusText = ex.Message
            End Try
            _Url = uri
            _Document = New GeckoDocument(html)
            RaiseEvent Navigated(Me, New GeckoNavigatedEventArgs)
            RaiseEvent ProgressChanged(Me, New GeckoProgressEventArgs(1, 1))
            _IsBusy = False
            RaiseEvent StatusTextChanged(Me, EventArgs.Empty)
            RaiseEvent DocumentCompleted(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace

Namespace Gecko.Events
    Public Class GeckoNavigatingEventArgs
        Inherits EventArgs
    End Class
End Namespace
