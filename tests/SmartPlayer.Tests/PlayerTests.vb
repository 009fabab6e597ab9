Imports SmartPlayer

''' <summary>The main window and the playlist, as the program joins them, through the stand-in graph.</summary>
Public Class PlayerTests
    Inherits WithPlayer

    ''' <summary>Puts files in the playlist and plays the first by double-click.</summary>
    Private Sub PlayList(ByVal ParamArray files As String())
        ' Everything happens in one UI-thread call. Add fills the list, index 0 is selected, and
        ' the double-click handler is called directly, so the first entry is already playing when
        ' Run returns.
        Ui.Run(Sub()
                   Player().m_frmList.Add(files)
                   Player().m_frmList.lstFiles.SelectedIndex = 0
                   Player().m_frmList.lstFiles_DoubleClick(Player().m_frmList.lstFiles, EventArgs.Empty)
               End Sub)
    End Sub

    ''' <summary>Chooses a folder in Add Dir's folder dialog and presses its OK, as the user does.</summary>
    Private Sub AddDir(ByVal path As String)
        ' The dialog is looked up by window title on every call, because it exists only while the
        ' btnAdddirec click sits inside the modal dialog.
        Dim dialog As Func(Of Form) = Function() Application.OpenForms.Cast(Of Form)().SingleOrDefault(Function(f) f.Text = "Browse For Folder")
        Dim added As Boolean = False
        ' Setting SelectedPath beforehand means that pressing OK returns this folder without any
        ' browsing.
        Ui.Run(Sub() Player().m_frmList.FolderBrowserDialog1.SelectedPath = path)
        ' Post is used rather than Run because the click blocks in the modal dialog, and waiting
        ' on it would never return. The flag added turns True only after the dialog closes and the
        ' click handler finishes.
        Ui.Post(Sub()
                    Player().m_frmList.btnAdddirec.PerformClick()
                    added = True
                End Sub)
        ' Waits until the dialog is shown before pressing its OK. WaitFor gives up after 5
        ' seconds, and the Assert then fails the test.
        Assert.True(Ui.WaitFor(Function() dialog() IsNot Nothing))
        Ui.Run(Sub() dialog().Controls.OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick())
        Assert.True(Ui.WaitFor(Function() added))
    End Sub

    Private Function Volume() As Integer
        ' Reads the volume through IBasicAudio on the media-control object, in hundredths of a
        ' decibel. The tests expect 0 as full volume and -10000 as muted.
        Return CType(Player().m_FGM.m_objMediaControl, QuartzTypeLib.IBasicAudio).Volume
    End Function

    <Fact>
    Public Sub StartSetsRegistryDefaultsAndDocksThePlayList()
        ' OutputPath is cleared and ErrorNo set to a nonzero value before the first Player() call.
        ' Startup is then expected to write C:\Temp\ with a message and reset ErrorNo to 0.
        Key().DeleteValue("OutputPath", False)
        Key().SetValue("ErrorNo", 5)
        ' Player() creates and shows the form inside this Run, so the returned list holds the
        ' messages startup showed.
        Dim messages As List(Of String) = Ui.Run(Sub() Player())
        Assert.Contains(messages, Function(m) m.StartsWith("Recorded files will be stored in C:\Temp."))
        Assert.Equal("C:\Temp\", Key().GetValue("OutputPath"))
        Assert.Equal(0, CInt(Key().GetValue("ErrorNo")))
        Ui.Run(Sub()
                   Assert.True(Player().m_frmList.Visible)
                   ' The playlist docks on the right: its Left equals the player's Left plus
                   ' Width, and its Top matches the player's.
                   Assert.Equal(Player().Left + Player().Width, Player().m_frmList.Left)
                   Assert.Equal(Player().Top, Player().m_frmList.Top)
                   Assert.False(Player().btnPlay.Enabled)
                   Assert.Equal("Ready to open File or SmartCapture...", Player().StatusBar1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickPlaysThenPausePlayAndStopRewinds()
        ' Both files last 3 seconds, so the first is still playing while the assertions run.
        PlayList(WriteWav("first.wav", 3), WriteWav("second.wav", 3))
        Ui.Run(Sub()
                   Assert.Equal("Pause", Player().btnPlay.Text)
                   Assert.True(Player().filePlayingInSP)
                   Assert.Equal(FilterGraphManager.GraphState.StateRunning, Player().m_FGM.GetGraphState())
                   ' Each btnPlay_Click toggles playback. While running the button reads Pause; a
                   ' click pauses and shows Play, and a second click resumes.
                   Player().btnPlay_Click(Nothing, EventArgs.Empty)
                   Assert.Equal("Play", Player().btnPlay.Text)
                   Assert.Equal(FilterGraphManager.GraphState.StatePaused, Player().m_FGM.GetGraphState())
                   Player().btnPlay_Click(Nothing, EventArgs.Empty)
                   Assert.Equal("Pause", Player().btnPlay.Text)
               End Sub)
        ' Polls until one of the three seconds has played. The label format is mm:ss / mm:ss.
        Assert.True(Ui.WaitFor(Function() Player().lblTime.Text = "00:01 / 00:03"))
        Ui.Run(Sub()
                   ' Setting Value raises no Scroll event, so the handler is called by reflection
                   ' to seek to second 2.
                   Player().trkSeek.Value = 2
                   Handle(Player(), "trkSeek_Scroll", EventArgs.Empty)
                   Assert.Equal(2L, Player().m_FGM.GetCurrentPos())
                   ' Stop rewinds to 0, restores the Play label, disables Stop and clears
                   ' filePlayingInSP.
                   Player().btnStop_Click(Nothing, EventArgs.Empty)
                   Assert.Equal(0L, Player().m_FGM.GetCurrentPos())
                   Assert.Equal("Play", Player().btnPlay.Text)
                   Assert.False(Player().btnStop.Enabled)
                   Assert.False(Player().filePlayingInSP)
               End Sub)
    End Sub

    <Fact>
    Public Sub EndOfFilePlaysTheNextAndStopsAtTheEndOfTheList()
        ' Two 1-second files. The first end of stream moves m_iNextFileIndex to 1 and plays the
        ' second file; the second end, with Repeat off, stops the player.
        PlayList(WriteWav("one.wav", 1), WriteWav("two.wav", 1))
        Assert.True(Ui.WaitFor(Function() Player().m_frmList.m_iNextFileIndex = 1 AndAlso Player().btnPlay.Text = "Pause"))
        ' This second wait catches the end of the last entry: the Play label is back, the status
        ' text is reset, and the index stays at 1.
        Assert.True(Ui.WaitFor(Function() Player().btnPlay.Text = "Play"))
        Ui.Run(Sub()
                   Assert.Equal(1, Player().m_frmList.m_iNextFileIndex)
                   Assert.False(Player().filePlayingInSP)
                   Assert.Equal("Ready to open File or SmartCapture...", Player().StatusBar1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub RepeatWrapsToTheFirstEntry()
        ' Repeat is checked before playing. After the last entry the index wraps from 1 to 0, and
        ' the first entry plays again and is reselected.
        Ui.Run(Sub() Player().m_frmList.chkRepeat.Checked = True)
        PlayList(WriteWav("one.wav", 1), WriteWav("two.wav", 1))
        Assert.True(Ui.WaitFor(Function() Player().m_frmList.m_iNextFileIndex = 1))
        Assert.True(Ui.WaitFor(Function() Player().m_frmList.m_iNextFileIndex = 0 AndAlso Player().btnPlay.Text = "Pause"))
        ' Exactly one item is selected, index 0, rather than 0 added to an earlier selection.
        Ui.Run(Sub() Assert.Equal({0}, Player().m_frmList.lstFiles.SelectedIndices.Cast(Of Integer)().ToArray()))
    End Sub

    <Fact>
    Public Sub DroppedFilesLoadTheFirstAndPlayStartsItsControls()
        ' Two files are dropped: a .qbx file with the same header bytes used in GraphTests, and a
        ' WAV.
        Dim drop As New DataObject(DataFormats.FileDrop, {WriteFile("dropped.qbx", 0, 0, 0, 40, &H71, &H62, &H6F, &H78), WriteWav("dropped.wav", 1)})
        Ui.Run(Sub()
                   Dim list As frmList = Player().m_frmList
                   ' The drop handler is called by reflection with a built DragEventArgs. Both
                   ' paths go into lstHide, and loading the first one enables Play.
                   Handle(list, "lstFiles_DragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
                   Assert.Equal(2, list.lstHide.Items.Count)
                   Assert.True(Player().btnPlay.Enabled)
                   ' m_audioVideoControls stays False until Play is pressed. After that the volume
                   ' reads 0 and a video window exists for the .qbx file.
                   Assert.False(list.m_audioVideoControls)
                   Player().btnPlay_Click(Nothing, EventArgs.Empty)
                   Assert.True(list.m_audioVideoControls)
                   Assert.Equal(0, Volume())
                   Assert.NotNull(Player().m_pVideoWindow)
                   Assert.EndsWith("dropped.qbx", Player().StatusBar1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub DroppedUnreadableFileLeavesPlayDisabled()
        ' Text bytes under a .mp4 name do not build a graph, so Play stays disabled.
        Dim drop As New DataObject(DataFormats.FileDrop, {WriteFile("unreadable.mp4", Ascii("plain text"))})
        Ui.Run(Sub()
                   Handle(Player().m_frmList, "lstFiles_DragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
                   Assert.False(Player().btnPlay.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ResizedPlayListKeepsItsLayout()
        Ui.Run(Sub()
                   Dim list As frmList = Player().m_frmList
                   ' Setting Size triggers the resize layout. The list is 8 narrower than the form
                   ' and leaves room for the group box plus 24. The box sits just under the list
                   ' and is centred; for example, a 250-wide box on a 450-wide form gets Left 100.
                   list.Size = New Drawing.Size(450, 300)
                   Assert.Equal(list.Width - 8, list.lstFiles.Width)
                   Assert.Equal(list.Height - (list.PL_GrpBox1.Height + 24), list.lstFiles.Height)
                   Assert.Equal(CInt((list.Width - list.PL_GrpBox1.Width) / 2), list.PL_GrpBox1.Left)
                   Assert.Equal(list.lstFiles.Height, list.PL_GrpBox1.Top)
               End Sub)
    End Sub

    <Fact>
    Public Sub AddDirTakesPlayableFilesOfTheFolderAndItsSubfoldersAndLoadsAnEmptiedList()
        ' The music folder holds intro.wav, live/song.wav and cover.jpg. Only the two WAVs are
        ' expected, top folder first, and the .jpg is skipped.
        Dim music As String = IO.Path.Combine(Folder, "music")
        IO.Directory.CreateDirectory(IO.Path.Combine(music, "live"))
        Dim files As String() = {WriteWav("music/intro.wav", 1), WriteWav("music/live/song.wav", 1)}
        WriteFile("music/cover.jpg")
        ' Dropping a file and then pressing Remove All leaves a list that was emptied after a file
        ' had been loaded.
        Dim drop As New DataObject(DataFormats.FileDrop, {WriteWav("old.wav", 1)})
        Ui.Run(Sub()
                   Handle(Player().m_frmList, "lstFiles_DragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
                   Player().m_frmList.btnRemoveAll.PerformClick()
               End Sub)
        ' A folder with nothing playable leaves the emptied list waiting for its next first entry.
        AddDir(IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "empty")).FullName)
        ' Because the empty folder added nothing, the first file found in music becomes the loaded
        ' file, and Play is enabled.
        AddDir(music)
        Ui.Run(Sub()
                   Assert.Equal(files, Player().m_frmList.lstHide.Items.Cast(Of String)().ToArray())
                   Assert.Equal(files(0), Player().m_FGM.m_strQBoxFilePath)
                   Assert.True(Player().btnPlay.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub EnterAndRemoveNeedASelectionAndRemoveAllEmptiesTheList()
        Dim messages As List(Of String) = Ui.Run(Sub()
                                                     ' Nothing is selected after Add, so pressing Remove
                                                     ' shows exactly one message and deletes nothing.
                                                     Player().m_frmList.Add({"/a/one.wav", "/a/two.wav"})
                                                     Player().m_frmList.btnRemove.PerformClick()
                                                 End Sub)
        Assert.Equal({"select the file to be deleted"}, messages)
        Ui.Run(Sub()
                   ' Enter (character 13) with no selection builds no graph, so m_objMediaControl
                   ' stays Nothing.
                   Handle(Player().m_frmList, "lstFiles_KeyPress", New KeyPressEventArgs(ChrW(13)))
                   Assert.Null(Player().m_FGM.m_objMediaControl)
                   Assert.Equal(2, Player().m_frmList.lstFiles.Items.Count)
                   Player().m_frmList.lstFiles.SelectedIndex = 1
                   ' Removing index 1 drops the second path from lstHide as well as from lstFiles.
                   Player().m_frmList.btnRemove.PerformClick()
                   Assert.Equal({"/a/one.wav"}, Player().m_frmList.lstHide.Items.Cast(Of String)().ToArray())
                   Player().m_frmList.btnRemoveAll.PerformClick()
                   Assert.Equal(0, Player().m_frmList.lstFiles.Items.Count)
                   Assert.Equal(0, Player().m_frmList.lstHide.Items.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub PlayListKeysMuteAndSwitchFullScreen()
        PlayList(WriteWav("keys.wav", 3))
        Ui.Run(Sub()
                   Dim list As frmList = Player().m_frmList
                   Assert.Equal(0, Volume())
                   ' Backspace in the playlist mutes: the volume drops to -10000 and the Mute
                   ' button reads Unmute. btnMute_Click then restores 0.
                   Handle(list, "frmList_KeyDown", New KeyEventArgs(Keys.Back))
                   Assert.Equal(-10000, Volume())
                   Assert.Equal("Unmute", Player().btnMute.Text)
                   Player().btnMute_Click(Nothing, EventArgs.Empty)
                   Assert.Equal(0, Volume())
                   ' Trackbar position 5 is expected to set -1000. The handler is called by
                   ' reflection because setting Value raises no Scroll event.
                   Player().trkVolume.Value = 5
                   Handle(Player(), "trkVolume_Scroll", EventArgs.Empty)
                   Assert.Equal(-1000, Volume())
                   ' Alt+Enter sets FullScreenMode to -1, which is True as an OLE boolean. Escape
                   ' sets it back to 0, and P pauses playback.
                   Handle(list, "frmList_KeyDown", New KeyEventArgs(Keys.Enter Or Keys.Alt))
                   Assert.Equal(-1, Player().m_pVideoWindow.FullScreenMode)
                   Handle(list, "frmList_KeyDown", New KeyEventArgs(Keys.Escape))
                   Assert.Equal(0, Player().m_pVideoWindow.FullScreenMode)
                   Handle(list, "frmList_KeyDown", New KeyEventArgs(Keys.P))
                   Assert.Equal("Play", Player().btnPlay.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub PreviewShowsBitRatesAndMetadataAndStops()
        Ui.Run(Sub() Player())
        ' These byte counts feed the bit-rate labels. 250000 bytes times 8, divided by 1000, gives
        ' 2000 Kbps; 16000 bytes gives 128 Kbps.
        Key().SetValue("VideoBytesReceived", 250000)
        Key().SetValue("AudioBytesReceived", 16000)
        ' With isMetaData set to Yes, the overlay shows the MetaData text. It is set back to No at
        ' the end, so later tests start without it.
        Key().SetValue("MetaData", "Camera 1")
        Key().SetValue("isMetaData", "Yes")
        Ui.Run(Sub() Player().btnPreview_Click(Nothing, EventArgs.Empty))
        Assert.True(Ui.WaitFor(Function() Player().lblVideoBitRate.Text = "Video: 2000 Kbps"))
        Ui.Run(Sub()
                   Assert.Equal("Stop", Player().btnPreview.Text)
                   Assert.True(Player().lblVideoBitRate.Visible)
                   Assert.Equal("Audio: 128 Kbps", Player().lblAudioBitRate.Text)
                   Dim overlay As frmVideoOverlay = Application.OpenForms.OfType(Of frmVideoOverlay)().Single()
                   Assert.True(overlay.Visible)
                   Assert.Equal("Camera 1", overlay.lblMetadata.Text)
                   ' A second click stops the preview: the labels are hidden, the graph is
                   ' released (media control Nothing) and the overlay is hidden.
                   Player().btnPreview_Click(Nothing, EventArgs.Empty)
                   Assert.Equal("Preview", Player().btnPreview.Text)
                   Assert.False(Player().lblVideoBitRate.Visible)
                   Assert.Null(Player().m_FGM.m_objMediaControl)
                   Assert.False(overlay.Visible)
               End Sub)
        Key().SetValue("isMetaData", "No")
    End Sub

    <Fact>
    Public Sub DeviceErrorDuringPreviewStopsItWithItsMessage()
        Ui.Run(Sub() Player().btnPreview_Click(Nothing, EventArgs.Empty))
        ' ErrorNo 2, written while the preview runs, is expected to stop the preview and show the
        ' disconnect message.
        Key().SetValue("ErrorNo", 2)
        Assert.True(Ui.WaitFor(Function() Player().btnPreview.Text = "Preview"))
        Assert.True(Ui.WaitFor(Function() Ui.Messages.Count > 0))
        ' Ui.Messages holds only what was collected since the last Run, so this one message is all
        ' that is expected.
        Assert.Equal({"SmartCapture device disconnected. Please check SmartCapture connection."}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub RecordNamesItsFileInAFolderThatExists()
        ' OutputPath ends in a slash, and the player appends a generated file name ending in the
        ' RecFormat extension.
        Key().SetValue("OutputPath", Folder & "/")
        Key().SetValue("RecFormat", "mp4")
        Ui.Run(Sub() Player().btnRecord_Click(Nothing, EventArgs.Empty))
        Assert.Equal("Yes", Key().GetValue("IsOutputFile"))
        Dim file As String = CStr(Key().GetValue("OutputFile"))
        ' The name is expected to be three letters (the first a capital), four digits, a dash, six
        ' digits, AM or PM, then .mp4.
        Assert.Matches("^[A-Z][a-z]{2}\d{4}-\d{6}(AM|PM)\.mp4$", file)
        Ui.Run(Sub()
                   Assert.Equal("Stop", Player().btnRecord.Text)
                   Assert.Equal("Recording " & file, Player().StatusBar1.Text)
                   Player().btnRecord_Click(Nothing, EventArgs.Empty)
                   Assert.Equal("Record", Player().btnRecord.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub RecordIntoAMissingFolderTellsTheUserAndStartsNothing()
        Key().SetValue("OutputPath", Folder & "/missing/")
        Dim messages As List(Of String) = Ui.Run(Sub() Player().btnRecord_Click(Nothing, EventArgs.Empty))
        ' The message reports the path without its trailing slash, followed by a line pointing to
        ' Tools -> Options.
        Assert.Equal({Folder & "/missing - path not found" & vbCrLf & "Please set target directory in Tools -> Options"}, messages)
        Ui.Run(Sub()
                   Assert.Equal("Record", Player().btnRecord.Text)
                   ' Nothing starts: no graph is built, the media control stays Nothing, and the
                   ' button still reads Record.
                   Assert.Null(Player().m_FGM.m_objMediaControl)
               End Sub)
    End Sub
End Class
