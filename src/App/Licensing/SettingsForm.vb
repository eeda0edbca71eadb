' Dialog that loads two download-method radio buttons from user settings when it opens and writes
' their checked states back only when OK is pressed, while Cancel closes without changing
' settings.
Namespace App.Licensing
Public Class SettingsForm


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        My.Settings.radUsePrimaryDownloadMethod = radUsePrimaryDownloadMethod.Checked
        My.Settings.radUseAlternateDownloadMethod = radUseAlternateDownloadMethod.Checked
        Me.Close()
    End Sub


    Private Sub frmDownloadSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loading mirrors the OK handler's assignments, so reopening shows the last accepted
        ' choice.
        Me.radUsePrimaryDownloadMethod.Checked = My.Settings.radUsePrimaryDownloadMethod
        Me.radUseAlternateDownloadMethod.Checked = My.Settings.radUseAlternateDownloadMethod
    End Sub
End Class
End Namespace
