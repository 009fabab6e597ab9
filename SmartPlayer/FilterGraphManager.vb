Public Class FilterGraphManager
    ''' <summary>Graph states</summary>
    Public Enum GraphState
        StateStopped = 0
        StatePaused = 1
        StateRunning = 2
    End Enum
    Private m_GraphState As GraphState

    Const INPUT As Integer = 0
    Const OUTPUT As Integer = 1
    Const INFINITE As Integer = -1
    Const strSplitterVideoOutPin As String = "Video"
    Const strSplitterAudioOutPin As String = "Audio"

    Const GUIDMediaType_Stream As String = "{E436EB83-524F-11CE-9F53-0020AF0BA770}"
    Const GUIDMediaType_Audio As String = "{73647561-0000-0010-8000-00AA00389B71}"
    Const GUIDMediaType_Video As String = "{73646976-0000-0010-8000-00AA00389B71}"

    Const GUIDQBoxFileBasedFilter As String = "{D06C888C-E4CE-4340-867D-699DD9D4B9DA}"
    Const GUIDMediaSubType_SmartCapture As String = "{01C08AAB-02EF-42bd-BD15-EAE022BF8C8B}"
    Const GUIDMP4DemuxFilter As String = "{C95C3117-5235-4B8E-86A5-21886B49A3E4}"
    Const GUIDMediaSubType_MPG As String = "{88093989-BAE4-43e3-8A2D-8CB4CD1FAE98}"
    Const GUIDMediaSubType_H264 As String = "{31435641-0000-0010-8000-00aa00389b71}"
    Const GUIDMediaSubType_AAC_1 As String = "{000000FF-0000-0010-8000-00AA00389B71}"
    Const GUIDMediaSubType_AAC_2 As String = "{0000AAC0-0000-0010-8000-00AA00389B71}"
    Const GUIDMediaSubType_MP3_1 As String = "{00000050-0000-0010-8000-00AA00389B71}"
    Const GUIDMediaSubType_MP3_2 As String = "{E436EB87-524F-11CE-9F53-0020AF0BA770}"
    Const GUIDMediaSubType_WAVE As String = "{E436EB8B-524F-11CE-9F53-0020AF0BA770}"

    Const GUIDMediaSubType_WMA_Audio As String = "{00000161-0000-0010-8000-00AA00389B71}"
    Const GUIDMediaSubType_WMA_Video As String = "{31564D57-0000-0010-8000-00AA00389B71}"

    Const GUIDMediaSubType_MPEGI As String = "{E436EB85-524F-11CE-9F53-0020AF0BA770}"

    Const GUIDMediaSubType_MPEGI_Video As String = "{E436EB81-524F-11CE-9F53-0020AF0BA770}"


    ''' <summary>
    ''' This is public so callers can pass it to BuildCustomGraph to use a registered source
    ''' filter instead of opening m_strQBoxFilePath.
    ''' </summary>
    Public Const strSmartCaptureSourceFilter As String = "FastVDO-SmartCapture QBoxSplitter"
    Const QBoxFileBasedFilter As String = "FastVDO QBoxSplitter"
    Const MP4DemuxFilter As String = "FastVDO MP4 Filter"
    Const MPGDemuxFilter As String = "FastVDO MPEG2-TS Splitter"
    Const WAVDemuxFilter As String = "Wave Parser"
    Const MPEGIDemuxFilter As String = "MPEG-I Stream Splitter"
    Const H264TransformFilter As String = "FastVDO H.264 Transform Filter"
    Const AACTransformFilter As String = "FastVDO AACDec Transform Filter"
    Const MP3TransformFilter As String = "MPEG Layer-3 Decoder"
    Const WMAAudioTransformFilter As String = "WMAudio Decoder DMO"
    Const WMAVideoTransformFilter As String = "ffdshow MPEG-4 Video Decoder"
    Const MPEGIVideoTransformFilter As String = "MPEG Video Decoder"

    Dim m_DemuxFiltersTable As New System.Collections.Hashtable
    Dim m_TransFiltersTable As New System.Collections.Hashtable

    Dim m_pSourceFilter As QuartzTypeLib.IFilterInfo
    Dim m_pSourceOutPin As QuartzTypeLib.IPinInfo

    Dim m_pDemuxFilter As QuartzTypeLib.IFilterInfo
    Dim m_pDemuxInputPin As QuartzTypeLib.IPinInfo
    Dim m_pDemuxAudioOutPin As QuartzTypeLib.IPinInfo
    Dim m_pDemuxVideoOutPin As QuartzTypeLib.IPinInfo

    Dim m_pTransFilter As QuartzTypeLib.IFilterInfo
    Dim m_pTransInputPin As QuartzTypeLib.IPinInfo
    Dim m_pTransOutputPin As QuartzTypeLib.IPinInfo

    Dim m_MediaTypes As QuartzTypeLib.IAMCollection
    Dim m_MediaType As QuartzTypeLib.IMediaTypeInfo
    Dim m_MediaPosition As QuartzTypeLib.IMediaPosition

    Public m_objMediaControl As QuartzTypeLib.FilgraphManager
    Dim m_pMediaEvent As QuartzTypeLib.IMediaEvent

    Public m_strQBoxFilePath As String

    Public Sub New()
        '// Add demux filters to demux filter table
        m_DemuxFiltersTable.Add(GUIDQBoxFileBasedFilter.ToUpper, QBoxFileBasedFilter)
        m_DemuxFiltersTable.Add(GUIDMP4DemuxFilter.ToUpper, MP4DemuxFilter)
        m_DemuxFiltersTable.Add(GUIDMediaSubType_MPG.ToUpper, MPGDemuxFilter)
        m_DemuxFiltersTable.Add(GUIDMediaSubType_MPEGI, MPEGIDemuxFilter)

        '// Add transform filters to transform filter table
        m_TransFiltersTable.Add(GUIDMediaSubType_H264.ToUpper, H264TransformFilter)
        m_TransFiltersTable.Add(GUIDMediaSubType_AAC_1.ToUpper, AACTransformFilter)
        m_TransFiltersTable.Add(GUIDMediaSubType_AAC_2.ToUpper, AACTransformFilter)
        m_TransFiltersTable.Add(GUIDMediaSubType_MP3_1.ToUpper, MP3TransformFilter)
        m_TransFiltersTable.Add(GUIDMediaSubType_MP3_2.ToUpper, MP3TransformFilter)
        ' The WAVE subtype maps to a parser, not a decoder, so a WAVE pin is connected to it
        ' like any other transform step.
        m_TransFiltersTable.Add(GUIDMediaSubType_WAVE, WAVDemuxFilter)
        m_TransFiltersTable.Add(GUIDMediaSubType_WMA_Audio, WMAAudioTransformFilter)
        m_TransFiltersTable.Add(GUIDMediaSubType_WMA_Video, WMAVideoTransformFilter)
        m_TransFiltersTable.Add(GUIDMediaSubType_MPEGI_Video, MPEGIVideoTransformFilter)
    End Sub

    ''' <summary>Get the filter by matching filter name</summary>
    Public Function GetFilter(ByVal strFilterName As String) As QuartzTypeLib.IFilterInfo
        Dim pRegFilterInfo As QuartzTypeLib.IRegFilterInfo
        Dim pFilter As QuartzTypeLib.IFilterInfo

        ' Calling Filter on a registered filter creates an instance and adds it to this graph,
        ' so m_objMediaControl must already be created. If no name matches, pFilter stays
        ' Nothing and Nothing is returned without a message.
        For Each pRegFilterInfo In m_objMediaControl.RegFilterCollection
            If pRegFilterInfo.Name = strFilterName Then
                Try
                    pRegFilterInfo.Filter(pFilter)
                    Exit For
                Catch ex As Exception
                    MsgBox("Could not find filter: " & strFilterName & " ", MsgBoxStyle.Information, "Missing filter")
                    If Not pRegFilterInfo Is Nothing Then
                        pRegFilterInfo = Nothing
                    End If
                    Return Nothing
                End Try
            End If
        Next pRegFilterInfo

        Return pFilter
    End Function

    ''' <summary>Get the pin matching the pin name from a given filter</summary>
    Public Function GetPin(ByVal filter As QuartzTypeLib.IFilterInfo, ByVal strPinName As String) As QuartzTypeLib.IPinInfo
        'Returns an IPinInfo interface used to represent a pin on a filter.
        Dim pin As QuartzTypeLib.IPinInfo
        Dim ret_pin As QuartzTypeLib.IPinInfo

        If Not filter Is Nothing Then
            If Not filter.Pins Is Nothing Then
                For Each pin In filter.Pins
                    ' There is no early exit, so when several pins share the name, the last
                    ' one wins. When none match, the result is Nothing.
                    If pin.Name = strPinName Then
                        ret_pin = pin
                    End If
                Next
            End If
        End If

        Return ret_pin
    End Function

    ''' <summary>Get the count of pins for a given filter</summary>
    Public Function GetPinCount(ByVal filter As QuartzTypeLib.IFilterInfo) As Integer
        Dim iCount As Integer = 0

        '//Get the pin count of the splitter filter
        If Not filter Is Nothing Then
            If Not filter.Pins Is Nothing Then
                Dim pin As QuartzTypeLib.IPinInfo
                For Each pin In filter.Pins
                    iCount = iCount + 1
                Next
            End If
        End If
        Return iCount
    End Function

    ''' <summary>Get the either the input pin or the output pin of the filter. 0 for input and 1 for output pin</summary>
    Public Function GetPin(ByVal filter As QuartzTypeLib.IFilterInfo, ByVal iDirection As Integer) As QuartzTypeLib.IPinInfo
        'Returns an IPinInfo interface used to represent a pin on a filter.
        Dim pin As QuartzTypeLib.IPinInfo
        Dim ret_pin As QuartzTypeLib.IPinInfo

        If Not filter Is Nothing Then
            If Not filter.Pins Is Nothing Then
                For Each pin In filter.Pins
                    ' Returns the last pin with the given direction (INPUT = 0, OUTPUT = 1),
                    ' not the first.
                    If pin.Direction = iDirection Then
                        ret_pin = pin
                    End If
                Next
            End If
        End If

        Return ret_pin
    End Function

    ''' <summary>Get the either the input pin or the output pin of the filter. 0 for input and 1 for output pin. Also get the pin on the iPinNo position of the pins collection</summary>
    Public Function GetPin(ByVal filter As QuartzTypeLib.IFilterInfo, ByVal iDirection As Integer, ByVal iPinNo As Integer) As QuartzTypeLib.IPinInfo
        Dim iCount As Integer = 0

        'Returns an IPinInfo interface used to represent a pin on a filter.
        Dim pin As QuartzTypeLib.IPinInfo
        Dim ret_pin As QuartzTypeLib.IPinInfo

        If Not filter Is Nothing Then
            If Not filter.Pins Is Nothing Then
                For Each pin In filter.Pins
                    If pin.Direction = iDirection Then
                        ' iPinNo counts only pins of the requested direction. For example,
                        ' with pins [in, out, out], direction OUTPUT and iPinNo 1 return the
                        ' third pin. An index beyond the matches returns Nothing.
                        If iCount = iPinNo Then
                            ret_pin = pin
                        End If
                        iCount = iCount + 1
                    End If

                Next
            End If
        End If

        Return ret_pin
    End Function

    ''' <summary>Create a linear graph with passed output pin.</summary>
    Private Function BuildLinearGraph(ByRef pPrevOutPin As QuartzTypeLib.IPinInfo, ByVal strSubtype As String) As Boolean
        Dim strTransFilterName As String
        Dim bStatus As Boolean

        ' Hashtable keys are compared case-sensitively and the subtype is used exactly as
        ' passed, so it matches only when its case equals the stored key. A missing key yields
        ' Nothing rather than an exception.
        strTransFilterName = m_TransFiltersTable.Item(strSubtype)
        If strTransFilterName Is Nothing Then
            Return False 'strTransFilterName was not found in the TransFiltersTable.
        End If

        m_pTransFilter = GetFilter(strTransFilterName)
        If m_pTransFilter Is Nothing Then
            MsgBox("Unable to get " & strTransFilterName, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Filter not found")
            Return False
        End If

        m_pTransInputPin = GetPin(m_pTransFilter, INPUT)
        Try
            pPrevOutPin.ConnectDirect(m_pTransInputPin)
        Catch ex As Exception
            If strTransFilterName <> MP3TransformFilter Then
                MsgBox("Error connecting to filter - " & strTransFilterName, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Connection error")
                Return False
            Else
                m_pTransInputPin = Nothing
            End If
        End Try

        If strTransFilterName = MP3TransformFilter And m_pTransInputPin Is Nothing Then
            Try
                ' Render lets the graph manager choose any intermediate filters and the
                ' renderer itself. The decoder added by GetFilter may then be left
                ' unconnected.
                pPrevOutPin.Render()
                bStatus = True
            Catch ex As Exception
                MsgBox("Error connecting to filter - " & strTransFilterName, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Connection error")
                bStatus = False
            End Try

        Else
            m_pTransOutputPin = GetPin(m_pTransFilter, OUTPUT)
            If m_pTransOutputPin Is Nothing Then
                Return False
            End If
            Try
                ' Rendering the decoder output lets the graph manager add the renderer.
                ' Without it, the decoded stream has no sink.
                m_pTransOutputPin.Render()
            Catch ex As Exception
                MsgBox("Unable to get data from device. Please try playing again ", MsgBoxStyle.Critical, "Error rendering")
                Return False
            End Try
            Return True
        End If

        Return bStatus
    End Function

    '''<summary>Insert the demux filter for the subtype and build the graph on its audio and video output pins.</summary>
    Private Function BuildDemuxGraph(ByVal strSubtype As String) As Boolean
        Dim bStatus As Boolean
        Dim strDeMuxFilterName As String

        strDeMuxFilterName = m_DemuxFiltersTable.Item(strSubtype.ToUpper)
        If strDeMuxFilterName Is Nothing Then
            MsgBox("Unable to find filter, Please install necessary source filter", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Could not find filter")
            Return False 'strDeMuxFilterName was not found in the DemuxFiltersTable.
        End If

        m_pDemuxFilter = GetFilter(strDeMuxFilterName)
        If m_pDemuxFilter Is Nothing Then
            Return False
        End If

        m_pDemuxInputPin = GetPin(m_pDemuxFilter, INPUT)

        Try
            'Connect the source's output pin to the Demultiplexer input pin
            m_pSourceOutPin.ConnectDirect(m_pDemuxInputPin)
        Catch ex As Exception
            Return False
        End Try

        '//Get the Audio and Video ouput pins of the demux filter
        m_pDemuxVideoOutPin = GetPin(m_pDemuxFilter, strSplitterVideoOutPin)
        m_pDemuxAudioOutPin = GetPin(m_pDemuxFilter, strSplitterAudioOutPin)

        If m_pDemuxVideoOutPin Is Nothing And m_pDemuxAudioOutPin Is Nothing Then
            Return False
        End If


        If Not m_pDemuxVideoOutPin Is Nothing Then
            'Check Media type and see if we should insert Decoder Filter
            '    Note: We assume that there is only ONE media type.
            m_MediaTypes = m_pDemuxVideoOutPin.MediaTypes
            ' Only the first media type of the pin is read. The subtype of that entry alone
            ' decides the decoder.
            m_MediaTypes.Item(0, m_MediaType)
            Dim strMediaType As String = m_MediaType.Type
            Dim strMediaSubType As String = m_MediaType.Subtype

            ' Video is built before audio. A video failure returns before the audio pin is
            ' tried.
            bStatus = BuildLinearGraph(m_pDemuxVideoOutPin, strMediaSubType)
            If bStatus = False Then
                Return False
            End If
        End If


        If Not m_pDemuxAudioOutPin Is Nothing Then
            'Check Media type and see if we should insert Decoder Filter
            '    Note: We assume that there is only ONE media type.
            m_MediaTypes = m_pDemuxAudioOutPin.MediaTypes
            m_MediaTypes.Item(0, m_MediaType)
            Dim strMediaType As String = m_MediaType.Type
            Dim strMediaSubType As String = m_MediaType.Subtype

            bStatus = BuildLinearGraph(m_pDemuxAudioOutPin, strMediaSubType)
            If bStatus = False Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>Build the graph from the source file, or from the named source filter when one is given.
    ''' The source filter's output pins are connected to the matching demux or transform filters.
    ''' </summary>
    Public Function BuildCustomGraph(Optional ByVal strSourceFilter As String = Nothing) As Boolean
        Dim bStatus As Boolean
        Dim lPinCount As Integer
        Dim strSubType As String
        Dim bAudioPinStatus As Boolean, bVideoPinStatus As Boolean

        ' Any previous graph is torn down first, so only one graph exists per instance at a
        ' time.
        If Not m_objMediaControl Is Nothing Then
            '//There is another preview in progress. Free all allocated memory and invoke this function.
            DeleteGraph()
        End If

        m_objMediaControl = New QuartzTypeLib.FilgraphManager

        Try
            If strSourceFilter Is Nothing Then
                '//Create the source filter using the file being opened
                m_objMediaControl.AddSourceFilter(m_strQBoxFilePath, m_pSourceFilter)
            Else
                m_pSourceFilter = GetFilter(strSourceFilter)
                If m_pSourceFilter Is Nothing Then
                    Return False
                End If
            End If


        Catch ex As Exception
            Return False
        End Try

        If m_pSourceFilter Is Nothing Then
            Return False
        End If

        lPinCount = GetPinCount(m_pSourceFilter)

        '//Smart Capture BaseDemux filter seems to have two output pins. So modified this part. Other filters may have only one output pin.
        If lPinCount < 1 Then
            Return False
        End If

        ' This compares the total pin count, not the output pin count. A filter with one input
        ' and one output also takes this path, and then the second GetPin call below returns
        ' Nothing.
        If lPinCount = 2 Then
            bAudioPinStatus = False
            bVideoPinStatus = False
            ' Index 0 is the first output pin in collection order. Input pins are not counted.
            m_pSourceOutPin = GetPin(m_pSourceFilter, OUTPUT, 0)
            If Not m_pSourceOutPin Is Nothing Then
                'Check Media type and see if we should insert Decoder Filter
                '//Note: We assume that there is only ONE media type.
                m_MediaTypes = m_pSourceOutPin.MediaTypes
                m_MediaType = Nothing
                m_MediaTypes.Item(0, m_MediaType)
                strSubType = m_MediaType.Subtype

                ' A failure on the first output pin aborts the whole build. A failure on the
                ' second pin is tolerated, and the method succeeds if either pin was built.
                bStatus = BuildLinearGraph(m_pSourceOutPin, strSubType)
                If bStatus = False Then
                    Return False
                Else
                    bAudioPinStatus = True
                End If
            Else
                bAudioPinStatus = False
            End If
            m_pSourceOutPin = GetPin(m_pSourceFilter, OUTPUT, 1)
            If Not m_pSourceOutPin Is Nothing Then
                'Check Media type and see if we should insert Decoder Filter
                '//Note: We assume that there is only ONE media type.
                m_MediaTypes = m_pSourceOutPin.MediaTypes
                m_MediaType = Nothing
                m_MediaTypes.Item(0, m_MediaType)
                strSubType = m_MediaType.Subtype

                bStatus = BuildLinearGraph(m_pSourceOutPin, strSubType)
                If bStatus = True Then
                    bVideoPinStatus = True
                End If
            Else
                bVideoPinStatus = False
            End If

            If bAudioPinStatus = False And bVideoPinStatus = False Then
                MsgBox("Unable to get both output pins of the demux filter", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Pins not found")
                Return False
            Else
                Return True
            End If
        End If

        m_pSourceOutPin = GetPin(m_pSourceFilter, OUTPUT)
        If m_pSourceOutPin Is Nothing Then
            MsgBox("Unable to get output pin of the source filter", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Pin not found")
            Return False
        End If

        m_MediaTypes = m_pSourceOutPin.MediaTypes
        m_MediaTypes.Item(0, m_MediaType)

        Dim strInputMediaType As String = m_MediaType.Type
        Dim strInputSubType As String = m_MediaType.Subtype

        ' The demux table is checked with the subtype as reported by the pin, but the
        ' transform table with an upper-cased copy. The upper-cased copy is not what gets
        ' passed on to BuildLinearGraph.
        If m_DemuxFiltersTable.Contains(strInputSubType) = True Then
            bStatus = BuildDemuxGraph(strInputSubType)
        ElseIf m_TransFiltersTable.Contains(strInputSubType.ToUpper) = True Then
            bStatus = BuildLinearGraph(m_pSourceOutPin, strInputSubType)
        Else
            'we could not find any filters {either demux/decode} matching the input mediatype/subtype.
            Return False
        End If

        Return bStatus
    End Function


    ''' <summary>When the file is fully processed, then delete all allocated memory </summary>
    Public Sub DeleteGraph()
        ' DeleteGraph assumes a graph exists. Callers must check m_objMediaControl first, as
        ' BuildCustomGraph does.
        m_objMediaControl.Stop()

        Try
            Dim ret As Integer
            ' INFINITE (-1) makes the wait have no timeout. Errors from the wait or the
            ' releases below are ignored so teardown always reaches the field resets.
            CType(m_objMediaControl, Object).WaitForCompletion(INFINITE, ret)
        Catch ex As Exception

        End Try

        Try
            Runtime.InteropServices.Marshal.ReleaseComObject(m_objMediaControl)
            Runtime.InteropServices.Marshal.ReleaseComObject(m_pMediaEvent)
        Catch ex As Exception

        End Try

        m_objMediaControl = Nothing
        m_pMediaEvent = Nothing
        m_pSourceFilter = Nothing
        m_pSourceOutPin = Nothing

        m_pDemuxFilter = Nothing
        m_pDemuxInputPin = Nothing
        m_pDemuxAudioOutPin = Nothing
        m_pDemuxVideoOutPin = Nothing

        m_MediaTypes = Nothing
        m_MediaType = Nothing

        m_pTransFilter = Nothing
        m_pTransInputPin = Nothing
        m_pTransOutputPin = Nothing

    End Sub

    ''' <summary>Stop the preview and set the current position to 0</summary>
    Public Sub StopGraph()
        If m_objMediaControl Is Nothing Then
            m_GraphState = GraphState.StateStopped
            Exit Sub
        End If

        ' m_GraphState reflects only the calls made through this class, not the graph's actual
        ' state. If they differ, Stop may be skipped.
        If m_GraphState <> GraphState.StateStopped Then
            m_objMediaControl.Stop()
        End If

        Try
            ' Assigning to IMediaPosition queries the graph manager for that interface. The
            ' reference is dropped again below.
            m_MediaPosition = m_objMediaControl
            If Not m_MediaPosition Is Nothing Then
                ' Rewinding to 0 makes the next RunGraph start from the beginning. Failure to
                ' obtain or set the position is ignored.
                m_MediaPosition.CurrentPosition = 0
            End If
        Catch ex As Exception
        End Try
        m_MediaPosition = Nothing

        m_GraphState = GraphState.StateStopped
    End Sub

    ''' <summary>Get the graph possible states.</summary>
    Public Function GetGraphState() As GraphState
        Return m_GraphState
    End Function

    ''' <summary>Pause the preview</summary>
    Public Sub PauseGraph()
        ' This requires a built graph; with no graph the call throws before the state changes.
        m_objMediaControl.Pause()
        m_GraphState = GraphState.StatePaused
    End Sub

    ''' <summary>Run the preview</summary>
    Public Sub RunGraph()
        ' The state is updated only after Run returns. If Run throws, m_GraphState keeps its
        ' previous value.
        m_objMediaControl.Run()
        m_GraphState = GraphState.StateRunning
    End Sub

    ''' <summary>Get the duration of the media file</summary>
    Public Function GetDuration() As Long
        Dim lDuration As Long
        Dim pMedia As QuartzTypeLib.IMediaPosition
        pMedia = m_objMediaControl

        Try
            ' IMediaPosition.Duration is in seconds as a Double. The Long conversion rounds to
            ' the nearest whole second, so 12.6 s gives 13 and 12.5 s gives 12 (ties go to
            ' even).
            lDuration = pMedia.Duration
        Catch ex As Exception
            Throw ex
        End Try

        Return lDuration
    End Function

    ''' <summary>Get the current position of the media file</summary>
    Public Function GetCurrentPos() As Long
        Dim lDuration As Long
        Dim pMedia As QuartzTypeLib.IMediaPosition
        pMedia = m_objMediaControl

        Try
            ' The position is truncated to whole seconds in the same way as the duration, so
            ' sub-second positions are lost.
            lDuration = pMedia.CurrentPosition

        Catch ex As Exception
            Throw ex
        End Try

        Return lDuration
    End Function

    ''' <summary>Set the current position of the media file</summary>
    Public Sub SetCurrentPos(ByVal lSec As Long)
        Dim pMedia As QuartzTypeLib.IMediaPosition
        pMedia = m_objMediaControl
        Try
            ' lSec is in seconds. Only whole-second seeks are possible through this method.
            pMedia.CurrentPosition = lSec
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class
