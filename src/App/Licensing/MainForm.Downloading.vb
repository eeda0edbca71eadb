' Downloads a list of pins one by one through an embedded browser and saves each pin's image into
' a chosen folder. The list lives in the form-level arrIDs, which FetchPinStats and SortPins
' prepare before DownloadPins walks it. DownloadPins loads each pin page, reads the image address
' from meta tags or page elements, and builds a file name. It then saves the file either through a
' page script that reports back via shared global fields, or through bwGeneral, which also builds
' an error-report package. Every loop watches blnStopped and keeps pumping messages so the form
' stays responsive and Stop can take effect.
Imports System.IO
Imports App.Resources2
Imports Nevron.UI.WinForm.Controls
Imports Bridedor

Namespace App.Licensing
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    Private Sub DownloadPins()
        ' Only this method updates these counters; a pin left through GoTo NextPin or an exception
        ' adds to neither, so they count finished attempts rather than pins.
        Dim intDownloadErrors, intDownloadSuccesses As Integer
        Dim strID As String
        Dim currentTime As DateTime
        Dim strTitle, strImageURL As String
        Dim strLocation As String
        Dim itemDoc As New HtmlAgilityPack.HtmlDocument
        Dim intLoops As Integer
        Dim strSavedFilename As String
        Dim strDestinationFolder As String
        Dim strBoardName As String
        Dim intDownloadAmount As Integer

        Trace.TraceInformation("DownloadPins()")

        strID = String.Empty
        strImageURL = String.Empty
        strTitle = String.Empty

        strSavedFilename = String.Empty

        ' The folder is created up front so every saved-file path built below points into an
        ' existing directory.
        strDestinationFolder = Me.txtDestinationFolder.Text
        If Not Directory.Exists(strDestinationFolder) Then
            Directory.CreateDirectory(strDestinationFolder)
        End If

        ' Clearing the stop flag here lets a new run start after an earlier run was stopped; the
        ' flag is set again outside this method.
        blnStopped = False

        Trace.TraceInformation("Download amount: " & txtDownloadAmount.Text)
        ' The text must convert with CInt; otherwise the exception is raised before the loop's
        ' Try, so it reaches the caller before any pin is touched.
        intDownloadAmount = CInt(txtDownloadAmount.Text)
        ' The amount is capped at the list length so the loop index stays in range, e.g. 50
        ' requested with 30 IDs gives 30.
        If intDownloadAmount > arrIDs.Count Then
            intDownloadAmount = arrIDs.Count
        End If

        Trace.TraceInformation("Download amount changed to " & intDownloadAmount)

        Me.NProgressBar1.Properties.Value = 0
        Me.NProgressBar1.Properties.Maximum = intDownloadAmount

        ' Each pass handles arrIDs(intLoops); the label NextPin sits just before Next, so every
        ' GoTo NextPin moves to the following index without the existence check and counters.
        For intLoops = 0 To intDownloadAmount - 1
            Try
                If blnStopped Then
                    Exit For
                End If

                ' Blank entries are pins that were marked to be skipped
                If arrIDs(intLoops) = String.Empty Then
                    Trace.TraceInformation("Blank line found (pin has been a skip), skipping")
                    Continue For
                End If

                Me.NProgressBar1.Properties.Text = "Downloading pin " & intLoops + 1 & " of " & intDownloadAmount
                Trace.TraceInformation(Me.NProgressBar1.Properties.Text)
                ' The bar's maximum is the download amount, so the value runs 1..amount; skipped
                ' blank entries leave gaps in it.
                Me.NProgressBar1.Properties.Value = intLoops + 1

                Trace.TraceInformation(arrIDs(intLoops).ToString)
                If arrIDs(intLoops).ToString.EndsWith("/") Then
                    ' Replace removes every "/" in the entry, not only the trailing one, e.g.
                    ' "12345/" becomes "12345"; the cleaned value is written back into arrIDs and
                    ' later used in the URL, the database rows and file names.
                    arrIDs(intLoops) = Replace(CStr(arrIDs(intLoops)), "/", String.Empty)
                End If

                Me.txtLog.AppendText(vbCrLf & Me.NProgressBar1.Properties.Text & " -> " & arrIDs(intLoops).ToString)

' GoTo Reload jumps back here from the inner waits, so the whole blank-then-load sequence starts
' over for the same pin with no limit on retries.
Reload:
                Do
                    ' First to blank page. This is required as the history change does not seem to trigger a page load.
                    ' Need to catch the page unloading then activate browsing to the blank page which is an event.
                    strID = arrIDs(intLoops).ToString
                    ' WaitOne blocks until the browser signals that the blank page is loaded.
                    webView1.LoadUrl("about:blank").WaitOne()

                    currentTime = Now()
                    ' The URL must read empty before the pin page is requested; after 5 seconds
                    ' without that, the sequence restarts from Reload.
                    Do Until webView1.Url = String.Empty
                        Application.DoEvents()
                        If SecondsSince(currentTime) >= 5 Then
                            Trace.TraceInformation("Page failed to blank, redoing.")
                            GoTo Reload
                        End If
                    Loop

                    ' Then to item page
                    webView1.LoadUrl("https://www.pinterest.com/pin/" & strID).WaitOne(1000)
                    ' This LoadUrl waits at most 1000 ms for its signal, so the checks below must
                    ' poll for the content instead of relying on the load having finished.
                    Trace.TraceInformation("https://www.pinterest.com/pin/" & strID)

                    ' Verify item page is fully loaded
                    Trace.TraceInformation("Verifying item page is fully loaded")
                    If blnStopped Then
                        ' Return leaves the whole method, not only this pin, so a stop ends the
                        ' run with no further counting.
                        Return
                    End If

                    currentTime = Now()
                    ' The loop ends as soon as the page's markup contains the og:video text, on
                    ' stop, or when one of the other page markers below appears.
                    Do Until blnStopped Or TextExists("property=""og:video", True, String.Empty, Nothing) = True
                        Application.DoEvents()
                        System.Threading.Thread.Sleep(10)

                        If TextExists("SnackBrand.item", True, String.Empty, Nothing) OrElse TextExists("v5.Board", True, String.Empty, Nothing) OrElse webView1.EvalScript("document.getElementsByClassName('KeywordRelatedSearches').length", False) > 0 Then
                            Exit Do
                        End If

                        ' The comparison is against the whole page text exactly; a pin that no
                        ' longer exists is passed over without counting as an error.
                        If webView1.GetText = "Oops! This Pin page can’t be found." Then
                            Trace.TraceInformation("Pin no longer exists.")
                            blnSkip = True
                            GoTo NextPin
                        End If

                        ' After 30 seconds a page that is still loading is reloaded from scratch,
                        ' while a finished page is accepted as it is and parsed anyway.
                        If SecondsSince(currentTime) > 30 Then
                            If webView1.IsLoading Then
                                ' Still loading, start again from the blank page
                                GoTo Reload
                            Else
                                Exit Do
                            End If
                        End If
                    Loop

                    Trace.TraceInformation("Fully loaded")

                    ' Get Item HTML
                    If TextExists("property=""og:video", False, String.Empty, Nothing) = True And chkSkipVideos.Checked = True Then
                        Trace.TraceInformation("Video item found and skipping is enabled - skipping")

                        GoTo NextPin
                    End If

                    ' The one-second pause gives the page time to settle before its markup is
                    ' taken.
                    WaitSeconds(1)

                    Try
                        itemDoc.LoadHtml(webView1.GetHtml)
                    Catch ex As Exception
                        Trace.TraceInformation("Error loading page html: " & ex.Message)
                        ' Continue Do starts the Do again from the top, which blanks and reloads
                        ' the same pin rather than moving on.
                        Continue Do
                    End Try


                    Trace.TraceInformation("Website loaded, searching for detail on item")

                    ' These are cleared on every attempt so values from the previous pin or an
                    ' earlier reload never carry into this one.
                    strTitle = String.Empty
                    strLocation = String.Empty
                    strImageURL = String.Empty
                    strBoardName = String.Empty

                    ' strLocation holds the document title and is what the third file-naming mode
                    ' uses.
                    strLocation = CStr(webView1.EvalScript("document.title", False))

                    If strLocation = String.Empty Then
                        ' With an empty title the count of KeywordRelatedSearches elements is
                        ' taken as text, e.g. "0", which then goes through the same trimming.
                        strLocation = CStr(webView1.EvalScript("document.getElementsByClassName('KeywordRelatedSearches').length", False))
                    End If

                    Trace.TraceInformation("Title: " & strLocation)

                    If strLocation = String.Empty Then
                        ' The pin ID is the last fallback, so strLocation is never empty for the
                        ' naming step.
                        strLocation = arrIDs(intLoops).ToString
                    Else
                        strLocation = strLocation.Trim
                    End If

                    ' An empty board name falls back to the pin ID, like the title above.
                    strBoardName = webView1.EvalScript("document.getElementsByClassName('boardName').item(0).text", False)
                    Trace.TraceInformation("Board name: " & strBoardName)
                    If strBoardName = String.Empty Then
                        strBoardName = arrIDs(intLoops).ToString
                    Else
                        ' Mid is one-based while IndexOf is zero-based, so this keeps text
                        ' starting six characters after the end of " · "; e.g. with the separator
                        ' at index 1, Mid starts at position 11. Without the separator IndexOf
                        ' gives -1 and the first eight characters are dropped.
                        strBoardName = Mid(strBoardName, strBoardName.IndexOf(" · ") + 10)
                        If strBoardName.Contains(vbLf) Then
                            ' IndexOf(vbLf) equals the count of characters before the first line
                            ' feed, so only the first line is kept.
                            strBoardName = Mid(strBoardName, 1, strBoardName.IndexOf(vbLf)).Trim
                        End If

                        strBoardName = strBoardName.Trim
                    End If


                    strTitle = strTitle.Trim

                    Trace.TraceInformation("Trimmed title: " & strTitle)

                    ' When an og:title meta tag exists, the og:image content becomes strImageURL
                    ' and none of the fallbacks below run.
                    If webView1.EvalScript("document.querySelectorAll(""meta[property='og:title']"").length") > 0 Then
                        Trace.TraceInformation("Location of meta tag 1 found; property=og:title")
                        strImageURL = CStr(webView1.EvalScript("document.querySelector(""meta[property='og:image']"").content", False))
                        Trace.TraceInformation("Image URL: " & strImageURL)
                    Else
                        If webView1.EvalScript("document.querySelectorAll(""meta[property='pinterestapp:source']"").length", False) > 0 Then
                            Trace.TraceInformation("Location of meta tag 2 found; property=pinterestapp:source")
                            blnSkip = True

                            GoTo NextPin
                        End If

                        ' CStr of a Nothing result stays Nothing, and VB treats Nothing as equal
                        ' to String.Empty, so each fallback below runs while no earlier query
                        ' produced a value.
                        If strImageURL = String.Empty Then
                            strImageURL = CStr(webView1.EvalScript("document.querySelector(' meta[property=""al:ios:url"" ]').content", False))
                        End If

                        If strImageURL = String.Empty Then
                            strImageURL = CStr(webView1.EvalScript("document.querySelector(""meta[property='pinterestapp:pin']"").content", False))
                        End If

                        If strImageURL = String.Empty Then
                            Try
                                strImageURL = CStr(webView1.EvalScript("document.querySelector(""meta[property='og:image:author:url']"").content", False))
                            Catch
                                Trace.TraceInformation(String.Empty)
                            End Try

                            Trace.TraceInformation("Location #2: " & strImageURL)
                        End If

                        ' #1242 Speed
                        If strImageURL = String.Empty Then
                            Try
                                strImageURL = CStr(webView1.EvalScript("document.querySelector(""meta[property='al:ios:url']"").content", False))
                            Catch
                                Trace.TraceInformation(String.Empty)
                            End Try

                            Trace.TraceInformation("Location #2: " & strImageURL)
                        End If

                        If strImageURL = String.Empty Then
                            Trace.TraceInformation(CStr(webView1.EvalScript("document.querySelectorAll(""meta[property='og:title']"").length", False)))
                            Trace.TraceInformation(CStr(webView1.EvalScript("document.querySelectorAll(""div[class='Module Pin centered']"").length", False)))
                            Trace.TraceInformation(CStr(webView1.EvalScript("document.querySelectorAll(""div[class='pinHolder']"").length", False)))

                            ' A page with no element whose id is closeup is taken as a missing pin
                            ' and passed over.
                            If webView1.EvalScript("document.getElementById(""closeup"")", False) Is Nothing Then
                                Trace.TraceInformation("Meta tags not found, item must not exist")
                                blnSkip = True

                                GoTo NextPin
                            End If

                            ' Image URL
                            If webView1.EvalScript("document.querySelectorAll(""div[class='pinHolder']"").length", False) > 0 Then
                                strImageURL = CStr(webView1.EvalScript("document.getElementsByClassName('VisualizedSinglePin').item(0).src", False))
                            ElseIf webView1.EvalScript("document.querySelectorAll(""div[class='Module Pin centered']"").length") > 0 Then
                                If webView1.EvalScript("document.querySelector(""meta[property='og:image']"").content", False).Contains(".gif") Or webView1.EvalScript("document.querySelector(""meta[property='og:image']"").content", False).Contains(".mp4") Then
                                    strImageURL = CStr(webView1.EvalScript("document.querySelector(""meta[property='og:image']"").content", False))
                                Else
                                    strImageURL = CStr(webView1.EvalScript("document.querySelector(""meta[property='og:image']"").content", False))
                                End If
                            ElseIf webView1.EvalScript("document.getElementsByClassName('subjectPin pinJustified centeredWithMeta centered').length") > 0 Then
                                strImageURL = CStr(webView1.EvalScript("document.getElementsByClassName('subjectPin pinJustified centeredWithMeta centered').item(0)", False))

                                strImageURL = GetStringPart(strImageURL, "image-thumbnail", "Mask", False)
                            Else
                                ' This placeholder has no extension, so Path.GetExtension adds
                                ' nothing to the file name, and the download attempt later decides
                                ' success by whether the file exists.
                                strImageURL = "No image found"
                            End If
                        End If
                    End If

                    ' The checks below call Contains and StartsWith on the URL, so a Nothing
                    ' result is turned into an empty string first.
                    If strImageURL Is Nothing Then
                        strImageURL = String.Empty
                    End If

                    Trace.TraceInformation("Image URL: " & strImageURL)


                    ' Check if the item is a video
                    Trace.TraceInformation("Page URL: " & webView1.Url.ToString)
                    ' This second video check catches pins whose image address, not the markup,
                    ' shows a .mp4 or .gif.
                    If (strImageURL.Contains(".mp4") Or strImageURL.Contains(".gif")) And chkSkipVideos.Checked Then
                        Trace.TraceInformation("Video item found and skipping is enabled - skipping")
                        blnSkip = True

                        GoTo NextPin
                    End If

                    ' Saved filename
                    If cboSavedFilename.SelectedItem.ToString = "Defined" Then
                        ' In "Defined" mode the job row with this pin's ID supplies a stored
                        ' setting; single quotes are doubled for the SQL literal, e.g. a'b becomes
                        ' a''b, and GetQueryStringValue then takes its FilenameDefinition value.
                        strSavedFilename = DBFormatFromSQL(DBGetValue(StringTable.CachedText278(), "ID", "SELECT * FROM tblJobs WHERE ID='" & Replace(CStr(arrIDs(intLoops)), "'", "''") & "'", String.Empty))
                        strSavedFilename = GetQueryStringValue(strSavedFilename, "FilenameDefinition")
                        strSavedFilename = strDestinationFolder & "\" & strSavedFilename & Path.GetExtension(strImageURL)
                    Else
                        ' The other modes go by list position: 0 the run position, e.g. index 4
                        ' gives "5.jpg"; 1 the pin ID; 2 the page title; 3 the board name, the
                        ' last two passed through ReplaceSpecialCharacters.
                        If cboSavedFilename.SelectedIndex = 0 Then
                            strSavedFilename = strDestinationFolder & "\" & intLoops + 1 & Path.GetExtension(strImageURL)
                        ElseIf cboSavedFilename.SelectedIndex = 1 Then
                            strSavedFilename = strDestinationFolder & "\" & arrIDs(intLoops).ToString & Path.GetExtension(strImageURL)
                        ElseIf cboSavedFilename.SelectedIndex = 2 Then
                            strSavedFilename = strDestinationFolder & "\" & ReplaceSpecialCharacters(strLocation) & Path.GetExtension(strImageURL)
                        ElseIf cboSavedFilename.SelectedIndex = 3 Then
                            strSavedFilename = strDestinationFolder & "\" & ReplaceSpecialCharacters(strBoardName) & Path.GetExtension(strImageURL)
                        End If
                    End If

                    Trace.TraceInformation("Stripped saved filename: " & strSavedFilename)


                    If strSavedFilename.Contains("?") Then
                        ' Everything from the last "?" on is cut off, e.g. "C:\out\5.jpg?w=1"
                        ' becomes "C:\out\5.jpg".
                        strSavedFilename = Mid(strSavedFilename, 1, strSavedFilename.LastIndexOf("?"))
                    End If

                    ' #1404
                    If Len(strSavedFilename) >= 220 Then
                        ' Paths of 220 characters or more are rebuilt from the destination folder
                        ' and the final path segment only.
                        strSavedFilename = strDestinationFolder & "\" & Path.GetFileName(strSavedFilename)
                    End If

                    ' Verify file doesn't already exist
                    If cboSavedFilename.SelectedItem.ToString = "Defined" Or cboSavedFilename.SelectedItem.ToString = "Pinterest Filenames" Then
                        If File.Exists(strSavedFilename) Then
                            GoTo NextPin
                        End If
                    Else
                        Dim strSavedFilenameEXT As String = strSavedFilename
                        Dim intLoops2 As Integer = 1
                        Do While File.Exists(strSavedFilename)
                            intLoops2 += 1
                            ' The counter is raised before use, so the first free name is "name
                            ' (2).ext", then "(3)", and so on, e.g. "C:\out\5.jpg" becomes
                            ' "C:\out\5 (2).jpg".
                            strSavedFilename = Mid(strSavedFilenameEXT, 1, strSavedFilenameEXT.LastIndexOf(".")) & " (" & intLoops2 & ")" & Path.GetExtension(strSavedFilenameEXT)
                        Loop
                    End If


                    If blnStopped Then
                        Return
                    End If

                    ' Remove anything past ?
                    ' Some links now contain additional information past the ? which breaks the downloader
                    If strSavedFilename.Contains("?") Then
                        Trace.TraceInformation("GUI link contains ? (reduntant link information) - correcting")

                        strSavedFilename = Mid(strSavedFilename, 1, strSavedFilename.LastIndexOf("?"))
                    End If


                    Trace.TraceInformation("Radio button import: " & My.Settings.radUsePrimaryDownloadMethod)
                    Trace.TraceInformation("Radio button import: " & My.Settings.radUseAlternateDownloadMethod)

                    Dim strResult As String = String.Empty
                    If My.Settings.radUsePrimaryDownloadMethod Then
                        ' The target path and blob path are form-level fields set before the
                        ' script runs; strGlobal_BlobPath is read again after the wait below for
                        ' the blob fallback.
                        strGlobal_DownloadPath = strSavedFilename
                        ' This is reset before the download starts, so a completion flag left from
                        ' the previous pin cannot end the wait below early, and one that arrives
                        ' within the pause is kept.
                        blnGlobal_DownloadCompleted = False
                        strGlobal_BlobPath = String.Empty
                        ' The page script bridedorDownload is started first; after a 300 ms pause
                        ' bridedorDownloadPath is read, and only the value "selenium" selects the
                        ' wait branch below.
                        strResult = CStr(webView1.EvalScript("bridedorDownload()", False))
                        WaitMilliseconds(300)
                        strResult = CStr(webView1.EvalScript("return bridedorDownloadPath;", False))
                    End If


                    ' The wait ends on the completion flag or on Stop. After 10 seconds without
                    ' completion, the pin is left and the next one starts.
                    If strResult = "selenium" Then
                        currentTime = Now()
                        ' The loop pumps messages so that the form keeps responding while it
                        ' waits.
                        Do Until blnGlobal_DownloadCompleted = True Or blnStopped
                            Application.DoEvents()

                            If SecondsSince(currentTime) >= 10 Then
                                Trace.TraceInformation("TIMEOUT: Reached 10 seconds and did not recieve a response for the image in the page, moving onto next image.")

                                GoTo NextPin
                            End If
                        Loop

                        Trace.TraceInformation("Time taken to download image: " & SecondsSince(currentTime))

                        WaitMilliseconds(300)

                        If blnStopped Then
                            Return
                        End If

                        ' When the script reported a blob address but no file arrived, the browser
                        ' itself saves that blob to the target path.
                        If File.Exists(strSavedFilename) = False And strGlobal_BlobPath <> String.Empty Then
                            Trace.TraceInformation("Downloading file from blob.")
                            Trace.TraceInformation("Blob path: " & strGlobal_BlobPath)

                            webView1.Download(strGlobal_BlobPath, strSavedFilename)
                        End If
                    ElseIf strImageURL.StartsWith("data") Then
                        Trace.TraceInformation("Image is still in data format and xhr pull hasn't worked, skipping (data format not yet supported)")

                        blnSkip = True
                        GoTo NextPin
                    Else
                        ' The page is stopped and blanked before the plain download so the browser
                        ' is idle while bwGeneral fetches the image address.
                        webView1.StopLoad()
                        Application.DoEvents()

                        webView1.LoadUrl("about:blank").WaitOne()

                        DownloadFile(strImageURL, strSavedFilename)
                    End If

                    ' The Do runs once per successful pass; it repeats only through Continue Do
                    ' after a parse failure or through GoTo Reload.
                    Exit Do
                Loop

                ' If the file doesn't exist it's likely an error has occured where the link data
                ' is missing. This is because the link data is only activated after an in depth
                ' scroll down the list (done in the previous sub attempt at refreshing the page to
                ' try and get the links to apear.
                ' Possible solution, after x command generation, check any empty files and rerun
                ' until all files are downloaded.
                If File.Exists(strSavedFilename) = False Then
                    Trace.TraceInformation("File does not exist, possible that the generatoe command array is out of date/the page no longer contains images in the orginal locations")
                    webView1.LoadUrl("about:blank").WaitOne()

                    webView1.Download(strImageURL, strSavedFilename)

                    Trace.TraceInformation("Retrying download of image")
                End If

                ' Success is judged only by the file being on disk, because neither download route
                ' reports its errors back here.
                If File.Exists(strSavedFilename) = False Then
                    If blnIsZalnezoPC Then
                        MsgBox(String.Empty)
                    End If

                    intDownloadErrors += 1

                    Trace.TraceInformation("Failed to download image, total errors: " & intDownloadErrors)
                Else
                    ' Each saved pin's ID is written to tblJobsItems, quotes doubled for the SQL
                    ' literal as above.
                    DBInsert(g_strSQLDatabaseName, "tblJobsItems", "'" & Replace(arrIDs(intLoops).ToString, "'", "''") & "'", Nothing, Nothing, False)


                    intDownloadSuccesses += 1

                    Trace.TraceInformation("File downloaded successfully. Total downloaded: " & intDownloadSuccesses)
                End If

                If blnStopped = True Then
                    Exit For
                End If
            Catch ex As Exception
                ' Any exception ends only the current pin; the loop goes on with the next index
                ' and the counters stay unchanged.
                Trace.TraceInformation("Error: " & ex.Message)
            End Try

NextPin:
        Next

    End Sub

    ''' <summary>
    ''' Only entries with exactly four comma-separated fields ("ID,repins,likes,x") survive; the
    ''' rest are blanked so later steps skip them.
    ''' </summary>
    Private Sub FetchPinStats()
        ' Get statistics that require pins to be downloaded
        Dim intLoops As Integer
        Dim currentTime As DateTime

        Trace.TraceInformation("FetchPinStats()")

        Dim jobDoc As New HtmlAgilityPack.HtmlDocument

        Dim intItems As Integer

        ' The whole list is walked here, not the download amount, because the sort in SortPins
        ' needs every entry.
        intItems = arrIDs.Count

        Trace.TraceInformation("Number of filenames: " & intItems)

        Me.NProgressBar1.Properties.Value = 0
        Me.NProgressBar1.Properties.Maximum = intItems

        For intLoops = 0 To intItems - 1
            Try
                If blnStopped Then
                    Exit For
                End If


                ' Blanking rather than removing keeps every index, so positions in arrIDs stay
                ' aligned with later loops.
                If arrIDs(intLoops).ToString.Split(",").Length <> 4 Then
                    arrIDs(intLoops) = String.Empty

                    Continue For
                End If


                ' Entries are reread and rebuilt only while sorting by repins is on; otherwise
                ' they are kept exactly as they came in.
                If chkSortResultsByRepins.Checked Then
                    Me.NProgressBar1.Properties.Text = "Fetching pin " & intLoops + 1 & " of " & intItems
                    Application.DoEvents()

                    Dim repins As Integer
                    Try
                        ' A field that CInt cannot convert becomes 0, which makes the pin a
                        ' candidate for the page lookup below.
                        repins = CInt(arrIDs(intLoops).ToString.Split(",")(1))
                    Catch
                        repins = 0
                    End Try
                    Dim likes As Integer
                    Try
                        likes = CInt(arrIDs(intLoops).ToString.Split(",")(2))
                    Catch
                        likes = 0
                    End Try

                    ' The page is visited only when both counts are 0, e.g. "123,0,0,x" is looked
                    ' up while "123,5,0,x" keeps its values.
                    If repins = 0 And likes = 0 Then
Reload:
                        Do

                            ' First to blank page. This is required as the history change does not seem to trigger a page load.
                            ' Need to catch the page unloading then activate browsing to the blank page which is an event.
                            webView1.LoadUrl("about:blank").WaitOne()

                            ' Then to item page
                            webView1.LoadUrl("https://www.pinterest.com/pin/" & arrIDs(intLoops).ToString.Split(",")(0))
                            ' The pin page is requested with field 0 of the entry, the ID.
                            Trace.TraceInformation("https://www.pinterest.com/pin/" & arrIDs(intLoops).ToString.Split(",")(0))

                            currentTime = Now()
                            Do Until blnStopped Or TextExists("property=""og:video", True, String.Empty, Nothing) = True
                                Application.DoEvents()
                                System.Threading.Thread.Sleep(10)

                                If webView1.GetText = "Oops! This Pin page can’t be found." Then
                                    Trace.TraceInformation("Pin no longer exists.")
                                    blnSkip = True
                                    GoTo NextPin
                                End If

                                ' The load counts as complete once a "Created by" link built from
                                ' field 0 appears in the markup.
                                If TextExists("Created by <a href=""/" & arrIDs(intLoops).ToString.Split(",")(0) & "/"" class=""userLinkWrapper"" data-component-type=""8"">", True, String.Empty, Nothing) Then
                                    Exit Do
                                ElseIf TextExists("We think you'll like:", False, String.Empty, Nothing) Then
                                    Trace.TraceInformation("Pin owner doesn't exist anymore.")
                                    blnSkip = True
                                    GoTo NextPin
                                ElseIf SecondsSince(currentTime) > 10 Then
                                    If webView1.IsLoading Then
                                        ' Still loading, start again from the blank page
                                        GoTo Reload
                                    Else
                                        Exit Do
                                    End If
                                End If
                            Loop

                            Exit Do
                        Loop

                        ' Get stats
                        likes = GetPinLikes()
                    End If

                    Try
                        ' The entry is rebuilt with the fresh counts and the original first and
                        ' fourth fields, e.g. a likes count of 42 turns "123,0,0,x" into
                        ' "123,0,42,x".
                        arrIDs(intLoops) = arrIDs(intLoops).ToString.Split(",")(0) & "," & repins & "," & likes & "," & arrIDs(intLoops).ToString.Split(",")(3)
                    Catch ex As Exception
                        Trace.TraceInformation("There has been an error: " & ex.Message)

                        ' Set to skip as the start values are lost and likely can't be recovered
                        arrIDs(intLoops) = String.Empty
                    End Try
                End If

                If blnStopped Then
                    Exit For
                End If

            Catch ex As Exception
                Trace.TraceInformation("There has been an error: " & ex.Message)

                ' An entry whose handling failed is blanked so the sort and the download both skip
                ' it.
                arrIDs(intLoops) = String.Empty
            End Try

NextPin:
        Next


    End Sub

    ' Modified version of GetLikes, this version returns the number of likes so that it can be used
    ' in collaboration with the arrIDs item to link the likes with the item in question
    Private Function GetPinLikes() As Integer
        ' The like count is read from the first PinMetaLikes element's text on the page currently
        ' loaded, so FetchPinStats must have opened the pin page first.
        Dim strLikes As String = webView1.EvalScript("document.getElementsByClassName('PinMetaLikes pinMetaLikesAtLeft').item(0).text", False)

        strLikes = LCase(strLikes)

        ' After lower-casing, the wording is stripped so only digits stay, e.g. "1,234 others"
        ' becomes "1234" and then 1234.
        strLikes = Replace(strLikes, " others", String.Empty)

        strLikes = Replace(strLikes, " other likes this", String.Empty)

        strLikes = Replace(strLikes, ",", String.Empty)
        strLikes = Replace(strLikes, ".", String.Empty)
        strLikes = Replace(strLikes, ".", " thousand")

        ' A single like reads "1 like" and is reduced to "1".
        strLikes = Replace(strLikes, "1 like", "1")

        ' Any text not numeric after the cleanup, empty text included, gives 0.
        If IsNumeric(strLikes) Then
            Return CInt(strLikes)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Stores the entries ("ID,repins,likes,x") in Pins and leaves arrIDs holding the plain IDs,
    ''' most repins first when chkSortResultsByRepins is checked, else most likes first. Blank
    ''' entries are pins to skip and are left out.
    ''' </summary>
    Private Sub SortPins()
        Dim strFields() As String

        NProgressBar1.Properties.Value = 0

        For c = 0 To arrIDs.Count - 1
            If blnStopped = True Then Exit For
            ' The value only moves while it is below the maximum set by the earlier loop, so the
            ' bar never exceeds its range.
            If NProgressBar1.Properties.Value < NProgressBar1.Properties.Maximum Then
                NProgressBar1.Properties.Text = "Sorting pins " & c + 1 & "/" & arrIDs.Count
                NProgressBar1.Properties.Value = c
            End If

            Application.DoEvents()

            ' Blank entries are pins marked for skipping, so they get no row and drop out of the
            ' rebuilt list.
            If arrIDs(c).ToString = String.Empty Then Continue For
            strFields = arrIDs(c).ToString.Split(",")

            ' Val gives 0 for a missing count.
            Dim cmd As SQLite.SQLiteCommand = conn.CreateCommand
            ' One parameterised insert per entry keeps IDs containing quotes from breaking the
            ' SQL.
            cmd.CommandText = "INSERT INTO Pins (ID, Likes, Repins) values(@ID, @Likes, @Repins)"
            cmd.Parameters.AddWithValue("@ID", strFields(0))
            ' Likes come from the third field and repins from the second, matching the
            ' "ID,repins,likes,x" layout; Val reads a leading number, e.g. "12abc" gives 12.
            cmd.Parameters.AddWithValue("@Likes", CLng(Val(strFields(2))))
            cmd.Parameters.AddWithValue("@Repins", CLng(Val(strFields(1))))
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Next

        If chkSortResultsByRepins.Checked Then
            ' The list is replaced wholesale, so from here on its entries are plain IDs in sorted
            ' order, not the comma-separated entries.
            arrIDs = DBFillArrayList("Pins", "ID", "ORDER BY Repins DESC")
        Else
            arrIDs = DBFillArrayList("Pins", "ID", "ORDER BY Likes DESC")
        End If
    End Sub

    ''' <summary>
    ''' The download runs on bwGeneral while this thread keeps pumping messages until it finishes.
    ''' Download errors are only traced, so callers check whether the file exists.
    ''' </summary>
    Private Sub DownloadFile(ByVal strURL As String, ByVal strTargetFilename As String)
        Dim strEvent(2) As String

        strEvent(0) = "DownloadFile"
        strEvent(1) = strURL
        strEvent(2) = strTargetFilename

        ' RunWorkerAsync throws if the worker is already busy; waiting here until it finishes
        ' keeps calls from this thread from overlapping.
        bwGeneral.RunWorkerAsync(strEvent)

        ' Messages keep being pumped so the form stays responsive during the download.
        While bwGeneral.IsBusy
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' e.Argument is a string array whose first element names the job: the error report that
    ''' GenerateError asks for, or "DownloadFile" with a URL and a target path.
    ''' </summary>
    Private Sub bwGeneral_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwGeneral.DoWork
        ' The job is picked by comparing the first element with a cached table string.
        If e.Argument(0) = StringTable.CachedText264() Then
            ' The old session files are deleted first, so the check below reflects only this attempt.
            If File.Exists(strProgramDataFolder & "\sessiondata.glp") Then File.Delete(strProgramDataFolder & "\sessiondata.glp")
            If File.Exists(strProgramDataFolder & "\sessiondata.glf") Then File.Delete(strProgramDataFolder & "\sessiondata.glf")

            Try
                Dim Packager As New Gibraltar.Agent.Packager
                ' The active session is packaged to sessiondata with the given extension chosen by
                ' the library; failures are only traced.
                Packager.SendToFile(Gibraltar.Agent.SessionCriteria.ActiveSession, True, strProgramDataFolder & "\sessiondata")
            Catch ex As Exception
                Trace.TraceInformation("ERROR GENERATING LOG FILE! " & ex.Message)
            End Try

            ' When no package was written, the most recently accessed matching local log is copied
            ' instead as sessiondata.glf.
            If Not File.Exists(strProgramDataFolder & "\sessiondata.glp") Then
                Try
                    Dim strLogFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gibraltar\Local Logs"
                    ' If no file matches, the function returns Nothing and reading FullName
                    ' throws, which the empty Catch swallows, so no copy is made.
                    If Directory.Exists(strLogFolder) Then File.Copy(GetLastUpdatedFileInDirectory(New DirectoryInfo(strLogFolder)).FullName, strProgramDataFolder & "\sessiondata.glf")
                Catch
                End Try
            End If
        ElseIf e.Argument(0) = "DownloadFile" Then
            Dim dl As New System.Net.WebClient

            Trace.TraceInformation(e.Argument(2))
            Try
                ' WebClient writes straight to the target path; an error is only traced, which is
                ' why callers test whether the file exists.
                dl.DownloadFile(e.Argument(1), e.Argument(2))
            Catch ex As Exception
                Trace.TraceInformation("ERROR DOWNLOADING: " & ex.Message)
            End Try

            ' The client is disposed after the attempt whether it worked or not, since the Catch
            ' stops any exception.
            dl.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The most recently accessed file whose name contains both "bridedor" and "glf", ignoring
    ''' case, or Nothing when none does.
    ''' </summary>
    Private Function GetLastUpdatedFileInDirectory(ByVal directoryInfo As DirectoryInfo) As FileInfo
        ' The default DateTime is the earliest possible value, so the first matching file always
        ' beats it; on equal times the file listed earlier is kept.
        Dim lastUpdateTime = New DateTime
        Dim lastUpdatedFile As FileInfo = Nothing
        For Each currentFile As FileInfo In directoryInfo.GetFiles
            ' Both name checks run on the lower-cased name, so "Bridedor_1.GLF" matches as well.
            If currentFile.LastAccessTime > lastUpdateTime And LCase(currentFile.Name).Contains("bridedor") And LCase(currentFile.Name).Contains("glf") Then
                lastUpdatedFile = currentFile
                lastUpdateTime = currentFile.LastAccessTime
            End If
        Next
        Return lastUpdatedFile
    End Function

End Class
End Namespace
