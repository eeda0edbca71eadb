''' <summary>
''' Checks how the shared main form stands once started and how its private steps behave: the trial
''' state on opening, where Start stops, how gathered pins are collected and stored, and how the
''' licence check refuses keys. Private fields and methods are reached through Ui.GetPrivate and
''' Ui.CallPrivate, and every read or call on the form goes through Ui.Run or Ui.Thrown. The form,
''' user settings and Pins table are shared with MainWindowTests, so the tests reset arrIDs,
''' strPrevGatheredID, the Pins table or the licence key before or after using them.
''' </summary>
<Collection("MainWindow")>
Public Class StartTests
    Private ReadOnly _window As MainWindow

    Public Sub New(ByVal window As MainWindow)
        _window = window
    End Sub

    <Fact>
    Public Sub Start_opens_the_main_window_in_trial_with_the_page_loaded_and_Start_enabled()
        Dim form As App.Licensing.MainForm = _window.Form
        Assert.True(Ui.Run(Function() form.btnStart.Enabled))
        ' Start is enabled and the log shows the first page finished loading.
        Assert.Contains("Finished loading.", Ui.Run(Function() form.txtLog.Text))
        Assert.Equal("Pinterest Downloader v3.1.0", Ui.Run(Function() form.Text))
        ' The trial holds the download amount at 5.
        Assert.Equal("5", Ui.Run(Function() form.txtDownloadAmount.Text))
        Assert.True(Ui.Run(Function() form.BuyNowToolStripMenuItem.Available))
        Assert.Equal("https://www.pinterest.com/", Ui.Run(Function() form.txtURL.Text))
        ' No loading form may stay open once the main window is up.
        Assert.Empty(Ui.Run(Function() Application.OpenForms.OfType(Of App.Licensing.LoadingForm).ToList()))
        Assert.True(_window.Server.Asked("/updates.php"))
        Assert.Equal(2, Ui.Run(Function() Bridedor.DBGetVersion()))
    End Sub

    <Fact>
    Public Sub Start_stops_at_its_first_step_for_want_of_the_hidden_button_text()
        ' btnStart_Click compares the button's caption with StringTable.CachedText272, a hidden text
        ' that is not shipped.
        Dim form As App.Licensing.MainForm = _window.Form
        Dim thrown As Exception = Ui.Thrown(Sub()
                                                form.txtSearch.Text = "cats"
                                                form.txtDestinationFolder.Text = Path.GetTempPath()
                                                form.btnStart.PerformClick()
                                            End Sub)
        Assert.IsType(Of ArgumentNullException)(thrown)
        ' The stack trace places the failure in the caption comparison rather than anywhere later
        ' in the start step.
        Assert.Contains("StartsWith", thrown.StackTrace)
        Assert.Null(App.Resources2.StringTable.CachedText272())
    End Sub

    <Fact>
    Public Sub Gathered_pins_are_kept_once_each_and_stored_with_their_counts_for_sorting()
        Dim form As App.Licensing.MainForm = _window.Form
        Dim page As String = Path.GetTempFileName()
        ' The page mixes cases: relative and absolute pin links, a board link that is not a pin,
        ' and a like count written with a thousands separator.
        File.WriteAllText(page, "<html><body>" &
            Pin("/pin/111/", 10, 3) & Pin("/pin/222/", 5, 7) & Pin("https://www.pinterest.com/pin/333/", 20, 1) & Pin("/board/444/", 9, 9) & Pin("/pin/555/", "1,234", 2) &
            "</body></html>")
        Dim arrIDs As Func(Of ArrayList) = Function() CType(Ui.GetPrivate(form, "arrIDs"), ArrayList)
        Dim ids As Func(Of String) = Function() String.Join(" ", arrIDs().ToArray())
        Ui.Run(Sub()
                   CType(Ui.GetPrivate(form, "webView1"), EO.WebBrowser.WebView).LoadUrl(New Uri(page).AbsoluteUri)
                   ' arrIDs and strPrevGatheredID are cleared so pins gathered earlier cannot hide
                   ' these.
                   arrIDs().Clear()
                   form.GetType().GetField("strPrevGatheredID", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, "")
                   Ui.CallPrivate(form, "GetLinks", 0)
                   ' GetLinks runs twice over the same page, yet each pin must appear once in the
                   ' result.
                   Ui.CallPrivate(form, "GetLinks", 0)
               End Sub)
        ' Each entry is ID, repins, likes and then x. For example, 222 with 5 likes and 7 repins
        ' gives "222,7,5,x", and "1,234" likes becomes 1234. The board link is left out, and the
        ' absolute link yields 333.
        Assert.Equal("111,3,10,x 222,7,5,x 333,1,20,x 555,2,1234,x", Ui.Run(ids))

        ' SortPins stores the entries, a blank one being a pin to skip; reading them back in order goes
        ' through DBFillArrayList, whose SQL needs the hidden text CachedText58 between its parts.
        Dim thrown As Exception = Ui.Thrown(Sub()
                                                arrIDs().Clear()
                                                ' The blank entry sits between real pins and must be
                                                ' skipped when storing.
                                                arrIDs().AddRange({"111,3,10,x", "", "222,7,5,x", "333,1,20,x"})
                                                Bridedor.DBDelete("Pins", "")
                                                form.chkSortResultsByRepins.Checked = True
                                                Ui.CallPrivate(form, "SortPins")
                                            End Sub)
        ' The error comes only when reading back, so the rows SortPins stored stay in the table to
        ' be checked directly.
        Assert.IsType(Of Data.SQLite.SQLiteException)(thrown)
        Assert.Contains("DBFillArrayList", thrown.StackTrace)
        For Each order As String In {"Repins", "Likes"}
            Dim sorted As New List(Of String)
            Ui.Run(Sub()
                       Using cmd As Data.SQLite.SQLiteCommand = Bridedor.conn.CreateCommand()
                           cmd.CommandText = "SELECT ID FROM Pins ORDER BY " & order & " DESC"
                           Using reader As Data.SQLite.SQLiteDataReader = cmd.ExecuteReader()
                               While reader.Read()
                                   sorted.Add(reader.GetString(0))
                               End While
                           End Using
                       End Using
                   End Sub)
            ' By repins 7, 3, 1 gives 222 111 333; by likes 20, 10, 5 gives 333 111 222. Exactly
            ' three rows means the blank entry was not stored.
            Assert.Equal(If(order = "Repins", "222 111 333", "333 111 222"), String.Join(" ", sorted))
        Next
    End Sub

    Private Shared Function Pin(ByVal href As String, ByVal likes As String, ByVal repins As Integer) As String
        ' Likes are taken as a string so counts such as "1,234" can be written as they appear on
        ' the page.
        Return "<div><div><div><a class=""pinImageWrapper"" href=""" & href & """></a></div></div>" &
               "<em class=""likeCountSmall"">" & likes & "</em><em class=""repinCountSmall"">" & repins & "</em></div>"
    End Function

    <Fact>
    Public Sub GetReg_refuses_a_missing_key_and_a_key_the_licence_server_refuses()
        Dim form As App.Licensing.MainForm = _window.Form
        ' MainWindow.Open left no licence key, so GetReg returns False.
        Assert.False(Ui.Run(Function() CBool(Ui.CallPrivate(form, "GetReg"))))

        ' The server has no licence for this key and refuses it. Finally clears the key so later
        ' tests and Open start unlicensed.
        My.MySettings.Default.strLicenceKey = "KEY-1"
        Try
            Assert.False(Ui.Run(Function() CBool(Ui.CallPrivate(form, "GetReg"))))
            Assert.True(_window.Server.Asked("getregdetails.php?key=KEY-1"))
        Finally
            My.MySettings.Default.strLicenceKey = ""
        End Try
    End Sub

End Class
