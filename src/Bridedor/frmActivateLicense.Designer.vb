Namespace Bridedor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivateLicense
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActivateLicense))
        Me.btnPaste = New Nevron.UI.WinForm.Controls.NButton()
        Me.lblLostKey = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLicenceKey = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.btnOK = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnCancel = New Nevron.UI.WinForm.Controls.NButton()
        Me.tmrActivate = New System.Windows.Forms.Timer(Me.components)
        Me.bwGeneral = New System.ComponentModel.BackgroundWorker()
        Me.tmrButtonFlash = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'btnPaste
        '
        Me.btnPaste.ButtonProperties.ShowFocusRect = False
        Me.btnPaste.ButtonProperties.TooltipInfo.BetweenDelay = 1
        Me.btnPaste.ButtonProperties.TooltipInfo.CaptionText = "Paste"
        Me.btnPaste.ButtonProperties.TooltipInfo.InitialDelay = 1
        Me.btnPaste.Image = CType(resources.GetObject("btnPaste.Image"), System.Drawing.Image)
        Me.btnPaste.Location = New System.Drawing.Point(413, 57)
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(22, 22)
        Me.btnPaste.TabIndex = 42
        Me.btnPaste.UseVisualStyleBackColor = false
        '
        'lblLostKey
        '
        Me.lblLostKey.BackColor = System.Drawing.Color.Transparent
        Me.lblLostKey.ForeColor = System.Drawing.Color.Blue
        Me.lblLostKey.Location = New System.Drawing.Point(22, 135)
        Me.lblLostKey.Name = "lblLostKey"
        Me.lblLostKey.Size = New System.Drawing.Size(277, 21)
        Me.lblLostKey.TabIndex = 41
        Me.lblLostKey.Text = "Click here to retrieve your license key."
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(22, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(277, 21)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Each license is valid for use on one computer."
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(22, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(413, 32)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "To unlock the full version please copy any paste your license key below:"
        '
        'txtLicenceKey
        '
        Me.txtLicenceKey.Location = New System.Drawing.Point(25, 59)
        Me.txtLicenceKey.Name = "txtLicenceKey"
        Me.txtLicenceKey.Size = New System.Drawing.Size(382, 18)
        Me.txtLicenceKey.TabIndex = 36
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ButtonProperties.ShowFocusRect = False
        Me.btnOK.Location = New System.Drawing.Point(146, 178)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(77, 26)
        Me.btnOK.TabIndex = 37
        Me.btnOK.Text = "Activate"
        Me.btnOK.UseVisualStyleBackColor = false
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ButtonProperties.ShowFocusRect = False
        Me.btnCancel.Location = New System.Drawing.Point(233, 178)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(77, 26)
        Me.btnCancel.TabIndex = 38
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = false
        '
        'tmrButtonFlash
        '
        Me.tmrButtonFlash.Interval = 1000
        '
        'frmActivateLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(457, 229)
        Me.ControlBox = false
        Me.KeyPreview = true
        Me.Controls.Add(Me.btnPaste)
        Me.Controls.Add(Me.lblLostKey)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLicenceKey)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmActivateLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activate License"
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents btnPaste As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents lblLostKey As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLicenceKey As Nevron.UI.WinForm.Controls.NTextBox
    Friend WithEvents btnOK As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnCancel As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents tmrActivate As System.Windows.Forms.Timer
    Friend WithEvents bwGeneral As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmrButtonFlash As System.Windows.Forms.Timer
End Class
End Namespace
