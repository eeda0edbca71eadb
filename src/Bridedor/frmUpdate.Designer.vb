Namespace Bridedor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdate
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
        Me.NButton1 = New Nevron.UI.WinForm.Controls.NButton()
        Me.NProgressBar1 = New Nevron.UI.WinForm.Controls.NProgressBar()
        Me.tmrStartDownload = New System.Windows.Forms.Timer(Me.components)
        Me.btnInstall = New Nevron.UI.WinForm.Controls.NButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCheckUpdate = New Nevron.UI.WinForm.Controls.NButton()
        Me.SuspendLayout()
        'NButton1
        Me.NButton1.ButtonProperties.ShowFocusRect = False
        Me.NButton1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NButton1.Location = New System.Drawing.Point(212, 108)
        Me.NButton1.Name = "NButton1"
        Me.NButton1.Palette.Control = System.Drawing.SystemColors.Control
        Me.NButton1.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Default
        Me.NButton1.Size = New System.Drawing.Size(82, 23)
        Me.NButton1.TabIndex = 1
        Me.NButton1.Text = "Close"
        Me.NButton1.UseVisualStyleBackColor = False
        'NProgressBar1
        Me.NProgressBar1.Location = New System.Drawing.Point(33, 43)
        Me.NProgressBar1.Name = "NProgressBar1"
        Me.NProgressBar1.Size = New System.Drawing.Size(440, 43)
        Me.NProgressBar1.TabIndex = 2
        Me.NProgressBar1.Text = "NProgressBar1"
        'btnInstall
        Me.btnInstall.ButtonProperties.ShowFocusRect = False
        Me.btnInstall.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInstall.Location = New System.Drawing.Point(12, 123)
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.Palette.Control = System.Drawing.SystemColors.Control
        Me.btnInstall.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Default
        Me.btnInstall.Size = New System.Drawing.Size(117, 27)
        Me.btnInstall.TabIndex = 3
        Me.btnInstall.Text = "Download && install"
        Me.btnInstall.UseVisualStyleBackColor = False
        Me.btnInstall.Visible = False
        'Label1
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(483, 22)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Checking for updates"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'btnCheckUpdate
        Me.btnCheckUpdate.ButtonProperties.ShowFocusRect = False
        Me.btnCheckUpdate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCheckUpdate.Location = New System.Drawing.Point(378, 123)
        Me.btnCheckUpdate.Name = "btnCheckUpdate"
        Me.btnCheckUpdate.Palette.Control = System.Drawing.SystemColors.Control
        Me.btnCheckUpdate.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Default
        Me.btnCheckUpdate.Size = New System.Drawing.Size(117, 27)
        Me.btnCheckUpdate.TabIndex = 22
        Me.btnCheckUpdate.Text = "Check for update"
        Me.btnCheckUpdate.UseVisualStyleBackColor = False
        Me.btnCheckUpdate.Visible = False
        'frmUpdate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(507, 152)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCheckUpdate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnInstall)
        Me.Controls.Add(Me.NProgressBar1)
        Me.Controls.Add(Me.NButton1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Update"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NButton1 As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents NProgressBar1 As Nevron.UI.WinForm.Controls.NProgressBar
    Friend WithEvents tmrStartDownload As System.Windows.Forms.Timer
    Friend WithEvents btnInstall As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCheckUpdate As Nevron.UI.WinForm.Controls.NButton
End Class
End Namespace
