' Handles the trial-expired dialog's buttons: one opens the purchase address, the other only
' closes the form.
Namespace App.Licensing
Public Class TrialExpiredForm

    Private Sub btnBuyNow_Click(sender As Object, e As EventArgs) Handles btnBuyNow.Click
        Process.Start(App.Resources2.StringTable.PurchaseUrl())
    End Sub

    Private Sub btnContinueTrial_Click(sender As Object, e As EventArgs) Handles btnContinueTrial.Click
        ' Closing dismisses the dialog without changing any trial state here.
        Me.Close()
    End Sub

End Class
End Namespace
