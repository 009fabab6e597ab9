Imports SmartPlayer

''' <summary>The device settings window and the Options dialog, with the main window as their
''' parent, writing through the device stand-in.</summary>
Public Class DialogTests
    Inherits WithPlayer

    ''' <summary>
    ''' Sets the process environment variable SMARTCAPTURE_ANSWER, which the tests pair with the
    ''' message each answer should cause; passing Nothing deletes the variable, which is why every
    ''' test that sets one clears it in a Finally block so later tests inherit no forced answer.
    ''' </summary>
    Private Shared Sub DeviceAnswers(ByVal answer As String)
        Environment.SetEnvironmentVariable("SMARTCAPTURE_ANSWER", answer)
    End Sub

    ''' <summary>
    ''' Builds, parents and shows the settings window inside one Ui.Run call and returns it; the
    ''' tests touch its controls only inside later Ui.Run or Ui.Read calls.
    ''' </summary>
    Private Function OpenSettings() As frmSettings
        Dim frm As frmSettings = Nothing
        Ui.Run(Sub()
                   frm = New frmSettings()
                   frm.SetParent(Player())
                   frm.Show()
               End Sub)
        Return frm
    End Function

    ''' <summary>
    ''' Player() is reached before the registry write, so OutputPath holds the test folder with a
    ''' trailing backslash after the player exists and before the dialog is built; the OK test below
    ''' reads that same form of the path back.
    ''' </summary>
    Private Function OpenOptions() As frmSetParam
        Dim frm As frmSetParam = Nothing
        Player()
        Key().SetValue("OutputPath", Folder & "\")
        Ui.Run(Sub()
                   frm = New frmSetParam()
                   frm.SetParent(Player())
                   frm.Show()
               End Sub)
        Return frm
    End Function

    <Fact>
    Public Sub SettingsSlidersWriteTheDeviceAndKeepItsValues()
        Dim frm As frmSettings = OpenSettings()
        Ui.Run(Sub()
                   ' The window opens with brightness 128 and a 1 Mbps video rate, the same values
                   ' the Reset button restores further down.
                   Assert.Equal(128, frm.trkBright.Value)
                   Assert.Equal("1 Mbps", frm.lblVidBitRate.Text)
                   frm.trkBright.Value = 200
                   Handle(frm, "trkBright_Scroll", EventArgs.Empty)
                   frm.trkColor.Value = 20
                   Handle(frm, "trkContrast_Scroll", EventArgs.Empty)
                   Assert.Equal(200, Player().param_Brightness)
                   Assert.Equal(20, Player().param_color)

                   ' Scroll events only relabel: 500 shows as "500 Kbps" and 1500 as "1.5 Mbps",
                   ' and param_txtVBitRate is still empty afterwards.
                   frm.trkVidBitRate.Value = 500
                   frm.trkVidBitRate_Scroll(Nothing, EventArgs.Empty)
                   Assert.Equal("500 Kbps", frm.lblVidBitRate.Text)
                   frm.trkVidBitRate.Value = 1500
                   frm.trkVidBitRate_Scroll(Nothing, EventArgs.Empty)
                   Assert.Equal("1.5 Mbps", frm.lblVidBitRate.Text)
                   Assert.Equal("", Player().param_txtVBitRate)
                   ' Only releasing the mouse commits the rate: the parent then holds "1500" as
                   ' text and preset index 10, the index the Options test treats as the custom
                   ' entry with its text box enabled.
                   frm.trkVidBitRate_MouseUp(Nothing, Nothing)
                   Assert.Equal("1500", Player().param_txtVBitRate)
                   Assert.Equal(10, Player().param_VBitRate)

                   ' Reset puts brightness and colour back to 128 and the rate to "1000", which
                   ' relabels as "1 Mbps".
                   frm.btnReset.PerformClick()
                   Assert.Equal(128, Player().param_Brightness)
                   Assert.Equal(128, Player().param_color)
                   Assert.Equal("1000", Player().param_txtVBitRate)
                   Assert.Equal("1 Mbps", frm.lblVidBitRate.Text)
                   ' Closing the window must clear the parent's m_bIsFrmSCSettings flag.
                   frm.Close()
                   Assert.False(Player().m_bIsFrmSCSettings)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeviceThatDoesNotAnswer7KeepsTheValueAndSaysWhy()
        Dim frm As frmSettings = OpenSettings()
        ' Answers and messages pair by index; a Nothing entry means no message is expected, and
        ' every case, 15 included, must leave param_Brightness at its starting 128 although the
        ' slider was moved to 10.
        Dim answers As String() = {"-1", "0", "1", "3", "15"}
        Dim expected As String() = {"Connection with the device timed out. Please re-insert the device.",
            "Error opening device. Please check SmartCapture connection.",
            "Error communicating with SmartCapture", "Error closing communication with SmartCapture", Nothing}
        Try
            For i As Integer = 0 To answers.Length - 1
                DeviceAnswers(answers(i))
                Dim messages As List(Of String) = Ui.Run(Sub()
                                                             frm.trkBright.Value = 10
                                                             Handle(frm, "trkBright_Scroll", EventArgs.Empty)
                                                         End Sub)
                ' A Nothing expectation becomes an empty array, so the list of strings from Ui.Run
                ' must be empty rather than hold Nothing.
                Assert.Equal(If(expected(i) Is Nothing, {}, {expected(i)}), messages)
                Assert.Equal(128, Ui.Read(Function() Player().param_Brightness))
            Next
        Finally
            ' The variable is cleared before the form closes, so no later test inherits the forced
            ' answer.
            DeviceAnswers(Nothing)
            Ui.Run(Sub() frm.Close())
        End Try
    End Sub

    <Fact>
    Public Sub ToolsOptionsOpensTheDialogWithTheParentsValues()
        ' The parent's values are set before the menu click so the dialog's first selections can
        ' be traced to them: width and height index 1 show as 176 and 144, and RecFormat "mpg"
        ' selects output format index 1.
        Ui.Run(Sub()
                   Player().param_EncodingType = 2
                   Player().param_ABitRate = 4
                   Player().param_VBitRate = 10
                   Player().param_txtVBitRate = "700"
                   Player().param_Width = 1
                   Player().param_Height = 1
                   Player().param_GOP = "15"
               End Sub)
        Key().SetValue("RecFormat", "mpg")
        ' Posted rather than run, so the test does not wait on the menu handler; it then polls
        ' Application.OpenForms until the dialog appears, and after Cancel polls again until it is
        ' gone.
        Ui.Post(Sub() Player().mnuOptions.PerformClick())
        Assert.True(Ui.WaitFor(Function() Application.OpenForms.OfType(Of frmSetParam)().Any()))
        Ui.Run(Sub()
                   Dim frm As frmSetParam = Application.OpenForms.OfType(Of frmSetParam)().Single()
                   Assert.Equal(2, frm.cmbEncodingType.SelectedIndex)
                   Assert.Equal(4, frm.cmbABitRate.SelectedIndex)
                   Assert.Equal(10, frm.cmbVBitRate.SelectedIndex)
                   Assert.True(frm.txtVBitRate.Enabled)
                   Assert.Equal("700", frm.txtVBitRate.Text)
                   Assert.Equal("176", frm.cmbWidth.SelectedItem)
                   Assert.Equal("144", frm.cmbHeight.SelectedItem)
                   Assert.Equal("15", frm.txtGOP.Text)
                   Assert.Equal(1, frm.CmbOutFileFrmt.SelectedIndex)
                   Assert.NotNull(frm.btnChange.Image)
                   ' Each of the three buttons must lie wholly inside the dialog's client area, so
                   ' a layout that pushes one out of view fails here.
                   For Each button As Button In {frm.btnOK, frm.btnCancel, frm.btnResetAll}
                       Assert.True(frm.ClientRectangle.Contains(button.Bounds), button.Text & " is outside the dialog")
                   Next
                   frm.btnCancel.PerformClick()
               End Sub)
        Assert.True(Ui.WaitFor(Function() Not Application.OpenForms.OfType(Of frmSetParam)().Any()))
    End Sub

    <Fact>
    Public Sub OptionsHoldsTheCaptureTimerWhileOpenAndCancelResumesIt()
        ' Starting the preview first gives the capture timer a state to check: it must be off
        ' while Options is open and on again after Cancel, with the button still reading "Stop".
        Ui.Run(Sub() Player().btnPreview_Click(Nothing, EventArgs.Empty))
        Ui.Post(Sub() Player().mnuOptions.PerformClick())
        Assert.True(Ui.WaitFor(Function() Application.OpenForms.OfType(Of frmSetParam)().Any()))
        Ui.Run(Sub()
                   Assert.False(Player().tmrCapture.Enabled)
                   Application.OpenForms.OfType(Of frmSetParam)().Single().btnCancel.PerformClick()
               End Sub)
        Assert.True(Ui.WaitFor(Function() Player().tmrCapture.Enabled))
        Ui.Run(Sub()
                   Assert.Equal("Stop", Player().btnPreview.Text)
                   ' This second click undoes the preview started at the top of the test.
                   Player().btnPreview_Click(Nothing, EventArgs.Empty)
               End Sub)
    End Sub

    <Fact>
    Public Sub PresetsAndWidthFillTheCombos()
        Dim frm As frmSetParam = OpenOptions()
        Ui.Run(Sub()
                   ' Preset index 1 fills five combos at once: 48 kbps audio, 512 kbps video, 30
                   ' frames, and 320 by 240.
                   frm.cmbTargetPlayer.SelectedIndex = 1
                   Assert.Equal("48 kbps", frm.cmbABitRate.SelectedItem)
                   Assert.Equal("512 kbps", frm.cmbVBitRate.SelectedItem)
                   Assert.Equal("30", frm.cmbVFrameRate.SelectedItem)
                   Assert.Equal("320", frm.cmbWidth.SelectedItem)
                   Assert.Equal("240", frm.cmbHeight.SelectedItem)
                   ' Choosing a width picks the matching height: index 5 gives 480 and index 0
                   ' gives 112.
                   frm.cmbWidth.SelectedIndex = 5
                   Assert.Equal("480", frm.cmbHeight.SelectedItem)
                   frm.cmbWidth.SelectedIndex = 0
                   Assert.Equal("112", frm.cmbHeight.SelectedItem)
                   frm.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub CustomBitRatesOutOfRangeAreRefusedBeforeAnythingIsSent()
        Ui.Run(Sub() Player().btnPreview_Click(Nothing, EventArgs.Empty))
        ' The running graph is kept so the end of the test can show that no refused OK rebuilt the
        ' preview.
        Dim graph As Object = Ui.Read(Function() Player().m_FGM.m_objMediaControl)
        Dim frm As frmSetParam = OpenOptions()
        ' Each row is audio index, custom audio text, video index, custom video text and the one
        ' expected message: 200 is above the 128 kbps audio limit, 9000 is above the 6000 kbps
        ' video limit, and the last row has preset rates and a GOP of 301, one above 300.
        Dim cases As String()() = {
            New String() {"6", "200", "10", "700", "Please enter Bitrates in range 10kbps...128kbps"},
            New String() {"2", "", "10", "9000", "Please enter Bitrates in range 32kbps...6000kbps"},
            New String() {"2", "", "3", "", "Please enter GOP size in range 0...300"}}
        For Each c As String() In cases
            Dim messages As List(Of String) = Ui.Run(Sub()
                                                         frm.cmbABitRate.SelectedIndex = CInt(c(0))
                                                         frm.txtABitRate.Text = c(1)
                                                         frm.cmbVBitRate.SelectedIndex = CInt(c(2))
                                                         frm.txtVBitRate.Text = c(3)
                                                         ' The GOP is 301 only in the row whose video text is
                                                         ' empty, so the first two rows fail on their rate
                                                         ' alone.
                                                         frm.txtGOP.Text = If(c(3) = "", "301", "30")
                                                         frm.btnOK.PerformClick()
                                                     End Sub)
            Assert.Equal({c(4)}, messages)
        Next
        ' A custom video bit rate keeps its typed value through a switch to audio only and back.
        Assert.Equal({"Please enter Bitrates in range 32kbps...6000kbps"}, Ui.Run(Sub()
                                                                                      frm.cmbVBitRate.SelectedIndex = 10
                                                                                      frm.txtVBitRate.Text = "9000"
                                                                                      frm.txtGOP.Text = "30"
                                                                                      frm.cmbEncodingType.SelectedIndex = 1
                                                                                      frm.cmbEncodingType.SelectedIndex = 0
                                                                                      frm.btnOK.PerformClick()
                                                                                  End Sub))
        ' After four refusals the dialog is still open, the parent keeps audio index 2 and GOP
        ' "30", and its graph is the same object, so nothing was applied or restarted.
        Ui.Run(Sub()
                   Assert.True(frm.Visible)
                   Assert.Equal(2, Player().param_ABitRate)
                   Assert.Equal("30", Player().param_GOP)
                   Assert.Same(graph, Player().m_FGM.m_objMediaControl)
                   Player().btnPreview_Click(Nothing, EventArgs.Empty)
                   frm.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub OkSavesRecordSettingsAndSendsTheEncoderSettings()
        Dim frm As frmSetParam = OpenOptions()
        Ui.Run(Sub()
                   ' Audio index 6 is the custom entry whose typed "100" lands in
                   ' param_txtABitRate; output format index 2 is saved as "qbx" and the checked
                   ' box as "Yes".
                   frm.cmbEncodingType.SelectedIndex = 1
                   frm.cmbABitRate.SelectedIndex = 6
                   frm.txtABitRate.Text = "100"
                   frm.cmbVFrameRate.SelectedIndex = 3
                   frm.txtGOP.Text = "60"
                   frm.txtDirectoryPath.Text = Folder
                   frm.CmbOutFileFrmt.SelectedIndex = 2
                   frm.ChkRenderAll.Checked = True
                   ' The key may be gone by the time OK is pressed.
                   Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\ZaldeTix\SmartCapture\1.0")
                   ' The registry reads after this block find their values although the key was
                   ' deleted, so OK writes the key anew; the folder comes back as Folder with a
                   ' backslash added.
                   frm.btnOK.PerformClick()
                   Assert.False(frm.Visible)
                   Assert.Equal(1, Player().param_EncodingType)
                   Assert.Equal(6, Player().param_ABitRate)
                   Assert.Equal("100", Player().param_txtABitRate)
                   Assert.Equal(3, Player().param_VFrameRate)
                   Assert.Equal("60", Player().param_GOP)
               End Sub)
        Assert.Equal(1, CInt(Key().GetValue("TypeOfEncoding")))
        Assert.Equal(Folder & "\", Key().GetValue("OutputPath"))
        Assert.Equal("qbx", Key().GetValue("RecFormat"))
        Assert.Equal("Yes", Key().GetValue("AllFramesDisplay"))
    End Sub

    <Fact>
    Public Sub OkDuringPreviewStopsAndRestartsIt()
        Ui.Run(Sub() Player().btnPreview_Click(Nothing, EventArgs.Empty))
        ' Keeping the running graph lets the test require that OK replaces it: the preview is
        ' running again ("Stop") with a different graph object.
        Dim graph As Object = Ui.Read(Function() Player().m_FGM.m_objMediaControl)
        Dim frm As frmSetParam = OpenOptions()
        Ui.Run(Sub()
                   frm.btnOK.PerformClick()
                   Assert.Equal("Stop", Player().btnPreview.Text)
                   Assert.NotNull(Player().m_FGM.m_objMediaControl)
                   Assert.NotSame(graph, Player().m_FGM.m_objMediaControl)
                   Player().btnPreview_Click(Nothing, EventArgs.Empty)
               End Sub)
    End Sub

    <Fact>
    Public Sub SendPassesTheTypedCommandToTheDevice()
        Dim frm As frmSetParam = OpenOptions()
        ' Answer "0" must give the same open-failure message as in the settings slider test, which
        ' shows that Send goes through to the device call.
        DeviceAnswers("0")
        Try
            Dim messages As List(Of String) = Ui.Run(Sub()
                                                         frm.txtCmd.Text = "&H64000080"
                                                         frm.btnSend.PerformClick()
                                                     End Sub)
            Assert.Equal({"Error opening device. Please check SmartCapture connection."}, messages)
        Finally
            DeviceAnswers(Nothing)
            Ui.Run(Sub() frm.Close())
        End Try
    End Sub

    <Fact>
    Public Sub DefaultResetsTheVisibleTabAndCancelKeepsTheRegistry()
        Dim frm As frmSetParam = OpenOptions()
        ' RecFormat is changed after the dialog is built, so the last check shows whether Cancel
        ' wrote the dialog's format over it.
        Key().SetValue("RecFormat", "mp4")
        Ui.Run(Sub()
                   ' Parent and combo both start at index 5; Default puts both back to 2 ("48
                   ' kbps") with video at "1 Mbps", so reset writes to the parent before any OK.
                   Player().param_ABitRate = 5
                   frm.cmbABitRate.SelectedIndex = 5
                   frm.btnResetAll.PerformClick()
                   Assert.Equal(2, Player().param_ABitRate)
                   Assert.Equal("48 kbps", frm.cmbABitRate.SelectedItem)
                   Assert.Equal("1 Mbps", frm.cmbVBitRate.SelectedItem)

                   ' With tab 1 showing, Default restores the output folder to C:\Temp, format
                   ' index 0 and the render-all box checked.
                   frm.TabControl1.SelectedIndex = 1
                   frm.CmbOutFileFrmt.SelectedIndex = 1
                   frm.ChkRenderAll.Checked = False
                   frm.btnResetAll.PerformClick()
                   Assert.Equal("C:\Temp", frm.txtDirectoryPath.Text)
                   Assert.Equal(0, frm.CmbOutFileFrmt.SelectedIndex)
                   Assert.True(frm.ChkRenderAll.Checked)

                   ' Format index 2 is picked and then cancelled, and the registry must still say
                   ' "mp4" afterwards.
                   frm.CmbOutFileFrmt.SelectedIndex = 2
                   frm.btnCancel.PerformClick()
                   Assert.False(frm.Visible)
               End Sub)
        Assert.Equal("mp4", Key().GetValue("RecFormat"))
    End Sub
End Class
