Partial Class frmSetParam
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSetParam))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.DeviceSettings = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmbABitRate = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbVBitRate = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtABitRate = New System.Windows.Forms.TextBox
        Me.txtVBitRate = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbEncodingType = New System.Windows.Forms.ComboBox
        Me.cmbTargetPlayer = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmbWidth = New System.Windows.Forms.ComboBox
        Me.cmbHeight = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbVFrameRate = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtGOP = New System.Windows.Forms.TextBox
        Me.txtCmd = New System.Windows.Forms.TextBox
        Me.btnSend = New System.Windows.Forms.Button
        Me.RecordSettings = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CmbOutFileFrmt = New System.Windows.Forms.ComboBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ChkRenderAll = New System.Windows.Forms.CheckBox
        Me.txtDirectoryPath = New System.Windows.Forms.TextBox
        Me.btnChange = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnResetAll = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.DeviceSettings.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.RecordSettings.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.DeviceSettings)
        Me.TabControl1.Controls.Add(Me.RecordSettings)
        Me.TabControl1.Location = New System.Drawing.Point(4, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(272, 260)
        Me.TabControl1.TabIndex = 0
        '
        'DeviceSettings
        '
        Me.DeviceSettings.Controls.Add(Me.GroupBox1)
        Me.DeviceSettings.Controls.Add(Me.txtCmd)
        Me.DeviceSettings.Controls.Add(Me.btnSend)
        Me.DeviceSettings.Location = New System.Drawing.Point(4, 22)
        Me.DeviceSettings.Name = "DeviceSettings"
        Me.DeviceSettings.Size = New System.Drawing.Size(264, 234)
        Me.DeviceSettings.TabIndex = 0
        Me.DeviceSettings.Text = "Device Settings"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmbEncodingType)
        Me.GroupBox1.Controls.Add(Me.cmbTargetPlayer)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 232)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbABitRate)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.cmbVBitRate)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtABitRate)
        Me.GroupBox2.Controls.Add(Me.txtVBitRate)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(248, 68)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Bitrate control"
        '
        'cmbABitRate
        '
        Me.cmbABitRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbABitRate.ItemHeight = 13
        Me.cmbABitRate.Items.AddRange(New Object() {"24 kbps", "32 kbps", "48 kbps", "64 kbps", "96 kbps", "128 kbps", "custom"})
        Me.cmbABitRate.Location = New System.Drawing.Point(48, 16)
        Me.cmbABitRate.Name = "cmbABitRate"
        Me.cmbABitRate.Size = New System.Drawing.Size(80, 21)
        Me.cmbABitRate.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Audio"
        '
        'cmbVBitRate
        '
        Me.cmbVBitRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVBitRate.ItemHeight = 13
        Me.cmbVBitRate.Items.AddRange(New Object() {"32 kbps", "48 kbps", "64 kbps", "128 kbps", "256 kbps", "512 kbps", "1 Mbps", "2 Mbps", "3 Mbps", "4 Mbps", "custom"})
        Me.cmbVBitRate.Location = New System.Drawing.Point(48, 40)
        Me.cmbVBitRate.Name = "cmbVBitRate"
        Me.cmbVBitRate.Size = New System.Drawing.Size(80, 21)
        Me.cmbVBitRate.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label9.Location = New System.Drawing.Point(8, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 23)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Video"
        '
        'txtABitRate
        '
        Me.txtABitRate.Enabled = False
        Me.txtABitRate.Location = New System.Drawing.Point(144, 16)
        Me.txtABitRate.MaxLength = 3
        Me.txtABitRate.Name = "txtABitRate"
        Me.txtABitRate.Size = New System.Drawing.Size(48, 20)
        Me.txtABitRate.TabIndex = 2
        Me.txtABitRate.Text = ""
        '
        'txtVBitRate
        '
        Me.txtVBitRate.Enabled = False
        Me.txtVBitRate.Location = New System.Drawing.Point(144, 40)
        Me.txtVBitRate.MaxLength = 4
        Me.txtVBitRate.Name = "txtVBitRate"
        Me.txtVBitRate.Size = New System.Drawing.Size(48, 20)
        Me.txtVBitRate.TabIndex = 2
        Me.txtVBitRate.Text = ""
        '
        'Label10
        '
        Me.Label10.Enabled = False
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label10.Location = New System.Drawing.Point(200, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 16)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "kbps"
        '
        'Label11
        '
        Me.Label11.Enabled = False
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label11.Location = New System.Drawing.Point(200, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 16)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "kbps"
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Type of encoding"
        '
        'cmbEncodingType
        '
        Me.cmbEncodingType.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.cmbEncodingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEncodingType.ItemHeight = 13
        Me.cmbEncodingType.Items.AddRange(New Object() {"Video & Audio", "Audio only", "Video only"})
        Me.cmbEncodingType.Location = New System.Drawing.Point(96, 24)
        Me.cmbEncodingType.Name = "cmbEncodingType"
        Me.cmbEncodingType.Size = New System.Drawing.Size(96, 21)
        Me.cmbEncodingType.TabIndex = 11
        '
        'cmbTargetPlayer
        '
        Me.cmbTargetPlayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTargetPlayer.ItemHeight = 13
        Me.cmbTargetPlayer.Items.AddRange(New Object() {"Computer", "iPod", "Internet", "video e-mail"})
        Me.cmbTargetPlayer.Location = New System.Drawing.Point(96, 48)
        Me.cmbTargetPlayer.Name = "cmbTargetPlayer"
        Me.cmbTargetPlayer.Size = New System.Drawing.Size(80, 21)
        Me.cmbTargetPlayer.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label8.Location = New System.Drawing.Point(12, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Presets"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.cmbWidth)
        Me.GroupBox3.Controls.Add(Me.cmbHeight)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.cmbVFrameRate)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtGOP)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 140)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(248, 84)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Video Controls"
        '
        'Label12
        '
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label12.Location = New System.Drawing.Point(16, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(104, 16)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Width     X    Height"
        '
        'cmbWidth
        '
        Me.cmbWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWidth.ItemHeight = 13
        Me.cmbWidth.Items.AddRange(New Object() {"160", "176", "320", "352", "640", "720"})
        Me.cmbWidth.Location = New System.Drawing.Point(8, 32)
        Me.cmbWidth.Name = "cmbWidth"
        Me.cmbWidth.Size = New System.Drawing.Size(52, 21)
        Me.cmbWidth.TabIndex = 24
        '
        'cmbHeight
        '
        Me.cmbHeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHeight.ItemHeight = 13
        Me.cmbHeight.Items.AddRange(New Object() {"112", "144", "240", "288", "480", "576"})
        Me.cmbHeight.Location = New System.Drawing.Point(72, 32)
        Me.cmbHeight.Name = "cmbHeight"
        Me.cmbHeight.Size = New System.Drawing.Size(52, 21)
        Me.cmbHeight.TabIndex = 25
        '
        'Label6
        '
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label6.Location = New System.Drawing.Point(148, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Frame rate"
        '
        'cmbVFrameRate
        '
        Me.cmbVFrameRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVFrameRate.ItemHeight = 13
        Me.cmbVFrameRate.Items.AddRange(New Object() {"5", "10", "12", "15", "24", "25", "30"})
        Me.cmbVFrameRate.Location = New System.Drawing.Point(148, 32)
        Me.cmbVFrameRate.Name = "cmbVFrameRate"
        Me.cmbVFrameRate.Size = New System.Drawing.Size(68, 21)
        Me.cmbVFrameRate.TabIndex = 27
        '
        'Label7
        '
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Location = New System.Drawing.Point(16, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(124, 16)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "GOP size /I frame interval"
        '
        'txtGOP
        '
        Me.txtGOP.Location = New System.Drawing.Point(148, 60)
        Me.txtGOP.MaxLength = 3
        Me.txtGOP.Name = "txtGOP"
        Me.txtGOP.Size = New System.Drawing.Size(56, 20)
        Me.txtGOP.TabIndex = 23
        Me.txtGOP.Text = "30"
        Me.txtGOP.WordWrap = False
        '
        'txtCmd
        '
        Me.txtCmd.Location = New System.Drawing.Point(24, 256)
        Me.txtCmd.Name = "txtCmd"
        Me.txtCmd.Size = New System.Drawing.Size(112, 20)
        Me.txtCmd.TabIndex = 5
        Me.txtCmd.Text = ""
        '
        'btnSend
        '
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSend.Location = New System.Drawing.Point(152, 256)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(64, 24)
        Me.btnSend.TabIndex = 4
        Me.btnSend.Text = "Send"
        '
        'RecordSettings
        '
        Me.RecordSettings.Controls.Add(Me.GroupBox5)
        Me.RecordSettings.Location = New System.Drawing.Point(4, 22)
        Me.RecordSettings.Name = "RecordSettings"
        Me.RecordSettings.Size = New System.Drawing.Size(264, 234)
        Me.RecordSettings.TabIndex = 1
        Me.RecordSettings.Text = "Record Settings"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.GroupBox4)
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Controls.Add(Me.txtDirectoryPath)
        Me.GroupBox5.Controls.Add(Me.btnChange)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(248, 228)
        Me.GroupBox5.TabIndex = 18
        Me.GroupBox5.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CmbOutFileFrmt)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(160, 52)
        Me.GroupBox4.TabIndex = 12
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Output File Format"
        '
        'CmbOutFileFrmt
        '
        Me.CmbOutFileFrmt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOutFileFrmt.Items.AddRange(New Object() {"MP4 (.mp4)", "MPEG-TS (.mpg)", "QBOX (.qbx)"})
        Me.CmbOutFileFrmt.Location = New System.Drawing.Point(16, 20)
        Me.CmbOutFileFrmt.Name = "CmbOutFileFrmt"
        Me.CmbOutFileFrmt.Size = New System.Drawing.Size(112, 21)
        Me.CmbOutFileFrmt.TabIndex = 6
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label5)
        Me.GroupBox6.Controls.Add(Me.ChkRenderAll)
        Me.GroupBox6.Location = New System.Drawing.Point(4, 152)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(236, 68)
        Me.GroupBox6.TabIndex = 17
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Display option"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(24, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(208, 28)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "(Not recommended for higher bitrates and computers with slower processors)"
        '
        'ChkRenderAll
        '
        Me.ChkRenderAll.Location = New System.Drawing.Point(8, 16)
        Me.ChkRenderAll.Name = "ChkRenderAll"
        Me.ChkRenderAll.Size = New System.Drawing.Size(208, 24)
        Me.ChkRenderAll.TabIndex = 16
        Me.ChkRenderAll.Text = "Display all frames while recording"
        '
        'txtDirectoryPath
        '
        Me.txtDirectoryPath.Location = New System.Drawing.Point(8, 40)
        Me.txtDirectoryPath.Name = "txtDirectoryPath"
        Me.txtDirectoryPath.ReadOnly = True
        Me.txtDirectoryPath.Size = New System.Drawing.Size(208, 20)
        Me.txtDirectoryPath.TabIndex = 10
        Me.txtDirectoryPath.Text = ""
        '
        'btnChange
        '
        Me.btnChange.Image = CType(resources.GetObject("btnChange.Image"), System.Drawing.Image)
        Me.btnChange.Location = New System.Drawing.Point(220, 40)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(20, 20)
        Me.btnChange.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(224, 16)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Set Directory to save recorded files:"
        '
        'btnResetAll
        '
        Me.btnResetAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnResetAll.Location = New System.Drawing.Point(196, 268)
        Me.btnResetAll.Name = "btnResetAll"
        Me.btnResetAll.Size = New System.Drawing.Size(60, 23)
        Me.btnResetAll.TabIndex = 7
        Me.btnResetAll.Text = "&Default"
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(28, 268)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(60, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(112, 268)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'frmSetParam
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(278, 296)
        Me.Text = "Settings..."
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnResetAll)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "frmSetParam"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TabControl1.ResumeLayout(False)
        Me.DeviceSettings.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.RecordSettings.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents DeviceSettings As System.Windows.Forms.TabPage
    Friend WithEvents RecordSettings As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbABitRate As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbVBitRate As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtABitRate As System.Windows.Forms.TextBox
    Friend WithEvents txtVBitRate As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbEncodingType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTargetPlayer As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbWidth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbHeight As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbVFrameRate As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtGOP As System.Windows.Forms.TextBox
    Friend WithEvents txtCmd As System.Windows.Forms.TextBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents txtDirectoryPath As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents CmbOutFileFrmt As System.Windows.Forms.ComboBox
    Friend WithEvents ChkRenderAll As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnResetAll As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox

End Class
