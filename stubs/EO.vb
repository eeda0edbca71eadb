' Stand-in for the EO.WebBrowser embedded Chromium browser (EO.WebBrowser, EO.WebEngine, EO.Base),
' a renderer that is not rebuilt here. The view draws nothing and runs no script: LoadUrl loads the
' page (see SavedPages), keeps the address and history and raises the view's events; GetHtml and
' GetText answer from that page; EvalScript answers Nothing. Download saves a URL's bytes.
Imports System.IO

Namespace EO.Base
    Public Class ExceptionEventArgs
        Inherits EventArgs
        Public ReadOnly Property ErrorException As Exception

        Public Sub New(ByVal errorException As Exception)
            Me.ErrorException = errorException
        End Sub
    End Class

    Public NotInheritable Class Runtime
        Public Shared Event Exception As EventHandler(Of ExceptionEventArgs)
    End Class
End Namespace

Namespace EO.WebEngine
    Public Class BrowserOptions
        Public Property AllowJavaScript As Boolean
        Public Property LoadImages As Boolean
    End Class

    Public Class EngineOptions
        Public Property CachePath As String
        Public Property CustomUserAgent As String
        Public Property UILanguage As String
        Public ReadOnly Property DefaultBrowserOptions As BrowserOptions

        Public Sub SetDefaultBrowserOptions(ByVal options As BrowserOptions)
            _DefaultBrowserOptions = options
        End Sub
    End Class

    Public Class Engine
        Public ReadOnly Property Options As New EngineOptions

        Public Shared Function Create(ByVal name As String) As Engine
            Return New Engine
        End Function
    End Class
End Namespace

Namespace EO.WebBrowser
    Public Delegate Sub BeforeNavigateHandler(ByVal sender As Object, ByVal e As BeforeNavigateEventArgs)
    Public Delegate Sub LoadCompletedEventHandler(ByVal sender As Object, ByVal e As LoadCompletedEventArgs)
    Public Delegate Sub LoadFailedEventHandler(ByVal sender As Object, ByVal e As LoadFailedEventArgs)
    Public Delegate Sub WebViewClosedEventHandler(ByVal sender As Object, ByVal e As WebViewClosedEventArgs)
    Public Delegate Sub CertificateErrorHandler(ByVal sender As Object, ByVal e As CertificateErrorEventArgs)
    Public Delegate Sub NewWindowHandler(ByVal sender As Object, ByVal e As NewWindowEventArgs)
    Public Delegate Sub BeforeDownloadHandler(ByVal sender As Object, ByVal e As BeforeDownloadEventArgs)
    Public Delegate Sub DownloadEventHandler(ByVal sender As Object, ByVal e As DownloadEventArgs)

    Public Class BeforeNavigateEventArgs
        Inherits EventArgs
        Public ReadOnly Property NewUrl As String

        Friend Sub New(ByVal newUrl As String)
            Me.NewUrl = newUrl
        End Sub
    End Class

    Public Class LoadCompletedEventArgs
        Inherits EventArgs
    End Class

    Public Class LoadFailedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Url As String
        Public ReadOnly Property ErrorMessage As String

        Friend Sub New(ByVal url As String, ByVal errorMessage As String)
            Me.Url = url
            Me.ErrorMessage = errorMessage
        End Sub
    End Class

    Public Class WebViewClosedEventArgs
        Inherits EventArgs
    End Class

    Public Class CertificateErrorEventArgs
        Inherits EventArgs
        Public ReadOnly Property Url As String
    End Class

    Public Class NewWindowEventArgs
        Inherits EventArgs
        Public ReadOnly Property TargetUrl As String
    End Class

    Public Class DownloadItem
        Public Property Url As String
    End Class

    Public Class BeforeDownloadEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As New DownloadItem
        Public Property FilePath As String
        Public Property ShowDialog As Boolean
    End Class

    Public Class DownloadEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Loading is done by the time LoadUrl returns, so a wait on it ends at once.
    ''' </summary>
    Public Class NavigationTask
        Public Function WaitOne() As Boolean
            Return True
        End Function

        Public Function WaitOne(ByVal millisecondsTimeout As Integer) As Boolean
            Return True
        End Function
    End Class

    Public Class WebView
        Private ReadOnly _history As New PageHistory
        Private _html As String = ""

        Public Property Engine As EO.WebEngine.Engine
        Public Property AcceptLanguage As String
        Public ReadOnly Property IsLoading As Boolean

        ''' <summary>
        ''' The page's address; the blank page has none.
        ''' </summary>
        Public ReadOnly Property Url As String = ""

        Public Event IsLoadingChanged As EventHandler
        Public Event BeforeNavigate As BeforeNavigateHandler
        Public Event LoadCompleted As LoadCompletedEventHandler
        Public Event LoadFailed As LoadFailedEventHandler
        Public Event Closed As WebViewClosedEventHandler
        ''' <summary>
        ''' This stub never raises CertificateError, NewWindow, BeforeDownload or Closed.
        ''' EO.WebBrowser raises these on a certificate error, on a page's request for a new window,
        ''' before a download and when the view closes.
        ''' </summary>
        Public Event CertificateError As CertificateErrorHandler
        Public Event NewWindow As NewWindowHandler
        Public Event BeforeDownload As BeforeDownloadHandler
        Public Event DownloadCompleted As DownloadEventHandler

        ''' <summary>
        ''' Create ignores the handle and attaches to no window, whereas EO.WebBrowser's
        ''' WebView.Create hosts the view in that native window.
        ''' </summary>
        Public Sub Create(ByVal handle As IntPtr)
        End Sub

        ''' <summary>
        ''' There is no engine work to pump.
        ''' </summary>
        Public Shared Function DoEvents() As Boolean
            Return False
        End Function

        Public Function LoadUrl(ByVal url As String) As NavigationTask
            _history.Add(url)
            Navigate(url)
            Return New NavigationTask
        End Function

        Public Sub Reload()
            Navigate(_history.Current)
        End Sub

        Public Sub GoBack()
            Navigate(_history.Move(-1))
        End Sub

        Public Sub GoForward()
            Navigate(_history.Move(1))
        End Sub

        ''' <summary>
        ''' StopLoad does nothing here, while the library's StopLoad halts a load in progress.
        ''' </summary>
        Public Sub StopLoad()
        End Sub

        Private Sub Navigate(ByVal url As String)
            If url Is Nothing Then Return
            RaiseEvent BeforeNavigate(Me, New BeforeNavigateEventArgs(url))
            _IsLoading = True
            RaiseEvent IsLoadingChanged(Me, EventArgs.Empty)
            Try
                _html = SavedPages.ReadText(url)
                _Url = If(url = "about:blank", "", url)
                RaiseEvent LoadCompleted(Me, New LoadCompletedEventArgs)
            Catch ex As Exception
                _html = ""
                _Url = url
                RaiseEvent LoadFailed(Me, New LoadFailedEventArgs(url, ex.Message))
            End Try
            _IsLoading = False
            RaiseEvent IsLoadingChanged(Me, EventArgs.Empty)
        End Sub

        Public Function GetHtml() As String
            Return _html
        End Function

        Public Function GetText() As String
            Return SavedPages.PageText(_html)
        End Function

        ''' <summary>
        ''' There is no script engine.
        ''' </summary>
        Public Function EvalScript(ByVal script As String) As Object
            Return Nothing
        End Function

        Public Function EvalScript(ByVal script As String, ByVal wait As Boolean) As Object
            Return Nothing
        End Function

        ''' <summary>
        ''' SetScrollOffset ignores both offsets, while the library scrolls the page to them.
        ''' </summary>
        Public Sub SetScrollOffset(ByVal x As Integer, ByVal y As Integer)
        End Sub

        Public Sub Download(ByVal url As String, ByVal filePath As String)
            File.WriteAllBytes(filePath, SavedPages.ReadBytes(url))
            RaiseEvent DownloadCompleted(Me, New DownloadEventArgs)
        End Sub
    End Class
End Namespace
