Imports SmartPlayer

''' <summary>The player's graph code, FilterGraphManager, building graphs through DirectShow.</summary>
Public Class GraphTests
    ''' <summary>
    ''' Renderer names that close each decoder branch in the expected filter lists. Every branch in
    ''' the rows below ends in one of these two.
    ''' </summary>
    Const VideoRenderer As String = "Video Renderer"
    Const AudioRenderer As String = "Default DirectSound Device"
    ''' <summary>
    ''' These are the leading 16 bytes written for the .wma case. The .wmv case appends
    ''' AsfVideoMedia to the same bytes, so the two files first differ at offset 16.
    ''' </summary>
    Shared ReadOnly AsfHeader As Byte() = {&H30, &H26, &HB2, &H75, &H8E, &H66, &HCF, &H11, &HA6, &HD9, &H0, &HAA, &H0, &H62, &HCE, &H6C}
    Shared ReadOnly AsfVideoMedia As Byte() = {&HC0, &HEF, &H19, &HBC, &H4D, &H5B, &HCF, &H11, &HA8, &HFD, &H0, &H80, &H5F, &H5C, &HE3, &H2B}

    ''' <summary>
    ''' Lists filter names in the order FilterCollection enumerates them, so the tests check order
    ''' as well as membership. It reads m_objMediaControl directly, so the graph must already be
    ''' built.
    ''' </summary>
    Private Shared Function FiltersOf(ByVal fgm As FilterGraphManager) As String()
        Return CType(fgm.m_objMediaControl.FilterCollection, IEnumerable).Cast(Of QuartzTypeLib.IFilterInfo).Select(Function(f) f.Name).ToArray()
    End Function

    ''' <summary>
    ''' If BuildCustomGraph returns False, the Assert ends the test at once. Callers therefore only
    ''' ever receive a built manager.
    ''' </summary>
    Private Shared Function Build(ByVal path As String) As FilterGraphManager
        Dim fgm As New FilterGraphManager()
        fgm.m_strQBoxFilePath = path
        Assert.True(fgm.BuildCustomGraph())
        Return fgm
    End Function

    ''' <summary>
    ''' Each theory row pairs a written file path with the filter names expected after the source.
    ''' The test puts the path itself in front of those names.
    ''' </summary>
    Public Shared Iterator Function Files() As IEnumerable(Of Object())
        ' Shared tail for the container rows: the video decoder and renderer, then the audio
        ' decoder and renderer.
        Dim demux As String() = {"FastVDO H.264 Transform Filter", VideoRenderer, "FastVDO AACDec Transform Filter", AudioRenderer}
        Yield New Object() {WriteFile("a.qbx", 0, 0, 0, 40, &H71, &H62, &H6F, &H78), Prepend("FastVDO QBoxSplitter", demux)}
        Yield New Object() {WriteFile("a.mp4", Ascii(ChrW(0) & ChrW(0) & ChrW(0) & ChrW(24) & "ftypisom")), Prepend("FastVDO MP4 Filter", demux)}
        ' Dim ts(376) gives 377 bytes (indices 0 to 376), so both marker bytes fit in the array.
        ' WriteFile then pads the file to 400 bytes.
        Dim ts(376) As Byte
        ts(0) = &H47 : ts(188) = &H47
        Yield New Object() {WriteFile("a.mpg", ts), Prepend("FastVDO MPEG2-TS Splitter", demux)}
        ' This RIFF header, with a zero size field and CDXA as the form type, is expected to go
        ' through the MPEG-1 splitter and decoders rather than the shared tail.
        Yield New Object() {WriteFile("a.dat", Ascii("RIFF" & New String(ChrW(0), 4) & "CDXA")), New String() {"MPEG-I Stream Splitter", "MPEG Video Decoder", VideoRenderer, "MPEG Layer-3 Decoder", AudioRenderer}}
        ' A bare elementary stream gets a single branch: one decoder and one renderer, with no
        ' splitter in front.
        Yield New Object() {WriteFile("a.264", 0, 0, 0, 1, &H67), New String() {"FastVDO H.264 Transform Filter", VideoRenderer}}
        Yield New Object() {WriteFile("a.aac", &HFF, &HF1, &H50, &H80), New String() {"FastVDO AACDec Transform Filter", AudioRenderer}}
        Yield New Object() {WriteFile("a.mp3", Ascii("ID3")), New String() {"MPEG Layer-3 Decoder", AudioRenderer}}
        Yield New Object() {WriteWav("a.wav", 1), New String() {"Wave Parser", AudioRenderer}}
        Yield New Object() {WriteFile("a.wma", AsfHeader), New String() {"WMAudio Decoder DMO", AudioRenderer}}
        ' The expected order puts the audio branch before the video branch, even though the video
        ' media bytes come second in the file.
        Yield New Object() {WriteFile("a.wmv", AsfHeader.Concat(AsfVideoMedia).ToArray()), New String() {"WMAudio Decoder DMO", AudioRenderer, "ffdshow MPEG-4 Video Decoder", VideoRenderer}}
    End Function

    Private Shared Function Prepend(ByVal first As String, ByVal rest As String()) As String()
        Return {first}.Concat(rest).ToArray()
    End Function

    <Theory, MemberData(NameOf(Files))>
    Public Sub EachFileKindReachesItsDemultiplexerAndDecoders(ByVal path As String, ByVal filters As String())
        ' The first filter's name is expected to equal the file path, followed by exactly the
        ' row's filters.
        Assert.Equal({path}.Concat(filters).ToArray(), FiltersOf(Build(path)))
    End Sub

    <Fact>
    Public Sub CaptureSourceBuildsBothOutputPins()
        Dim fgm As New FilterGraphManager()
        Assert.True(fgm.BuildCustomGraph(FilterGraphManager.strSmartCaptureSourceFilter))
        ' Takes element 0 of FilterCollection as the source, which assumes the capture source is
        ' listed first. Its two output pins lead to the two branches asserted below.
        Dim source As QuartzTypeLib.IFilterInfo = CType(fgm.m_objMediaControl.FilterCollection, Object())(0)
        Assert.Equal(2, fgm.GetPinCount(source))
        Assert.Equal({FilterGraphManager.strSmartCaptureSourceFilter, "FastVDO H.264 Transform Filter", VideoRenderer, "FastVDO AACDec Transform Filter", AudioRenderer}, FiltersOf(fgm))
    End Sub

    <Fact>
    Public Sub UnknownOrMissingFileBuildsNoGraph()
        Dim fgm As New FilterGraphManager()
        ' Text bytes under a .mp3 name do not build, so the extension alone is not enough. A path
        ' that was never written also makes BuildCustomGraph return False rather than throw.
        fgm.m_strQBoxFilePath = WriteFile("unknown.mp3", Ascii("plain text"))
        Assert.False(fgm.BuildCustomGraph())
        fgm.m_strQBoxFilePath = IO.Path.Combine(Folder, "missing.wav")
        Assert.False(fgm.BuildCustomGraph())
    End Sub

    <Fact>
    Public Sub RunPauseSeekAndStopRewinds()
        ' A 3-second WAV holds 24000 data bytes at 8000 bytes per second, so GetDuration reports
        ' 3.
        Dim fgm As FilterGraphManager = Build(WriteWav("run.wav", 3))
        Assert.Equal(3L, fgm.GetDuration())
        fgm.RunGraph()
        ' After about 800 ms of running and a pause, the position is expected to read 1. This
        ' shows that positions are reported in whole seconds.
        Threading.Thread.Sleep(800)
        fgm.PauseGraph()
        Assert.Equal(FilterGraphManager.GraphState.StatePaused, fgm.GetGraphState())
        Assert.Equal(1L, fgm.GetCurrentPos())
        fgm.SetCurrentPos(2)
        Assert.Equal(2L, fgm.GetCurrentPos())
        ' Stopping rewinds: the position reads 0 afterwards, not the 2 set just before.
        fgm.StopGraph()
        Assert.Equal(FilterGraphManager.GraphState.StateStopped, fgm.GetGraphState())
        Assert.Equal(0L, fgm.GetCurrentPos())
    End Sub
End Class
