Namespace App.Licensing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TrialDialog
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnActivate = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnContinueTrial = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnBuyNow = New Nevron.UI.WinForm.Controls.NButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(65, 31)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(671, 28)
        Me.Label1.TabIndex = 210
        Me.Label1.Text = "To use BrideDor continuously, you need to activate BrideDor by entering" & _
    " an activation key."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(27, 75)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(748, 28)
        Me.Label2.TabIndex = 211
        Me.Label2.Text = "You can buy BrideDor or activate BrideDor by clicking one of the button" & _
    "s below:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnActivate
        '
        Me.btnActivate.ButtonProperties.ShowFocusRect = False
        Me.btnActivate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnActivate.Location = New System.Drawing.Point(295, 204)
        Me.btnActivate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Palette.Scheme = CType(14, Nevron.UI.WinForm.Controls.ColorScheme)
        Me.btnActivate.Size = New System.Drawing.Size(215, 55)
        Me.btnActivate.TabIndex = 213
        Me.btnActivate.Text = "Activate"
        Me.btnActivate.UseVisualStyleBackColor = False
        '
        'btnContinueTrial
        '
        Me.btnContinueTrial.ButtonProperties.ShowFocusRect = False
        Me.btnContinueTrial.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContinueTrial.Location = New System.Drawing.Point(523, 204)
        Me.btnContinueTrial.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnContinueTrial.Name = "btnContinueTrial"
        Me.btnContinueTrial.Palette.Scheme = CType(14, Nevron.UI.WinForm.Controls.ColorScheme)
        Me.btnContinueTrial.Size = New System.Drawing.Size(215, 55)
        Me.btnContinueTrial.TabIndex = 214
        Me.btnContinueTrial.Text = "Continue Trial"
        Me.btnContinueTrial.UseVisualStyleBackColor = False
        '
        'btnBuyNow
        '
        Me.btnBuyNow.ButtonProperties.ShowFocusRect = False
        Me.btnBuyNow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuyNow.Location = New System.Drawing.Point(67, 204)
        Me.btnBuyNow.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnBuyNow.Name = "btnBuyNow"
        Me.btnBuyNow.Palette.Scheme = CType(14, Nevron.UI.WinForm.Controls.ColorScheme)
        Me.btnBuyNow.Size = New System.Drawing.Size(215, 55)
        Me.btnBuyNow.TabIndex = 212
        Me.btnBuyNow.Text = "Buy Now"
        Me.btnBuyNow.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(27, 116)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(748, 57)
        Me.Label3.TabIndex = 215
        Me.Label3.Text = "During the trial period, you can continue using BrideDor. However, every 20 " & _
    "minutes you will encounter an ad screen."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TrialDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(801, 298)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnActivate)
        Me.Controls.Add(Me.btnContinueTrial)
        Me.Controls.Add(Me.btnBuyNow)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BrideDor"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnActivate As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnContinueTrial As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnBuyNow As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents Label3 As Label
End Class
End Namespace
