' Stand-in for QuartzTypeLib, the COM interop of Windows' DirectShow (quartz.dll), which cannot run
' here. A plain graph manager: it keeps filters, pins, media types, connections, the graph's state
' and a clock, and reads a file's duration with TagLibSharp. It shows no picture and plays no sound.
' Only the members that the player calls, in the forms it calls them.
Imports System.Runtime.InteropServices

Public Interface IMediaPosition
    ReadOnly Property Duration As Double
    Property CurrentPosition As Double
End Interface

Public Interface IVideoWindow
    Property FullScreenMode As Integer
    Property Owner As Integer
    Property WindowStyle As Integer
    Property Visible As Integer
    Sub SetWindowPosition(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer)
End Interface

Public Interface IBasicAudio
    Property Volume As Integer
End Interface

Public Interface IMediaEvent
    Sub WaitForCompletion(ByVal msTimeout As Integer, ByRef pEvCode As Integer)
End Interface

Public Interface IRegFilterInfo
    ReadOnly Property Name As String
    Sub Filter(ByRef ppUnk As Object)
End Interface

Public Interface IFilterInfo
    ReadOnly Property Name As String
    ReadOnly Property Pins As Object
End Interface

Public Interface IPinInfo
    ReadOnly Property Name As String
    ReadOnly Property Direction As Integer
    ReadOnly Property MediaTypes As IAMCollection
    Sub ConnectDirect(ByVal ppPin As Object)
    Sub Render()
End Interface

Public Interface IAMCollection
    Sub Item(ByVal lItem As Integer, ByRef ppUnk As Object)
End Interface

Public Interface IMediaTypeInfo
    ReadOnly Property Type As String
    ReadOnly Property Subtype As String
End Interface

Public Class FilgraphManager
    Implements IMediaPosition, IVideoWindow, IBasicAudio, IMediaEvent

    Friend Const Stream As String = "{E436EB83-524F-11CE-9F53-0020AF0BA770}"
    Friend Const Audio As String = "{73647561-0000-0010-8000-00AA00389B71}"
    Friend Const Video As String = "{73646976-0000-0010-8000-00AA00389B71}"
    Const H264 As String = "{31435641-0000-0010-8000-00AA00389B71}"
    Const AAC As String = "{000000FF-0000-0010-8000-00AA00389B71}"
    Const MP3 As String = "{00000050-0000-0010-8000-00AA00389B71}"
    Const MPEG1Audio As String = "{E436EB87-524F-11CE-9F53-0020AF0BA770}"
    Const MPEG1Video As String = "{E436EB81-524F-11CE-9F53-0020AF0BA770}"
    Const MPEG1System As String = "{E436EB85-524F-11CE-9F53-0020AF0BA770}"
    Const WAVE As String = "{E436EB8B-524F-11CE-9F53-0020AF0BA770}"
    Const WMA As String = "{00000161-0000-0010-8000-00AA00389B71}"
    Const WMV As String = "{31564D57-0000-0010-8000-00AA00389B71}"
    Const PCM As String = "{00000001-0000-0010-8000-00AA00389B71}"
    Const RGB24 As String = "{E436EB7D-524F-11CE-9F53-0020AF0BA770}"
    Const QBox As String = "{D06C888C-E4CE-4340-867D-699DD9D4B9DA}"
    Const MP4 As String = "{C95C3117-5235-4B8E-86A5-21886B49A3E4}"
    Const MPEG2TS As String = "{88093989-BAE4-43E3-8A2D-8CB4CD1FAE98}"
    Const NoSubtype As String = "{00000000-0000-0000-0000-000000000000}"
    Friend Const VideoRenderer As String = "Video Renderer"
    Friend Const AudioRenderer As String = "Default DirectSound Device"

    ' The filters a machine with the player installed has registered: demultiplexers with their
    ' "Video" and "Audio" outputs, decoders and parsers with one input and one output, the capture
    ' source with its two outputs, and the two renderers.
    Private Shared ReadOnly s_Registered As String(,) = {
        {"FastVDO QBoxSplitter", "demux", H264, AAC},
        {"FastVDO MP4 Filter", "demux", H264, AAC},
        {"FastVDO MPEG2-TS Splitter", "demux", H264, AAC},
        {"MPEG-I Stream Splitter", "demux", MPEG1Video, MP3},
        {"FastVDO-SmartCapture QBoxSplitter", "source", H264, AAC},
        {"FastVDO H.264 Transform Filter", "decoder", Video, RGB24},
        {"ffdshow MPEG-4 Video Decoder", "decoder", Video, RGB24},
        {"MPEG Video Decoder", "decoder", Video, RGB24},
        {"FastVDO AACDec Transform Filter", "decoder", Audio, PCM},
        {"MPEG Layer-3 Decoder", "decoder", Audio, PCM},
        {"WMAudio Decoder DMO", "decoder", Audio, PCM},
        {"Wave Parser", "decoder", Audio, PCM},
        {VideoRenderer, "renderer", Video, RGB24},
        {AudioRenderer, "renderer", Audio, PCM}}

    Private ReadOnly m_Filters As New List(Of IFilterInfo)
    Private m_State As Integer                ' 0 stopped, 1 paused, 2 running
    Private m_Duration As Double
    Private m_Position As Double              ' position when the clock last started or stopped
    Private ReadOnly m_Clock As New Stopwatch
    Private m_FullScreenMode, m_Owner, m_WindowStyle, m_Visible, m_Volume As Integer

    ''' <summary>
    ''' Each read builds a new list from the fixed table above, so the same 14 entries come back on
    ''' any machine, whereas DirectShow's collection lists the filters actually registered on it.
    ''' </summary>
    Public ReadOnly Property RegFilterCollection As Object
        Get
            Dim filters As New List(Of IRegFilterInfo)
            For i As Integer = 0 To s_Registered.GetUpperBound(0)
                filters.Add(New RegFilterInfo(Me, i))
            Next
            Return filters
        End Get
    End Property

    ''' <summary>The filters now in the graph.</summary>
    Public ReadOnly Property FilterCollection As Object
        Get
            Return m_Filters.ToArray()
        End Get
    End Property

    ''' <summary>Adds a new instance of registered filter i to the graph.</summary>
    Friend Function AddRegistered(ByVal i As Integer) As IFilterInfo
        Dim filter As New FilterInfo(Me, s_Registered(i, 0))
        Dim first As String = s_Registered(i, 2), second As String = s_Registered(i, 3)
        Select Case s_Registered(i, 1)
            Case "demux"
                filter.AddPin("Input", 0, Stream, Nothing)
                filter.AddPin("Video", 1, Video, first)
                filter.AddPin("Audio", 1, Audio, second)
            Case "source"
                filter.AddPin("Video", 1, Video, first)
                filter.AddPin("Audio", 1, Audio, second)
            Case "decoder"
                filter.AddPin("In", 0, Stream, Nothing)
                filter.AddPin("Out", 1, first, second)
            Case "renderer"
                filter.AddPin("In", 0, first, second)
        End Select
        m_Filters.Add(filter)
        Return filter
    End Function

    Friend Function RegisteredName(ByVal i As Integer) As String
        Return s_Registered(i, 0)
    End Function

    Friend Function AddRenderer(ByVal name As String) As IFilterInfo
        For i As Integer = 0 To s_Registered.GetUpperBound(0)
            If s_Registered(i, 0) = name Then Return AddRegistered(i)
        Next
        Return Nothing
    End Function

    Public Sub AddSourceFilter(ByVal strFilename As String, ByRef ppUnk As Object)
        If Not IO.File.Exists(strFilename) Then
            Throw New COMException("The system cannot find the file specified.", &H80070002)
        End If
        Dim head(65535) As Byte
        Dim length As Integer
        Using file As IO.FileStream = IO.File.OpenRead(strFilename)
            length = file.Read(head, 0, head.Length)
        End Using
        Dim filter As New FilterInfo(Me, strFilename)
        If length >= 16 AndAlso IndexOf(head, length, AsfHeader) = 0 Then
            filter.AddPin("Raw Audio 0", 1, Audio, WMA)
            If IndexOf(head, length, AsfVideoMedia) > 0 Then filter.AddPin("Raw Video 1", 1, Video, WMV)
        Else
            filter.AddPin("Output", 1, Stream, SubtypeOf(head, length))
        End If
        Try
            m_Duration = TagLib.File.Create(strFilename).Properties.Duration.TotalSeconds
        Catch ex As Exception
            m_Duration = 0
        End Try
        m_Filters.Add(filter)
        ppUnk = filter
    End Sub

    Private Shared ReadOnly AsfHeader As Byte() = {&H30, &H26, &HB2, &H75, &H8E, &H66, &HCF, &H11, &HA6, &HD9, &H0, &HAA, &H0, &H62, &HCE, &H6C}
    Private Shared ReadOnly AsfVideoMedia As Byte() = {&HC0, &HEF, &H19, &HBC, &H4D, &H5B, &HCF, &H11, &HA8, &HFD, &H0, &H80, &H5F, &H5C, &HE3, &H2B}

    Private Shared Function IndexOf(ByVal data As Byte(), ByVal length As Integer, ByVal pattern As Byte()) As Integer
        For i As Integer = 0 To length - pattern.Length
            Dim j As Integer = 0
            While j < pattern.Length AndAlso data(i + j) = pattern(j)
                j += 1
            End While
            If j = pattern.Length Then Return i
        Next
        Return -1
    End Function

    ''' <summary>The subtype a file source reports for the file's first bytes.</summary>
    Private Shared Function SubtypeOf(ByVal b As Byte(), ByVal length As Integer) As String
        Dim text As String = System.Text.Encoding.ASCII.GetString(b, 0, Math.Min(length, 12))
        If length >= 8 AndAlso text.Substring(4, 4) = "qbox" Then Return QBox
        If length >= 8 AndAlso text.Substring(4, 4) = "ftyp" Then Return MP4
        If length > 188 AndAlso b(0) = &H47 AndAlso b(188) = &H47 Then Return MPEG2TS
        If length >= 12 AndAlso text.StartsWith("RIFF") AndAlso text.Substring(8, 4) = "WAVE" Then Return WAVE
        If length >= 12 AndAlso text.StartsWith("RIFF") AndAlso text.Substring(8, 4) = "CDXA" Then Return MPEG1System
        If length >= 4 AndAlso b(0) = 0 AndAlso b(1) = 0 AndAlso b(2) = 1 AndAlso b(3) = &HBA Then Return MPEG1System
        If length >= 3 AndAlso text.StartsWith("ID3") Then Return MPEG1Audio
        ' MPEG audio frame sync: layer bits 01 are layer III, 00 with ID 1 and no CRC is ADTS AAC.
        If length >= 2 AndAlso b(0) = &HFF AndAlso (b(1) And &HE0) = &HE0 Then
            If (b(1) And &H6) = &H2 Then Return MPEG1Audio
            If (b(1) And &H6) = 0 Then Return AAC
        End If
        If length >= 4 AndAlso b(0) = 0 AndAlso b(1) = 0 AndAlso (b(2) = 1 OrElse (b(2) = 0 AndAlso b(3) = 1)) Then Return H264
        Return NoSubtype
    End Function

    ''' <summary>
    ''' Only restarts the stopwatch behind CurrentPosition; DirectShow's Run streams data through
    ''' the connected filters, while here nothing is decoded, shown or played.
    ''' </summary>
    Public Sub Run()
        If m_State <> 2 Then m_Clock.Restart()
        m_State = 2
    End Sub

    Public Sub Pause()
        m_Position = CurrentPosition
        m_Clock.Reset()
        m_State = 1
    End Sub

    Public Sub [Stop]()
        m_Position = CurrentPosition
        m_Clock.Reset()
        m_State = 0
    End Sub

    ''' <summary>Waits until the position reaches a known duration (event code 1, EC_COMPLETE);
    ''' returns at once with 0 on a graph that isn't running.</summary>
    Public Sub WaitForCompletion(ByVal msTimeout As Integer, ByRef pEvCode As Integer) Implements IMediaEvent.WaitForCompletion
        pEvCode = 0
        If m_State <> 2 OrElse m_Duration <= 0 Then Return
        Dim waited As Stopwatch = Stopwatch.StartNew()
        While CurrentPosition < m_Duration
            If msTimeout >= 0 AndAlso waited.ElapsedMilliseconds >= msTimeout Then
                Throw New COMException("Timeout.", &H80004004)
            End If
            Threading.Thread.Sleep(10)
        End While
        pEvCode = 1
    End Sub

    Public ReadOnly Property Duration As Double Implements IMediaPosition.Duration
        Get
            Return m_Duration
        End Get
    End Property

    ''' <summary>Advances with the wall clock while running and stops at a known duration.</summary>
    Public Property CurrentPosition As Double Implements IMediaPosition.CurrentPosition
        Get
            Dim position As Double = m_Position + m_Clock.Elapsed.TotalSeconds
            If m_Duration > 0 AndAlso position > m_Duration Then Return m_Duration
            Return position
        End Get
        Set(ByVal value As Double)
            m_Position = value
            If m_State = 2 Then m_Clock.Restart()
        End Set
    End Property

    ''' <summary>
    ''' These window members only store what they are given, and SetWindowPosition does nothing,
    ''' whereas DirectShow's video window really changes its full-screen state, owner, style,
    ''' visibility and placement.
    ''' </summary>
    Public Property FullScreenMode As Integer Implements IVideoWindow.FullScreenMode
        Get
            Return m_FullScreenMode
        End Get
        Set(ByVal value As Integer)
            m_FullScreenMode = value
        End Set
    End Property

    Public Property Owner As Integer Implements IVideoWindow.Owner
        Get
            Return m_Owner
        End Get
        Set(ByVal value As Integer)
            m_Owner = value
        End Set
    End Property

    Public Property WindowStyle As Integer Implements IVideoWindow.WindowStyle
        Get
            Return m_WindowStyle
        End Get
        Set(ByVal value As Integer)
            m_WindowStyle = value
        End Set
    End Property

    Public Property Visible As Integer Implements IVideoWindow.Visible
        Get
            Return m_Visible
        End Get
        Set(ByVal value As Integer)
            m_Visible = value
        End Set
    End Property

    Public Sub SetWindowPosition(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer) Implements IVideoWindow.SetWindowPosition
    End Sub

    ''' <summary>
    ''' Any integer is stored here, and no sound gets louder or quieter; DirectShow's IBasicAudio
    ''' accepts only -10000 to 0, in hundredths of a decibel, and rejects other values.
    ''' </summary>
    Public Property Volume As Integer Implements IBasicAudio.Volume
        Get
            Return m_Volume
        End Get
        Set(ByVal value As Integer)
            m_Volume = value
        End Set
    End Property
End Class

Friend Class RegFilterInfo
    Implements IRegFilterInfo

    Private ReadOnly m_Graph As FilgraphManager
    Private ReadOnly m_Index As Integer

    Public Sub New(ByVal graph As FilgraphManager, ByVal index As Integer)
        m_Graph = graph
        m_Index = index
    End Sub

    Public ReadOnly Property Name As String Implements IRegFilterInfo.Name
        Get
            Return m_Graph.RegisteredName(m_Index)
        End Get
    End Property

    Public Sub Filter(ByRef ppUnk As Object) Implements IRegFilterInfo.Filter
        ppUnk = m_Graph.AddRegistered(m_Index)
    End Sub
End Class

Friend Class FilterInfo
    Implements IFilterInfo

    Friend ReadOnly Graph As FilgraphManager
    Private ReadOnly m_Name As String
    Private ReadOnly m_Pins As New List(Of IPinInfo)

    Public Sub New(ByVal graph As FilgraphManager, ByVal name As String)
        Me.Graph = graph
        m_Name = name
    End Sub

    Public Sub AddPin(ByVal name As String, ByVal direction As Integer, ByVal majorType As String, ByVal subtype As String)
        m_Pins.Add(New PinInfo(Me, name, direction, New MediaTypeInfo(majorType, subtype)))
    End Sub

    Public ReadOnly Property Name As String Implements IFilterInfo.Name
        Get
            Return m_Name
        End Get
    End Property

    Public ReadOnly Property Pins As Object Implements IFilterInfo.Pins
        Get
            Return m_Pins.ToArray()
        End Get
    End Property
End Class

Friend Class PinInfo
    Implements IPinInfo

    Private ReadOnly m_Filter As FilterInfo
    Private ReadOnly m_Name As String
    Private ReadOnly m_Direction As Integer
    Private ReadOnly m_MediaType As MediaTypeInfo
    Friend ConnectedTo As PinInfo

    Public Sub New(ByVal filter As FilterInfo, ByVal name As String, ByVal direction As Integer, ByVal mediaType As MediaTypeInfo)
        m_Filter = filter
        m_Name = name
        m_Direction = direction
        m_MediaType = mediaType
    End Sub

    Public ReadOnly Property Name As String Implements IPinInfo.Name
        Get
            Return m_Name
        End Get
    End Property

    Public ReadOnly Property Direction As Integer Implements IPinInfo.Direction
        Get
            Return m_Direction
        End Get
    End Property

    Public ReadOnly Property MediaTypes As IAMCollection Implements IPinInfo.MediaTypes
        Get
            Return m_MediaType
        End Get
    End Property

    ''' <summary>Joins this output pin to an input pin; both must be free.</summary>
    Public Sub ConnectDirect(ByVal ppPin As Object) Implements IPinInfo.ConnectDirect
        ' Media types are never compared, so any free output pin joins any free input pin;
        ' DirectShow's ConnectDirect fails when the two pins agree on no media type.
        Dim other As PinInfo = TryCast(ppPin, PinInfo)
        If other Is Nothing OrElse m_Direction <> 1 OrElse other.Direction <> 0 Then
            Throw New COMException("Cannot connect pins of these directions.", &H80040208)
        End If
        If ConnectedTo IsNot Nothing OrElse other.ConnectedTo IsNot Nothing Then
            Throw New COMException("The pin is already connected.", &H80040204)
        End If
        ConnectedTo = other
        other.ConnectedTo = Me
    End Sub

    ''' <summary>Adds the renderer for this output pin's major type and connects it.</summary>
    Public Sub Render() Implements IPinInfo.Render
        ' The renderer is chosen by major type alone and wired straight to this pin whatever the
        ' subtype, with no decoder between; DirectShow's Render adds the intermediate filters a
        ' stream needs.
        Dim renderer As String
        If m_MediaType.Type = FilgraphManager.Video Then
            renderer = FilgraphManager.VideoRenderer
        ElseIf m_MediaType.Type = FilgraphManager.Audio Then
            renderer = FilgraphManager.AudioRenderer
        Else
            Throw New COMException("No combination of filters renders this stream.", &H80040218)
        End If
        If ConnectedTo IsNot Nothing Then Throw New COMException("The pin is already connected.", &H80040204)
        Dim filter As IFilterInfo = m_Filter.Graph.AddRenderer(renderer)
        For Each pin As IPinInfo In filter.Pins
            ConnectDirect(pin)
        Next
    End Sub
End Class

''' <summary>A pin's one media type, and the collection that holds it.</summary>
Friend Class MediaTypeInfo
    Implements IMediaTypeInfo, IAMCollection

    Private ReadOnly m_Type As String
    Private ReadOnly m_Subtype As String

    Public Sub New(ByVal majorType As String, ByVal subtype As String)
        m_Type = majorType
        m_Subtype = subtype
    End Sub

    Public ReadOnly Property Type As String Implements IMediaTypeInfo.Type
        Get
            Return m_Type
        End Get
    End Property

    Public ReadOnly Property Subtype As String Implements IMediaTypeInfo.Subtype
        Get
            Return m_Subtype
        End Get
    End Property

    Public Sub Item(ByVal lItem As Integer, ByRef ppUnk As Object) Implements IAMCollection.Item
        If lItem <> 0 Then Throw New COMException("No such item.", &H80070057)
        ppUnk = Me
    End Sub
End Class
