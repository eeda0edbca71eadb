Imports Nevron.UI.WinForm.Controls

Namespace Bridedor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrial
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
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(49, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(503, 23)
        Me.Label1.TabIndex = 210
        Me.Label1.Text = "Thank you for taking the time to evaluate Bridedor."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(20, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(561, 23)
        Me.Label2.TabIndex = 211
        Me.Label2.Text = "This trial is fully-functional, but limits you to downloading 5 images at a time."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnActivate
        '
        Me.btnActivate.ButtonProperties.ShowFocusRect = False
        Me.btnActivate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnActivate.Location = New System.Drawing.Point(221, 127)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Office2007Black
        Me.btnActivate.Size = New System.Drawing.Size(161, 45)
        Me.btnActivate.TabIndex = 213
        Me.btnActivate.Text = "I already own a license!"
        Me.btnActivate.UseVisualStyleBackColor = False
        '
        'btnContinueTrial
        '
        Me.btnContinueTrial.ButtonProperties.ShowFocusRect = False
        Me.btnContinueTrial.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContinueTrial.Location = New System.Drawing.Point(392, 127)
        Me.btnContinueTrial.Name = "btnContinueTrial"
        Me.btnContinueTrial.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Office2007Black
        Me.btnContinueTrial.Size = New System.Drawing.Size(161, 45)
        Me.btnContinueTrial.TabIndex = 214
        Me.btnContinueTrial.Text = "Continue Trial"
        Me.btnContinueTrial.UseVisualStyleBackColor = False
        '
        'btnBuyNow
        '
        Me.btnBuyNow.ButtonProperties.ShowFocusRect = False
        Me.btnBuyNow.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuyNow.Location = New System.Drawing.Point(50, 127)
        Me.btnBuyNow.Name = "btnBuyNow"
        Me.btnBuyNow.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Office2007Black
        Me.btnBuyNow.Size = New System.Drawing.Size(161, 45)
        Me.btnBuyNow.TabIndex = 212
        Me.btnBuyNow.Text = "Buy Now"
        Me.btnBuyNow.UseVisualStyleBackColor = False
        '
        'frmTrial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(601, 204)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnActivate)
        Me.Controls.Add(Me.btnContinueTrial)
        Me.Controls.Add(Me.btnBuyNow)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmTrial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trial"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnActivate As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnContinueTrial As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnBuyNow As Nevron.UI.WinForm.Controls.NButton
End Class
End Namespace
