Namespace App.Licensing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsForm))
        Me.btnOK = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnCancel = New Nevron.UI.WinForm.Controls.NButton()
        Me.radUsePrimaryDownloadMethod = New Nevron.UI.WinForm.Controls.NRadioButton()
        Me.radUseAlternateDownloadMethod = New Nevron.UI.WinForm.Controls.NRadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ButtonProperties.ShowFocusRect = False
        Me.btnOK.Location = New System.Drawing.Point(109, 252)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(87, 24)
        Me.btnOK.TabIndex = 44
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ButtonProperties.ShowFocusRect = False
        Me.btnCancel.Location = New System.Drawing.Point(208, 252)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 24)
        Me.btnCancel.TabIndex = 45
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'radUsePrimaryDownloadMethod
        '
        Me.radUsePrimaryDownloadMethod.AutoSize = True
        Me.radUsePrimaryDownloadMethod.ButtonProperties.BorderOffset = 2
        Me.radUsePrimaryDownloadMethod.ButtonProperties.ShowFocusRect = False
        Me.radUsePrimaryDownloadMethod.Checked = True
        Me.radUsePrimaryDownloadMethod.Location = New System.Drawing.Point(50, 101)
        Me.radUsePrimaryDownloadMethod.Margin = New System.Windows.Forms.Padding(4)
        Me.radUsePrimaryDownloadMethod.Name = "radUsePrimaryDownloadMethod"
        Me.radUsePrimaryDownloadMethod.Size = New System.Drawing.Size(209, 20)
        Me.radUsePrimaryDownloadMethod.TabIndex = 50
        Me.radUsePrimaryDownloadMethod.TabStop = True
        Me.radUsePrimaryDownloadMethod.Text = "Use primary download method"
        '
        'radUseAlternateDownloadMethod
        '
        Me.radUseAlternateDownloadMethod.AutoSize = True
        Me.radUseAlternateDownloadMethod.ButtonProperties.BorderOffset = 2
        Me.radUseAlternateDownloadMethod.ButtonProperties.ShowFocusRect = False
        Me.radUseAlternateDownloadMethod.Location = New System.Drawing.Point(50, 134)
        Me.radUseAlternateDownloadMethod.Margin = New System.Windows.Forms.Padding(4)
        Me.radUseAlternateDownloadMethod.Name = "radUseAlternateDownloadMethod"
        Me.radUseAlternateDownloadMethod.Size = New System.Drawing.Size(221, 20)
        Me.radUseAlternateDownloadMethod.TabIndex = 51
        Me.radUseAlternateDownloadMethod.Text = "Use alternate download method"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(47, 37)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(335, 40)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Most file hosting sites offer both of these two methods. However, your computer ma" & _
    "y not like one better than the other. Try both and see which one works best."
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(47, 182)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(335, 40)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "After a file is downloaded, the program will verify it to make sure it is not a b" & _
    "roken file."
        '
        'SettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 303)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.radUseAlternateDownloadMethod)
        Me.Controls.Add(Me.radUsePrimaryDownloadMethod)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "SettingsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Set Properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnOK As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnCancel As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents radUsePrimaryDownloadMethod As Nevron.UI.WinForm.Controls.NRadioButton
    Friend WithEvents radUseAlternateDownloadMethod As Nevron.UI.WinForm.Controls.NRadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
End Namespace
