' Edits capture-device encoding parameters and recording options, writes them to the device
' through the native WriteDevice call, and saves the recording options in the per-user registry
' key. The form reads the current encoding choices from the parent player form on load, so
' SetParent must be called before the form is shown. OK saves the record settings, then validates
' the inputs, stops any running preview or record on the parent, closes its device and sends one
' command word per parameter. Only after every write succeeds are the combo indexes copied back to
' the parent, and preview or record is restarted.
Imports Microsoft.Win32

Partial Public Class frmSetParam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every call in this form passes 4 as the second argument. The result is treated as success
    ''' only when it equals 7, the value CheckConnection accepts.
    ''' </summary>
    Public Declare Function WriteDevice Lib "SmartCaptureAPI.dll" (ByVal iVal As Integer, ByVal iNum As Integer) As Integer

    Const GUIDSmartCapture As String = "{00873fdf-61a8-11d1-aa5e-00c04fb1728b}"

    Const CMD_ERASE_FLASH_MARKER As Integer = &H1
    ''' <summary>
    ''' Each command code sits in the top byte of a 32-bit word, and the parameter value is ORed
    ''' into the low bits. For example, CMD_ENC_CFG_A_BITRATE with 64 gives &amp;H17000040.
    ''' </summary>
    Const CMD_ENC_CFG_AV_SELECT As Integer = &H15000000
    Const CMD_ENC_CFG_V_BITRATE As Integer = &H16000000
    Const CMD_ENC_CFG_A_BITRATE As Integer = &H17000000
    Const CMD_ENC_CFG_GOP_SIZE As Integer = &H18000000
    ''' <summary>
    ''' These are the values ORed into CMD_ENC_CFG_AV_SELECT. hashEncoding maps the encoding combo's
    ''' index to one of them.
    ''' </summary>
    Const AUDIO_ONLY As Integer = 1
    Const VIDEO_ONLY As Integer = 2
    Const AUDIO_VIDEO As Integer = 3
    Const CMD_ENC_CFG_WIDTH_HEIGHT As Integer = &H29000000
    Const CMD_ENC_CFG_V_FRAMES_PER_SEC As Integer = &H2A000000
    ''' <summary>
    ''' The lookup tables map combo indexes to the numbers sent to the device and are filled once on
    ''' Load. For example, index 3 in hashABitRate is 64 and index 6 in hashFrameRate is 30. Their
    ''' order must match the order of the combo items.
    ''' </summary>
    Private hashEncoding As New Hashtable
    Private hashABitRate As New Hashtable
    Private hashVBitRate As New Hashtable
    Private hashFrameRate As New Hashtable
    ''' <summary>
    ''' This is set by SetParent and read by Load, ResetDeviceSettings, ApplyDeviceSettings and
    ''' btnResetAll_Click. It is Nothing until SetParent runs.
    ''' </summary>
    Private m_frmParent As frmSmartPlayer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    '' Purpose:  To validate data in the User-defined values in Audio & Video bitrates.
    ''          Returns TRUE if everything is OK
    ''          Displays an message and returns FALSE, if there is any error
    Private Function ValidateInputs() As Boolean
        ' A custom bitrate box is enabled only when its combo is on the last item, so values
        ' chosen from a list skip the range check. The first failing field receives focus and
        ' stops the check.
        If (txtABitRate.Enabled) Then
            If (IsNumeric(txtABitRate.Text) = False) Or Val(txtABitRate.Text) < 10 Or Val(txtABitRate.Text) > 128 Then
                MsgBox("Please enter Bitrates in range 10kbps...128kbps", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Invalid input")
                txtABitRate.Focus()
                Return False
            End If
        End If
        If (txtVBitRate.Enabled) Then
            If (IsNumeric(txtVBitRate.Text) = False) Or Val(txtVBitRate.Text) < 32 Or Val(txtVBitRate.Text) > 6000 Then
                MsgBox("Please enter Bitrates in range 32kbps...6000kbps", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Invalid input")
                txtVBitRate.Focus()
                Return False
            End If
        End If
        ' GOP is checked in every encoding mode, including audio only, because ApplyDeviceSettings
        ' always sends it.
        If (IsNumeric(txtGOP.Text) = False) Or Val(txtGOP.Text) < 0 Or Val(txtGOP.Text) > 300 Then
            MsgBox("Please enter GOP size in range 0...300", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Invalid input")
            txtGOP.Focus()
            Return False
        End If
        Return True
    End Function

    '' Purpose:  Checks for errors returned while configuration or reading encoding data.
    ''          Returns TRUE if Connection is OK
    ''          Displays an Error message depending on the ErrorCode it received.
    Private Function CheckConnection(ByVal iError As Integer) As Boolean
        ' The three low bits report the open, communicate and close stages, and 7 means all three
        ' passed. For example, 5 (binary 101) lacks bit 2, so the communication message is shown.
        ' The value -1 has every bit set, so it is tested first as a timeout.
        If iError = 7 Then
            Return True
        Else
            If iError = -1 Then
                MsgBox("Connection with the device timed out. Please re-insert the device.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "SmartCapture connection")
            ElseIf (iError And 1) = 0 Then
                MsgBox("Error opening device. Please check SmartCapture connection.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "SmartCapture connection")
            ElseIf (iError And 2) = 0 Then
                MsgBox("Error communicating with SmartCapture", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "SmartCapture connection")
            ElseIf (iError And 4) = 0 Then
                MsgBox("Error closing communication with SmartCapture", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "SmartCapture connection")
            End If
            Return False
        End If
    End Function

    '' Purpose:  This subroutine initializes all global values on form load
    Private Sub frmSetParam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Keys are combo indexes. Index 0 of the encoding combo means audio plus video, which is
        ' why it maps to AUDIO_VIDEO and not to 0.
        hashEncoding.Add(0, AUDIO_VIDEO)
        hashEncoding.Add(1, AUDIO_ONLY)
        hashEncoding.Add(2, VIDEO_ONLY)

        hashABitRate.Add(0, 24)
        hashABitRate.Add(1, 32)
        hashABitRate.Add(2, 48)
        hashABitRate.Add(3, 64)
        hashABitRate.Add(4, 96)
        hashABitRate.Add(5, 128)

        hashVBitRate.Add(0, 32)
        hashVBitRate.Add(1, 48)
        hashVBitRate.Add(2, 64)
        hashVBitRate.Add(3, 128)
        hashVBitRate.Add(4, 256)
        hashVBitRate.Add(5, 512)
        hashVBitRate.Add(6, 1000)
        hashVBitRate.Add(7, 2000)
        hashVBitRate.Add(8, 3000)
        hashVBitRate.Add(9, 4000)

        hashFrameRate.Add(0, 5)
        hashFrameRate.Add(1, 10)
        hashFrameRate.Add(2, 12)
        hashFrameRate.Add(3, 15)
        hashFrameRate.Add(4, 24)
        hashFrameRate.Add(5, 25)
        hashFrameRate.Add(6, 30)

        ' This reads the parent's param_ values, so it fails if SetParent was not called first. It
        ' runs after the tables are filled and before the registry values are loaded.
        ResetDeviceSettings()
        CmbOutFileFrmt.SelectedIndex = 0

        Dim CurrentUser As RegistryKey
        Dim rGet, newVal As String
        ' The key is opened without being created. If it is absent, the path, format and frames
        ' options keep the defaults set on the controls.
        CurrentUser = Registry.CurrentUser.OpenSubKey("Software\ZaldeTix\SmartCapture\1.0", True)
        If Not (CurrentUser Is Nothing) Then
            txtDirectoryPath.Text = CType(CurrentUser.GetValue("OutputPath"), String)
            newVal = CType(CurrentUser.GetValue("RecFormat"), String)
            ' A format string other than these three leaves the index 0 chosen above in place.
            Select Case newVal
                Case "mp4"
                    CmbOutFileFrmt.SelectedItem = CmbOutFileFrmt.Items.Item(0)
                Case "mpg"
                    CmbOutFileFrmt.SelectedItem = CmbOutFileFrmt.Items.Item(1)
                Case "qbx"
                    CmbOutFileFrmt.SelectedItem = CmbOutFileFrmt.Items.Item(2)
            End Select
            rGet = CType(CurrentUser.GetValue("AllFramesDisplay"), String)
            ' Any stored value other than "Yes" clears the check box.
            If rGet.Equals("Yes") Then
                ChkRenderAll.Checked = True
            Else
                ChkRenderAll.Checked = False
            End If
            CurrentUser.Close()
        End If

        ' If the dialog rejects the stored path, the browser starts at the drive root instead.
        Try
            FolderBrowserDialog1.SelectedPath = txtDirectoryPath.Text
        Catch ex As Exception
            FolderBrowserDialog1.SelectedPath = "C:\"
        End Try
    End Sub

    '' Purpose:  Exits the Form
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Dispose()
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    '' Purpose:  To set the form values to Selected Audio BitRate value.
    Private Sub cmbABitRate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The last combo item stands for a custom value. Choosing it unlocks the text box. Any
        ' other item clears and locks the box, so ApplyDeviceSettings falls back to the table
        ' value.
        If cmbABitRate.SelectedIndex = cmbABitRate.Items.Count - 1 Then
            txtABitRate.Enabled = True
            Label11.Enabled = True
        Else
            txtABitRate.Text = ""
            txtABitRate.Enabled = False
            Label11.Enabled = False
        End If
    End Sub

    '' Purpose:  To set the editable textbox to Selected Video BitRate value in the combobox.
    Private Sub cmbVBitRate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This is the same custom-item rule as for audio, applied to the video bitrate box and its
        ' label.
        If cmbVBitRate.SelectedIndex = cmbVBitRate.Items.Count - 1 Then
            txtVBitRate.Enabled = True
            Label10.Enabled = True
        Else
            txtVBitRate.Text = ""
            txtVBitRate.Enabled = False
            Label10.Enabled = False
        End If
    End Sub

    '' Purpose:  To set the form values to Selected combobox Target value.
    Private Sub cmbTargetPlayer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each preset picks item indexes in the bitrate, frame rate, width and height combos.
        ' Setting the width also runs cmbWidth's handler, which picks a height, and the explicit
        ' height assignment that follows then overrides it. Changing these combos may in turn
        ' unlock or clear the custom bitrate boxes.
        Select Case cmbTargetPlayer.SelectedIndex
            Case 0 ' Computer
                cmbABitRate.SelectedItem = cmbABitRate.Items(3)
                cmbVBitRate.SelectedItem = cmbVBitRate.Items(7)
                cmbVFrameRate.SelectedItem = cmbVFrameRate.Items(6)
                cmbWidth.SelectedItem = cmbWidth.Items(4)
                cmbHeight.SelectedItem = cmbHeight.Items(4)
            Case 1 ' iPod
                cmbABitRate.SelectedItem = cmbABitRate.Items(2)
                cmbVBitRate.SelectedItem = cmbVBitRate.Items(5)
                cmbVFrameRate.SelectedItem = cmbVFrameRate.Items(6)
                cmbWidth.SelectedItem = cmbWidth.Items(2)
                cmbHeight.SelectedItem = cmbHeight.Items(2)
            Case 2 ' Internet
                cmbABitRate.SelectedItem = cmbABitRate.Items(1)
                cmbVBitRate.SelectedItem = cmbVBitRate.Items(4)
                cmbVFrameRate.SelectedItem = cmbVFrameRate.Items(3)
                cmbWidth.SelectedItem = cmbWidth.Items(2)
                cmbHeight.SelectedItem = cmbHeight.Items(2)
            Case 3 ' Video email
                cmbABitRate.SelectedItem = cmbABitRate.Items(0)
                cmbVBitRate.SelectedItem = cmbVBitRate.Items(3)
                cmbVFrameRate.SelectedItem = cmbVFrameRate.Items(3)
                cmbWidth.SelectedItem = cmbWidth.Items(2)
                cmbHeight.SelectedItem = cmbHeight.Items(2)
        End Select
    End Sub

    '' Purpose:  To set the form's Parant reference to refer to
    ''          its parent (frmSmartPlayer) values
    Public Sub SetParent(ByRef refForm As frmSmartPlayer)
        ' This must run before the form loads, because Load reads the parent's stored parameters.
        m_frmParent = refForm
    End Sub

    '' Purpose:  To apply the target device settings.
    ''          - Resets the device.
    ''          - Reads the User-defined values from the controls and assigns it to the device.
    ''             Encoding data includes Encoding Data, Audio BitRate, Video BitRate and GOP size.
    Private Function ApplyDeviceSettings() As Boolean
        Dim AudioBitRate, VideoBitRate As Integer
        Dim PreviewStopped As Boolean = False
        Dim RecordStopped As Boolean = False

        ' Validated before anything is stopped, so a refused value leaves preview and record running.
        If Not ValidateInputs() Then
            Return False
        End If

        ' The parent's button captions show what is running. A click is simulated to stop each
        ' one, and the flag records it so the same mode can be restarted at the end.
        If (m_frmParent.btnPreview.Text = "Stop") Then
            PreviewStopped = True
            m_frmParent.btnPreview_Click(Nothing, EventArgs.Empty)
        End If
        If (m_frmParent.btnRecord.Text = "Stop") Then
            RecordStopped = True
            m_frmParent.btnRecord_Click(Nothing, EventArgs.Empty)
        End If
        ' The pause is taken only when something was actually stopped, before the parent closes
        ' the device.
        If (PreviewStopped Or RecordStopped) Then
            System.Threading.Thread.Sleep(2000)
        End If
        ' From here on, a failed write returns early and leaves the device closed, with preview or
        ' record still stopped.
        m_frmParent.CloseDevice()

        Dim iError As Integer
        Dim CurrentUser As RegistryKey

        ' CreateSubKey opens the key or creates it. The encoding type is saved before any device
        ' write, so it stays saved even if a later write fails.
        CurrentUser = Registry.CurrentUser.CreateSubKey("Software\ZaldeTix\SmartCapture\1.0")
        CurrentUser.SetValue("TypeOfEncoding", hashEncoding(cmbEncodingType.SelectedIndex))
        CurrentUser.Close()

        '' Externally entered values(txtbox) or external values(combobox) 
        '' are considered for ABitrate & VBitrate
        If (txtABitRate.Enabled = True) Then
            ' An enabled text box means the custom item is chosen. Otherwise the value comes from
            ' the table. In audio-only mode the video box is disabled, so the list value is used.
            AudioBitRate = Val(txtABitRate.Text)
        Else
            AudioBitRate = Val(hashABitRate(cmbABitRate.SelectedIndex))
        End If
        If (txtVBitRate.Enabled = True) Then
            VideoBitRate = Val(txtVBitRate.Text)
        Else
            VideoBitRate = Val(hashVBitRate(cmbVBitRate.SelectedIndex))
        End If

        ' For example, encoding index 1 maps to AUDIO_ONLY, which gives &H15000001.
        iError = WriteDevice(CMD_ENC_CFG_AV_SELECT Or Val(hashEncoding(cmbEncodingType.SelectedIndex)), 4)
        ' Only this first command is retried, once, after 500 ms. Only the result of the retry
        ' goes to CheckConnection. Every later command gets a single attempt.
        If iError <> 7 Then
            System.Threading.Thread.Sleep(500)
            iError = WriteDevice(CMD_ENC_CFG_AV_SELECT Or Val(hashEncoding(cmbEncodingType.SelectedIndex)), 4)
            If Not CheckConnection(iError) Then
                Return False
            End If
        End If
        ' The short pauses space out the consecutive device commands.
        System.Threading.Thread.Sleep(100)

        iError = WriteDevice(CMD_ENC_CFG_A_BITRATE Or AudioBitRate, 4)
        If Not CheckConnection(iError) Then
            Return False
        End If
        System.Threading.Thread.Sleep(100)

        ' Width is shifted left 10 bits and height fills the low 10 bits, so a height must stay
        ' below 1024 or it overlaps the width. For example, if 640 and 480 were chosen, the word
        ' would be &H290A01E0.
        iError = WriteDevice(CMD_ENC_CFG_WIDTH_HEIGHT Or (Val(cmbWidth.SelectedItem) << 10) Or Val(cmbHeight.SelectedItem), 4)
        If Not CheckConnection(iError) Then
            Return False
        End If
        System.Threading.Thread.Sleep(100)

        iError = WriteDevice(CMD_ENC_CFG_V_BITRATE Or VideoBitRate, 4)
        If Not CheckConnection(iError) Then
            Return False
        End If
        System.Threading.Thread.Sleep(100)

        ' The frame-rate combo index is translated through hashFrameRate. For example, index 3
        ' sends 15.
        iError = WriteDevice(CMD_ENC_CFG_V_FRAMES_PER_SEC Or Val(hashFrameRate(cmbVFrameRate.SelectedIndex)), 4)
        If Not CheckConnection(iError) Then
            Return False
        End If
        System.Threading.Thread.Sleep(100)

        ' The GOP value is taken directly from the validated text box, 0 to 300.
        iError = WriteDevice(CMD_ENC_CFG_GOP_SIZE Or Val(txtGOP.Text), 4)
        If Not CheckConnection(iError) Then
            Return False
        End If

        System.Threading.Thread.Sleep(300)

        '' Write into the Static values of Parent Frame for later use
        m_frmParent.param_EncodingType = cmbEncodingType.SelectedIndex
        ' Indexes and texts are stored, not the device values, so ResetDeviceSettings can restore
        ' the same combo selections next time.
        m_frmParent.param_TargetPlayer = cmbTargetPlayer.SelectedIndex
        m_frmParent.param_ABitRate = cmbABitRate.SelectedIndex
        m_frmParent.param_txtABitRate = txtABitRate.Text
        m_frmParent.param_txtVBitRate = txtVBitRate.Text
        m_frmParent.param_VBitRate = cmbVBitRate.SelectedIndex
        m_frmParent.param_Width = cmbWidth.SelectedIndex
        m_frmParent.param_Height = cmbHeight.SelectedIndex
        m_frmParent.param_VFrameRate = cmbVFrameRate.SelectedIndex
        m_frmParent.param_GOP = txtGOP.Text
        ' Preview is checked first, so if both preview and record were stopped, only preview is
        ' restarted here.
        If (PreviewStopped) Then
            m_frmParent.btnPreview_Click(Nothing, EventArgs.Empty)
        ElseIf (RecordStopped) Then
            m_frmParent.btnRecord_Click(Nothing, EventArgs.Empty)
        End If
        Return True
    End Function

    '' Purpose:  Sends a custom command to the device
    Private Sub btnSend_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim iError, iInit As Integer
        ' The text box is sent as a raw command word, with the command code and value already
        ' combined.
        iInit = Val(txtCmd.Text)
        iError = WriteDevice(Val(txtCmd.Text), 4)
        If Not CheckConnection(iError) Then
            Exit Sub
        End If
        For i As Integer = 1 To 10000
            For j As Integer = 1 To 10000
            Next
        Next
    End Sub

    '' Purpose:  Cancels the settings being edited and Exits the Form
    Private Sub btnCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Dispose()
    End Sub

    '' Purpose:  Resets the Device Settings to the present value
    Private Sub ResetDeviceSettings()
        ' The parent's stored indexes must be within each combo's item count, or indexing the
        ' items throws.
        cmbEncodingType.SelectedItem = cmbEncodingType.Items(m_frmParent.param_EncodingType)
        cmbTargetPlayer.SelectedItem = cmbTargetPlayer.Items(m_frmParent.param_TargetPlayer)
        cmbABitRate.SelectedItem = cmbABitRate.Items(m_frmParent.param_ABitRate)
        txtABitRate.Text = m_frmParent.param_txtABitRate
        txtVBitRate.Text = m_frmParent.param_txtVBitRate
        cmbVBitRate.SelectedItem = cmbVBitRate.Items(m_frmParent.param_VBitRate)
        cmbWidth.SelectedItem = cmbWidth.Items(m_frmParent.param_Width)
        cmbHeight.SelectedItem = cmbHeight.Items(m_frmParent.param_Height)
        cmbVFrameRate.SelectedItem = cmbVFrameRate.Items(m_frmParent.param_VFrameRate)
        txtGOP.Text = m_frmParent.param_GOP
    End Sub

    '' Purpose:  Resets the Record Settings to the present value
    Private Sub ResetRecordSettings()
        ' These changes affect only the controls. The registry is written when OK runs
        ' ApplyRecordSettings.
        txtDirectoryPath.Text = "C:\Temp"
        CmbOutFileFrmt.SelectedIndex = 0
        ChkRenderAll.Checked = True
    End Sub

    '' Purpose:  Discourage the Target height less than accepted width ratio
    Private Sub cmbWidth_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWidth.SelectedIndexChanged
        ' Width indexes 0 to 4 pick the same height index, and higher indexes pick one less. For
        ' example, width index 5 selects height index 4.
        cmbHeight.Enabled = False
        If cmbWidth.SelectedIndex > 4 Then
            cmbHeight.SelectedIndex = cmbWidth.SelectedIndex - 1
        Else
            cmbHeight.SelectedIndex = cmbWidth.SelectedIndex
        End If
        cmbHeight.Enabled = True
    End Sub

    Private Sub cmbHeight_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbHeight.SelectedIndexChanged
    End Sub

    '' Purpose:  To set the form values to Selected Audio BitRate value.
    Private Sub cmbABitRate_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbABitRate.SelectedIndexChanged
        ' These bound handlers forward to the unbound versions, which cmbEncodingType's handler
        ' also calls directly.
        Call Me.cmbABitRate_SelectedIndexChanged(sender, EventArgs.Empty)
    End Sub

    '' Purpose:  To set the editable textbox to Selected Video BitRate value in the combobox.
    Private Sub cmbVBitRate_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVBitRate.SelectedIndexChanged
        Call Me.cmbVBitRate_SelectedIndexChanged(sender, EventArgs.Empty)
    End Sub

    '' Purpose:  To set the form values to Selected combobox Target value.
    Private Sub cmbTargetPlayer_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTargetPlayer.SelectedIndexChanged
        Call Me.cmbTargetPlayer_SelectedIndexChanged(sender, EventArgs.Empty)
    End Sub

    '' Purpose:  Apply Input/Output settings in registery parameters
    Private Sub ApplyRecordSettings()
        Dim chkdir As String
        Dim CurrentUser As RegistryKey
        ' CreateSubKey makes the key on first use, so Load's OpenSubKey can find these values next
        ' time.
        CurrentUser = Registry.CurrentUser.CreateSubKey("Software\ZaldeTix\SmartCapture\1.0")
        chkdir = txtDirectoryPath.Text
        ' An empty path leaves any previously stored OutputPath as it was. Otherwise a trailing
        ' backslash is added, so "D:\Rec" is stored as "D:\Rec\".
        If chkdir <> "" Then
            If Strings.Right(chkdir, 1) <> "\" Then
                chkdir = txtDirectoryPath.Text + "\"
            End If
            ' Dir returns an empty string when the folder is missing, so the default folder is
            ' created only if it does not already exist.
            If chkdir.ToLower = "c:\temp\" And Dir("C:\Temp", FileAttribute.Directory).ToLower <> "temp" Then
                Try
                    MkDir("C:\Temp")
                Catch Ex As Exception
                    MsgBox("Unable to create C:\Temp to store recorded files" + vbCrLf + " Please set target directory in Tools -> Options", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "GARVAREXPlayer")
                End Try
            End If
            CurrentUser.SetValue("OutputPath", chkdir)
        End If

        ' The stored strings match the ones Load's Select Case recognises, in the same index
        ' order.
        Select Case CmbOutFileFrmt.SelectedIndex
            Case 0
                CurrentUser.SetValue("RecFormat", "mp4")
            Case 1
                CurrentUser.SetValue("RecFormat", "mpg")
            Case 2
                CurrentUser.SetValue("RecFormat", "qbx")
        End Select

        If ChkRenderAll.Checked Then
            CurrentUser.SetValue("AllFramesDisplay", "Yes")
        Else
            CurrentUser.SetValue("AllFramesDisplay", "No")
        End If
        CurrentUser.Close()
    End Sub

    '' Purpose:  To select the output directory.
    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        FolderBrowserDialog1.ShowDialog()
        txtDirectoryPath.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    '' Purpose:  Enable the Audio/Video bitrate sections
    Private Sub cmbEncodingType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEncodingType.SelectedIndexChanged
        ' Switching to a mode with audio or video enabled re-runs the bitrate handlers, so each
        ' custom box is unlocked again only if its combo is on the custom item. Disabling a
        ' section also disables its custom box, which makes ApplyDeviceSettings use the combo
        ' table value instead.
        Select Case cmbEncodingType.SelectedIndex
            Case 0
                'Audio & Video enabled
                GroupBox3.Enabled = True
                cmbVBitRate.Enabled = True
                cmbABitRate.Enabled = True
                Label2.Enabled = True
                Label9.Enabled = True
                ' The custom boxes follow their combos again.
                cmbABitRate_SelectedIndexChanged(sender, e)
                cmbVBitRate_SelectedIndexChanged(sender, e)
            Case 1
                'Audio only
                GroupBox3.Enabled = False
                cmbVBitRate.Enabled = False
                txtVBitRate.Enabled = False
                cmbABitRate.Enabled = True
                cmbABitRate_SelectedIndexChanged(sender, e)
                Label2.Enabled = True
                Label9.Enabled = False
            Case 2
                'Video only
                GroupBox3.Enabled = True
                cmbVBitRate.Enabled = True
                cmbVBitRate_SelectedIndexChanged(sender, e)
                cmbABitRate.Enabled = False
                txtABitRate.Enabled = False
                Label2.Enabled = False
                Label9.Enabled = True
        End Select
    End Sub

    '' Purpose: To make the required changes and close and open target
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The record settings are saved first and stay saved even when device validation or a
        ' device write fails. The form stays open in that case.
        ApplyRecordSettings()
        If (ApplyDeviceSettings()) Then
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Nothing is written, so the parent's stored parameters and the registry are left
        ' unchanged.
        Me.Close()
    End Sub

    '' Purpose: To Reset all settings to default values
    Private Sub btnResetAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetAll.Click
        ' Only the visible tab is reset. The device page overwrites the parent's stored parameters
        ' with defaults and reloads the controls, but the device itself is written only when OK is
        ' pressed.
        Select Case TabControl1.SelectedIndex
            Case 0 ' Device Settings page
                m_frmParent.param_EncodingType = 0
                m_frmParent.param_TargetPlayer = 0
                m_frmParent.param_ABitRate = 2
                m_frmParent.param_txtABitRate = ""
                m_frmParent.param_txtVBitRate = ""
                m_frmParent.param_VBitRate = 6
                m_frmParent.param_Width = 4
                m_frmParent.param_Height = 4
                m_frmParent.param_VFrameRate = 6
                m_frmParent.param_GOP = "30"
                ResetDeviceSettings()
            Case 1 ' Record Settings page
                ResetRecordSettings()
        End Select
    End Sub
End Class
