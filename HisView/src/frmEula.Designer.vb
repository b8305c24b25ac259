<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEula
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
        Me.txtLicense = New System.Windows.Forms.TextBox()
        Me.bt_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtLicense
        '
        Me.txtLicense.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLicense.Location = New System.Drawing.Point(12, 12)
        Me.txtLicense.Multiline = True
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.ReadOnly = True
        Me.txtLicense.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLicense.Size = New System.Drawing.Size(460, 300)
        Me.txtLicense.TabIndex = 0
        Me.txtLicense.Text = "HisView - End User License Agreement" & vbCrLf & vbCrLf &
            "This program is licensed, not sold, to you for use with your controller boards." & vbCrLf &
            "You may install it and use it to read, save and view the history archives of those boards." & vbCrLf &
            "You may not sell, rent or distribute it, nor decompile or modify it." & vbCrLf &
            "The program is provided as is, without warranty of any kind; the maker is not liable for any damage arising from its use."
        '
        'bt_Close
        '
        Me.bt_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Close.Location = New System.Drawing.Point(372, 322)
        Me.bt_Close.Name = "bt_Close"
        Me.bt_Close.Size = New System.Drawing.Size(100, 30)
        Me.bt_Close.TabIndex = 1
        Me.bt_Close.Text = "Close"
        '
        'frmEula
        '
        Me.AcceptButton = Me.bt_Close
        Me.ClientSize = New System.Drawing.Size(484, 362)
        Me.Controls.Add(Me.txtLicense)
        Me.Controls.Add(Me.bt_Close)
        Me.Name = "frmEula"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "License"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents bt_Close As System.Windows.Forms.Button
End Class
