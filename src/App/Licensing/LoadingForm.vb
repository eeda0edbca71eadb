' Form whose Load event handler is empty, so loading runs nothing extra.
Namespace App.Licensing
Public Class LoadingForm


    Private Sub frmLoading_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


End Class
End Namespace
