' Runs a page-gathering job in an embedded EO WebView on the UI thread and builds an error report
' on demand. The Start click checks its inputs and calls DoMain. DoMain then runs search, scroll
' gathering, stats, sorting and download in order, and skips each later phase once blnStopped is
' set. Gathering parses the page HTML with HtmlAgilityPack and stores entries in arrIDs, using
' strPrevGatheredID, intSuccessiveNoNewIDsFound and blnStopGathering as shared state. Every wait
' is a polling loop that calls Application.DoEvents, and that is how Stop and Pause clicks reach
' blnStopped and blnPaused while a run is in progress.
#Region "Imports"
Imports System.Net.WebRequestMethods
Imports System.IO
Imports System.Threading
Imports System.Security.Permissions
Imports Nevron.UI.WinForm.Controls
Imports EO.WebBrowser
Imports EO.WebEngine
Imports Gibraltar.Agent
Imports System.Management
Imports System.Environment
Imports System.Type
Imports System.Reflection.Assembly
Imports System.AppDomain
Imports System.Data.SQLite
Imports App.Resources2
Imports Bridedor

#End Region

Namespace App.Licensing
Partial Public Class MainForm
    Inherits Form

#Region "Error Handling"
    ''' <summary>
    ''' Builds an error report. It traces the current page, saves a screenshot to the program data
    ''' folder, runs bwGeneral to completion with CachedText264 as its single parameter, and then
    ''' shows ErrorForm modally. blnManual selects the form's compact layout.
    ''' </summary>
    Private Sub GenerateError(ByVal blnManual As Boolean)
        Dim strParams(0) As String

        Me.Cursor = Cursors.WaitCursor

        ' Reading Url or GetHtml can throw when no page is loaded, and any such failure is ignored
        ' so that the report still gets its screenshot and form.
        Try
            Trace.TraceInformation(StringTable.CachedText269())
            Trace.TraceInformation(StringTable.CachedText270() & webView1.Url.ToString)
            Trace.TraceInformation(StringTable.CachedText271() & webView1.GetHtml)
        Catch

        End Try

        TakeScreenshotPrivate(strProgramDataFolder & StringTable.CachedText55())

        strParams(0) = StringTable.CachedText264()

        ' CancelAsync only requests a stop, so the loop below must wait until the worker is really
        ' idle, because RunWorkerAsync throws while the worker is busy.
        If bwGeneral.IsBusy Then
            bwGeneral.CancelAsync()
        End If

        Do While bwGeneral.IsBusy = True
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop

        bwGeneral.RunWorkerAsync(strParams)

        ' Waits for the worker synchronously while pumping messages, so the form opens only after
        ' the worker has finished its part of the report.
        Do While bwGeneral.IsBusy = True
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop

        Dim SendError As New ErrorForm
        SendError.UseCompactLayout = blnManual
        SendError.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        SendError.Dispose()

        Me.Cursor = Cursors.Default
    End Sub
#End Region


    ''' <summary>
    ''' The button text works as a state switch. The start text (CachedText272) runs a whole job,
    ''' the running text (CachedText277) asks for a stop and changes the label to CachedText280, and
    ''' any other text only sets blnStopped again.
    ''' </summary>
    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        If btnStart.Text.StartsWith(StringTable.CachedText272()) Then
            Trace.TraceInformation(StringTable.CachedText273())

            txtAnalyzeAmount.Text = txtAnalyzeAmount.Text.Trim
            txtDestinationFolder.Text = txtDestinationFolder.Text.Trim
            txtDownloadAmount.Text = txtDownloadAmount.Text.Trim

            ' A destination equal to CachedText86 is rejected. Any other path is created if it is
            ' missing, before the amounts are checked.
            If txtDestinationFolder.Text = StringTable.CachedText86() Then
                MsgBox(StringTable.CachedText274())
                txtDestinationFolder.Focus()
                Exit Sub
            Else
                If Not System.IO.Directory.Exists(txtDestinationFolder.Text) Then
                    System.IO.Directory.CreateDirectory(txtDestinationFolder.Text)
                End If
            End If

            If Not IsNumeric(txtDownloadAmount.Text) Then
                MsgBox(StringTable.CachedText275())
                txtDownloadAmount.Focus()
                Exit Sub
            End If

            ' A non-numeric analyse amount does not block the run; it is silently replaced with
            ' CachedText276.
            If Not IsNumeric(txtAnalyzeAmount.Text) Then txtAnalyzeAmount.Text = StringTable.CachedText276()

            btnStart.Text = StringTable.CachedText277()

            blnStopped = False
            SaveSettings()

            ' Clearing arrIDs and calling DBDelete makes each run start from an empty list.
            arrIDs.Clear()
            DBDelete(StringTable.CachedText278(), StringTable.CachedText86())

            ' DoMain blocks inside this handler until the job ends. A second click is handled by
            ' the DoEvents calls in its loops, which re-enter this handler and take the ElseIf
            ' branch that sets blnStopped.
            DoMain()

            My.Settings.Save()

            ' The label and a full progress bar are restored whether the run finished or was
            ' stopped.
            btnStart.Text = StringTable.CachedText272()
            NProgressBar1.Properties.Value = NProgressBar1.Properties.Maximum

            Exit Sub
        ElseIf btnStart.Text.StartsWith(StringTable.CachedText277()) Then
            Trace.TraceInformation(StringTable.CachedText279())

            btnStart.Text = StringTable.CachedText280()
            blnStopped = True
        Else
            Trace.TraceInformation(StringTable.CachedText281())
            blnStopped = True
        End If
    End Sub


    ''' <summary>
    ''' Every phase checks blnStopped first, so a stop set during one phase skips all the phases
    ''' after it. The final branch then reports either completion or a stop.
    ''' </summary>
    Private Sub DoMain()
        If Not blnStopped Then
            If LCase(cboSource.SelectedItem.ToString).Contains(StringTable.CachedText282()) Then
                NProgressBar1.Properties.Text = StringTable.CachedText283()
            ElseIf LCase(cboSource.SelectedItem.ToString).Contains(StringTable.CachedText284()) Then
                NProgressBar1.Properties.Text = StringTable.CachedText285()
            End If

            txtLog.AppendText(StringTable.CachedText286() & NProgressBar1.Properties.Text)

            DoSearch()
        End If

        ' The counter is reset before gathering, and it is read at the end only for the
        ' CachedText284 source and only when it is above zero.
        intGlobal_SkipPreviouslyDownloaded = 0

        If Not blnStopped Then
            NProgressBar1.Properties.Text = StringTable.CachedText287()
            DoStartGatheringSCROLL()
        End If

        If Not blnStopped Then
            NProgressBar1.Properties.Text = StringTable.CachedText288()
            txtLog.AppendText(StringTable.CachedText286() & NProgressBar1.Properties.Text)
            FetchPinStats()
        End If

        If Not blnStopped Then
            NProgressBar1.Properties.Text = StringTable.CachedText289()
            txtLog.AppendText(StringTable.CachedText286() & NProgressBar1.Properties.Text)
            SortPins()
        End If

        If Not blnStopped Then
            NProgressBar1.Properties.Text = StringTable.CachedText290()

            ' tmrCheckHang is enabled only for the duration of DownloadPins.
            tmrCheckHang.Enabled = True
            DownloadPins()
            tmrCheckHang.Enabled = False

            NProgressBar1.Properties.Text = StringTable.CachedText291()
            txtLog.AppendText(StringTable.CachedText292())
        Else
            Trace.TraceInformation(StringTable.CachedText293())
            NProgressBar1.Properties.Text = StringTable.CachedText294()
            txtLog.AppendText(StringTable.CachedText295())
        End If

        If LCase(cboSource.SelectedItem.ToString).Contains(StringTable.CachedText284()) And intGlobal_SkipPreviouslyDownloaded > 0 Then
            MsgBox(intGlobal_SkipPreviouslyDownloaded & StringTable.CachedText296())
        End If
    End Sub

    ''' <summary>
    ''' Cleans up the search text and board URL, loads CachedText133 and then the target page, and
    ''' polls until one of the marker strings appears in the HTML or blnStopped is set. A page
    ''' detected as another language stops the job.
    ''' </summary>
    Private Sub DoSearch()
        txtSearch.Text = Replace(txtSearch.Text.Trim, StringTable.CachedText297(), StringTable.CachedText86())
        Trace.TraceInformation(StringTable.CachedText298() & txtSearch.Text)

        txtBoardURL.Text = Replace(txtBoardURL.Text.Trim, StringTable.CachedText297(), StringTable.CachedText86())
        Trace.TraceInformation(StringTable.CachedText299() & txtBoardURL.Text)

        ' A board URL that starts with CachedText300 gets the CachedText301 prefix before it is
        ' loaded.
        If txtBoardURL.Text.StartsWith(StringTable.CachedText300()) Then txtBoardURL.Text = StringTable.CachedText301() & txtBoardURL.Text

        webView1.LoadUrl(StringTable.CachedText133()).WaitOne()

        If LCase(cboSource.SelectedItem.ToString).Contains(StringTable.CachedText282()) Then
            ' When blnIsZalnezoPC is set, the search text is ignored and the fixed address in
            ' CachedText302 is loaded instead.
            If blnIsZalnezoPC Then
                webView1.LoadUrl(StringTable.CachedText302()).WaitOne()
            Else
                ' In the search text, CachedText58 is replaced by CachedText304 before the text is
                ' appended to the CachedText303 address.
                webView1.LoadUrl(StringTable.CachedText303() & Replace(txtSearch.Text, StringTable.CachedText58(), StringTable.CachedText304())).WaitOne()
            End If
        ElseIf LCase(cboSource.SelectedItem.ToString).Contains(StringTable.CachedText284()) Then
            ' The board load waits at most 10000 ms. Slower loads are covered by the polling loop
            ' below.
            webView1.LoadUrl(txtBoardURL.Text).WaitOne(10000)
        End If

        Trace.TraceInformation(StringTable.CachedText305())
        ' The loop has no timeout. It ends only when CachedText166, CachedText163, CachedText307
        ' or CachedText308 is found in the HTML, or when blnStopped is set.
        Do While Not blnStopped And Not TextExists(StringTable.CachedText166(), True, StringTable.CachedText86(), Nothing)
            Application.DoEvents()
            Threading.Thread.Sleep(10)

            If TextExists(StringTable.CachedText163(), True, StringTable.CachedText86(), Nothing) Then
                Trace.TraceInformation(StringTable.CachedText306())
                Exit Do
            End If

            If TextExists(StringTable.CachedText307(), True, StringTable.CachedText86(), Nothing) OrElse TextExists(StringTable.CachedText308(), True, StringTable.CachedText86(), Nothing) Then
                Exit Do
            End If
        Loop

        Trace.TraceInformation(StringTable.CachedText309())

        TextExists(StringTable.CachedText310(), True, StringTable.CachedText86(), Nothing)

        ' Setting blnStopped here makes DoMain skip every remaining phase.
        If IsForeignLanguage() Then
            Trace.TraceInformation(StringTable.CachedText311())
            MsgBox(StringTable.CachedText312())
            blnStopped = True
        End If
    End Sub


    ''' <summary>
    ''' Returns True when the script CachedText313 yields a two-character code other than
    ''' CachedText204, or when any of the listed phrases appears in the visible page text. Any
    ''' exception gives False.
    ''' </summary>
    Private Function IsForeignLanguage() As Boolean
        Try
            Dim strLang As String = webView1.EvalScript(StringTable.CachedText313())
            Trace.TraceInformation(StringTable.CachedText314() & strLang & StringTable.CachedText315() & Len(strLang))

            ' Only a result of exactly two characters is checked here. For example, a
            ' five-character value skips this test and goes on to the phrase checks.
            If Len(strLang) = 2 And LCase(strLang) <> StringTable.CachedText204() Then
                Trace.TraceInformation(StringTable.CachedText316())
                Return True
            End If

            ' Or does not short-circuit, so every TextExists call runs and each one reads the page
            ' text again.
            If TextExists(StringTable.CachedText317(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText318(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText319(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText320(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText321(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText322(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText323(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText324(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText325(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText326(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText319(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText327(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText328(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText329(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText330(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText331(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText332(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText333(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText334(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText335(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText336(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText337(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText338(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText339(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText340(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText341(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText342(), False, StringTable.CachedText86(), Nothing) Or
                TextExists(StringTable.CachedText343(), False, StringTable.CachedText86(), Nothing) Then
                Trace.TraceInformation(StringTable.CachedText344())
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each pass collects links with GetLinks, finds the last ID on the page, scrolls, and polls
    ''' until new content replaces that ID. Passes repeat until arrIDs reaches the analyse amount, a
    ''' scroll fails, blnStopped is set, or GetLinks sets blnStopGathering.
    ''' </summary>
    Private Sub DoStartGatheringSCROLL()
        Trace.TraceInformation(StringTable.CachedText345() & webView1.Url.ToString)
        Trace.TraceInformation(StringTable.CachedText346())

        Dim strLastIDOnPage As String
        Dim intScrollingRetry As Integer
        Dim blnScrollingSuccess As Boolean
        Dim tsLastIncrement As Date
        Dim strOriginalID As String
        Dim intCurrentCount As Integer
        Dim intTooSoonCounter As Integer

        ' The limit is so high that the count check below ends scrolling only on an extremely
        ' large page.
        Dim intFailsafeCounter As Integer = 9999999

        blnStopGathering = False
        blnStopped = False
        strPrevGatheredID = StringTable.CachedText86()
        intSuccessiveNoNewIDsFound = 0

        NProgressBar1.Properties.Text = StringTable.CachedText347() & arrIDs.Count


        If Not IsNumeric(txtDownloadAmount.Text) Then
            ' The amounts are stored as text, and the implicit conversions below turn them into
            ' numbers.
            txtDownloadAmount.Text = 100
        End If

        ' The progress maximum is the analyse amount, so the value set further down must stay at
        ' or below it.
        NProgressBar1.Properties.Maximum = txtAnalyzeAmount.Text

        Do
            CheckPaused()
            If Not blnStopped Then

                '********************************************************************LOAD UP URLS
                GetLinks(intTooSoonCounter)
                NProgressBar1.Properties.Text = StringTable.CachedText348() & arrIDs.Count & StringTable.CachedText349() & txtAnalyzeAmount.Text
                txtLog.AppendText(StringTable.CachedText286() & NProgressBar1.Properties.Text)
                NProgressBar1.Properties.Value = arrIDs.Count

                blnScrollingSuccess = True
                Trace.TraceInformation(StringTable.CachedText350())
                intCurrentCount = GetIdCountOnPage()

                ' strOriginalID is assigned here only so that it can be traced.
                strOriginalID = StringTable.CachedText351()

                Trace.TraceInformation(StringTable.CachedText352() & intCurrentCount)
                Trace.TraceInformation(StringTable.CachedText353() & strOriginalID)
                Trace.TraceInformation(StringTable.CachedText354() & blnStopped)

                tsLastIncrement = Now

                CheckPaused()

' This is the target of the GoTo in the followers retry, which repeats the scroll from the point
' of reading the last ID.
GETLASTID:
                ' This is a late-bound call on the result of script CachedText356, and its result
                ' is used as a Boolean. When it is false, the first element of a member call on
                ' the last gathered entry is used instead.
                If CallByName(webView1.EvalScript(StringTable.CachedText356()), StringTable.CachedText357(), CallType.Get, StringTable.CachedText358()) Then
                    strLastIDOnPage = GetLastIDOnPage()
                ElseIf arrIDs.Count > 0 Then
                    strLastIDOnPage = CallByName(arrIDs(arrIDs.Count - 1), StringTable.CachedText359(), CallType.Get, StringTable.CachedText71())(0)
                End If

                ' strLastIDOnPage is declared outside the loop, so if neither branch above assigns
                ' it, the value from the previous pass is kept.
                If strLastIDOnPage <> StringTable.CachedText86() Then
                    ' Sources other than CachedText284 run script CachedText370 when any listed
                    ' page condition holds. Otherwise a script built from the lowercased last ID
                    ' is run.
                    If Not LCase(cboSource.SelectedItem.ToString).Contains(StringTable.CachedText284()) And
                        (CallByName(webView1.EvalScript(StringTable.CachedText356()), StringTable.CachedText357(), CallType.Get, StringTable.CachedText360()) Or
                        CallByName(webView1.EvalScript(StringTable.CachedText356()), StringTable.CachedText357(), CallType.Get, StringTable.CachedText361()) Or
                        CallByName(webView1.EvalScript(StringTable.CachedText356()), StringTable.CachedText357(), CallType.Get, StringTable.CachedText362()) Or
                        CallByName(webView1.EvalScript(StringTable.CachedText356()), StringTable.CachedText363(), CallType.Get, StringTable.CachedText364()) Or
                        CallByName(webView1.EvalScript(StringTable.CachedText356()), StringTable.CachedText363(), CallType.Get, StringTable.CachedText365()) Or
                        TextExists(StringTable.CachedText366(), True, StringTable.CachedText86(), Nothing) Or
                        CallByName(webView1.EvalScript(StringTable.CachedText356()), StringTable.CachedText357(), CallType.Get, StringTable.CachedText367()) Or
                        CallByName(webView1.EvalScript(StringTable.CachedText356()), StringTable.CachedText357(), CallType.Get, StringTable.CachedText368()) Or
                        CallByName(webView1.EvalScript(StringTable.CachedText356()), StringTable.CachedText357(), CallType.Get, StringTable.CachedText369())) Then
                        webView1.EvalScript(StringTable.CachedText370())
                        WaitSeconds(1)
                    Else
                        Dim strScript As String = webView1.EvalScript(StringTable.CachedText371() & LCase(strLastIDOnPage) & StringTable.CachedText372(), False)
                        Trace.TraceInformation(StringTable.CachedText373() & strScript)
                    End If

                    Trace.TraceInformation(StringTable.CachedText374())
                    ' Waits while CachedText375 is present in the page text, for example while a
                    ' loading notice is shown.
                    While TextExists(StringTable.CachedText375(), False, StringTable.CachedText86(), Nothing) And Not blnStopped
                        Application.DoEvents()
                        Threading.Thread.Sleep(10)
                    End While
                    Trace.TraceInformation(StringTable.CachedText376())

                    ' WebView.DoEvents is pumped until it returns False, so that pending engine
                    ' work is finished before polling starts.
                    While WebView.DoEvents()
                        Application.DoEvents()
                        Threading.Thread.Sleep(10)
                    End While

                    tsLastIncrement = Now

                    ' Polls every 100 ms until the last ID changes. The checks below end the wait
                    ' early, and only the followers retry resets tsLastIncrement, because it
                    ' passes through the GoTo.
                    While GetLastIDOnPage() = strLastIDOnPage And Not blnStopped
                        WaitMilliseconds(100)

                        If GetIdCountOnPage() >= intFailsafeCounter Then
                            Trace.TraceInformation(StringTable.CachedText377())
                            blnScrollingSuccess = False
                            Exit While
                        End If

                        ' On followers or following pages, a stall longer than 5 seconds scrolls
                        ' to the bottom and retries. The third stall ends gathering, and the GoTo
                        ' skips the later checks.
                        If IsFollowersOrFollowingPage() And SecondsSince(tsLastIncrement) > 5 Then
                            Trace.TraceInformation(StringTable.CachedText378())
                            intScrollingRetry += 1
                            If intScrollingRetry >= 3 Then
                                blnScrollingSuccess = False
                                Exit While
                            End If
                            ' An offset far past any page height scrolls to the bottom.
                            webView1.SetScrollOffset(0, 9999999)
                            WaitSeconds(1)
                            GoTo GETLASTID
                        End If

                        ' When the CachedText356 result contains CachedText379 or CachedText380, a
                        ' 5-second stall without CachedText381 in the HTML ends scrolling at once,
                        ' with no retry.
                        If (InStr(webView1.EvalScript(StringTable.CachedText356()), StringTable.CachedText379()) > 0 Or InStr(webView1.EvalScript(StringTable.CachedText356()), StringTable.CachedText380()) > 0) And SecondsSince(tsLastIncrement) > 5 And Not TextExists(StringTable.CachedText381(), True, StringTable.CachedText86(), Nothing) Then
                            Trace.TraceInformation(StringTable.CachedText382())
                            blnScrollingSuccess = False
                            Exit While
                        End If

                        ' This branch does not reset tsLastIncrement. The first stall scrolls and
                        ' waits 5 seconds, the next poll is still more than 5 seconds late, the
                        ' retry count reaches 2, and scrolling ends.
                        If SecondsSince(tsLastIncrement) > 5 Then
                            Trace.TraceInformation(StringTable.CachedText383())
                            intScrollingRetry += 1
                            If intScrollingRetry >= 2 Then
                                blnScrollingSuccess = False
                                Exit While
                            End If
                            webView1.SetScrollOffset(0, 9999999)
                            WaitSeconds(5)
                        End If
                    End While

                    Trace.TraceInformation(StringTable.CachedText384())
                End If

                ' The retry count is reset after each pass so that stalls from one scroll do not
                ' count against the next one.
                intScrollingRetry = 0

                Application.DoEvents()
                WaitSeconds(1)

                NProgressBar1.Properties.Text = StringTable.CachedText348() & arrIDs.Count & StringTable.CachedText349() & txtAnalyzeAmount.Text
                txtLog.AppendText(StringTable.CachedText286() & NProgressBar1.Properties.Text)
                ' For example, with an analyse amount of 200 and 215 gathered IDs, the value is
                ' set to 200 and not 215, which keeps it within Maximum.
                If arrIDs.Count >= txtAnalyzeAmount.Text Then
                    NProgressBar1.Properties.Value = txtAnalyzeAmount.Text
                    Exit Do
                Else
                    NProgressBar1.Properties.Value = arrIDs.Count
                End If

            Else
                Trace.TraceInformation(StringTable.CachedText385())
            End If

            Trace.TraceInformation(StringTable.CachedText386())
            ' A full collection runs after every pass.
            GC.Collect()

        Loop Until (Not blnScrollingSuccess = True) Or blnStopped = True Or blnStopGathering = True
        Trace.TraceInformation(StringTable.CachedText387())
    End Sub

    ''' <summary>
    ''' Tries up to four scripts in order and stops at the first result that differs from
    ''' CachedText86. The result is then cut down to the text after the CachedText394 and
    ''' CachedText349 markers.
    ''' </summary>
    Private Function GetLastIDOnPage() As String
        Dim str As String
        Trace.TraceInformation(StringTable.CachedText388())

        str = webView1.EvalScript(StringTable.CachedText389(), False)
        ' Script CachedText391 is tried only when the first result is empty by that comparison and
        ' script CachedText390 is truthy.
        If str = StringTable.CachedText86() And webView1.EvalScript(StringTable.CachedText390()) Then str = webView1.EvalScript(StringTable.CachedText391(), False)
        If str = StringTable.CachedText86() Then
            str = webView1.EvalScript(StringTable.CachedText392(), False)
            If str = StringTable.CachedText86() Then
                str = webView1.EvalScript(StringTable.CachedText393())
            End If
        End If

        ' The result keeps the text from 10 characters past the start of CachedText394. If the
        ' marker starts at position 4, the result starts at character 14. If the marker is
        ' missing, InStr gives 0 and the first 9 characters are dropped.
        str = Mid(str, InStr(str, StringTable.CachedText394()) + 10)
        ' If CachedText349 is missing, InStr gives 0, Mid starts at 1, and the whole string is
        ' kept.
        str = Mid(str, InStr(str, StringTable.CachedText349()) + 1)
        str = Trim(Replace(str, StringTable.CachedText395(), StringTable.CachedText86()))
        str = Trim(Replace(str, StringTable.CachedText349(), StringTable.CachedText86()))

        Trace.TraceInformation(StringTable.CachedText396() & str)
        Return str
    End Function

    ''' <summary>
    ''' The function name serves as the running result. Each fallback runs only while the count is
    ''' still 0 or less, and script results are converted to Integer implicitly.
    ''' </summary>
    Private Function GetIdCountOnPage() As Integer
        Trace.TraceInformation(StringTable.CachedText397())
        ' The three scripts and the CachedText308 count are tried only on URLs that end with
        ' CachedText398 or CachedText399, or that contain CachedText400.
        If webView1.Url.TrimEnd("/"c).EndsWith(StringTable.CachedText398()) Or webView1.Url.TrimEnd("/"c).EndsWith(StringTable.CachedText399()) Or webView1.Url.Contains(StringTable.CachedText400()) Then
            GetIdCountOnPage = webView1.EvalScript(StringTable.CachedText401())

            If GetIdCountOnPage = 0 Then
                GetIdCountOnPage = webView1.EvalScript(StringTable.CachedText402())
            End If

            If GetIdCountOnPage = 0 Then
                GetIdCountOnPage = webView1.EvalScript(StringTable.CachedText403())
            End If

            If GetIdCountOnPage = 0 Then
                GetIdCountOnPage = GetStringOccurences(webView1.EvalScript(StringTable.CachedText404()), StringTable.CachedText308())
            End If
        End If

        If GetIdCountOnPage = 0 Then
            Trace.TraceInformation(StringTable.CachedText405())
            GetIdCountOnPage = GetStringOccurences(webView1.EvalScript(StringTable.CachedText406()), StringTable.CachedText307())
            If GetIdCountOnPage <= 0 Then
                GetIdCountOnPage = GetStringOccurences(webView1.EvalScript(StringTable.CachedText406()), StringTable.CachedText351())
                ' On a followers or following page, the CachedText351 count is returned even when
                ' it is zero. The last two fallbacks apply only to other pages.
                If Not (GetIdCountOnPage > 0 Or IsFollowersOrFollowingPage()) Then
                    GetIdCountOnPage = GetStringOccurences(webView1.EvalScript(StringTable.CachedText406()), StringTable.CachedText407())
                    If GetIdCountOnPage <= 0 Then
                        GetIdCountOnPage = GetStringOccurences(webView1.EvalScript(StringTable.CachedText406()), StringTable.CachedText308())
                    End If
                End If
            End If
        End If

        Trace.TraceInformation(StringTable.CachedText408() & GetIdCountOnPage)
    End Function

    ''' <summary>
    ''' Compares the URL case-insensitively. When neither marker matches, the function ends without
    ''' a Return and yields the default False.
    ''' </summary>
    Private Function IsFollowersOrFollowingPage() As Boolean
        If InStr(webView1.Url.ToString, StringTable.CachedText409(), CompareMethod.Text) > 0 Or InStr(webView1.Url.ToString, StringTable.CachedText410(), CompareMethod.Text) > 0 Then Return True
    End Function

    ''' <summary>
    ''' The search is case-insensitive. An empty search text or any error gives False. The last two
    ''' arguments are not used: callers pass them empty.
    ''' </summary>
    Private Function TextExists(ByVal strFindText As String, ByVal blnCheckHTML As Boolean, ByVal strFrameName As String, ByVal objElement As Object) As Boolean
        Try
            TextExists = False

            If strFindText = "" Then Exit Function

            Dim strPageText As String
            If blnCheckHTML Then
                ' The page is fetched again on every call, so repeated checks always see the
                ' current state of the page.
                strPageText = webView1.GetHtml
            Else
                strPageText = webView1.GetText
            End If

            If InStr(1, strPageText, strFindText, CompareMethod.Text) > 0 Then TextExists = True

        Catch ex As Exception
            TextExists = False
        End Try
    End Function

    ''' <summary>
    ''' Collects pin links from the current page, adding only those that come after the link added
    ''' last time; strPrevGatheredID holds that link between calls. Each entry is built as
    ''' "href,repins,likes,x", which AddIDToList turns into "ID,repins,likes,x".
    ''' </summary>
    Private Sub GetLinks(ByRef intListCounter As Integer)
        Trace.TraceInformation("GETLINKS BEGIN")

        Dim strDesired As String
        ' The HTML is parsed once as a snapshot. Content that loads during the loop is seen only
        ' on the next call.
        Dim hdoc = New HtmlAgilityPack.HtmlDocument
        Dim blnNoNewLinks As Boolean = False
        ' The count taken before parsing shows whether this call added anything.
        Dim intCurIDs As Integer = arrIDs.Count

        hdoc.LoadHtml(webView1.GetHtml)

        If hdoc.DocumentNode.SelectNodes("//a[contains(@class,'pinImageWrapper')]") IsNot Nothing Then
            For Each nodePost As HtmlAgilityPack.HtmlNode In hdoc.DocumentNode.SelectNodes("//a[contains(@class,'pinImageWrapper')]")

                strDesired = nodePost.GetAttributeValue("href", "")

                ' blnNoNewLinks becomes True once the previous link has been passed. With A,B,C on
                ' the first call, all three are added and the previous link becomes C. With A to E
                ' on the next call, A and B are skipped, C sets the flag and is skipped, and D and
                ' E are added. If the previous link is not on the page at all, nothing is added.
                If strPrevGatheredID = "" Then
                    strPrevGatheredID = strDesired
                    blnNoNewLinks = True
                ElseIf strPrevGatheredID = strDesired Then
                    blnNoNewLinks = True
                    Continue For
                ElseIf blnNoNewLinks = False Then
                    Continue For
                End If

                strPrevGatheredID = strDesired

                Dim strLikes, strRepins As String
                Try
                    ' The counts sit three levels above the image link; a missing count is 0.
                    strLikes = nodePost.ParentNode.ParentNode.ParentNode.SelectNodes(".//em[contains(@class,'likeCountSmall')]")(0).InnerText.Trim
                Catch
                    ' The Integer 0 is stored as the string "0".
                    strLikes = 0
                End Try

                Try
                    strRepins = nodePost.ParentNode.ParentNode.ParentNode.SelectNodes(".//em[contains(@class,'repinCountSmall')]")(0).InnerText.Trim
                Catch
                    strRepins = 0
                End Try

                ' The counts' thousands separators are dropped, as the entry is split on commas.
                AddIDToList(strDesired & "," & Replace(strRepins, ",", "") & "," & Replace(strLikes, ",", "") & ",x")

                ' Pumping messages for each link lets Stop and Pause clicks take effect during
                ' long pages.
                Application.DoEvents()
                Threading.Thread.Sleep(5)
            Next
        End If

        ' Gathering stops on exactly the third call that adds nothing, and only on a search URL.
        If arrIDs.Count = intCurIDs Then
            Trace.TraceInformation("NO NEW IDS FOUND")
            ' The counter is reset only when gathering starts, so calls that add IDs in between do
            ' not clear it.
            intSuccessiveNoNewIDsFound += 1

            If intSuccessiveNoNewIDsFound = 3 And InStr(webView1.Url, "/search/", CompareMethod.Text) > 0 Then
                txtLog.AppendText(vbNewLine & "Reached end of Pinterest search results")
                blnStopGathering = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False only for links that are not pin links. Both new entries and duplicates return
    ''' True.
    ''' </summary>
    Private Function AddIDToList(ByVal strID As String) As Boolean
        'make sure the string is a pin link
        If strID.Contains("/pin/") = False Then Return False

        ' Everything up to and including the host is dropped.
        If InStr(strID, "pinterest.com", CompareMethod.Text) > 0 Then strID = Mid(strID, InStr(strID, "pinterest.com", CompareMethod.Text) + 13)

        ' Every slash is removed, so "/pin/12345/,3,10,x" becomes "12345,3,10,x".
        strID = Replace(strID, "/pin", "")
        strID = Replace(strID, "/", "")

        ' The duplicate check compares the whole entry, counts included.
        If Not arrIDs.Contains(strID) Then
            arrIDs.Add(strID)
        Else
            Trace.TraceInformation("Already gathered")
        End If

        Return True
    End Function

    ''' <summary>
    ''' Blocks for as long as blnPaused is set, pumping messages every 300 ms so that the click that
    ''' clears the flag can be processed.
    ''' </summary>
    Private Sub CheckPaused()
        Do While blnPaused = True
            Application.DoEvents()
            Threading.Thread.Sleep(300)
        Loop
    End Sub


End Class
End Namespace
