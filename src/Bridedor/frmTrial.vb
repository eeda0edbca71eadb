' Trial reminder that lets the user continue the trial, open the pricing page in the default
' browser, or activate a license.
Namespace Bridedor
Public Class frmTrial

    Private Sub btnContinueTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinueTrial.Click
        Me.Close()
    End Sub

    Private Sub btnBuyNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuyNow.Click
        Process.Start("http://www.vendor.example/pricing.html")
    End Sub

    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        ' The activation form is shown modally, so this reminder stays open and waits until it
        ' closes.
        Dim frmActivation As New Bridedor.frmActivateLicense
        frmActivation.ShowDialog()
    End Sub


End Class
End Namespace
