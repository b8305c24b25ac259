<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAppSettings
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAppSettings))
        Me.bt_Exit = New System.Windows.Forms.Button()
        Me.bt_OK = New System.Windows.Forms.Button()
        Me.TC_Settings = New System.Windows.Forms.TabControl()
        Me.TP_File = New System.Windows.Forms.TabPage()
        Me.lblFileName_Analog_OnEvent = New System.Windows.Forms.Label()
        Me.txt_FileName_Analog_OnEvent = New System.Windows.Forms.TextBox()
        Me.lblFileName_Analog_Slow = New System.Windows.Forms.Label()
        Me.txt_FileName_Analog_Slow = New System.Windows.Forms.TextBox()
        Me.lblFileName_Analog_Fast = New System.Windows.Forms.Label()
        Me.lblEventsFileName = New System.Windows.Forms.Label()
        Me.txt_FileName_Events = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboFileType = New System.Windows.Forms.ComboBox()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.txt_FileName_Analog_Fast = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblIdentificationFilename = New System.Windows.Forms.Label()
        Me.txtIdentificationFileName = New System.Windows.Forms.TextBox()
        Me.TC_Settings.SuspendLayout()
        Me.TP_File.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'bt_Exit
        '
        Me.bt_Exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Exit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_Exit.Location = New System.Drawing.Point(197, 234)
        Me.bt_Exit.Name = "bt_Exit"
        Me.bt_Exit.Size = New System.Drawing.Size(102, 42)
        Me.bt_Exit.TabIndex = 148
        Me.bt_Exit.Text = "Exit"
        Me.bt_Exit.UseVisualStyleBackColor = True
        '
        'bt_OK
        '
        Me.bt_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bt_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_OK.Location = New System.Drawing.Point(47, 234)
        Me.bt_OK.Name = "bt_OK"
        Me.bt_OK.Size = New System.Drawing.Size(99, 42)
        Me.bt_OK.TabIndex = 147
        Me.bt_OK.Text = "OK"
        Me.bt_OK.UseVisualStyleBackColor = True
        '
        'TC_Settings
        '
        Me.TC_Settings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TC_Settings.Controls.Add(Me.TP_File)
        Me.TC_Settings.Controls.Add(Me.TabPage2)
        Me.TC_Settings.Location = New System.Drawing.Point(10, 12)
        Me.TC_Settings.Name = "TC_Settings"
        Me.TC_Settings.SelectedIndex = 0
        Me.TC_Settings.Size = New System.Drawing.Size(305, 216)
        Me.TC_Settings.TabIndex = 149
        '
        'TP_File
        '
        Me.TP_File.Controls.Add(Me.lblFileName_Analog_OnEvent)
        Me.TP_File.Controls.Add(Me.txt_FileName_Analog_OnEvent)
        Me.TP_File.Controls.Add(Me.lblFileName_Analog_Slow)
        Me.TP_File.Controls.Add(Me.txt_FileName_Analog_Slow)
        Me.TP_File.Controls.Add(Me.lblFileName_Analog_Fast)
        Me.TP_File.Controls.Add(Me.lblEventsFileName)
        Me.TP_File.Controls.Add(Me.txt_FileName_Events)
        Me.TP_File.Controls.Add(Me.Label1)
        Me.TP_File.Controls.Add(Me.cboFileType)
        Me.TP_File.Controls.Add(Me.lblFileName)
        Me.TP_File.Controls.Add(Me.txt_FileName_Analog_Fast)
        Me.TP_File.Location = New System.Drawing.Point(4, 22)
        Me.TP_File.Name = "TP_File"
        Me.TP_File.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_File.Size = New System.Drawing.Size(297, 190)
        Me.TP_File.TabIndex = 0
        Me.TP_File.Text = "Record setup"
        Me.TP_File.UseVisualStyleBackColor = True
        '
        'lblFileName_Analog_OnEvent
        '
        Me.lblFileName_Analog_OnEvent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileName_Analog_OnEvent.Location = New System.Drawing.Point(15, 115)
        Me.lblFileName_Analog_OnEvent.Name = "lblFileName_Analog_OnEvent"
        Me.lblFileName_Analog_OnEvent.Size = New System.Drawing.Size(120, 26)
        Me.lblFileName_Analog_OnEvent.TabIndex = 157
        Me.lblFileName_Analog_OnEvent.Text = "Analog On Event"
        '
        'txt_FileName_Analog_OnEvent
        '
        Me.txt_FileName_Analog_OnEvent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FileName_Analog_OnEvent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FileName_Analog_OnEvent.Location = New System.Drawing.Point(141, 110)
        Me.txt_FileName_Analog_OnEvent.Name = "txt_FileName_Analog_OnEvent"
        Me.txt_FileName_Analog_OnEvent.Size = New System.Drawing.Size(146, 21)
        Me.txt_FileName_Analog_OnEvent.TabIndex = 156
        Me.txt_FileName_Analog_OnEvent.Text = "An_OnEve.txt"
        '
        'lblFileName_Analog_Slow
        '
        Me.lblFileName_Analog_Slow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileName_Analog_Slow.Location = New System.Drawing.Point(15, 88)
        Me.lblFileName_Analog_Slow.Name = "lblFileName_Analog_Slow"
        Me.lblFileName_Analog_Slow.Size = New System.Drawing.Size(120, 16)
        Me.lblFileName_Analog_Slow.TabIndex = 155
        Me.lblFileName_Analog_Slow.Text = "Analog Slow"
        '
        'txt_FileName_Analog_Slow
        '
        Me.txt_FileName_Analog_Slow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FileName_Analog_Slow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FileName_Analog_Slow.Location = New System.Drawing.Point(141, 83)
        Me.txt_FileName_Analog_Slow.Name = "txt_FileName_Analog_Slow"
        Me.txt_FileName_Analog_Slow.Size = New System.Drawing.Size(146, 21)
        Me.txt_FileName_Analog_Slow.TabIndex = 154
        Me.txt_FileName_Analog_Slow.Text = "An_Slow.txt"
        '
        'lblFileName_Analog_Fast
        '
        Me.lblFileName_Analog_Fast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileName_Analog_Fast.Location = New System.Drawing.Point(15, 61)
        Me.lblFileName_Analog_Fast.Name = "lblFileName_Analog_Fast"
        Me.lblFileName_Analog_Fast.Size = New System.Drawing.Size(120, 16)
        Me.lblFileName_Analog_Fast.TabIndex = 153
        Me.lblFileName_Analog_Fast.Text = "Analog Fast"
        '
        'lblEventsFileName
        '
        Me.lblEventsFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEventsFileName.Location = New System.Drawing.Point(15, 34)
        Me.lblEventsFileName.Name = "lblEventsFileName"
        Me.lblEventsFileName.Size = New System.Drawing.Size(120, 16)
        Me.lblEventsFileName.TabIndex = 152
        Me.lblEventsFileName.Text = "Events"
        '
        'txt_FileName_Events
        '
        Me.txt_FileName_Events.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FileName_Events.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FileName_Events.Location = New System.Drawing.Point(141, 29)
        Me.txt_FileName_Events.Name = "txt_FileName_Events"
        Me.txt_FileName_Events.Size = New System.Drawing.Size(146, 21)
        Me.txt_FileName_Events.TabIndex = 151
        Me.txt_FileName_Events.Text = "events.txt"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 157)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 18)
        Me.Label1.TabIndex = 150
        Me.Label1.Text = "FileType"
        '
        'cboFileType
        '
        Me.cboFileType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFileType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFileType.FormattingEnabled = True
        Me.cboFileType.Items.AddRange(New Object() {"txt file", "xml", "mdb"})
        Me.cboFileType.Location = New System.Drawing.Point(141, 152)
        Me.cboFileType.Name = "cboFileType"
        Me.cboFileType.Size = New System.Drawing.Size(100, 23)
        Me.cboFileType.TabIndex = 149
        Me.cboFileType.Text = "txt file"
        '
        'lblFileName
        '
        Me.lblFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileName.Location = New System.Drawing.Point(138, 13)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(147, 13)
        Me.lblFileName.TabIndex = 148
        Me.lblFileName.Text = "Filename"
        '
        'txt_FileName_Analog_Fast
        '
        Me.txt_FileName_Analog_Fast.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FileName_Analog_Fast.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FileName_Analog_Fast.Location = New System.Drawing.Point(141, 56)
        Me.txt_FileName_Analog_Fast.Name = "txt_FileName_Analog_Fast"
        Me.txt_FileName_Analog_Fast.Size = New System.Drawing.Size(146, 21)
        Me.txt_FileName_Analog_Fast.TabIndex = 147
        Me.txt_FileName_Analog_Fast.Text = "An_Fast.txt"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lblIdentificationFilename)
        Me.TabPage2.Controls.Add(Me.txtIdentificationFileName)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(297, 190)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Other"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lblIdentificationFilename
        '
        Me.lblIdentificationFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIdentificationFilename.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIdentificationFilename.Location = New System.Drawing.Point(28, 24)
        Me.lblIdentificationFilename.Name = "lblIdentificationFilename"
        Me.lblIdentificationFilename.Size = New System.Drawing.Size(238, 29)
        Me.lblIdentificationFilename.TabIndex = 154
        Me.lblIdentificationFilename.Text = "Identification Board Filename"
        Me.lblIdentificationFilename.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtIdentificationFileName
        '
        Me.txtIdentificationFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIdentificationFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIdentificationFileName.Location = New System.Drawing.Point(31, 56)
        Me.txtIdentificationFileName.Name = "txtIdentificationFileName"
        Me.txtIdentificationFileName.Size = New System.Drawing.Size(235, 21)
        Me.txtIdentificationFileName.TabIndex = 153
        '
        'frmAppSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Azure
        Me.ClientSize = New System.Drawing.Size(327, 285)
        Me.Controls.Add(Me.TC_Settings)
        Me.Controls.Add(Me.bt_Exit)
        Me.Controls.Add(Me.bt_OK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAppSettings"
        Me.Text = "Settings"
        Me.TC_Settings.ResumeLayout(False)
        Me.TP_File.ResumeLayout(False)
        Me.TP_File.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bt_Exit As Button
    Friend WithEvents bt_OK As Button
    Friend WithEvents TC_Settings As TabControl
    Friend WithEvents TP_File As TabPage
    Friend WithEvents lblFileName_Analog_OnEvent As Label
    Friend WithEvents txt_FileName_Analog_OnEvent As TextBox
    Friend WithEvents lblFileName_Analog_Slow As Label
    Friend WithEvents txt_FileName_Analog_Slow As TextBox
    Friend WithEvents lblFileName_Analog_Fast As Label
    Friend WithEvents lblEventsFileName As Label
    Friend WithEvents txt_FileName_Events As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cboFileType As ComboBox
    Friend WithEvents lblFileName As Label
    Friend WithEvents txt_FileName_Analog_Fast As TextBox
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents lblIdentificationFilename As Label
    Friend WithEvents txtIdentificationFileName As TextBox
End Class
