' Shared helper routines used across the program: reading a web page into text with timeouts and
' fallback results, capturing the primary screen to a JPEG file through GDI, waits that keep the
' message loop pumping, string slicing and counting helpers, simple file I/O, and logging machine
' identifiers and registry values to the trace. The public fields are shared state. The wait loops
' in WaitSeconds and DoDelay poll blnStopped to end early. The screenshot path runs
' TakeScreenshotPrivate, then BitmapToJPEG, then GetEncoderInfo, and stores its result in
' _strScreenshotFullPath. GetComputerID fills strComputerID.
#Region "Imports"

Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Threading
Imports App.Licensing
Imports App.Resources2
Imports Gibraltar.Agent
Imports Microsoft.Win32

#End Region

Namespace Bridedor
Module modFunctions

#Region "Variables"

    ''' <summary>
    ''' Set by TakeScreenshotPrivate to the file name actually written, including any extension it
    ''' appended.
    ''' </summary>
    Public _strScreenshotFullPath As String
    Public strProgramDataFolder As String
    ''' <summary>
    ''' Polled by WaitSeconds and DoDelay; setting it True ends those waits early. WaitMilliseconds
    ''' does not check it.
    ''' </summary>
    Public blnStopped As Boolean
    ''' <summary>
    ''' Inside readHtmlPage the optional parameter of the same name hides this field, so that method
    ''' never reads it.
    ''' </summary>
    Public blnSkip As Boolean
    Public blnPaused As Boolean
    ''' <summary>
    ''' Holds the identifier from the most recent GetComputerID call.
    ''' </summary>
    Public strComputerID As String
    Public blnUpdateAvailable As Boolean

#End Region

#Region "Methods"

    ''' <summary>
    '''     Reads web page and returns content.
    ''' </summary>
    Public Function readHtmlPage(ByVal url As String, Optional blnSkip As Boolean = False) As String
        ' Passing blnSkip True makes no request and returns a fixed table string, so callers can
        ' bypass the network and still get a result.
        If Not blnSkip Then
            Try
                Dim myHttpWebRequest As HttpWebRequest = CType(HttpWebRequest.Create(url), HttpWebRequest)
                myHttpWebRequest.Headers.Add(HttpRequestHeader.AcceptLanguage, StringTable.CachedText203())
                ' The request and the stream read each get a 40000 ms (40 s) limit. ReadTimeout is
                ' set only when CanTimeout is True, because setting it on a stream that cannot
                ' time out throws.
                myHttpWebRequest.Timeout = 40000
                Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
                Dim reader As New StreamReader(myHttpWebResponse.GetResponseStream())
                If (reader.BaseStream.CanTimeout) Then
                    reader.BaseStream.ReadTimeout = 40000
                End If
                ' Assigning to the function name sets the return value; the whole body is read in
                ' one ReadToEnd call.
                readHtmlPage = reader.ReadToEnd
                reader.Close()
            Catch wex As WebException
                Trace.TraceInformation(StringTable.GetString784() & wex.Message)
                Trace.TraceInformation(StringTable.GetString785() & url)

                ' The exception message is matched case-insensitively against table strings to
                ' pick one of three fallback results, so callers can tell failure kinds apart by
                ' the returned text. Or evaluates both InStr calls.
                If InStr(wex.Message, StringTable.GetString786(), CompareMethod.Text) > 0 Or InStr(wex.Message, StringTable.GetString787(), CompareMethod.Text) > 0 Then
                    Trace.TraceInformation(StringTable.GetString788() & url & StringTable.CachedText108() & wex.Message)
                    readHtmlPage = StringTable.CachedText63()
                ElseIf InStr(wex.Message, StringTable.GetString789(), CompareMethod.Text) > 0 Or InStr(wex.Message, StringTable.GetString790(), CompareMethod.Text) > 0 Then
                    readHtmlPage = StringTable.CachedText65()
                Else
                    readHtmlPage = StringTable.CachedText64()
                End If
            End Try
        Else
            readHtmlPage = StringTable.GetString791()
        End If

    End Function

    Public Sub KillApp()

        ' The logging session is ended first so it is closed before Kill stops the process.
        Log.EndSession(StringTable.GetString792())
        Process.GetCurrentProcess.Kill()
        Application.Exit()

    End Sub

    Public Sub TakeScreenshotPrivate(ByVal strFilename As String)

        ' The bitmap is sized from the Right and Bottom of the primary screen bounds, so it covers
        ' everything from (0,0) to that screen's far corner.
        Dim rctScreen As Rectangle = Screen.PrimaryScreen.Bounds
        Dim objBitmap As New Bitmap(rctScreen.Right, rctScreen.Bottom)
        Dim imgFormat = Imaging.ImageFormat.Jpeg

        Dim objGraphics As Graphics = Graphics.FromImage(objBitmap)
        Dim hdcBitmap As IntPtr
        Dim hdcScreen As Integer

        ' GetDC(0) returns a device context for the whole screen. BitBlt with SRCCOPY copies its
        ' pixels into the bitmap's device context obtained from GetHdc.
        hdcScreen = GetDC(0)
        hdcBitmap = objGraphics.GetHdc

        BitBlt(hdcBitmap.ToInt32, 0, 0, rctScreen.Right, rctScreen.Bottom, hdcScreen, 0, 0,
               &HCC0020) ' SRCCOPY = &HCC0020 - Copies a source rectangle into a destination rectangle
        ' The HDC must be released before the Graphics is disposed and the bitmap is saved,
        ' because GDI+ cannot use the bitmap while its HDC is held.
        objGraphics.ReleaseHdc(hdcBitmap)
        objGraphics.Dispose()

        ' The screen DC from GetDC is returned here; each GetDC needs a matching ReleaseDC.
        ReleaseDC(0, hdcScreen)

        ' imgFormat is fixed as Jpeg, so this is the lowercase format name "jpeg".
        Dim imgFormatStr = imgFormat.ToString.ToLower

        ' The suffix is appended only when the name's extension differs from it, so a name that
        ' already ends with it is not extended twice.
        If Path.GetExtension(strFilename) <> StringTable.CachedText103() & imgFormatStr Then
            strFilename &= StringTable.CachedText103() & imgFormatStr
        End If

        ' When the format name equals the table string, the image goes through BitmapToJPEG at
        ' quality 80. Otherwise Bitmap.Save uses the default encoder settings.
        If imgFormatStr = StringTable.GetString793() Then
            BitmapToJPEG(objBitmap, strFilename, 80)
        Else
            objBitmap.Save(strFilename, imgFormat)
        End If
        objBitmap.Dispose()

        _strScreenshotFullPath = strFilename

    End Sub

    ''' <summary>
    ''' Handles are passed as 32-bit Integers in these declarations; TakeScreenshotPrivate converts
    ''' the bitmap HDC with ToInt32 to match.
    ''' </summary>
    Private Declare Function ReleaseDC Lib "user32" (ByVal hwnd As Integer, ByVal hdc As Integer) As Integer

    Private Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer

    Private Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer,
                            ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer,
                            ByVal dwRop As Integer) As Integer

    ''' <summary>
    ''' Saving through an explicit encoder lets the JPEG quality parameter be set. lngCompression is
    ''' a quality value from 0 to 100, where higher means better quality and a larger file. The
    ''' default is 75, but the screenshot path passes 80.
    ''' </summary>
    Private Sub BitmapToJPEG(ByVal objBitmap As Bitmap, ByVal strFilename As String,
                             Optional lngCompression As Long = 75)

        Dim objEncoderInfos As Imaging.EncoderParameters = New Imaging.EncoderParameters(1)
        ' The encoder is looked up by the MIME type given in a table string.
        Dim jgEncoder As Imaging.ImageCodecInfo = GetEncoderInfo(StringTable.GetString794())

        objEncoderInfos.Param(0) = New Imaging.EncoderParameter(Imaging.Encoder.Quality, lngCompression)
        objBitmap.Save(strFilename, jgEncoder, objEncoderInfos)

    End Sub

    ''' <summary>
    ''' Scans the installed GDI+ encoders in order and returns the first whose MimeType equals the
    ''' argument exactly (case-sensitive). If none matches, the result is Nothing.
    ''' </summary>
    Private Function GetEncoderInfo(ByVal strMimeType As String) As Imaging.ImageCodecInfo

        Dim objEncoderInfo As Imaging.ImageCodecInfo
        Dim objEncoders As Imaging.ImageCodecInfo()
        Dim lngI As Integer

        objEncoders = Imaging.ImageCodecInfo.GetImageEncoders()

        For lngI = 0 To objEncoders.Length - 1
            If objEncoders(lngI).MimeType = strMimeType Then
                objEncoderInfo = objEncoders(lngI)
                Exit For
            End If
        Next

        GetEncoderInfo = objEncoderInfo

    End Function

    ''' <summary>
    '''     Set DPI form resize properties.
    ''' </summary>
    Public Sub Apply_DPI_Alterations(frm As Form)

        ' Setting both the minimum and maximum size to the current Size stops the user from
        ' resizing the form, so it stays at whatever size it has when this is called.
        frm.MinimumSize = frm.Size
        frm.MaximumSize = frm.Size

    End Sub

    ''' <summary>
    ''' Waits without freezing the UI by pumping DoEvents every 10 ms. Events handled during the
    ''' wait can run other program code, including code that sets blnStopped.
    ''' </summary>
    Public Sub WaitSeconds(ByVal intSeconds As Integer)

        Dim dteThis As Date

        dteThis = Now

        ' DateDiff by Second truncates the elapsed time to whole seconds, and the loop needs a
        ' value greater than intSeconds. So WaitSeconds(2) returns once 3 whole seconds have
        ' passed. It returns at once if blnStopped is already True.
        Do Until blnStopped = True Or DateDiff(DateInterval.Second, dteThis, Now) > intSeconds
            Application.DoEvents()
            Thread.Sleep(10)
        Loop

    End Sub

    ''' <summary>
    ''' Works like WaitSeconds but is timed by a Stopwatch at millisecond resolution and ignores
    ''' blnStopped. A value of zero or less returns on the first check, and overshoot is up to about
    ''' one 10 ms sleep plus event handling.
    ''' </summary>
    Public Sub WaitMilliseconds(ByVal intMS As Integer)

        ' Start new stopwatch.
        Dim sw As New Stopwatch
        sw.Start()
        Dim lngWaitTime As Long = intMS

        ' Loop for N milliseconds.
        Do While sw.ElapsedMilliseconds < lngWaitTime
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        sw.Stop()
    End Sub

    Public Function SecondsSince(ByVal dteFrom As Date) As Integer

        ' Returns whole seconds, truncated. The result is negative when dteFrom is in the future.
        SecondsSince = DateDiff(DateInterval.Second, dteFrom, Now)

    End Function

    ''' <summary>
    ''' Random.Next treats intTo as exclusive, so RandomNumber(1, 6) returns 1 to 5, and intFrom
    ''' greater than intTo throws. DoDelay passes intTo + 1 to make its upper bound inclusive.
    ''' Randomize seeds only the VB Rnd generator, and each call builds a new clock-seeded Random.
    ''' </summary>
    Public Function RandomNumber(ByVal intFrom As Integer, ByVal intTo As Integer) As Integer

        Randomize()

        With New Random

            RandomNumber = .Next(intFrom, intTo)

        End With

    End Function

    ''' <summary>
    ''' A missing file is created first. blnAppend False overwrites the contents, while True adds
    ''' the line at the end.
    ''' </summary>
    Public Sub WriteToFile(ByVal strFile As String, ByVal blnAppend As Boolean, ByVal strText As String)
        Try
            If Not File.Exists(strFile) Then
                File.CreateText(strFile).Close()
            End If
            Dim objWriteStream = New StreamWriter(strFile, blnAppend)
            objWriteStream.WriteLine(strText)
            objWriteStream.Flush()
            objWriteStream.Close()
        Catch
            Trace.TraceInformation(StringTable.GetString795())
            Trace.TraceInformation(StringTable.GetString796() & Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length)
        End Try

    End Sub

    Public Function StringCut(ByVal Text As String, ByVal Length As Integer) As String

        Dim strResultString As String = String.Empty

        ' Text no longer than Length is returned as it is; empty input, or a Length of 3 or less,
        ' returns an empty string. Example: 10 characters with Length 8 keeps the first 5 and
        ' appends the suffix.
        If Not (String.IsNullOrEmpty(Text)) AndAlso Length > 3 AndAlso Text.Length > Length Then
            strResultString = Text.Substring(0, (Length - 3)) & StringTable.CachedText681()
        ElseIf Not (String.IsNullOrEmpty(Text)) AndAlso Text.Length <= Length Then
            strResultString = Text
        End If

        StringCut = strResultString

    End Function

    ''' <summary>
    ''' Uses 1-based InStr and Mid with case-insensitive matching. blnInclude True keeps both
    ''' markers in the result, while False drops them. For "a[bc]d" with "[" and "]": True gives
    ''' start 2, end 5+1=6, Mid(2,4) = "[bc]". False gives start 3, end 5, Mid(3,2) = "bc".
    ''' </summary>
    Public Function GetStringPart(strString As String, strStartPosString As String, strEndPosString As String,
                                  Optional blnInclude As Boolean = True)

        ' With blnInclude True and the start marker missing, InStr returns 0 and this default is
        ' returned. No return type is declared, so the result is Object.
        Dim strResult As String = StringTable.CachedText86()
        Dim intStart As Integer
        Dim intEnd As Integer

        intStart = InStr(strString, strStartPosString, CompareMethod.Text) + IIf(blnInclude, 0, Len(strStartPosString))

        If intStart > 0 Then
            If strEndPosString <> StringTable.CachedText86() Then
                intEnd = InStr(intStart, strString, strEndPosString, CompareMethod.Text) +
                         IIf(blnInclude, Len(strEndPosString), 0)
                ' InStr returns 0 when the end marker is missing, so intEnd equals only the added
                ' length; the end then falls back to the string's length.
                If Not (intEnd > IIf(blnInclude, Len(strEndPosString), 0)) Then
                    intEnd = Len(strString)
                End If
            Else
                ' When the end marker equals the table value, intEnd is one past the last
                ' character, so Mid takes everything from intStart to the end.
                intEnd = Len(strString) + 1
            End If
            strResult = Mid(strString, intStart, intEnd - intStart)
        End If

        GetStringPart = strResult

    End Function

    Public Function GetArrayOccurrences(ByVal arr() As String, ByVal search As String, ByVal startIndex As Integer,
                                        ByVal caseSensitive As Boolean, ByVal exactMatch As Boolean) As Integer
        Dim occurrences As Integer = 0
        ' Starting one below startIndex lets the first search begin at startIndex itself. An exact
        ' match is the whole item, otherwise the item contains the search; caseSensitive False
        ' ignores case. {"a","b","A"} searched for "a" from 0 counts 1, or 2 ignoring case.
        Dim comparison As StringComparison = If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        Dim currentIndex As Integer = startIndex - 1
        Do
            ' FindIndex searches from the position after the last hit, skips Nothing items, and
            ' returns -1 when nothing further matches, which ends the loop. startIndex may equal
            ' arr.Length, giving 0; a negative startIndex throws.
            currentIndex = Array.FindIndex(arr, currentIndex + 1, Function(item) item IsNot Nothing AndAlso
                If(exactMatch, String.Equals(item, search, comparison), item.IndexOf(search, comparison) > -1))
            If currentIndex > -1 Then
                occurrences += 1
            End If
        Loop While currentIndex > -1
        Return occurrences
    End Function

    ''' <summary>
    '''     Filter out special characters to make folder name possible.
    ''' </summary>
    Public Function ReplaceSpecialCharacters(strOriginalString As String)

        Dim strReplacement As String
        Dim objRegex As Regex

        Try
            strReplacement = StringTable.GetString797()
            ' The table pattern is compiled on each call. Every match is replaced with the table
            ' string CachedText86 before the plain replacements run.
            objRegex = New Regex(strReplacement, RegexOptions.IgnoreCase)

            strReplacement = objRegex.Replace(strOriginalString, StringTable.CachedText86())

            ' The replacements run in sequence, so each one sees the output of the previous steps.
            ' Every listed table string becomes CachedText58, and the final result is trimmed.
            strReplacement = Replace(strReplacement, StringTable.CachedText25(), StringTable.CachedText58())
            strReplacement = Replace(strReplacement, StringTable.CachedText534(), StringTable.CachedText58())
            strReplacement = Replace(strReplacement, StringTable.CachedText349(), StringTable.CachedText58())
            strReplacement = Replace(strReplacement, StringTable.CachedText25(), StringTable.CachedText58())
            strReplacement = Replace(strReplacement, StringTable.GetString798(), StringTable.CachedText58())
            strReplacement = Replace(strReplacement, StringTable.CachedText536(), StringTable.CachedText58())
            strReplacement = Replace(strReplacement, StringTable.CachedText577(), StringTable.CachedText58())
            strReplacement = Replace(strReplacement, StringTable.GetString799(), StringTable.CachedText58())
            strReplacement = Replace(strReplacement, StringTable.GetString800(), StringTable.CachedText58())
            strReplacement = Replace(strReplacement, StringTable.GetString801(), StringTable.CachedText58()).Trim

            Return strReplacement

        Catch
            ' Any exception, including the one Regex.Replace throws for a Nothing input, returns
            ' the table default instead of propagating.
            Return StringTable.CachedText86()
        End Try

    End Function

    Public Function GetStringOccurences(ByVal sInputStr As String,
                                        ByVal sSrchString As String) As Integer

        Dim lngPosition As Integer
        Dim lngCount As Integer

        Do
            ' Searching again from just past each hit counts non-overlapping matches: "aaaa"
            ' searched for "aa" gives 2. String.IndexOf(String, Int32) compares using the current
            ' culture.
            lngPosition = sInputStr.IndexOf(sSrchString, lngPosition)

            If lngPosition <> -1 Then
                lngCount += 1
                lngPosition += sSrchString.Length
            End If

        Loop Until lngPosition = -1

        GetStringOccurences = lngCount

    End Function

    Public Function GetQueryStringValue(ByVal strQueryString As String, ByVal strVariable As String) As String

        Dim lngPosition As Integer
        Dim strChar As String
        Dim strResult As String = StringTable.CachedText86()

        strChar = StringTable.CachedText86()
        ' strVariable is matched as a raw case-insensitive substring, and reading starts at the
        ' character after it. Any separator, such as the name-value delimiter, must therefore be
        ' part of strVariable.
        lngPosition = InStr(1, strQueryString, strVariable, CompareMethod.Text) + Len(strVariable) - 1
        ' A variable that is not in the string has no value.
        If InStr(1, strQueryString, strVariable, CompareMethod.Text) = 0 Then Return strResult

        ' Characters after the name are appended one at a time until the GetString802 terminator
        ' is met. A character equal to CachedText86 (what Mid gives past the end) is treated as
        ' the terminator too.
        Do Until strChar = StringTable.GetString802()
            strResult = strResult & strChar
            lngPosition = lngPosition + 1
            strChar = Mid(strQueryString, lngPosition, 1)

            If strChar = StringTable.CachedText86() Then
                strChar = StringTable.GetString802()
            End If
        Loop

        GetQueryStringValue = strResult

    End Function

    Public Sub FillArrayListFromFile(ByVal strFile As String, ByRef arr As ArrayList)

        ' The wait cursor shows only while the file is read. It is reset at the end of the method.
        Application.UseWaitCursor = True

        If Not File.Exists(strFile) Then
            File.CreateText(strFile).Close()
        End If

        Dim objStreamReader As StreamReader = New StreamReader(strFile)
        Dim strLine As String

        strLine = objStreamReader.ReadLine()

        Do Until strLine Is Nothing
            strLine = strLine.Trim
            ' Lines are trimmed, and blank lines are skipped. ArrayList.IndexOf uses
            ' case-sensitive Equals, so a line already in arr is skipped, including entries
            ' present before the call.
            If strLine.Length > 0 AndAlso arr.IndexOf(strLine) = -1 Then
                arr.Add(strLine)
            End If
            strLine = objStreamReader.ReadLine()
        Loop

        objStreamReader.Close()
        objStreamReader = Nothing

        Application.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Waits a random whole number of seconds between intTimeDelayFrom and intTimeDelayTo,
    ''' inclusive. While waiting, it shows the remaining time in lblProgress, pumps events, and
    ''' stops early on blnStopped.
    ''' </summary>
    Private Sub DoDelay(ByVal strBaseInfoText As String, ByVal intTimeDelayFrom As Integer,
                        ByVal intTimeDelayTo As Integer, ByVal lblProgress As Label)

        Dim dteSecondsDelay As DateTime
        Dim lngSecondsDelay As Long
        Dim intCurrentCountDown As Integer
        Dim intPreviousCountDown As Integer
        Dim intHours As Integer
        Dim intMinutes As Integer
        Dim strSecondsText As String
        Dim strMinutesText As String
        Dim blnOverrule As Boolean

        Try

            Trace.TraceInformation(StringTable.CachedText259() & intTimeDelayFrom &
                                   StringTable.CachedText260() & intTimeDelayTo)
            blnOverrule = False
            ' And binds tighter than Or: the wait runs when the range is positive or both bounds
            ' are nonzero. (0,0) skips it, (5,5) waits 5 s, and (0,10) waits 0 to 10 s.
            ' blnOverrule is set False just above and never changes, so the delay always comes
            ' from RandomNumber.
            If (intTimeDelayTo - intTimeDelayFrom > 0 Or intTimeDelayTo <> 0 And intTimeDelayFrom <> 0) Or blnOverrule Then
                If Not blnOverrule Then
                    lngSecondsDelay = RandomNumber(intTimeDelayFrom, intTimeDelayTo + 1)
                End If
                ' Starting one above the delay guarantees the first pass differs, so the label is
                ' drawn immediately.
                intPreviousCountDown = lngSecondsDelay + 1
                dteSecondsDelay = Now

                Do
                    Application.DoEvents()
                    Thread.Sleep(10)

                    ' The elapsed time uses DateDiff with an interval string from the table.
                    intCurrentCountDown = lngSecondsDelay - DateDiff(StringTable.CachedText261(), dteSecondsDelay, Now)

                    ' The label is only redrawn when the countdown value changes, not every 10 ms.
                    If intCurrentCountDown <> intPreviousCountDown Then
                        ' Calculate the current time.
                        intMinutes = intCurrentCountDown \ 60
                        intHours = intMinutes \ 60
                        ' Should we show a leading zero for the minutes text?
                        If intMinutes < 10 Then
                            strMinutesText = StringTable.CachedText244() & intMinutes
                        Else
                            strMinutesText = CStr(intMinutes Mod 60)
                        End If
                        ' Convert the seconds into text.
                        If intMinutes = 0 Then
                            strSecondsText = CStr(intCurrentCountDown)
                        Else
                            strSecondsText = CStr(intCurrentCountDown Mod 60)
                        End If
                        If Len(strSecondsText) = 1 Then
                            strSecondsText = StringTable.CachedText244() & strSecondsText
                        End If
                        ' Display the text.
                        lblProgress.Text = strBaseInfoText & StringTable.CachedText86() & IIf(intHours = 0, StringTable.CachedText86(), intHours & StringTable.CachedText25()) & strMinutesText & StringTable.CachedText25() & strSecondsText & StringTable.CachedText86()
                        Application.DoEvents()

                        ' Store this value.
                        intPreviousCountDown = intCurrentCountDown
                    End If

                    ' Quit on certain condition.
                Loop Until intCurrentCountDown <= 0 Or lngSecondsDelay = 0 Or blnStopped
            End If

            ' Completion is traced whether the wait ran, was skipped, or was stopped. Exceptions
            ' are traced and not rethrown.
            Trace.TraceInformation(StringTable.CachedText262())
        Catch ex As Exception

            Trace.TraceInformation(StringTable.CachedText263() & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the identifier from the processor ID, motherboard ID, serial of a table-named volume
    ''' and machine name, joined by a table separator. Each part is traced as it is read.
    ''' </summary>
    Public Function GetComputerID() As String

        Dim objHardwareId As New HardwareIdentifier
        Dim strProcessorID As String
        Dim strMotherboardID As String
        Dim strVolumeID As String
        Dim strName As String

        strProcessorID = objHardwareId.GetProcessorId
        Trace.TraceInformation(StringTable.GetString803() & strProcessorID)
        strMotherboardID = objHardwareId.GetMotherBoardID
        Trace.TraceInformation(StringTable.GetString804() & strMotherboardID)
        strVolumeID = objHardwareId.GetVolumeSerial(StringTable.GetString805())
        Trace.TraceInformation(StringTable.GetString806() & strVolumeID)
        strName = Environment.MachineName
        Trace.TraceInformation(StringTable.GetString807() & strName)

        strComputerID = strProcessorID & StringTable.GetString808() & strMotherboardID & StringTable.GetString808() & strVolumeID & StringTable.GetString808() & strName
        Trace.TraceInformation(StringTable.CachedText60() & strComputerID)

        ' The replacement runs after the raw value is traced, so the trace shows both forms. The
        ' stored field and the return value hold the replaced form.
        strComputerID = Replace(strComputerID, StringTable.CachedText71(), StringTable.CachedText260())
        Trace.TraceInformation(StringTable.CachedText60() & strComputerID)

        GetComputerID = strComputerID

    End Function

    Private Function CpuId() As String

        Dim strWMI As String = StringTable.CachedText103()
        Dim strClassName As Object
        Dim objManagementObjectSearcher As Object

        ' Binds late to WMI through GetObject with a moniker built from table strings. ExecQuery
        ' and the loop below rely on late binding to resolve members at run time.
        strClassName = GetObject(StringTable.GetString809() & strWMI &
                                 StringTable.GetString810(), Nothing)
        objManagementObjectSearcher = strClassName.ExecQuery(StringTable.GetString812())
        Dim strResults As String = StringTable.CachedText86()

        ' Each result's ProcessorId is appended after a CachedText108 separator, so several
        ' processors produce one joined string.
        For Each objManagementBaseObject In objManagementObjectSearcher
            ' Get The Processor ID.
            strResults = strResults & StringTable.CachedText108() & objManagementBaseObject.ProcessorId
        Next

        ' Ignore the first separator read.
        If strResults.Length > 0 Then
            strResults = strResults.Substring(2)
        End If
        ' Return the result.
        CpuId = strResults

    End Function

    ''' <summary>
    ''' Opens a LocalMachine subkey and, for each child whose name starts with the table prefix,
    ''' traces its version values. When a child has no version value of its own, it reads one level
    ''' deeper into that child's subkeys.
    ''' </summary>
    Public Sub GetVersionFromRegistry()
        ' Get the framework subkey from the local machine base key.
        Using regKey As RegistryKey = RegistryKey.OpenRemoteBaseKey(RegistryHive.LocalMachine, StringTable.CachedText86()) _
            .OpenSubKey(StringTable.GetString814())

            ' Loop through all the matching subkeys of the framework key.
            For Each frameworkKeyStr As String In regKey.GetSubKeyNames()
                If frameworkKeyStr.StartsWith(StringTable.GetString815()) Then
                    ' Get the .net framework sub key.

                    Dim usedFrameworkKey As RegistryKey = regKey.OpenSubKey(frameworkKeyStr)

                    ' Instantiate registry values.
                    Dim strValue As String = DirectCast(usedFrameworkKey.GetValue(StringTable.GetString816(),
                                                                        StringTable.CachedText86()), String)

                    Dim strShowKey As String =
                                usedFrameworkKey.GetValue(StringTable.GetString817(),
                                                          StringTable.CachedText86()).ToString()
                    Dim strServicePack As String = usedFrameworkKey.GetValue(StringTable.GetString818(),
                                                                             StringTable.CachedText86()).
                                                    ToString()

                    ' Only two combinations are traced. One has no service-pack value; the other
                    ' has a display value with the service-pack value equal to CachedText75. Any
                    ' other combination writes nothing.
                    If strServicePack = StringTable.CachedText86() Then
                        ' Write information with no ServicePack information.

                        Trace.TraceInformation(frameworkKeyStr & StringTable.CachedText297() & strValue)

                    ElseIf strShowKey <> StringTable.CachedText86() AndAlso
                           strServicePack = StringTable.CachedText75() Then
                        ' Write information with additional ServicePack information.

                        Trace.TraceInformation(
                            frameworkKeyStr & StringTable.CachedText297() & strValue &
                            StringTable.GetString819() &
                            strShowKey)

                    End If

                    ' A key whose version value is the default holds its details in subkeys, so
                    ' each subkey is read and traced with its own name.
                    If strValue = StringTable.CachedText86() Then
                        ' Get a list of the subkeys.
                        For Each sspKey As String In usedFrameworkKey.GetSubKeyNames()
                            ' Get the subkey and read its values.
                            Dim sspSubKey As RegistryKey = usedFrameworkKey.OpenSubKey(sspKey)
                            strValue = DirectCast(sspSubKey.GetValue(StringTable.GetString816(),
                                                               StringTable.CachedText86()), String)
                            ' strShowKey is refreshed only when the subkey has a version value.
                            ' Otherwise the value read earlier is kept for the checks that follow.
                            If strValue <> StringTable.CachedText86() Then
                                strShowKey = sspSubKey.GetValue(StringTable.GetString817(),
                                                                StringTable.CachedText86()).ToString()
                            End If
                            strServicePack = sspSubKey.GetValue(StringTable.GetString818(),
                                                                StringTable.CachedText86()).ToString()
                            If strServicePack = StringTable.CachedText86() Then

                                Trace.TraceInformation(frameworkKeyStr & StringTable.CachedText297() & strValue)

                            ElseIf strShowKey <> StringTable.CachedText86() AndAlso
                                   strServicePack = StringTable.CachedText75() Then

                                Trace.TraceInformation(
                                    StringTable.CachedText297() & sspKey & StringTable.CachedText297() & strValue &
                                    StringTable.GetString819() & strShowKey)

                            ElseIf strServicePack = StringTable.CachedText75() Then

                                Trace.TraceInformation(StringTable.CachedText297() & sspKey & StringTable.CachedText297() & strValue)

                            End If

                        Next
                    End If
                End If
            Next
        End Using
    End Sub

#End Region

End Module
End Namespace
