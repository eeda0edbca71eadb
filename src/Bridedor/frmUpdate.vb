Imports System.Text
Imports System.Net
Imports System.IO

Namespace Bridedor
Public Class frmUpdate

    Delegate Sub SetTextInvoke(ByVal [text] As String)
    Delegate Sub ProgressMaxInvoke(ByVal max As Long)
    Delegate Sub ProgressValInvoke(ByVal val As Long)
    Delegate Sub ProgressPlusInvoke(ByVal val As Long)

    Private _oWebClient As System.Net.WebClient
    Private _oStream As IO.Stream
    Private _oFile As IO.FileStream

    ''' <summary>
    ''' Single 8192-byte buffer shared by every asynchronous read; each callback writes it out
    ''' before starting the next read, so only one read uses it at a time.
    ''' </summary>
    Private _DataBuffer(8191) As Byte
    ''' <summary>
    ''' Running count of bytes written to the save file, reset by DoInstall before each download and
    ''' passed to DisplayBar after every chunk.
    ''' </summary>
    Private _iTotalBytes As Integer
    ''' <summary>
    ''' Size reported by the probe request in DoInstall, used only to set the progress maximum in
    ''' whole KB; if the server sends no length the value is -1, and -1 \ 1024 gives a maximum of 0.
    ''' </summary>
    Private _iContentLength As Long

    ''' <summary>
    ''' Current version as Major, Minor and Build digits joined, e.g. 2.1.15 becomes 2115, compared
    ''' in DoInstall against the offered version with its dots removed.
    ''' </summary>
    Private intCurrVer As Integer
    Private _dUpdateVersion As String
    Private _sInstallPath As String
    ''' <summary>
    ''' sNewVersion, sDescription and sURL are filled by btnCheckUpdate_Click and must be set before
    ''' DoInstall runs.
    ''' </summary>
    Private sNewVersion As String
    Private sDescription As String
    Private sURL As String
    ''' <summary>
    ''' Set in the Load handler and rewritten to the setup2.exe name when the first download attempt
    ''' fails; ContinueInstall launches whatever path it holds at the end.
    ''' </summary>
    Private strSavePath As String
    ''' <summary>
    ''' Either "Checking" or "Downloading"; the end-of-stream branch of AsynDownload launches the
    ''' installer only in the "Downloading" state.
    ''' </summary>
    Private strCurrentProcess As String
    ''' <summary>
    ''' Public flags for the caller: blnShutDown becomes True once the installer is started,
    ''' blnOnlyShowPrompt starts the check automatically after one second, blnForceUpdate shows an
    ''' OK-only prompt instead of Yes/No.
    ''' </summary>
    Public blnShutDown As Boolean
    Public blnOnlyShowPrompt As Boolean
    Public blnForceUpdate As Boolean

    Private Sub SetText(ByVal [text] As String)
        Me.Label1.Text = [text]
        ' Pumps the message queue so the new label text paints while the caller keeps working.
        Application.DoEvents()
    End Sub

    Private Sub ProgressMax(ByVal max As Long)
        Me.NProgressBar1.Properties.Maximum = max
    End Sub

    Private Sub ProgressVal(ByVal [val] As Long)
        Me.NProgressBar1.Properties.Value = [val]
    End Sub

    Private Sub ProgressPlus(ByVal [val] As Long)
        Me.NProgressBar1.Properties.Value += [val]
    End Sub

    ''' <summary>
    ''' Checks the version, probes the URL for its size, sets up the progress bar and starts the
    ''' download; it returns while the transfer continues in AsynDownload callbacks, which call
    ''' ContinueInstall when the stream ends.
    ''' </summary>
    Private Sub DoInstall(ByVal strUpdateURL As String)
        ' Equal digit strings mean no update, e.g. current 2.1.15 gives 2115 and "2.1.15" also
        ' gives 2115.
        If intCurrVer = CInt(Replace(sNewVersion, ".", "")) Then
            MsgBox("There are no new updates available.")
            Exit Sub
        End If
        btnCheckUpdate.Enabled = False
        btnInstall.Enabled = False
        Dim oResponse As HttpWebResponse
        ' The response is fetched only to read its ContentLength header, so it is closed at once
        ' and the file itself is read later by Download.
        Try
            Dim oRequest As HttpWebRequest = DirectCast(WebRequest.Create(strUpdateURL), HttpWebRequest)
            oResponse = DirectCast(oRequest.GetResponse(), HttpWebResponse)
            oResponse.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        Me._iContentLength = oResponse.ContentLength

        If Me.NProgressBar1.InvokeRequired Then
            Dim d As New ProgressMaxInvoke(AddressOf ProgressMax)
            ' Example: 5,242,880 bytes gives a maximum of 5120 (KB).
            Me.Invoke(d, New Object() {_iContentLength \ 1024})
        Else
            Me.NProgressBar1.Properties.Maximum = CInt(_iContentLength \ 1024)
        End If

        strCurrentProcess = "Downloading"
        btnInstall.Enabled = False
        Me._iTotalBytes = 0

        If Me.Label1.InvokeRequired Then
            Dim d As New SetTextInvoke(AddressOf SetText)
            Me.Invoke(d, New Object() {"Downloading..."})
        Else
            Me.Label1.Text = "Downloading..."
        End If
        Application.DoEvents()


        ' Download only opens the source and target and starts the first asynchronous read, so
        ' exceptions here come from that setup; on failure it retries once, saving under
        ' setup2.exe (case-insensitive replace) instead.
        Try
            Download(strUpdateURL, strSavePath)
        Catch ex As Exception
            Trace.TraceInformation("ERROR: " & ex.Message)
            strSavePath = Replace(strSavePath, "SetupBridedor.exe", "setup2.exe", , , vbTextCompare)
            Try
                Download(strUpdateURL, strSavePath)
            Catch ex2 As Exception
                MsgBox(ex2.Message)
                Exit Sub
            End Try
        End Try
        Me.Label1.Text = "Downloading..."
    End Sub

    ''' <summary>
    ''' Runs on the thread that completed the last read, so the label goes through Invoke when
    ''' needed and Close is always marshalled to the form's thread.
    ''' </summary>
    Public Sub ContinueInstall()
        Try
            If Me.Label1.InvokeRequired Then
                Dim d As New SetTextInvoke(AddressOf SetText)
                Me.Invoke(d, New Object() {""})
            Else
                Me.Label1.Text = ""
            End If
            Application.DoEvents()

            MsgBox("Bridedor will now close and install the update.")
            Process.Start(strSavePath)
            ' Set before closing so code checking the flag after the form closes sees that the
            ' installer was started.
            blnShutDown = True
            Me.Invoke(New MethodInvoker(AddressOf Me.Close))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates each folder named by a "/"-separated relative path under sFolderPath, treating the
    ''' last segment as a file name; e.g. "a/b/c.txt" under "C:\x" creates C:\x\a, then C:\x\a\b,
    ''' and a path without "/" creates nothing.
    ''' </summary>
    Private Sub MakeFolders(ByVal sFilePath As String, ByVal sFolderPath As String)
        Dim sPart As String
        Dim sPath As String
        Dim iIndex As Integer = sFilePath.IndexOf("/")
        If iIndex = -1 Then
            Exit Sub
        End If
Again:
        sPart = sFilePath.Substring(0, iIndex)
        iIndex = sFilePath.IndexOf("/", iIndex + 1)
        sPath = sFolderPath + "\" + sPart.Replace("/", "\")
        ' check if the directory exists, if not, create it
        If Directory.Exists(sPath) = False Then
            Directory.CreateDirectory(sPath)
        End If
        If iIndex <> -1 Then GoTo Again
    End Sub

    ''' <summary>
    ''' Copies the stream to the file in 2048-byte reads until Read returns 0, and returns the total
    ''' number of bytes written.
    ''' </summary>
    Private Function MakeFile(ByRef oStream As IO.Stream, ByVal sTempFilePath As String) As Long
        Dim iLength As Long
        Dim iReadSize As Integer
        Dim iBufferSize As Integer
        Dim pDataBuffer(2048) As Byte
        Dim oFile As FileStream = IO.File.OpenWrite(sTempFilePath)
        iBufferSize = 2048
        Do
            iReadSize = oStream.Read(pDataBuffer, 0, iBufferSize)
            ' write to file
            If iReadSize > 0 Then
                oFile.Write(pDataBuffer, 0, iReadSize)
                iLength += iReadSize
            Else
                Exit Do
            End If
        Loop
        oFile.Close()
        Return iLength
    End Function

    ''' <summary>
    ''' Opens the URL and creates or truncates the target file, storing both in the shared fields
    ''' for AsynDownload, then issues the first asynchronous read and returns immediately.
    ''' </summary>
    Private Sub Download(ByVal sUrl As String, ByVal sFilePath As String)
        _oWebClient = New WebClient
        _oStream = _oWebClient.OpenRead(sUrl)
        _oFile = New IO.FileStream(sFilePath, IO.FileMode.Create)

        Me.Label1.Text = "Downloading..."
        _oStream.BeginRead(_DataBuffer, 0, _DataBuffer.Length, AddressOf AsynDownload, Nothing)
        Me.Label1.Text = "Downloading..."
    End Sub

    ''' <summary>
    ''' Read-completion callback: a zero-byte read means end of stream, so everything is closed and
    ''' the next step runs; otherwise the chunk is written, progress shown, and the next read is
    ''' chained from here.
    ''' </summary>
    Private Sub AsynDownload(ByVal ar As IAsyncResult)
        Try
            Dim iReadSize As Integer = _oStream.EndRead(ar)
            If iReadSize < 1 Then
                _oStream.Close()
                _oFile.Close()
                _oWebClient.Dispose()

                If Me.NProgressBar1.InvokeRequired Then
                    Dim d As New ProgressValInvoke(AddressOf ProgressVal)
                    Me.Invoke(d, New Object() {0})
                Else
                    Me.NProgressBar1.Properties.Value = 0
                End If

                If strCurrentProcess = "Downloading" Then
                    ContinueInstall()
                End If
                Exit Sub
            End If
            _iTotalBytes += iReadSize
            _oFile.Write(_DataBuffer, 0, iReadSize)
            Dim param() As Object = New Object() {_iTotalBytes}
            ' Invoke blocks until DisplayBar has run on the form's thread, so the next read starts
            ' only after the bar has been updated.
            Me.Invoke(New BarInvoker(AddressOf DisplayBar), param)
            _oStream.BeginRead(_DataBuffer, 0, _DataBuffer.Length, AddressOf AsynDownload, Nothing)
        Catch ex As Exception
            ' Any read or write error releases the stream, file and client and re-enables both
            ' buttons on the form's thread so the user can try again.
            _oStream.Close()
            _oFile.Close()
            _oWebClient.Dispose()
            Me.Invoke(New MethodInvoker(Sub()
                                            btnCheckUpdate.Enabled = True
                                            btnInstall.Enabled = True
                                        End Sub))
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the bar only while the KB count stays below the maximum, e.g. with a maximum of 5120,
    ''' 5,242,000 bytes sets 5119 but 5,242,880 bytes (5120) is skipped.
    ''' </summary>
    Private Sub DisplayBar(ByVal byteCount As Integer)
        If Me.NProgressBar1.Properties.Maximum > byteCount \ 1024 Then
            If Me.NProgressBar1.InvokeRequired Then
                Dim d As New ProgressValInvoke(AddressOf ProgressVal)
                Me.Invoke(d, New Object() {byteCount \ 1024})
            Else
                Me.NProgressBar1.Properties.Value = byteCount \ 1024
            End If
        End If
    End Sub

    Private Delegate Sub BarInvoker(ByVal KbCount As Integer)

    ''' <summary>
    ''' Pads the password to at least 8 characters with '*' and takes its UTF-16 bytes as both key
    ''' and IV; 8 characters give 16 bytes, matching a 128-bit key and the default 128-bit block.
    ''' </summary>
    Private Sub DecryptFile(ByVal sPassword As String, ByVal sOldFilePath As String, ByVal sNewFilePath As String)
        Try
            Dim UE As New UnicodeEncoding
            Dim key() As Byte = UE.GetBytes(sPassword.PadRight(8, "*"))

            Dim FSread As New FileStream(sOldFilePath, FileMode.Open)
            Dim FSwrite As New FileStream(sNewFilePath, FileMode.Create)
            Dim RMCrypto As New System.Security.Cryptography.RijndaelManaged()
            Dim CSread As New System.Security.Cryptography.CryptoStream(FSread, RMCrypto.CreateDecryptor(key, key), System.Security.Cryptography.CryptoStreamMode.Read)
            Dim data As Integer
            ' Copies one decrypted byte at a time until ReadByte returns -1 at the end of the
            ' stream.
            Do
                data = CSread.ReadByte
                If data = -1 Then
                    Exit Do
                End If
                FSwrite.WriteByte(CType(data, Byte))
            Loop

            FSwrite.Close()
            CSread.Close()
            FSread.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the top-level files of sSourcePath into the destination, overwriting existing ones,
    ''' then moves each subfolder across, reusing the progress bar for both passes and clearing it
    ''' at the end.
    ''' </summary>
    Private Sub MoveFiles(ByVal sSourcePath As String, ByVal sDestinationPath As String)
        If Directory.Exists(sDestinationPath) = False Then
            Directory.CreateDirectory(sDestinationPath)
        End If

        If Me.Label1.InvokeRequired Then
            Dim d As New SetTextInvoke(AddressOf SetText)
            Me.Invoke(d, New Object() {"Copying files..."})
        Else
            Me.Label1.Text = "Copying files..."
        End If
        Application.DoEvents()

        Dim sFiles() As String = Directory.GetFiles(sSourcePath)

        If Me.NProgressBar1.InvokeRequired Then
            Dim d As New ProgressMaxInvoke(AddressOf ProgressMax)
            Me.Invoke(d, New Object() {sFiles.Length})
        Else
            Me.NProgressBar1.Properties.Maximum = (sFiles.Length)
        End If

        For i As Integer = 0 To sFiles.Length - 1
            File.Copy(sFiles(i), sDestinationPath + "\" + Path.GetFileName(sFiles(i)), True)
            If Me.NProgressBar1.InvokeRequired Then
                Dim d As New ProgressValInvoke(AddressOf ProgressVal)
                Me.Invoke(d, New Object() {i + 1})
            Else
                Me.NProgressBar1.Properties.Value = i + 1
            End If
        Next i

        If Me.Label1.InvokeRequired Then
            Dim d As New SetTextInvoke(AddressOf SetText)
            Me.Invoke(d, New Object() {"Copying folders..."})
        Else
            Me.Label1.Text = "Copying folders..."
        End If
        Application.DoEvents()

        Dim sFolders() As String = Directory.GetDirectories(sSourcePath)

        If Me.NProgressBar1.InvokeRequired Then
            Dim d As New ProgressMaxInvoke(AddressOf ProgressMax)
            Me.Invoke(d, New Object() {sFolders.Length})
        Else
            Me.NProgressBar1.Properties.Maximum = (sFolders.Length)
        End If

        For i As Integer = 0 To sFolders.Length - 1
            Dim name As String = sFolders(i).Substring(sSourcePath.Length)
            ' Directory.Move throws if the target already exists, so an older copy of the folder
            ' is removed first.
            If Directory.Exists(sDestinationPath + name) Then
                Directory.Delete(sDestinationPath + name, True)
            End If
            Directory.Move(sFolders(i), sDestinationPath + name)
            If Me.NProgressBar1.InvokeRequired Then
                Dim d As New ProgressValInvoke(AddressOf ProgressVal)
                Me.Invoke(d, New Object() {i})
            Else
                Me.NProgressBar1.Properties.Value = i
            End If
        Next i

        If Me.NProgressBar1.InvokeRequired Then
            Dim d As New ProgressValInvoke(AddressOf ProgressVal)
            Me.Invoke(d, New Object() {0})
        Else
            Me.NProgressBar1.Properties.Value = 0
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the installer save path and the numeric current version; in prompt-only mode a
    ''' one-second timer starts the update check once the form is up.
    ''' </summary>
    Private Sub frmUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BringToFront()
        btnInstall.Enabled = False
        strSavePath = strProgramDataFolder + "\SetupBridedor.exe"
        Dim vers As Version = New Version(Application.ProductVersion)
        intCurrVer = vers.Major & vers.Minor & vers.Build
        If blnOnlyShowPrompt = True Then
            tmrStartDownload.Interval = 1000
            tmrStartDownload.Enabled = True
        End If
    End Sub

    Private Sub NButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NButton1.Click

        Me.Close()

    End Sub

    Private Sub tmrStartDownload_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStartDownload.Tick
        ' Disabled first so the timer fires only once.
        tmrStartDownload.Enabled = False
        btnCheckUpdate_Click(Nothing, Nothing)

    End Sub

    Private Sub btnInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstall.Click
        DoInstall(sURL)
    End Sub

    ''' <summary>
    ''' Reads the update text, extracts the offered version, description and URL, compares versions,
    ''' and either asks the user and installs, enables the Install button, or closes the form.
    ''' </summary>
    Private Sub btnCheckUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckUpdate.Click
        strCurrentProcess = "Checking"
        Dim Update_Available As Boolean
        Dim sNewVer As String
        Dim sVer As String
        Label1.Text = "Checking for updates"
        Application.DoEvents()

        Dim vers As Version = New Version(Application.ProductVersion)

        sVer = vers.Major & "." & vers.Minor & "." & vers.Build

        Dim strData As String = readHtmlPage("http://www.update-server.example/updates.php", False)
        Trace.TraceInformation("strThisVersion: " & sVer)
        Trace.TraceInformation("strUpdateString: " & strData)
        ' Offered version, description and download URL are all cut from the same response text
        ' with GetStringPart using marker strings.
        sNewVer = GetStringPart(strData, " ", "URL", False)
        sNewVersion = sNewVer

        sDescription = GetStringPart(strData, "DESCRIPTION: ", "", False)
        sURL = GetStringPart(strData, "URL: ", "DESCRIPTION", False)

        Try
            ' Version compares each component as a number, so 2.1.9 is older than 2.1.15; a string
            ' that will not parse throws and counts as no update.
            If New Version(sVer) < New Version(sNewVer) Then
                Update_Available = True
            Else
                Update_Available = False
            End If
        Catch ex As Exception
            Update_Available = False
        End Try

        If Update_Available = True Then
            Dim Result As Microsoft.VisualBasic.MsgBoxResult
            ' A forced update offers only OK, which returns MsgBoxResult.Ok; otherwise Yes/No
            ' decides.
            If blnForceUpdate = True Then
                Result = MsgBox(sDescription & vbNewLine & vbNewLine & "Click OK to proceed with the update", MsgBoxStyle.Question)
            Else
                Result = MsgBox(sDescription & vbNewLine & vbNewLine & "Proceed with the update?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            End If
            If Result = MsgBoxResult.Ok Or Result = MsgBoxResult.Yes Then
                DoInstall(sURL)
            Else
                ' When the user declines, Install stays available for later, but prompt-only mode
                ' closes the form.
                btnInstall.Enabled = True
                If blnOnlyShowPrompt = True Then
                    Me.Close()
                End If
            End If
        Else
            ' The form closes even when the check was started by the user.
            MsgBox("You are already running the latest version.")
            btnInstall.Enabled = False
            Me.Close()
        End If
        Application.DoEvents()

    End Sub
End Class
End Namespace
