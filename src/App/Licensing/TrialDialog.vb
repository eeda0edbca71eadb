' Handles the trial dialog's three buttons: continuing closes it, buying opens a store web page,
' and activating shows a license-activation form. Each handler writes a trace message first.
Namespace App.Licensing
Public Class TrialDialog

    Private Sub btnContinueTrial_Click(sender As Object, e As EventArgs) Handles btnContinueTrial.Click
        Trace.TraceInformation("User clicked Continue Trial")

        Me.Close()
    End Sub

    Private Sub btnBuyNow_Click(sender As Object, e As EventArgs) Handles btnBuyNow.Click
        Trace.TraceInformation("User clicked Buy Now")

        Diagnostics.Process.Start("https://store.example/buy")
    End Sub

    Private Sub btnActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click
        Trace.TraceInformation("User clicked Activate")

        Dim frmActivate As Bridedor.frmActivateLicense = New Bridedor.frmActivateLicense()
        ' ShowDialog blocks until the activation form closes, and this dialog stays open
        ' afterwards.
        frmActivate.ShowDialog()
    End Sub
End Class
End Namespace
