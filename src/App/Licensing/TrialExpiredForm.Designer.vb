Namespace App.Licensing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TrialExpiredForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal e As Boolean)
        Try
            If e AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(e)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnContinueTrial = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnBuyNow = New Nevron.UI.WinForm.Controls.NButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnContinueTrial
        '
        Me.btnContinueTrial.ButtonProperties.ShowFocusRect = False
        Me.btnContinueTrial.Font = New System.Drawing.Font(App.Resources2.StringTable.CachedText125(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContinueTrial.Location = New System.Drawing.Point(247, 133)
        Me.btnContinueTrial.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnContinueTrial.Name = App.Resources2.StringTable.ContinueTrialButtonName()
        Me.btnContinueTrial.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.VistaBlue
        Me.btnContinueTrial.Size = New System.Drawing.Size(129, 33)
        Me.btnContinueTrial.TabIndex = 219
        Me.btnContinueTrial.Text = App.Resources2.StringTable.ContinueTrialText()
        Me.btnContinueTrial.UseVisualStyleBackColor = False
        '
        'btnBuyNow
        '
        Me.btnBuyNow.ButtonProperties.ShowFocusRect = False
        Me.btnBuyNow.Font = New System.Drawing.Font(App.Resources2.StringTable.CachedText125(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuyNow.Location = New System.Drawing.Point(109, 133)
        Me.btnBuyNow.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnBuyNow.Name = App.Resources2.StringTable.BuyNowButtonName()
        Me.btnBuyNow.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.VistaBlue
        Me.btnBuyNow.Size = New System.Drawing.Size(129, 33)
        Me.btnBuyNow.TabIndex = 217
        Me.btnBuyNow.Text = App.Resources2.StringTable.BuyNowText()
        Me.btnBuyNow.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font(App.Resources2.StringTable.CachedText125(), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 31)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = App.Resources2.StringTable.CachedText41()
        Me.Label2.Size = New System.Drawing.Size(464, 28)
        Me.Label2.TabIndex = 216
        Me.Label2.Text = App.Resources2.StringTable.LicenseValidText()
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font(App.Resources2.StringTable.CachedText125(), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 73)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = App.Resources2.StringTable.CachedText43()
        Me.Label1.Size = New System.Drawing.Size(457, 28)
        Me.Label1.TabIndex = 220
        Me.Label1.Text = App.Resources2.StringTable.BuyLiteText()
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TrialExpiredForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(489, 198)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnContinueTrial)
        Me.Controls.Add(Me.btnBuyNow)
        Me.Controls.Add(Me.Label2)
        Me.Font = New System.Drawing.Font(App.Resources2.StringTable.CachedText50(), 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.Name = App.Resources2.StringTable.FormName()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = App.Resources2.StringTable.FormTitle()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnContinueTrial As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnBuyNow As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
End Class
End Namespace
