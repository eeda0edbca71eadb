' Part of the browser stand-ins (EO.WebBrowser and Gecko): how a page is loaded. With the
' environment variable STUB_SAVED_PAGES naming a folder of saved pages on this machine, a URL is read
' from the file that stands for its host and path there ("https://www.example.com/a/b" is
' "<folder>/www.example.com/a/b", and a path that ends in "/" or names a folder is its
' "index.html"). Otherwise the URL is fetched (http, https, file).
Imports System.IO
Imports System.Net

Friend Module SavedPages
    Public Function ReadBytes(ByVal url As String) As Byte()
        Dim folder As String = Environment.GetEnvironmentVariable("STUB_SAVED_PAGES")
        Dim uri As New Uri(url)
        If String.IsNullOrEmpty(folder) OrElse uri.IsFile Then
            Using client As New WebClient
                Return client.DownloadData(uri)
            End Using
        End If
        Dim file As String = Path.Combine(folder, uri.Host & Uri.UnescapeDataString(uri.AbsolutePath))
        If file.EndsWith("/") OrElse Directory.Exists(file) Then file = Path.Combine(file, "index.html")
        Return IO.File.ReadAllBytes(file)
    End Function

    Public Function ReadText(ByVal url As String) As String
        If url = "about:blank" Then Return "<html><body></body></html>"
        Return Text.Encoding.UTF8.GetString(ReadBytes(url))
    End Function

    ''' <summary>
    ''' The text a reader sees: the body without its tags, scripts and styles.
    ''' </summary>
    Public Function PageText(ByVal html As String) As String
        Dim doc As New HtmlAgilityPack.HtmlDocument
        doc.LoadHtml(html)
        Dim hidden = doc.DocumentNode.SelectNodes("//script|//style")
        If hidden IsNot Nothing Then
            For Each node In hidden
                node.Remove()
            Next
        End If
        Return WebUtility.HtmlDecode(doc.DocumentNode.InnerText).Trim()
    End Function
End Module

''' <summary>
''' The addresses a browser stand-in has visited, for Back and Forward.
''' </summary>
Friend Class PageHistory
    Private ReadOnly _urls As New List(Of String)
    Private _index As Integer = -1

    Public Sub Add(ByVal url As String)
        _urls.RemoveRange(_index + 1, _urls.Count - _index - 1)
        _urls.Add(url)
        _index = _urls.Count - 1
    End Sub

    Public ReadOnly Property Current As String
        Get
            Return If(_index < 0, Nothing, _urls(_index))
        End Get
    End Property

    ''' <summary>
    ''' Moves by the step and answers the address there, or Nothing past either end.
    ''' </summary>
    Public Function Move(ByVal stepBy As Integer) As String
        If _index + stepBy < 0 OrElse _index + stepBy >= _urls.Count Then Return Nothing
        _index += stepBy
        Return _urls(_index)
    End Function
End Class
