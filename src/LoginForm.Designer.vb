<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginForm
    Inherits BaseForm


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
    Me.OK = New Infragistics.Win.Misc.UltraButton
    Me.Cancel = New Infragistics.Win.Misc.UltraButton
    Me.UsernameLabel = New Infragistics.Win.Misc.UltraLabel
    Me.PasswordLabel = New Infragistics.Win.Misc.UltraLabel
    Me.UsernameTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.PasswordTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.picLogo = New Infragistics.Win.UltraWinEditors.UltraPictureBox
    Me.LabelVersion = New Infragistics.Win.Misc.UltraLabel
    Me.ultraPanel2 = New Infragistics.Win.Misc.UltraPanel
    CType(Me.UsernameTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PasswordTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ultraPanel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'OK
    '
    Me.OK.Enabled = False
    Me.OK.Location = New System.Drawing.Point(346, 258)
    Me.OK.Name = "OK"
    Me.OK.Size = New System.Drawing.Size(94, 23)
    Me.OK.TabIndex = 2
    Me.OK.Text = "&OK"
    '
    'Cancel
    '
    Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel.Location = New System.Drawing.Point(346, 290)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(94, 23)
    Me.Cancel.TabIndex = 3
    Me.Cancel.Text = "&Cancel"
    '
    'UsernameLabel
    '
    Me.UsernameLabel.Location = New System.Drawing.Point(12, 263)
    Me.UsernameLabel.Name = "UsernameLabel"
    Me.UsernameLabel.Size = New System.Drawing.Size(74, 14)
    Me.UsernameLabel.TabIndex = 5
    Me.UsernameLabel.Text = "User : "
    '
    'PasswordLabel
    '
    Me.PasswordLabel.Location = New System.Drawing.Point(12, 295)
    Me.PasswordLabel.Name = "PasswordLabel"
    Me.PasswordLabel.Size = New System.Drawing.Size(78, 14)
    Me.PasswordLabel.TabIndex = 6
    Me.PasswordLabel.Text = "Password : "
    '
    'UsernameTextBox
    '
    Me.UsernameTextBox.Location = New System.Drawing.Point(92, 259)
    Me.UsernameTextBox.Name = "UsernameTextBox"
    Me.UsernameTextBox.Size = New System.Drawing.Size(235, 21)
    Me.UsernameTextBox.TabIndex = 0
    '
    'PasswordTextBox
    '
    Me.PasswordTextBox.Location = New System.Drawing.Point(92, 291)
    Me.PasswordTextBox.Name = "PasswordTextBox"
    Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.PasswordTextBox.Size = New System.Drawing.Size(235, 21)
    Me.PasswordTextBox.TabIndex = 1
    '
    'picLogo
    '
    Me.picLogo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.picLogo.BorderShadowColor = System.Drawing.Color.Empty
    Me.picLogo.Location = New System.Drawing.Point(8, 7)
    Me.picLogo.Name = "picLogo"
    Me.picLogo.Size = New System.Drawing.Size(450, 205)
    Me.picLogo.TabIndex = 4
    '
    'LabelVersion
    '
    Me.LabelVersion.Location = New System.Drawing.Point(12, 218)
    Me.LabelVersion.Name = "LabelVersion"
    Me.LabelVersion.Size = New System.Drawing.Size(257, 17)
    Me.LabelVersion.TabIndex = 8
    Me.LabelVersion.Text = "Version 2.0.1"
    '
    'ultraPanel2
    '
    Me.ultraPanel2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Etched
    Me.ultraPanel2.Location = New System.Drawing.Point(3, 241)
    Me.ultraPanel2.Name = "ultraPanel2"
    Me.ultraPanel2.Size = New System.Drawing.Size(470, 1)
    Me.ultraPanel2.TabIndex = 9
    Me.ultraPanel2.Text = "ultraPanel2"
    '
    'LoginForm
    '
    Me.AcceptButton = Me.OK
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(466, 322)
    Me.Controls.Add(Me.ultraPanel2)
    Me.Controls.Add(Me.LabelVersion)
    Me.Controls.Add(Me.picLogo)
    Me.Controls.Add(Me.PasswordTextBox)
    Me.Controls.Add(Me.UsernameTextBox)
    Me.Controls.Add(Me.PasswordLabel)
    Me.Controls.Add(Me.UsernameLabel)
    Me.Controls.Add(Me.Cancel)
    Me.Controls.Add(Me.OK)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "LoginForm"
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "DbArchive Login"
    CType(Me.UsernameTextBox, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PasswordTextBox, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ultraPanel2.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents OK As Infragistics.Win.Misc.UltraButton
  Friend WithEvents Cancel As Infragistics.Win.Misc.UltraButton
  Friend WithEvents UsernameLabel As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents PasswordLabel As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents UsernameTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents PasswordTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Private WithEvents picLogo As Infragistics.Win.UltraWinEditors.UltraPictureBox
  Friend WithEvents LabelVersion As Infragistics.Win.Misc.UltraLabel
  Private WithEvents ultraPanel2 As Infragistics.Win.Misc.UltraPanel

End Class
