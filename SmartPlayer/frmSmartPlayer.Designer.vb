Partial Public Class frmSmartPlayer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuTools = New System.Windows.Forms.MenuItem()
        Me.mnuOptions = New System.Windows.Forms.MenuItem()
        Me.mnuSettings = New System.Windows.Forms.MenuItem()
        Me.mnuPlayList = New System.Windows.Forms.MenuItem()
        Me.pnlVideo = New System.Windows.Forms.Panel()
        Me.trkSeek = New System.Windows.Forms.TrackBar()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblVideoBitRate = New System.Windows.Forms.Label()
        Me.lblAudioBitRate = New System.Windows.Forms.Label()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.btnMute = New System.Windows.Forms.Button()
        Me.trkVolume = New System.Windows.Forms.TrackBar()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnRecord = New System.Windows.Forms.Button()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.tmrPlay = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCapture = New System.Windows.Forms.Timer(Me.components)
        CType(Me.trkSeek, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTools})
        '
        'mnuTools
        '
        Me.mnuTools.Index = 0
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOptions, Me.mnuSettings, Me.mnuPlayList})
        Me.mnuTools.Text = "&Tools"
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 0
        Me.mnuOptions.Text = "&Options..."
        '
        'mnuSettings
        '
        Me.mnuSettings.Index = 1
        Me.mnuSettings.Text = "&Device Settings..."
        '
        'mnuPlayList
        '
        Me.mnuPlayList.Index = 2
        Me.mnuPlayList.Text = "&Play List"
        '
        'pnlVideo
        '
        Me.pnlVideo.BackColor = System.Drawing.Color.Black
        Me.pnlVideo.Location = New System.Drawing.Point(0, 0)
        Me.pnlVideo.Name = "pnlVideo"
        Me.pnlVideo.Size = New System.Drawing.Size(336, 200)
        Me.pnlVideo.TabIndex = 0
        '
        'trkSeek
        '
        Me.trkSeek.AutoSize = False
        Me.trkSeek.Location = New System.Drawing.Point(0, 204)
        Me.trkSeek.Maximum = 0
        Me.trkSeek.Name = "trkSeek"
        Me.trkSeek.Size = New System.Drawing.Size(336, 24)
        Me.trkSeek.TabIndex = 1
        Me.trkSeek.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblTime
        '
        Me.lblTime.Location = New System.Drawing.Point(4, 232)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(100, 16)
        Me.lblTime.TabIndex = 2
        Me.lblTime.Text = "00:00 / 00:00"
        '
        'lblVideoBitRate
        '
        Me.lblVideoBitRate.Location = New System.Drawing.Point(112, 232)
        Me.lblVideoBitRate.Name = "lblVideoBitRate"
        Me.lblVideoBitRate.Size = New System.Drawing.Size(108, 16)
        Me.lblVideoBitRate.TabIndex = 3
        '
        'lblAudioBitRate
        '
        Me.lblAudioBitRate.Location = New System.Drawing.Point(224, 232)
        Me.lblAudioBitRate.Name = "lblAudioBitRate"
        Me.lblAudioBitRate.Size = New System.Drawing.Size(108, 16)
        Me.lblAudioBitRate.TabIndex = 4
        '
        'btnPlay
        '
        Me.btnPlay.Location = New System.Drawing.Point(4, 252)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(48, 24)
        Me.btnPlay.TabIndex = 5
        Me.btnPlay.Text = "Play"
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(56, 252)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(48, 24)
        Me.btnStop.TabIndex = 6
        Me.btnStop.Text = "Stop"
        '
        'btnMute
        '
        Me.btnMute.Location = New System.Drawing.Point(108, 252)
        Me.btnMute.Name = "btnMute"
        Me.btnMute.Size = New System.Drawing.Size(48, 24)
        Me.btnMute.TabIndex = 7
        Me.btnMute.Text = "Mute"
        '
        'trkVolume
        '
        Me.trkVolume.AutoSize = False
        Me.trkVolume.Location = New System.Drawing.Point(160, 252)
        Me.trkVolume.Name = "trkVolume"
        Me.trkVolume.Size = New System.Drawing.Size(56, 24)
        Me.trkVolume.TabIndex = 8
        Me.trkVolume.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVolume.Value = 10
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(220, 252)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(56, 24)
        Me.btnPreview.TabIndex = 9
        Me.btnPreview.Text = "Preview"
        '
        'btnRecord
        '
        Me.btnRecord.Location = New System.Drawing.Point(280, 252)
        Me.btnRecord.Name = "btnRecord"
        Me.btnRecord.Size = New System.Drawing.Size(52, 24)
        Me.btnRecord.TabIndex = 10
        Me.btnRecord.Text = "Record"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 282)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(336, 20)
        Me.StatusBar1.TabIndex = 11
        '
        'tmrPlay
        '
        Me.tmrPlay.Interval = 500
        '
        'tmrCapture
        '
        Me.tmrCapture.Interval = 1000
        '
        'frmSmartPlayer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(336, 302)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.btnRecord)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.trkVolume)
        Me.Controls.Add(Me.btnMute)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.lblAudioBitRate)
        Me.Controls.Add(Me.lblVideoBitRate)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.trkSeek)
        Me.Controls.Add(Me.pnlVideo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmSmartPlayer"
        Me.Text = "SmartPlayer"
        CType(Me.trkSeek, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayList As System.Windows.Forms.MenuItem
    Friend WithEvents pnlVideo As System.Windows.Forms.Panel
    Friend WithEvents trkSeek As System.Windows.Forms.TrackBar
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblVideoBitRate As System.Windows.Forms.Label
    Friend WithEvents lblAudioBitRate As System.Windows.Forms.Label
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnMute As System.Windows.Forms.Button
    Friend WithEvents trkVolume As System.Windows.Forms.TrackBar
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnRecord As System.Windows.Forms.Button
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents tmrPlay As System.Windows.Forms.Timer
    Friend WithEvents tmrCapture As System.Windows.Forms.Timer
End Class
