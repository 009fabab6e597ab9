' A settings dialog that sends brightness, contrast and video bit rate from three trackbars to the
' capture device through the native WriteDevice call. After each successful write it copies the
' value into the parent frmSmartPlayer. Each send puts the slider value into the low bits of a
' fixed command word. CheckConnectionSettings turns the returned code into pass or fail. SetParent
' must run before the form loads, because loading, sending, reset and closing all use the parent
' reference. Load reads the parent's stored values back into the sliders.
Imports System.Runtime.InteropServices
Partial Public Class frmSettings

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Windows_Form_CopyPaste"

    ''' <summary>
    ''' The parent player, set by SetParent. It stores the values the device accepted and owns the
    ''' flag that says this dialog is open.
    ''' </summary>
    Private formFVDOPlayer As frmSmartPlayer
    ''' <summary>
    ''' The command code sits in the top byte and the slider value is ORed into the lower bits, so
    ''' brightness 128 is sent as &amp;H64000080.
    ''' </summary>
    Private Const CMD_SEND_BRIGHTNESS_VAL As Int32 = &H64000000
    Private Const CMD_SEND_CONTRAST_VAL As Int32 = &H65000000
    Private Const CMD_ENC_CFG_V_BITRATE As Int32 = &H16000000
    Public Declare Function WriteDevice Lib "SmartCaptureAPI.dll" Alias "WriteDevice" (ByVal iVal As Int32, ByVal iNum As Int32) As Int32

    Private Sub trkBright_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkBright.Scroll
        Dim processtrkBright As Integer = trkBright.Value
        Dim iError As Int32
        ' The parent is updated only after the device accepts the value, so a failed write leaves
        ' the stored brightness unchanged.
        iError = WriteDevice(CMD_SEND_BRIGHTNESS_VAL Or processtrkBright, 4)
        If (Not (CheckConnectionSettings(iError))) Then
            Return
        End If
        formFVDOPlayer.param_Brightness = processtrkBright
    End Sub

    ''' <summary>
    ''' This handler is bound to trkColor: it sends that slider's value under the contrast command
    ''' and stores it in param_color.
    ''' </summary>
    Private Sub trkContrast_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkColor.Scroll
        Dim processtrkColor As Integer = trkColor.Value
        Dim iError As Int32
        iError = WriteDevice(CMD_SEND_CONTRAST_VAL Or processtrkColor, 4)
        If (Not (CheckConnectionSettings(iError))) Then
            Return
        End If
        formFVDOPlayer.param_color = processtrkColor
    End Sub

    ''' <summary>
    ''' Returns True only for code 7, which has bits 1, 2 and 4 all set, and -1 means a timeout.
    ''' Otherwise the lowest clear bit picks the message: 5 has bit 2 clear, so the communication
    ''' error is shown. Any other code returns False, and 15 returns False with no message.
    ''' </summary>
    Private Function CheckConnectionSettings(ByVal iError As Integer) As Boolean

        If iError = 7 Then
            Return True
        ElseIf iError = -1 Then
            MsgBox("Connection with the device timed out. Please re-insert the device.", _
             MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "SmartCapture connection")
        Else
            If (iError And 1) = 0 Then
                MsgBox("Error opening device. Please check SmartCapture connection.", _
                MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "SmartCapture connection")
            Else
                If (iError And 2) = 0 Then
                    MsgBox("Error communicating with SmartCapture", _
                    MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "SmartCapture connection")
                Else
                    If (iError And 4) = 0 Then
                        MsgBox("Error closing communication with SmartCapture", _
                        MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "SmartCapture connection")
                    End If
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Sets the defaults, then calls the handlers directly so the defaults reach the device and the
    ''' label. The event args are passed as Nothing, which none of the handlers read.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        trkBright.Value = 128
        trkColor.Value = 128
        trkVidBitRate.Value = 1000
        trkContrast_Scroll(sender, Nothing)
        trkBright_Scroll(sender, Nothing)
        trkVidBitRate_Scroll(sender, Nothing)
        trkVidBitRate_MouseUp(sender, Nothing)
        formFVDOPlayer.Show()
    End Sub


    Public Sub SetParent(ByRef refForm As frmSmartPlayer)
        formFVDOPlayer = refForm
    End Sub

    ''' <summary>
    ''' Clears the parent's flag whenever the dialog closes.
    ''' </summary>
    Private Sub frmSettings_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        formFVDOPlayer.m_bIsFrmSCSettings = False
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Disposes the dialog and clears the same flag the Closed handler clears.
        Dispose()
        formFVDOPlayer.m_bIsFrmSCSettings = False
    End Sub

    ''' <summary>
    ''' Only updates the label while dragging, because the device write happens on MouseUp or KeyUp.
    ''' For example, 999 shows "999 Kbps" and 1500 shows "1.5 Mbps".
    ''' </summary>
    Public Sub trkVidBitRate_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVidBitRate.Scroll
        If trkVidBitRate.Value < 1000 Then
            lblVidBitRate.Text = trkVidBitRate.Value.ToString + " Kbps"
        Else
            lblVidBitRate.Text = Format((trkVidBitRate.Value / 1000), "#.##").ToString + " Mbps"
        End If
    End Sub
    ''' <summary>
    ''' Public so reset can call it. It stores the slider value in param_txtVBitRate, which Load
    ''' reads before falling back to the index table.
    ''' </summary>
    Public Sub trkVidBitRate_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trkVidBitRate.MouseUp
        Dim processtrkVidBitRate As Integer = trkVidBitRate.Value
        Dim iError As Int32
        iError = WriteDevice(CMD_ENC_CFG_V_BITRATE Or processtrkVidBitRate, 4)
        If (Not (CheckConnectionSettings(iError))) Then
            Return
        End If
        formFVDOPlayer.param_VBitRate = 10
        formFVDOPlayer.param_txtVBitRate = trkVidBitRate.Value
    End Sub
    ''' <summary>
    ''' Does the same send as MouseUp, so changes made with the arrow keys also reach the device.
    ''' </summary>
    Private Sub trkVidBitRate_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trkVidBitRate.KeyUp
        Dim processtrkVidBitRate As Integer = trkVidBitRate.Value
        Dim iError As Int32
        iError = WriteDevice(CMD_ENC_CFG_V_BITRATE Or processtrkVidBitRate, 4)
        If (Not (CheckConnectionSettings(iError))) Then
            Return
        End If
        formFVDOPlayer.param_VBitRate = 10
        formFVDOPlayer.param_txtVBitRate = trkVidBitRate.Value
    End Sub


    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Maps an index to Kbps and is used only when param_txtVBitRate is empty.
        Dim CAPENCVBitRate As Hashtable = New Hashtable
        CAPENCVBitRate.Add(0, 32)
        CAPENCVBitRate.Add(1, 48)
        CAPENCVBitRate.Add(2, 64)
        CAPENCVBitRate.Add(3, 128)
        CAPENCVBitRate.Add(4, 256)
        CAPENCVBitRate.Add(5, 512)
        CAPENCVBitRate.Add(6, 1000)
        CAPENCVBitRate.Add(7, 2000)
        CAPENCVBitRate.Add(8, 3000)
        CAPENCVBitRate.Add(9, 4000)
        If formFVDOPlayer.param_txtVBitRate <> "" Then
            Try
                ' Val parses the stored text. A value outside the slider range makes the
                ' assignment throw, and the Catch falls back to 1000.
                trkVidBitRate.Value = Val(formFVDOPlayer.param_txtVBitRate)
            Catch
                trkVidBitRate.Value = 1000
            End Try

        Else
            trkVidBitRate.Value = CAPENCVBitRate.Item(formFVDOPlayer.param_VBitRate)
        End If

        If trkVidBitRate.Value < 1000 Then
            lblVidBitRate.Text = trkVidBitRate.Value.ToString + " Kbps"
        Else
            lblVidBitRate.Text = Format((trkVidBitRate.Value / 1000), "#.##").ToString + " Mbps"
        End If

        ' Restores brightness and color from the parent with no range guard, unlike the bit-rate
        ' path.
        trkBright.Value = formFVDOPlayer.param_Brightness
        trkColor.Value = formFVDOPlayer.param_color
    End Sub

#End Region

End Class
