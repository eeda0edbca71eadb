Imports System.Windows.Forms

Namespace Bridedor
Public Class frmActivateLicense

    Private Sub btnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaste.Click
        Try
            txtLicenceKey.Text = Clipboard.GetText.Trim

        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+B produces a manual diagnostic report. It logs the typed key and saves a screenshot
    ''' into strProgramDataFolder. It then runs the "CreateLog" job on bwGeneral and waits for it to
    ''' finish. Finally it opens frmError with blnManualReport set.
    ''' </summary>
    Private Sub frmActivateLicense_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.Control = True And e.KeyCode = Keys.B Then

            Trace.TraceInformation("CTRL+B pressed")

            Trace.TraceInformation("txtLicenceKey: " & txtLicenceKey.Text)

            TakeScreenshotPrivate(strProgramDataFolder & "\screenshot.jpeg")

            Dim strArguments(0) As String

            strArguments(0) = "CreateLog"
            ' A report asked for while the previous one is still being made waits for it, as
            ' RunWorkerAsync throws while the worker is busy.
            While bwGeneral.IsBusy
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
            bwGeneral.RunWorkerAsync(strArguments)

            ' The wait keeps the form painting through DoEvents while the log package is written,
            ' so frmError opens only after the worker has finished.
            While bwGeneral.IsBusy
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While

            Dim frmError As New frmError
            frmError.blnManualReport = True
            frmError.ShowDialog()
            frmError.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' tmrActivate_Tick focuses the key box and then disables the timer, so the timer fires once
    ''' for each time the form loads.
    ''' </summary>
    Private Sub frmActivateLicense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Focus text box on form opening
        tmrActivate.Enabled = True

    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Outer spaces are trimmed first, so the space check below catches only spaces inside the
        ' key. For example, "AB CD" is refused before any server call. The form closes only when
        ' ActivateReg returns True.
        txtLicenceKey.Text = txtLicenceKey.Text.Trim
        Trace.TraceInformation("Me.txtLicenceKey.Text: " & txtLicenceKey.Text)

        If (InStr(txtLicenceKey.Text, " ") > 0) Then
            MsgBox("Please enter a valid license key")
            Exit Sub
        End If


        If (ActivateReg()) Then
            Close()
        End If


    End Sub

    Private Function IsIllegalKey()
        Return False
    End Function

    ''' <summary>
    ''' ActivateReg reads the key's record from getregdetails and parses its fields. It sends those
    ''' fields back through updateregdetails with the activation count raised by one and this
    ''' machine's ID. It saves the key locally only when the server answers "Records updated: 1".
    ''' Buttons are disabled and the wait cursor shown while it runs, and they are restored before
    ''' it returns.
    ''' </summary>
    Private Function ActivateReg() As Boolean
        Try
            txtLicenceKey.Text = txtLicenceKey.Text.Trim

            ' strComputerID is a shared field set here; the update request later sends it as the
            ' cpuid parameter.
            strComputerID = GetComputerID()

            Trace.TraceInformation("strComputerID: " & strComputerID)

            Me.btnOK.Enabled = False
            Me.btnCancel.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Dim strServerString As String
            Dim intRetries As Integer


            ' These replies count as transport failures and cause a one-second pause and another
            ' request: "call failed", "not found", "timed out", or any text containing "could not
            ' connect" (compared case-insensitively). Any other reply leaves the loop.
            Do
                strServerString = readHtmlPage("http://www.licensing.example/getregdetails.php?key=" & txtLicenceKey.Text, False)

                Trace.TraceInformation("strServerString 1: " & strServerString)

                If strServerString = "call failed" Or strServerString = "not found" Or strServerString = "timed out" Or InStr(strServerString, "could not connect", CompareMethod.Text) > 0 Then
                    WaitSeconds(1)
                Else
                    Exit Do
                End If

            Loop Until intRetries = 3

            If intRetries = 3 Then

                Me.btnOK.Enabled = True
                Me.btnCancel.Enabled = True
                Me.Cursor = Cursors.Default



                MsgBox("Could not connect to the server, please check your connection, firewall or proxy and try again.")
                Trace.TraceInformation("CANT CONNECT TO SERVER!!!!!")
                Me.Close()
            End If


            Dim strAppVersion, strLicenceKey, strMAC, strLicenceID, strTotalActivations, strNewTotalActivations As String

            ' Exactly one "CPUID:" in the reply counts as a single matching record. Zero or
            ' several occurrences fall to the invalid-key message and return False.
            If GetStringOccurences(strServerString, "CPUID:") = 1 Then
                strAppVersion = GetStringPart(strServerString, "LicenceType: ", ",", False)
                strMAC = GetStringPart(strServerString, "Email: ", ",", False)
                strLicenceID = GetStringPart(strServerString, "ID: ", ",", False)
                strTotalActivations = GetStringPart(strServerString, "TotalActivations: ", ",", False)

                ' An empty or non-numeric TotalActivations is treated as no earlier activations,
                ' so the new count is "1". A value of "4" becomes "5".
                If IsNumeric(strTotalActivations) = True Then
                    strNewTotalActivations = CStr(CInt(strTotalActivations) + 1)
                Else
                    strNewTotalActivations = "1"
                End If


                strLicenceKey = GetStringPart(strServerString, "Key: ", ",", False)

                ' The key that is stored and sent back carries a trailing "X". lblLostKey_Click
                ' strips trailing X characters before emailing keys to the user.
                strLicenceKey = strLicenceKey & "X"

            Else

                Me.btnOK.Enabled = True
                Me.btnCancel.Enabled = True
                Me.Cursor = Cursors.Default

                MsgBox("The license key you have entered is invalid. Please ensure was copied and pasted correctly." & vbNewLine & vbNewLine & "If you believe this is a mistake please contact support@licensing.example with your license key.")
                Return False
            End If


            Dim strResult, strResult2 As String

            Do
                strResult2 = readHtmlPage("http://www.licensing.example/updateregdetails.php?key=" & strLicenceKey & "&type=" & strAppVersion & "&totalactivations=" & strNewTotalActivations & "&email=" & strMAC & "&activated=1&cpuid=" & strComputerID & "&id=" & strLicenceID, False)
                ' Trimming and removing line feeds lets the exact comparison with "Records
                ' updated: 1" succeed even when the server ends its reply with a newline.
                strResult = Replace(Trim(strResult2), vbLf, "")
                Trace.TraceInformation("strServerString 2: " & strResult)

                If strResult = "call failed" Or strResult = "not found" Or strResult = "timed out" Or InStr(strResult, "could not connect", CompareMethod.Text) > 0 Then
                    WaitSeconds(1)
                Else
                    Exit Do
                End If


            Loop Until intRetries = 3

            If intRetries = 3 Then
                Me.btnOK.Enabled = True
                Me.btnCancel.Enabled = True
                Me.Cursor = Cursors.Default


                MsgBox("Could not connect to the server, please check your connection, firewall or proxy and try again.")

                Trace.TraceInformation("CANT CONNECT TO SERVER!!!!!")
                Me.Close()
            End If

            Dim strArguments(0) As String


            strArguments(0) = "CreateLog"
            ' A log package is written after the update request, and the form waits for it before
            ' reporting the outcome.
            bwGeneral.RunWorkerAsync(strArguments)
            While bwGeneral.IsBusy
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While


            ' Only this exact reply counts as success. The key, including its "X", is saved to
            ' My.Settings and written to unins000.bak under strProgramDataFolder. The user is then
            ' told to restart, and KillApp is called.
            If strResult = "Records updated: 1" Then
                Me.btnOK.Enabled = True
                Me.btnCancel.Enabled = True
                Me.Cursor = Cursors.Default

                My.Settings.strLicenceKey = strLicenceKey
                My.Settings.Save()

                WriteToFile(strProgramDataFolder & "\unins000.bak", False, strLicenceKey)

                MsgBox("Activated!" & vbNewLine & vbNewLine & "Please restart Bridedor for the changes to take effect.")

                KillApp()
            Else
                MsgBox("Your license could not be activated. Please try again, if the problem persists contact support@licensing.example with your license key.")

            End If


        Catch ex As Exception
            ' Any exception from the requests, the parsing or the saving ends in the same generic
            ' failure message, after it is traced.
            Trace.TraceInformation("ERROR! " & ex.Message)
            MsgBox("Your license could not be activated. Please try again, if the problem persists contact support@licensing.example with your license key.")
        End Try

        ' These lines restore the buttons and cursor for the paths that reach the end of the
        ' method, including the exception path.
        Me.btnOK.Enabled = True
        Me.btnCancel.Enabled = True
        Me.Cursor = Cursors.Default

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub tmrActivate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrActivate.Tick
        Me.txtLicenceKey.Focus()
        tmrActivate.Enabled = False

    End Sub

    Private Sub bwGeneral_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwGeneral.DoWork
        ' The worker receives a string array as its argument and acts only on "CreateLog". For
        ' that job it packages all Gibraltar Agent sessions to the "error" path under
        ' strProgramDataFolder. A failure is traced instead of reaching the caller.
        If e.Argument(0) = "CreateLog" Then
            ' Try to send everything known about this session to the file.
            Try
                Dim packager As New Gibraltar.Agent.Packager
                packager.SendToFile(Gibraltar.Agent.SessionCriteria.AllSessions, True, strProgramDataFolder & "\error")

            Catch
                Trace.TraceInformation("ERROR GENERATING LOG FILE!")

                Try
                    Dim strLocalLogsFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\Gibraltar\Local Logs"

                    If IO.Directory.Exists(strLocalLogsFolder) Then
                    End If
                Catch

                End Try
            End Try

        End If
    End Sub

    Private Sub lblLostKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLostKey.Click

        ' The handler returns at once while tmrButtonFlash is running, so a lookup cannot start
        ' while that timer is active.
        If tmrButtonFlash.Enabled = True Then
            Exit Sub
        End If

        Dim strButtonText As String
        ' The label text is saved here and put back at the end, after the progress messages have
        ' replaced it.
        strButtonText = Me.lblLostKey.Text

        Dim strEmailAddress, strResult2 As String

        strEmailAddress = InputBox("Please enter the email address your license key was sent to after purchasing. This is usually your PayPal email address.", "License key", "")


        ' InputBox returns an empty string when the user cancels, so cancelling ends the lookup
        ' quietly.
        If strEmailAddress = "" Then
            Exit Sub
        End If

        ' The address must contain "@" and "." and must have no spaces. For example, "a@b" is
        ' refused because it has no dot.
        If InStr(strEmailAddress, "@") = 0 Or InStr(strEmailAddress, ".") = 0 Or InStr(strEmailAddress, " ") > 0 Then
            MsgBox("Please enter a valid email address.")
            Exit Sub
        End If

        Me.btnOK.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        Me.lblLostKey.Text = "Finding your license key, please wait..."
        Application.DoEvents()

        strResult2 = readHtmlPage("http://www.licensing.example/getregdetails.php?email=" & strEmailAddress, False)
        Dim strLicenceKeys As String = ""


        ' The lookup counts as found only if at least one "CPUID:" record is present and the reply
        ' has no "chargeback" text in any letter case.
        If GetStringOccurences(strResult2, "CPUID:") > 0 And InStr(strResult2, "chargeback", CompareMethod.Text) = 0 Then
            'Look for multiple occurances, some people have several entries from repeated purchases.
            Do While GetStringOccurences(strResult2, "Key: ") > 0
                Dim strCurrentKey As String
                strCurrentKey = GetStringPart(strResult2, "Key: ", ",", False)
                ' All trailing X characters are removed. For example, keys "AAAX" and "BBBX" build
                ' ", AAA, BBB", which the line after the loop turns into "AAA, BBB".
                strLicenceKeys = strLicenceKeys & ", " & strCurrentKey.TrimEnd("X"c)
                strResult2 = Replace(strResult2, "Key: ", "", 1, 1)
            Loop
            strLicenceKeys = strLicenceKeys.TrimStart(","c).Trim

            Me.lblLostKey.Text = "Sending your license key..."
            Application.DoEvents()

            strResult2 = readHtmlPage("http://www.licensing.example/sendkey.php?email=" & strEmailAddress & "&key=" & strLicenceKeys, False)

            Trace.TraceInformation("EMAIL RESULT: " & strResult2)

            ' An empty reply from sendkey counts as success, and any returned text counts as
            ' failure.
            If strResult2 = "" Then

                MsgBox("Please check your inbox, your license key has been emailed to " & strEmailAddress & ".")
            Else

                MsgBox("The email could not be sent, please try again or contact support@licensing.example")
            End If

        Else
            MsgBox("No licenses could be found with that email address." & vbNewLine & vbNewLine & "Please try another email, or contact support@licensing.example if you believe this is incorrect.")
        End If

        Me.Cursor = Cursors.Default
        ' The timer is switched off before the saved label text is restored, so a late tick cannot
        ' overwrite that text.
        tmrButtonFlash.Enabled = False
        Me.lblLostKey.Text = strButtonText

        Me.btnOK.Enabled = True
    End Sub

    Private Sub tmrButtonFlash_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrButtonFlash.Tick
        ' Each tick alternates the label between the message and a blank, which makes it flash
        ' while the timer runs.
        If Me.lblLostKey.Text = "Sending your license key, please be patient..." Then
            Me.lblLostKey.Text = ""
            Exit Sub
        End If

        Me.lblLostKey.Text = "Sending your license key, please be patient..."

    End Sub
End Class
End Namespace
