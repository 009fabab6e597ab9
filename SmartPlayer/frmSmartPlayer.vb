Imports Microsoft.Win32

Partial Public Class frmSmartPlayer

    ''' <summary>
    ''' One FilterGraphManager serves the form for its whole life. BuildCustomGraph on it tears down
    ''' any earlier graph, so the form holds at most one graph at a time.
    ''' </summary>
    Public m_FGM As New FilterGraphManager
    ''' <summary>
    ''' Taken from the current graph by InitializeVideoControls and cleared by DeleteGraph.
    ''' SetFullScreen and CloseFullScreen use it, so they need a graph whose video controls were set
    ''' up.
    ''' </summary>
    Public m_pVideoWindow As QuartzTypeLib.IVideoWindow
    Public filePlayingInSP As Boolean = False
    ''' <summary>
    ''' Set when the settings window opens. While it is True, mnuSettings_Click opens no second
    ''' window.
    ''' </summary>
    Public m_bIsFrmSCSettings As Boolean = False

    ''' <summary>
    ''' Device encoder settings as combo indexes of frmSetParam, and the picture settings of
    ''' frmSettings. These defaults are the ones the two dialogs' Default and Reset buttons set.
    ''' </summary>
    Public param_EncodingType As Integer = 0
    Public param_TargetPlayer As Integer = 0
    Public param_ABitRate As Integer = 2
    Public param_VBitRate As Integer = 6
    Public param_Width As Integer = 4
    Public param_Height As Integer = 4
    Public param_VFrameRate As Integer = 6
    Public param_Brightness As Integer = 128
    Public param_color As Integer = 128
    Public param_txtABitRate As String = ""
    Public param_txtVBitRate As String = ""
    Public param_GOP As String = "30"

    Friend m_frmList As frmList
    Private m_frmOverlay As frmVideoOverlay
    Private m_bMute As Boolean = False
    ''' <summary>True while the graph is built on the capture source, which holds the device.</summary>
    Private m_bDeviceOpen As Boolean = False

    ''' <summary>
    ''' WS_CHILD makes the video window a child of pnlVideo, which InitializeVideoControls sets as
    ''' its owner. WS_CLIPSIBLINGS keeps it from painting over sibling windows.
    ''' </summary>
    Const WS_CHILD As Integer = &H40000000
    Const WS_CLIPSIBLINGS As Integer = &H4000000

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmSmartPlayer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeRegistry()

        ' The playlist gets this form as parent and is owned by it, so it is minimized and closed
        ' together with the player. DockPlayList then places it beside the player.
        m_frmList = New frmList
        m_frmList.SetParent(Me)
        Me.AddOwnedForm(m_frmList)
        m_frmList.Show()
        DockPlayList()

        ' No graph is built at load, so Play and Stop stay disabled until a file or device graph
        ' exists.
        btnPlay.Enabled = False
        btnStop.Enabled = False
        HideBitrates()
        StatusBar1.Text = "Ready to open File or SmartCapture..."
    End Sub

    ''' <summary>Keeps the playlist at the right edge of the player window, top edges aligned.</summary>
    Private Sub DockPlayList() Handles MyBase.Move
        ' Move may fire before Load has created the playlist, so the early exit avoids using a
        ' Nothing reference.
        If m_frmList Is Nothing Then Exit Sub
        ' The list's left edge is the player's right edge. For example, a player at Left 100 with
        ' Width 640 puts the list at 740.
        m_frmList.Left = Me.Left + Me.Width
        m_frmList.Top = Me.Top
    End Sub

    Public Sub setFilePath(ByVal strFilePath As String)
        ' This only stores the path. The file is opened when BuildCustomGraph next runs without a
        ' source filter name.
        m_FGM.m_strQBoxFilePath = strFilePath
    End Sub

    ''' <summary>
    ''' Builds the graph for m_FGM's file and leaves it stopped, so the next Play starts it.
    ''' </summary>
    Public Function BuildGraph() As Boolean
        DeleteGraph()
        If Not m_FGM.BuildCustomGraph() Then
            Return False
        End If
        ' StopGraph rewinds to position 0 and records the stopped state, so the next btnPlay_Click
        ' takes its Run branch.
        m_FGM.StopGraph()
        Return True
    End Function

    Public Sub DeleteGraph()
        ' The timer stops first because its tick reads position and duration from the graph that
        ' is about to be released.
        tmrPlay.Stop()
        ' FilterGraphManager.DeleteGraph calls Stop without a null check, so it is called only
        ' when a graph exists.
        If Not m_FGM.m_objMediaControl Is Nothing Then
            m_FGM.DeleteGraph()
        End If
        m_pVideoWindow = Nothing
        m_bDeviceOpen = False
    End Sub

    Public Sub InitializeAudioControls()
        Dim pBasicAudio As QuartzTypeLib.IBasicAudio
        ' Assigning the graph manager to IBasicAudio queries it for that interface, so a graph
        ' must already be built.
        pBasicAudio = m_FGM.m_objMediaControl
        If m_bMute Then
            ' IBasicAudio volume is in hundredths of a decibel, from -10000 (silence) to 0 (full),
            ' so -10000 mutes.
            pBasicAudio.Volume = -10000
        Else
            pBasicAudio.Volume = GetVolumeLevel(trkVolume.Value)
        End If
    End Sub

    Public Sub InitializeVideoControls()
        m_pVideoWindow = m_FGM.m_objMediaControl
        ' With pnlVideo's handle as owner, the renderer draws inside the panel. The position is
        ' relative to the panel and uses the panel's size at the time of this call.
        m_pVideoWindow.Owner = pnlVideo.Handle.ToInt32()
        m_pVideoWindow.WindowStyle = WS_CHILD Or WS_CLIPSIBLINGS
        m_pVideoWindow.SetWindowPosition(0, 0, pnlVideo.Width, pnlVideo.Height)
        ' CInt(True) is -1, the automation true value that these interfaces expect.
        m_pVideoWindow.Visible = CInt(True)
    End Sub

    Public Sub btnPlay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPlay.Click
        If m_FGM.m_objMediaControl Is Nothing Then Exit Sub

        ' A graph loaded by the playlist's add buttons has no audio and video controls yet.
        If m_frmList.m_audioVideoControls = False Then
            InitializeAudioControls()
            InitializeVideoControls()
            m_frmList.m_audioVideoControls = True
        End If

        ' Play toggles. A running graph is paused and the timer stopped. Any other state, stopped
        ' or paused, runs the graph.
        If m_FGM.GetGraphState() = FilterGraphManager.GraphState.StateRunning Then
            m_FGM.PauseGraph()
            tmrPlay.Stop()
            btnPlay.Text = "Play"
            StatusBar1.Text = "Paused"
        Else
            m_FGM.RunGraph()
            btnPlay.Text = "Pause"
            btnStop.Enabled = True
            filePlayingInSP = True
            StatusBar1.Text = "Playing " & m_FGM.m_strQBoxFilePath
            tmrPlay.Start()
        End If
    End Sub

    Public Sub btnStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStop.Click
        ' StopGraph rewinds to 0 before HandleStopEvent resets the seek bar, so the bar and the
        ' graph agree.
        m_FGM.StopGraph()
        HandleStopEvent()
    End Sub

    ''' <summary>Puts the window in its stopped state after a graph stopped or failed to build.</summary>
    Public Sub HandleStopEvent()
        ' The timer stops so a later tick can't overwrite the reset seek bar and time label.
        tmrPlay.Stop()
        btnPlay.Text = "Play"
        btnStop.Enabled = False
        filePlayingInSP = False
        trkSeek.Value = 0
        ' The maximum still holds the duration set by the last tick, so the label reads as 0 out
        ' of that duration.
        lblTime.Text = SecondsToString(0) & " / " & SecondsToString(trkSeek.Maximum)
    End Sub

    Private Sub tmrPlay_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrPlay.Tick
        Dim lPosition As Long = m_FGM.GetCurrentPos()
        Dim lDuration As Long = m_FGM.GetDuration()

        lblTime.Text = SecondsToString(lPosition) & " / " & SecondsToString(lDuration)
        ' Maximum is set before Value. Math.Min caps the position at the duration, so position 61
        ' with duration 60 shows 60.
        trkSeek.Maximum = lDuration
        trkSeek.Value = Math.Min(lPosition, lDuration)

        ' The duration must be positive, because a graph that reports 0 would otherwise meet
        ' position >= duration at once and skip straight to the next file.
        If lDuration > 0 AndAlso lPosition >= lDuration Then
            tmrPlay.Stop()
            m_frmList.PlayNextFile()
        End If
    End Sub

    Private Sub trkSeek_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles trkSeek.Scroll
        If m_FGM.m_objMediaControl Is Nothing Then Exit Sub
        ' The bar's range comes from GetDuration, so its value is in seconds and goes straight to
        ' SetCurrentPos.
        m_FGM.SetCurrentPos(trkSeek.Value)
    End Sub

    Public Sub btnMute_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMute.Click
        ' Mute is kept as a flag, so InitializeAudioControls applies it again to every new graph.
        ' Without a graph, only the flag and the caption change.
        m_bMute = Not m_bMute
        If m_bMute Then
            btnMute.Text = "Unmute"
        Else
            btnMute.Text = "Mute"
        End If
        If Not m_FGM.m_objMediaControl Is Nothing Then
            InitializeAudioControls()
        End If
    End Sub

    Private Sub trkVolume_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles trkVolume.Scroll
        If Not m_FGM.m_objMediaControl Is Nothing Then
            InitializeAudioControls()
        End If
    End Sub

    Public Sub SetFullScreen()
        m_pVideoWindow.FullScreenMode = CInt(True)
    End Sub

    Public Sub CloseFullScreen()
        m_pVideoWindow.FullScreenMode = CInt(False)
    End Sub

    Public Sub btnPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPreview.Click
        ' The caption doubles as state: "Stop" means this button started a running capture graph.
        If btnPreview.Text = "Stop" Then
            StopCapture()
            btnPreview.Text = "Preview"
        ElseIf StartCapture() Then
            btnPreview.Text = "Stop"
            StatusBar1.Text = "Previewing SmartCapture"
        End If
    End Sub

    Public Sub btnRecord_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRecord.Click
        If btnRecord.Text = "Stop" Then
            StopCapture()
            btnRecord.Text = "Record"
            Exit Sub
        End If

        Dim strRecordedFile As String = ""
        ' SetRecordDirectory fills strRecordedFile by reference. When it returns False, no capture
        ' starts.
        If Not SetRecordDirectory(strRecordedFile) Then Exit Sub
        If StartCapture() Then
            btnRecord.Text = "Stop"
            StatusBar1.Text = "Recording " & strRecordedFile
        End If
    End Sub

    ''' <summary>Builds and runs the graph on the capture source; a failed build is reported.</summary>
    Private Function StartCapture() As Boolean
        ' Any file graph is torn down and the window reset first. Given a filter name,
        ' BuildCustomGraph adds the registered capture source instead of opening the file path.
        DeleteGraph()
        HandleStopEvent()
        If Not m_FGM.BuildCustomGraph(FilterGraphManager.strSmartCaptureSourceFilter) Then
            ' A failed build can leave a partly built graph, so it is released before the message
            ' is shown.
            DeleteGraph()
            MsgBox("Unable to start SmartCapture. Please check the device connection.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "SmartCapture")
            Return False
        End If
        ' This is set only after a successful build. CloseDevice and mnuOptions_Click depend on
        ' it.
        m_bDeviceOpen = True
        InitializeAudioControls()
        InitializeVideoControls()
        m_FGM.RunGraph()
        ' While capturing, Play stays disabled, and capture is stopped through the Preview or
        ' Record button.
        btnPlay.Enabled = False
        lblVideoBitRate.Visible = True
        lblAudioBitRate.Visible = True
        tmrCapture.Start()
        Return True
    End Function

    Private Sub StopCapture()
        ' The timer stops first so no later tick updates the labels or shows the overlay after
        ' capture ends.
        tmrCapture.Stop()
        DeleteGraph()
        HideBitrates()
        If Not m_frmOverlay Is Nothing Then m_frmOverlay.Hide()
        StatusBar1.Text = "Ready to open File or SmartCapture..."
    End Sub

    ''' <summary>Stops the graph that holds the capture device, so the device can be written.</summary>
    Public Sub CloseDevice()
        ' Only a capture graph is stopped; a file graph is left running.
        If m_bDeviceOpen Then StopCapture()
    End Sub

    Public Sub HideBitrates()
        lblVideoBitRate.Visible = False
        lblAudioBitRate.Visible = False
    End Sub

    ''' <summary>Each second: the bit rates from the byte counters, device errors and metadata.</summary>
    Private Sub tmrCapture_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrCapture.Tick
        ' The byte counters are read and reset on each tick, so with the one-second tick bytes per
        ' tick equal bytes per second. For example, 250000 bytes give 250000*8\1000 = 2000 Kbps.
        ' Integer division truncates, so 1999 bytes give 15.
        lblVideoBitRate.Text = "Video: " & (GetVideoBytesAndSetZero() * 8 \ 1000) & " Kbps"
        lblAudioBitRate.Text = "Audio: " & (GetAudioBytesAndSetZero() * 8 \ 1000) & " Kbps"

        Dim strError As String = Nothing
        ' The error number is read and reset in one call, so each error is reported only once.
        Select Case GetErrorNoAndSetZero()
            Case ERROR_TIMEOUT
                strError = "Connection with the device timed out. Please re-insert the device."
            Case ERROR_DEVICE_DISCONNECTED
                strError = "SmartCapture device disconnected. Please check SmartCapture connection."
            Case ERROR_AACCONFIG_NOT_FOUND
                strError = "Audio configuration not found in the SmartCapture stream."
            Case ERROR_VIDEOCONFIG_NOT_FOUND
                strError = "Video configuration not found in the SmartCapture stream."
            Case ERROR_CORRUPT_VIDEOCONFIG
                strError = "Corrupt video configuration in the SmartCapture stream."
        End Select
        If Not strError Is Nothing Then
            ' Clicking whichever button reads "Stop" runs its StopCapture path and restores its
            ' caption before the message appears.
            If btnPreview.Text = "Stop" Then btnPreview_Click(Nothing, EventArgs.Empty)
            If btnRecord.Text = "Stop" Then btnRecord_Click(Nothing, EventArgs.Empty)
            MsgBox(strError, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "SmartCapture")
            ' Metadata is skipped because the capture has already been stopped.
            Exit Sub
        End If

        ShowMetaData()
    End Sub

    ''' <summary>Shows the registry's MetaData text over the video while isMetaData is "Yes".</summary>
    Private Sub ShowMetaData()
        Dim myKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\ZaldeTix\SmartCapture\1.0")
        If myKey Is Nothing Then Exit Sub
        ' Any value other than exactly "Yes", including a missing value, hides the overlay.
        Dim bShow As Boolean = CStr(myKey.GetValue("isMetaData")) = "Yes"
        Dim strMetaData As String = CStr(myKey.GetValue("MetaData"))
        ' The key is closed right after reading, so it is not held open between ticks.
        myKey.Close()

        If Not bShow Then
            If Not m_frmOverlay Is Nothing Then m_frmOverlay.Hide()
            Exit Sub
        End If
        ' The overlay is created once and then reused. Being owned keeps it above the player.
        If m_frmOverlay Is Nothing Then
            m_frmOverlay = New frmVideoOverlay
            Me.AddOwnedForm(m_frmOverlay)
        End If
        m_frmOverlay.lblMetadata.Text = strMetaData
        ' It is placed over pnlVideo in screen coordinates on each tick, so it follows the player
        ' when it moves or resizes.
        m_frmOverlay.Location = pnlVideo.PointToScreen(New Point(0, 0))
        m_frmOverlay.Size = pnlVideo.Size
        m_frmOverlay.Show()
    End Sub

    Private Sub mnuOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOptions.Click
        Dim frm As New frmSetParam
        frm.SetParent(Me)
        ' The capture timer opens the registry key that the dialog's OK holds open for writing.
        tmrCapture.Stop()
        frm.ShowDialog(Me)
        ' The timer restarts only while a capture graph is open; with no device open it stays off.
        If m_bDeviceOpen Then tmrCapture.Start()
    End Sub

    Private Sub mnuSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSettings.Click
        If m_bIsFrmSCSettings Then Exit Sub
        Dim frm As New frmSettings
        frm.SetParent(Me)
        m_bIsFrmSCSettings = True
        frm.Show()
    End Sub

    Private Sub mnuPlayList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPlayList.Click
        ' This shows the playlist again if it was hidden, then moves it back beside the player.
        m_frmList.Show()
        DockPlayList()
    End Sub

End Class
