Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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
    Friend WithEvents lblBright As System.Windows.Forms.Label
    Friend WithEvents trkBright As System.Windows.Forms.TrackBar
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents lblMax As System.Windows.Forms.Label
    Friend WithEvents lblConMin As System.Windows.Forms.Label
    Friend WithEvents lblConMax As System.Windows.Forms.Label
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents trkColor As System.Windows.Forms.TrackBar
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents trkVidBitRate As System.Windows.Forms.TrackBar
    Friend WithEvents lblVBR As System.Windows.Forms.Label
    Friend WithEvents lblVBRMax As System.Windows.Forms.Label
    Friend WithEvents lblVBRmin As System.Windows.Forms.Label
    Friend WithEvents lblVidBitRate As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblBright = New System.Windows.Forms.Label
        Me.lblColor = New System.Windows.Forms.Label
        Me.trkColor = New System.Windows.Forms.TrackBar
        Me.trkBright = New System.Windows.Forms.TrackBar
        Me.lblMin = New System.Windows.Forms.Label
        Me.lblMax = New System.Windows.Forms.Label
        Me.lblConMin = New System.Windows.Forms.Label
        Me.lblConMax = New System.Windows.Forms.Label
        Me.btnReset = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.trkVidBitRate = New System.Windows.Forms.TrackBar
        Me.lblVBR = New System.Windows.Forms.Label
        Me.lblVBRMax = New System.Windows.Forms.Label
        Me.lblVBRmin = New System.Windows.Forms.Label
        Me.lblVidBitRate = New System.Windows.Forms.Label
        CType(Me.trkColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkBright, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkVidBitRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBright
        '
        Me.lblBright.Location = New System.Drawing.Point(4, 8)
        Me.lblBright.Name = "lblBright"
        Me.lblBright.Size = New System.Drawing.Size(60, 16)
        Me.lblBright.TabIndex = 0
        Me.lblBright.Text = "Brightness"
        '
        'lblColor
        '
        Me.lblColor.Location = New System.Drawing.Point(4, 56)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(36, 16)
        Me.lblColor.TabIndex = 1
        Me.lblColor.Text = "Color"
        '
        'trkColor
        '
        Me.trkColor.Location = New System.Drawing.Point(20, 72)
        Me.trkColor.Maximum = 255
        Me.trkColor.Name = "trkColor"
        Me.trkColor.Size = New System.Drawing.Size(150, 45)
        Me.trkColor.TabIndex = 2
        Me.trkColor.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkColor.Value = 128
        '
        'trkBright
        '
        Me.trkBright.Location = New System.Drawing.Point(20, 24)
        Me.trkBright.Maximum = 255
        Me.trkBright.Name = "trkBright"
        Me.trkBright.Size = New System.Drawing.Size(150, 45)
        Me.trkBright.TabIndex = 3
        Me.trkBright.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkBright.Value = 128
        '
        'lblMin
        '
        Me.lblMin.Location = New System.Drawing.Point(4, 32)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(24, 16)
        Me.lblMin.TabIndex = 4
        Me.lblMin.Text = "Min"
        Me.lblMin.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMax
        '
        Me.lblMax.Location = New System.Drawing.Point(164, 36)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(32, 16)
        Me.lblMax.TabIndex = 5
        Me.lblMax.Text = "Max"
        '
        'lblConMin
        '
        Me.lblConMin.Location = New System.Drawing.Point(4, 84)
        Me.lblConMin.Name = "lblConMin"
        Me.lblConMin.Size = New System.Drawing.Size(24, 16)
        Me.lblConMin.TabIndex = 6
        Me.lblConMin.Text = "Min"
        Me.lblConMin.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblConMax
        '
        Me.lblConMax.Location = New System.Drawing.Point(164, 84)
        Me.lblConMax.Name = "lblConMax"
        Me.lblConMax.Size = New System.Drawing.Size(32, 12)
        Me.lblConMax.TabIndex = 7
        Me.lblConMax.Text = "Max"
        '
        'btnReset
        '
        Me.btnReset.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnReset.Location = New System.Drawing.Point(44, 172)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(44, 23)
        Me.btnReset.TabIndex = 8
        Me.btnReset.Text = "Default"
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(108, 172)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(44, 23)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Close"
        '
        'trkVidBitRate
        '
        Me.trkVidBitRate.AutoSize = False
        Me.trkVidBitRate.LargeChange = 50
        Me.trkVidBitRate.Location = New System.Drawing.Point(20, 124)
        Me.trkVidBitRate.Maximum = 4000
        Me.trkVidBitRate.Minimum = 32
        Me.trkVidBitRate.Name = "trkVidBitRate"
        Me.trkVidBitRate.Size = New System.Drawing.Size(152, 28)
        Me.trkVidBitRate.SmallChange = 10
        Me.trkVidBitRate.TabIndex = 10
        Me.trkVidBitRate.TickFrequency = 300
        Me.trkVidBitRate.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVidBitRate.Value = 1000
        '
        'lblVBR
        '
        Me.lblVBR.Location = New System.Drawing.Point(3, 108)
        Me.lblVBR.Name = "lblVBR"
        Me.lblVBR.Size = New System.Drawing.Size(77, 16)
        Me.lblVBR.TabIndex = 11
        Me.lblVBR.Text = "Video Bit Rate"
        '
        'lblVBRMax
        '
        Me.lblVBRMax.Location = New System.Drawing.Point(164, 136)
        Me.lblVBRMax.Name = "lblVBRMax"
        Me.lblVBRMax.Size = New System.Drawing.Size(32, 12)
        Me.lblVBRMax.TabIndex = 13
        Me.lblVBRMax.Text = "4 M"
        '
        'lblVBRmin
        '
        Me.lblVBRmin.Location = New System.Drawing.Point(0, 140)
        Me.lblVBRmin.Name = "lblVBRmin"
        Me.lblVBRmin.Size = New System.Drawing.Size(29, 20)
        Me.lblVBRmin.TabIndex = 12
        Me.lblVBRmin.Text = "32 K"
        Me.lblVBRmin.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblVidBitRate
        '
        Me.lblVidBitRate.AutoSize = True
        Me.lblVidBitRate.Location = New System.Drawing.Point(68, 152)
        Me.lblVidBitRate.Name = "lblVidBitRate"
        Me.lblVidBitRate.Size = New System.Drawing.Size(41, 16)
        Me.lblVidBitRate.TabIndex = 6
        Me.lblVidBitRate.Text = "1 Mbps"
        Me.lblVidBitRate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(210, 220)
        Me.Controls.Add(Me.lblConMax)
        Me.Controls.Add(Me.lblVidBitRate)
        Me.Controls.Add(Me.lblVBR)
        Me.Controls.Add(Me.lblVBRMax)
        Me.Controls.Add(Me.lblVBRmin)
        Me.Controls.Add(Me.trkVidBitRate)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblColor)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.lblConMin)
        Me.Controls.Add(Me.lblMax)
        Me.Controls.Add(Me.lblMin)
        Me.Controls.Add(Me.trkBright)
        Me.Controls.Add(Me.trkColor)
        Me.Controls.Add(Me.lblBright)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.Text = "SC Video Settings"
        CType(Me.trkColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkBright, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkVidBitRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
