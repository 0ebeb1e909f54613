<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigurationDialog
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

    Friend WithEvents OK_Button As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Cancel_Button As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ServerNameEdit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents gbDbArchiveConnection As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lbServerPort As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lbSevername As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ServerPortEdit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents errorProvider As System.Windows.Forms.ErrorProvider

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigurationDialog))
        Me.OK_Button = New Infragistics.Win.Misc.UltraButton()
        Me.Cancel_Button = New Infragistics.Win.Misc.UltraButton()
        Me.ServerNameEdit = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gbDbArchiveConnection = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lbServerPort = New Infragistics.Win.Misc.UltraLabel()
        Me.lbSevername = New Infragistics.Win.Misc.UltraLabel()
        Me.ServerPortEdit = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.errorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.ServerNameEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbDbArchiveConnection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDbArchiveConnection.SuspendLayout()
        CType(Me.ServerPortEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(283, 105)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "&OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(356, 105)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "&Cancel"
        '
        'ServerNameEdit
        '
        Me.ServerNameEdit.Location = New System.Drawing.Point(138, 25)
        Me.ServerNameEdit.Name = "ServerNameEdit"
        Me.ServerNameEdit.Size = New System.Drawing.Size(237, 21)
        Me.ServerNameEdit.TabIndex = 1
        '
        'gbDbArchiveConnection
        '
        Me.gbDbArchiveConnection.Controls.Add(Me.lbServerPort)
        Me.gbDbArchiveConnection.Controls.Add(Me.lbSevername)
        Me.gbDbArchiveConnection.Controls.Add(Me.ServerNameEdit)
        Me.gbDbArchiveConnection.Controls.Add(Me.ServerPortEdit)
        Me.gbDbArchiveConnection.Location = New System.Drawing.Point(12, 12)
        Me.gbDbArchiveConnection.Name = "gbDbArchiveConnection"
        Me.gbDbArchiveConnection.Size = New System.Drawing.Size(411, 87)
        Me.gbDbArchiveConnection.TabIndex = 0
        Me.gbDbArchiveConnection.Text = "DbArchive Connection Details"
        '
        'lbServerPort
        '
        Me.lbServerPort.Location = New System.Drawing.Point(4, 51)
        Me.lbServerPort.Name = "lbServerPort"
        Me.lbServerPort.Size = New System.Drawing.Size(128, 13)
        Me.lbServerPort.TabIndex = 2
        Me.lbServerPort.Text = "Server Port"
        '
        'lbSevername
        '
        Me.lbSevername.Location = New System.Drawing.Point(4, 28)
        Me.lbSevername.Name = "lbSevername"
        Me.lbSevername.Size = New System.Drawing.Size(128, 13)
        Me.lbSevername.TabIndex = 0
        Me.lbSevername.Text = "Server Name"
        '
        'ServerPortEdit
        '
        Me.ServerPortEdit.Location = New System.Drawing.Point(138, 48)
        Me.ServerPortEdit.MaxLength = 5
        Me.ServerPortEdit.Name = "ServerPortEdit"
        Me.ServerPortEdit.Size = New System.Drawing.Size(237, 21)
        Me.ServerPortEdit.TabIndex = 3
        '
        'errorProvider
        '
        Me.errorProvider.ContainerControl = Me
        '
        'ConfigurationDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(435, 140)
        Me.Controls.Add(Me.gbDbArchiveConnection)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConfigurationDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuration"
        CType(Me.ServerNameEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbDbArchiveConnection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDbArchiveConnection.ResumeLayout(False)
        Me.gbDbArchiveConnection.PerformLayout()
        CType(Me.ServerPortEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
