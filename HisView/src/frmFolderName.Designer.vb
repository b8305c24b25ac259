<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFolderName
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFolderName = New System.Windows.Forms.Label()
        Me.txtFolderName = New System.Windows.Forms.TextBox()
        Me.bt_OK = New System.Windows.Forms.Button()
        Me.bt_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblFolderName
        '
        Me.lblFolderName.AutoSize = True
        Me.lblFolderName.Location = New System.Drawing.Point(12, 15)
        Me.lblFolderName.Name = "lblFolderName"
        Me.lblFolderName.Text = "Folder name"
        '
        'txtFolderName
        '
        Me.txtFolderName.Location = New System.Drawing.Point(12, 35)
        Me.txtFolderName.Name = "txtFolderName"
        Me.txtFolderName.Size = New System.Drawing.Size(300, 20)
        Me.txtFolderName.TabIndex = 0
        '
        'bt_OK
        '
        Me.bt_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bt_OK.Location = New System.Drawing.Point(12, 70)
        Me.bt_OK.Name = "bt_OK"
        Me.bt_OK.Size = New System.Drawing.Size(100, 30)
        Me.bt_OK.TabIndex = 1
        Me.bt_OK.Text = "OK"
        '
        'bt_Cancel
        '
        Me.bt_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Cancel.Location = New System.Drawing.Point(212, 70)
        Me.bt_Cancel.Name = "bt_Cancel"
        Me.bt_Cancel.Size = New System.Drawing.Size(100, 30)
        Me.bt_Cancel.TabIndex = 2
        Me.bt_Cancel.Text = "Cancel"
        '
        'frmFolderName
        '
        Me.AcceptButton = Me.bt_OK
        Me.CancelButton = Me.bt_Cancel
        Me.ClientSize = New System.Drawing.Size(324, 112)
        Me.Controls.Add(Me.lblFolderName)
        Me.Controls.Add(Me.txtFolderName)
        Me.Controls.Add(Me.bt_OK)
        Me.Controls.Add(Me.bt_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFolderName"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import data folder"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblFolderName As System.Windows.Forms.Label
    Friend WithEvents txtFolderName As System.Windows.Forms.TextBox
    Friend WithEvents bt_OK As System.Windows.Forms.Button
    Friend WithEvents bt_Cancel As System.Windows.Forms.Button
End Class
