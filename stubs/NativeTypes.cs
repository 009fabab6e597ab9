// Stand-in: opaque declarations of the outside native types that the filter parts name (Win32,
// COM, ATL, the C++ library, the DirectShow base classes, the C runtime). The real types live in
// the filters' native half; here they have no members and are only pointed to. Linked into each
// filter part.
#pragma warning disable CS0169, CS0649

internal struct _bstr_t { internal struct Data_t { } }
internal struct _variant_t { }
internal struct tagVARIANT { }
internal struct HWND__ { }
internal struct HINSTANCE__ { }
internal struct HKEY__ { }
/// <summary>
/// This stub's _GUID has no fields and a size of one byte, unlike the Windows GUID, which holds
/// four fields in 16 bytes.
/// </summary>
internal struct _GUID { }
internal struct _RTL_CRITICAL_SECTION { }
internal struct _OSVERSIONINFOA { }
internal struct _s__ThrowInfo { }
internal struct _SECURITY_ATTRIBUTES { }
internal struct _OVERLAPPED { }
internal struct _SP_DEVINFO_DATA { }
internal struct _SP_DEVICE_INTERFACE_DATA { }
internal struct _SP_DEVICE_INTERFACE_DETAIL_DATA_A { }
internal struct _iobuf { }
/// <summary>
/// This stub's tagRECT is empty, unlike the Windows RECT, which holds four 32-bit edge coordinates.
/// </summary>
internal struct tagRECT { }
internal struct exception { }
internal struct IUnknown { }
internal struct IPin { }
internal struct IEnumPins { }
internal struct IMediaSample { }
internal struct IMediaSamplePtr { }
internal struct IMediaSeeking { }
internal struct IAsyncReader { }
internal struct tagQuality { }
internal struct _AMMediaType { }
internal struct _AMOVIESETUP_FILTER { }
internal struct CUnknown { }
internal struct CBaseFilter { }
internal struct CBasePin { }
internal struct CBaseInputPin { }
internal struct CBaseOutputPin { }
internal struct COutputQueue { }
internal struct CMediaType { }
internal struct CAMThread { }
internal struct CCritSec { }
internal struct CAutoLock { }

namespace ATL
{
    internal struct CAtlBaseModule { }
    internal struct CAtlException { }
    internal struct CAtomArray { }
    internal struct CComBSTR { }
    internal struct CComCriticalSection { }
    internal struct CComPtrBase_IAsyncReader { }
    internal struct CComPtr_IAsyncReader { }
    internal struct CComVariant { }
    internal struct CH264UtilAutoPtr { }
    internal struct CHandle { }
    internal struct CRegKey { }
    internal struct NoAddRefRelease_IAsyncReader { }
    internal struct _ATL_WIN_MODULE70 { }
}

namespace std
{
    internal struct UIntAllocator { }
    internal struct UIntVector { internal struct iterator { } internal struct const_iterator { } }
    internal struct UIntVectorVal { }
    internal struct ULongAllocator { }
    internal struct ULongVector { internal struct iterator { } internal struct const_iterator { } }
    internal struct ULongVectorVal { }
    internal struct _Scalar_ptr_iterator_tag { }
    internal struct _String_base { }
    internal struct allocator_char { }
    internal struct basic_string { }
    internal struct logic_error { }
    internal struct string_allocator { }
    internal struct string_val { }
}
