' Error dialog that tells the user which two files to send to support, with buttons to open their
' folder or end the application.
Namespace Bridedor
Public Class frmError

    Public blnManualReport As Boolean

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Call KillApp()
    End Sub

    Private Sub btnOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFolder.Click
        Process.Start(strProgramDataFolder)
    End Sub

    Private Sub frmError_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Manual-report mode blanks the upper label and lifts the instructions 15 pixels into the
        ' gap, so the flag must be set before the form loads.
        If blnManualReport = True Then
            Me.Label1.Text = ""
            Me.lblSendFiles.Top = Me.lblSendFiles.Top - 15
        End If
        Me.lblSendFiles.Text = "Please open the folder below and send these two files to support@vendor.example:" & vbCrLf & vbCrLf & "sessiondata.glp" & vbCrLf & "screenshot.jpeg"
        Me.Activate()
    End Sub

    Private Sub lblSendFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSendFiles.Click

    End Sub
End Class
End Namespace
