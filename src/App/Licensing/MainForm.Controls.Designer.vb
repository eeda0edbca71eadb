Namespace App.Licensing
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ClearCookiesAndTemporaryFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrCheckHang As System.Windows.Forms.Timer
End Class
End Namespace
