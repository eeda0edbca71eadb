' Trial alert with two choices: open the pricing page in the default browser, or close it and
' carry on with the trial.
Namespace Bridedor
Public Class frmTrialDownloadsAlert

    Private Sub btnBuyNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuyNow.Click
        Process.Start("http://www.vendor.example/pricing.html")
    End Sub

    Private Sub btnContinueTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinueTrial.Click
        Me.Close()
    End Sub

End Class
End Namespace
