/*
 * Declares the native routines this module binds to and implements many small helpers over raw
 * native memory: reference-counted string and variant copies, handle and key holders that hand
 * ownership to the copy, critical-section locks, a bit reader for Exp-Golomb codes, a tree of
 * atoms with big-endian readers, and the filter and pin methods of a media filter with one input
 * pin and up to two output pins. Every object is reached through fixed byte offsets, and pointers
 * are stored as 32-bit ints, so each offset must match the native layout exactly. A worker thread
 * on the input pin parses the file and then delivers end of stream to the output queues. Seek
 * calls on an output pin go to FilterSeek. Atoms gain their children lazily when first queried and
 * are released with FreeAtomTree.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

[SuppressUnmanagedCodeSecurity]
internal partial class Module
{
    /// <summary>
    /// Each extern below has no managed body and binds to a native routine. PreserveSig keeps
    /// HRESULT and BOOL results as plain ints, so the helpers in this class check the sign or the
    /// zero value themselves instead of catching exceptions.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public extern static void _com_issue_error(int hr);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int InterlockedIncrement(int* target);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int VariantCopy(tagVARIANT* destination, tagVARIANT* source);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void VariantInit(tagVARIANT* variant);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void delete(void* memory);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void* LocalFree(void* memory);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void* @new(uint size);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int InterlockedExchange(int* target, int value);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static uint GetACP();

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int GetLocaleInfoA(uint locale, uint infoType, sbyte* data, int dataSize);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static uint GetThreadLocale();

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int GetVersionExA(_OSVERSIONINFOA* versionInfo);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void RaiseException(uint exceptionCode, uint exceptionFlags, uint argumentCount, uint* arguments);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void _CxxThrowException(void* exceptionObject, _s__ThrowInfo* throwInfo);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void InitializeCriticalSection(_RTL_CRITICAL_SECTION* criticalSection);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void DeleteCriticalSection(_RTL_CRITICAL_SECTION* criticalSection);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static uint SysStringByteLen(ushort* bstr);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static ushort* SysAllocStringByteLen(sbyte* text, uint length);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void free(void* memory);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int UnregisterClassA(sbyte* className, HINSTANCE__* instance);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public extern static void UnmanagedRoutine1();

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void EnterCriticalSection(_RTL_CRITICAL_SECTION* criticalSection);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void LeaveCriticalSection(_RTL_CRITICAL_SECTION* criticalSection);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public extern static int AMovieDllRegisterServer2(int registerServer);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int DllEntryPoint(HINSTANCE__* instance, uint reason, void* reserved);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void MediaTypeDestruct(CMediaType* mediaType);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BaseFilterEnumPins(CBaseFilter* filter, IEnumPins* * enumerator);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BaseFilterPause(CBaseFilter* filter);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BaseFilterStop(CBaseFilter* filter);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void* malloc(uint size);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int CopyRect(tagRECT* destination, tagRECT* source);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int SetRect(tagRECT* rect, int left, int top, int right, int bottom);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static byte* MediaTypeAllocFormatBuffer(CMediaType* mediaType, uint length);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void MediaTypeSetSampleSize(CMediaType* mediaType, uint size);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void MediaTypeSetTemporalCompression(CMediaType* mediaType, int compressed);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void MediaTypeSetType(CMediaType* mediaType, _GUID* guid);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void MediaTypeSetSubtype(CMediaType* mediaType, _GUID* guid);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void MediaTypeSetFormatType(CMediaType* mediaType, _GUID* guid);

    [SpecialName]
    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static CMediaType* MediaTypeConstruct(CMediaType* mediaType);

    [SpecialName]
    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static CBaseFilter* BaseFilterConstruct(CBaseFilter* filter, sbyte* name, IUnknown* outer, CCritSec* criticalSection, _GUID* classId, int* hr);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void BaseFilterDestruct(CBaseFilter* filter);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void UnmanagedRoutine2(void* p0);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public extern static void UnmanagedRoutine3();

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int memcmp(void* first, void* second, uint count);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int CloseHandle(void* handle);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static uint WaitForSingleObject(void* handle, uint milliseconds);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BaseInputPinActive(CBaseInputPin* pin);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BaseInputPinInactive(CBaseInputPin* pin);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BasePinSetMediaType(CBasePin* pin, CMediaType* mediaType);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static uint ThreadCallWorker(CAMThread* thread, uint request);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int ThreadCreate(CAMThread* thread);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void ThreadReply(CAMThread* thread, uint result);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static uint ThreadGetRequest(CAMThread* thread);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static uint GetCurrentThreadId();

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BaseInputPinNotify(CBaseInputPin* pin, tagQuality* quality);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BasePinReceiveConnection(CBasePin* pin, IPin* connector, _AMMediaType* mediaType);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void BaseInputPinDestruct(CBaseInputPin* pin);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void ThreadDestruct(CAMThread* thread);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BasePinCheckConnect(CBasePin* pin, IPin* connector);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BaseInputPinBreakConnect(CBaseInputPin* pin);

    [SpecialName]
    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static CAMThread* ThreadConstruct(CAMThread* thread);

    [SpecialName]
    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static CBaseInputPin* BaseInputPinConstruct(CBaseInputPin* pin, sbyte* objectName, CBaseFilter* filter, CCritSec* criticalSection, int* hr, ushort* pinName);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public extern static void UnmanagedRoutine4();

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void BasePinDestruct(CBasePin* pin);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int MediaTypeEquals(CMediaType* mediaType, CMediaType* other);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static CMediaType* MediaTypeAssign(CMediaType* mediaType, CMediaType* source);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void OutputQueueDestruct(COutputQueue* queue);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BaseOutputPinBreakConnect(CBaseOutputPin* pin);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void OutputQueueBeginFlush(COutputQueue* queue);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void OutputQueueEndFlush(COutputQueue* queue);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void OutputQueueEndOfStream(COutputQueue* queue);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BasePinNonDelegatingQueryInterface(CBasePin* pin, _GUID* iid, void* * result);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int GetInterface(IUnknown* unknown, void* * result);

    [SpecialName]
    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static CBaseOutputPin* BaseOutputPinConstruct(CBaseOutputPin* pin, sbyte* objectName, CBaseFilter* filter, CCritSec* criticalSection, int* hr, ushort* pinName);

    [SpecialName]
    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static COutputQueue* OutputQueueConstruct(COutputQueue* queue, IPin* inputPin, int* hr, int autoDetect, int useQueue, int batchSize, int batchExact, int listSize, uint priority, bool flushingOptimization);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int BaseOutputPinActive(CBaseOutputPin* pin);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int OutputQueueReceive(COutputQueue* queue, IMediaSample* sample);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public extern static void UnmanagedRoutine5();

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public extern static void exit(int status);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public extern static void UnmanagedRoutine6();

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int UnmanagedRoutine7(void* p0, uint p1, void* p2);

    /// <summary>
    /// Declared here but implemented natively. The Exp-Golomb helpers below call it whenever the
    /// bit count at offset 4 reaches zero or the refill flag at offset 8 is set.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void ExpGolombLoadNextByte(CExpGolomb* expGolomb);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int ExpGolombReadBits(CExpGolomb* expGolomb, int count);

    /// <summary>
    /// Fills the child list and the child count at offset 24 of the atom it is given. FindChildAtom
    /// and GetChildAtomCount call it only while that count is still 0.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void FilterScanChildAtoms(CMP4Filter* filter, tAtom* atom, uint p2);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void InputPinReadBytes(CMP4InputPin* pin, uint offset, uint count, byte* buffer);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static CMP4Filter* FilterConstruct(CMP4Filter* filter, IUnknown* outer, int* hr);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static int FilterSeek(CMP4Filter* filter, long position);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void FilterDeliverEndOfStream(CMP4Filter* filter);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void FilterParseFile(CMP4Filter* filter);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void InputPinStart(CMP4InputPin* pin);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public unsafe extern static void InputPinExit(CMP4InputPin* pin);

    [MethodImpl(MethodImplOptions.PreserveSig|MethodImplOptions.Unmanaged)]
    public extern static void AtlThrow(int hr);

    /// <summary>
    /// Only negative HRESULTs count as failures. S_OK and S_FALSE (1) both pass through, and any
    /// negative value is handed to _com_issue_error, which does not return normally.
    /// </summary>
    public static void CheckError(int hr)
    {
        if (hr < 0)
        {
            _com_issue_error(hr);
        }
    }

    /// <summary>
    /// Shares the data block rather than duplicating the string. The copy gets the same pointer,
    /// and the count at data+8 goes up by one so that both holders own a reference. A null block is
    /// copied as null, and no count is touched.
    /// </summary>
    [SpecialName]
    public unsafe static _bstr_t* BstrCopyConstruct(_bstr_t* h, _bstr_t* s)
    {
        int data = *(int*)s;
        *(int*)h = data;
        if (data != 0)
        {
            InterlockedIncrement((int*)(data + 8u));
        }
        return h;
    }

    /// <summary>
    /// Adds one reference to the shared block at offset 0, which does the same work as the copy
    /// constructor but without making a second holder. A null block is left as it is.
    /// </summary>
    public unsafe static void BstrAddRef(_bstr_t* h)
    {
        uint data = (uint)(*(int*)h);
        if (data != 0)
        {
            InterlockedIncrement((int*)(data + 8u));
        }
    }

    /// <summary>
    /// Increments the reference count at offset 8 of the block itself and returns the new count.
    /// This matches the offset the two methods above use.
    /// </summary>
    public unsafe static uint BstrDataAddRef(_bstr_t.Data_t* h)
    {
        return (uint)InterlockedIncrement((int*)((nint)h + 8));
    }

    /// <summary>
    /// VariantInit marks the destination as empty first, because VariantCopy clears the destination
    /// before it copies, and uninitialised memory there would be read as a live value. A failure is
    /// raised through _com_issue_error, whereas ComVariantCopyConstruct stores it in the variant
    /// instead.
    /// </summary>
    [SpecialName]
    public unsafe static _variant_t* VariantCopyConstruct(_variant_t* h, _variant_t* varSrc)
    {
        VariantInit((tagVARIANT*)h);
        int hr = VariantCopy((tagVARIANT*)h, (tagVARIANT*)varSrc);
        if (hr < 0)
        {
            _com_issue_error(hr);
        }
        return h;
    }

    /// <summary>
    /// Offset 8 is the refill flag, and it starts at 1 so that a read before ExpGolombSetBuffer
    /// asks for a load first. Offsets 4 and 12 start at 32. The buffer pointer (16), its length
    /// (20) and the position (24) start at zero until a buffer is attached.
    /// </summary>
    [SpecialName]
    public unsafe static CExpGolomb* ExpGolombConstruct(CExpGolomb* h)
    {
        *(int*)((nint)h + 8) = 1;
        *(sbyte*)((nint)h + 12) = 32;
        *(sbyte*)((nint)h + 4) = 32;
        *(int*)((nint)h + 16) = 0;
        *(int*)((nint)h + 20) = 0;
        *(int*)((nint)h + 24) = 0;
        *(sbyte*)((nint)h + 28) = 0;
        return h;
    }

    /// <summary>
    /// Clears the fields but frees nothing. The buffer at offset 16 was only copied in by
    /// ExpGolombSetBuffer, so it is forgotten here and is not owned.
    /// </summary>
    public unsafe static void ExpGolombDestruct(CExpGolomb* h)
    {
        *(int*)h = 0;
        *(sbyte*)((nint)h + 4) = 0;
        *(int*)((nint)h + 16) = 0;
        *(int*)((nint)h + 20) = 0;
        *(int*)((nint)h + 24) = 0;
    }

    /// <summary>
    /// The pointer and length are stored first because ExpGolombLoadNextByte reads from them. The
    /// flag is cleared only after that first load.
    /// </summary>
    public unsafe static void ExpGolombSetBuffer(CExpGolomb* h, byte** pInNAL, uint* cInNAL)
    {
        *(int*)((nint)h + 16) = *(int*)pInNAL;
        *(int*)((nint)h + 20) = *(int*)cInNAL;
        ExpGolombLoadNextByte(h);
        *(int*)((nint)h + 8) = 0;
    }

    /// <summary>
    /// Reads one unsigned Exp-Golomb code. It counts leading zero bits into offset 13, then reads
    /// that many more bits, and the value is 2^n + those bits − 1. For example, the bits 0 0 1 1 1
    /// give n = 2, the trailing bits 11 = 3, and 4 + 3 − 1 = 6. It returns 1 on success.
    /// </summary>
    public unsafe static int ExpGolombReadCode(CExpGolomb* h, uint* value)
    {
        *(sbyte*)((nint)h + 13) = 0;
        if (ExpGolombReadBits(h, 1) == 0)
        {
            do
            {
                // The bit count at offset 4 reaching zero means the current byte is used up. The
                // refill flag is set, and a new byte is loaded only while the position (24) has
                // not passed the length (20). Past the end the method returns 0 and leaves *value
                // unwritten.
                if (*(sbyte*)((nint)h + 4) == 0)
                {
                    *(int*)((nint)h + 8) = 1;
                    if ((uint)(*(int*)((nint)h + 24)) > (uint)(*(int*)((nint)h + 20)))
                    {
                        return 0;
                    }
                    ExpGolombLoadNextByte(h);
                }
                *(sbyte*)((nint)h + 13) = (sbyte)(*(byte*)((nint)h + 13) + 1);
            }
            while (ExpGolombReadBits(h, 1) == 0);
        }
        *(int*)value = (1 << *(byte*)((nint)h + 13)) + ExpGolombReadBits(h, *(byte*)((nint)h + 13)) - 1;
        return 1;
    }

    /// <summary>
    /// A pending refill left over from the previous read is done first. This way a code that starts
    /// on a fresh byte reads from it and not from the byte already used up.
    /// </summary>
    public unsafe static int ExpGolombReadUnsigned(CExpGolomb* h, uint* val)
    {
        if (*(int*)((nint)h + 8) != 0)
        {
            ExpGolombLoadNextByte(h);
        }
        return ExpGolombReadCode(h, val);
    }

    /// <summary>
    /// Maps the unsigned code onto a signed value: odd codes become positive and even codes become
    /// negative or zero. For example 1 gives 1, 2 gives −1, 3 gives 2, 4 gives −2, and 0 gives 0.
    /// When the read fails, *val is left unchanged and 0 is returned.
    /// </summary>
    public unsafe static int ExpGolombReadSigned(CExpGolomb* h, int* val)
    {
        if (*(int*)((nint)h + 8) != 0)
        {
            ExpGolombLoadNextByte(h);
        }
        bool read = ExpGolombReadCode(h, (uint*)val) != 0;
        if (read)
        {
            int code = *val;
            if (code % 2 != 0)
            {
                *val = (code + 1) / 2;
            }
            else
            {
                *val = code / -2;
            }
        }
        return read ? 1 : 0;
    }

    public unsafe static int ExpGolombGetRefillFlag(CExpGolomb* h)
    {
        return *(int*)((nint)h + 8);
    }

    /// <summary>
    /// Clears all eight ints of the object, then allocates a 32-byte decoder and stores it at
    /// offset 0. If the allocation returns null, offset 0 stays null. The try/finally frees the raw
    /// memory only if construction throws before the flag is set.
    /// </summary>
    [SpecialName]
    public unsafe static CH264Util* H264UtilConstruct(CH264Util* h)
    {
        *(int*)h = 0;
        *(int*)((nint)h + 4) = 0;
        *(int*)((nint)h + 8) = 0;
        *(int*)((nint)h + 12) = 0;
        *(int*)((nint)h + 16) = 0;
        *(int*)((nint)h + 20) = 0;
        *(int*)((nint)h + 24) = 0;
        *(int*)((nint)h + 28) = 0;
        CExpGolomb* memory = (CExpGolomb*)@new(32u);
        bool constructed = false;
        CExpGolomb* decoder;
        try
        {
            if (memory != null)
            {
                decoder = ExpGolombConstruct(memory);
                constructed = true;
            }
            else
            {
                decoder = null;
                constructed = true;
            }
        }
        finally
        {
            if (!constructed)
            {
                delete(memory);
            }
        }
        *(int*)h = (int)decoder;
        return h;
    }

    /// <summary>
    /// Destroys and deletes the decoder held at offset 0. The pointer is not cleared afterwards, so
    /// this must run only once for each object.
    /// </summary>
    public unsafe static void H264UtilDestruct(CH264Util* h)
    {
        CExpGolomb* decoder = (CExpGolomb*)(*(int*)h);
        if (decoder != null)
        {
            ExpGolombDestruct(decoder);
            delete(decoder);
        }
    }

    /// <summary>
    /// Bit 0 of n selects a delete after destruction, while any other bits are ignored. For
    /// example, n = 1 destroys and frees the object, and n = 0 only destroys it. The returned
    /// pointer is the one passed in, and after a delete it must not be used.
    /// </summary>
    public unsafe static void* ExpGolombDeletingDestruct(CExpGolomb* h, uint n)
    {
        ExpGolombDestruct(h);
        if ((n & 1) != 0)
        {
            delete(h);
        }
        return h;
    }

    /// <summary>
    /// Stores only the pointer and the length at offsets 24 and 28. Nothing is copied or checked,
    /// so the caller must keep the buffer alive while it is in use.
    /// </summary>
    public unsafe static void H264UtilSetBuffer(CH264Util* h, byte** pIBuffer, uint* cIBuffer)
    {
        *(int*)((nint)h + 24) = *(int*)pIBuffer;
        *(int*)((nint)h + 28) = *(int*)cIBuffer;
    }

    /// <summary>
    /// Pointers are exchanged as 32-bit ints, which only holds while the layout uses 32-bit
    /// pointers, as everywhere else in this class.
    /// </summary>
    public unsafe static void* InterlockedExchangePointer(void** pp, void* pNew)
    {
        return (void*)InterlockedExchange((int*)pp, (int)pNew);
    }

    /// <summary>
    /// Returns a fixed 3 without calling GetACP or GetThreadLocale, even though both are declared
    /// above.
    /// </summary>
    public static uint GetConversionCodePage()
    {
        return 3u;
    }

    /// <summary>
    /// Raises with no arguments. The native exception code and flags pass through unchanged.
    /// </summary>
    public unsafe static void AtlRaiseException(uint dwExceptionCode, uint dwExceptionFlags)
    {
        RaiseException(dwExceptionCode, dwExceptionFlags, 0u, null);
    }

    [SpecialName]
    public unsafe static ATL.CAtlException* AtlExceptionConstruct(ATL.CAtlException* h, int hr)
    {
        *(int*)h = hr;
        return h;
    }

    /// <summary>
    /// Turns a native exception raised during initialisation into an HRESULT: STATUS_NO_MEMORY
    /// becomes E_OUTOFMEMORY, and any other code becomes E_FAIL. On success it returns 0.
    /// </summary>
    public unsafe static int CriticalSectionInit(ATL.CComCriticalSection* h)
    {
        int result = 0;
        try
        {
            InitializeCriticalSection((_RTL_CRITICAL_SECTION*)h);
        }
        catch
        {
            result = ((Marshal.GetExceptionCode() != -1073741801) ? (-2147467259) : (-2147024882));
        }
        return result;
    }

    public unsafe static int CriticalSectionTerm(ATL.CComCriticalSection* h)
    {
        DeleteCriticalSection((_RTL_CRITICAL_SECTION*)h);
        return 0;
    }

    /// <summary>
    /// Returns the instance handle stored at offset 4 of the module structure.
    /// </summary>
    public unsafe static HINSTANCE__* GetModuleInstance(ATL.CAtlBaseModule* h)
    {
        return (HINSTANCE__*)(*(int*)((nint)h + 4));
    }

    /// <summary>
    /// A null source stays null. A non-null source that cannot be duplicated raises E_OUTOFMEMORY
    /// through AtlThrow, so the copy is never silently empty.
    /// </summary>
    [SpecialName]
    public unsafe static ATL.CComBSTR* ComBstrCopyConstruct(ATL.CComBSTR* h, ATL.CComBSTR* src)
    {
        uint source = (uint)(*(int*)src);
        int copy;
        if (source == 0)
        {
            copy = 0;
        }
        else
        {
            copy = (int)SysAllocStringByteLen((sbyte*)(*(int*)src), SysStringByteLen((ushort*)source));
        }
        *(int*)h = copy;
        if (*(int*)src != 0 && copy == 0)
        {
            AtlThrow(-2147024882);
        }
        return h;
    }

    /// <summary>
    /// Returns a fresh copy that the caller must free, or null when the held string is null. The
    /// copy is made by byte length, so content beyond the first terminator is kept.
    /// </summary>
    public unsafe static ushort* ComBstrCopy(ATL.CComBSTR* h)
    {
        uint source = (uint)(*(int*)h);
        if (source == 0)
        {
            return null;
        }
        return (ushort*)SysAllocStringByteLen((sbyte*)(*(int*)h), SysStringByteLen((ushort*)source));
    }

    [return: MarshalAs(UnmanagedType.U1)]
    public unsafe static bool ComBstrIsNull(ATL.CComBSTR* h)
    {
        return *(int*)h == 0;
    }

    /// <summary>
    /// The type is set to empty (0) before the copy so that VariantCopy does not clear random
    /// memory. If the copy fails, the variant becomes VT_ERROR (10) with the failing HRESULT at
    /// offset 8, so the constructor itself never throws.
    /// </summary>
    [SpecialName]
    public unsafe static ATL.CComVariant* ComVariantCopyConstruct(ATL.CComVariant* h, ATL.CComVariant* varSrc)
    {
        *(short*)h = 0;
        int hr = VariantCopy((tagVARIANT*)h, (tagVARIANT*)varSrc);
        if (hr < 0)
        {
            *(short*)h = 10;
            *(int*)((nint)h + 8) = hr;
        }
        return h;
    }

    /// <summary>
    /// Unlike ComVariantInternalCopy, this returns the HRESULT to the caller and leaves the variant
    /// as VariantCopy left it on failure.
    /// </summary>
    public unsafe static int ComVariantCopy(ATL.CComVariant* h, tagVARIANT* pSrc)
    {
        return VariantCopy((tagVARIANT*)h, pSrc);
    }

    public unsafe static void ComVariantInternalCopy(ATL.CComVariant* h, tagVARIANT* pSrc)
    {
        int hr = VariantCopy((tagVARIANT*)h, pSrc);
        if (hr < 0)
        {
            *(short*)h = 10;
            *(int*)((nint)h + 8) = hr;
        }
    }

    /// <summary>
    /// Moves the handle instead of duplicating it. The source is zeroed, so exactly one holder owns
    /// and later closes it.
    /// </summary>
    [SpecialName]
    public unsafe static ATL.CHandle* HandleCopyConstruct(ATL.CHandle* n, ATL.CHandle* h)
    {
        *(int*)n = 0;
        void* handle = (void*)(*(int*)h);
        *(int*)h = 0;
        *(int*)n = (int)handle;
        return n;
    }

    /// <summary>
    /// Overwrites the stored handle without closing the previous one. The caller must detach or
    /// close any earlier handle first.
    /// </summary>
    public unsafe static void HandleAttach(ATL.CHandle* n, void* h)
    {
        *(int*)n = (int)h;
    }

    /// <summary>
    /// Returns the handle and zeroes the holder, so the caller now owns it and the holder will not
    /// close it.
    /// </summary>
    public unsafe static void* HandleDetach(ATL.CHandle* h)
    {
        int handle = *(int*)h;
        *(int*)h = 0;
        return (void*)handle;
    }

    /// <summary>
    /// The atom array starts at offset 32. It has the same three-int layout as the array handled by
    /// SimpleArrayRemoveAll, made of a data pointer, a size and a third count, and all three are
    /// reset here.
    /// </summary>
    public unsafe static void WinModuleClearAtoms(ATL._ATL_WIN_MODULE70* h)
    {
        ATL._ATL_WIN_MODULE70* atoms = (ATL._ATL_WIN_MODULE70*)((nint)h + 32);
        uint data = (uint)(*(int*)atoms);
        if (data != 0)
        {
            free((void*)data);
            *(int*)atoms = 0;
        }
        *(int*)((nint)atoms + 4) = 0;
        *(int*)((nint)atoms + 8) = 0;
    }

    /// <summary>
    /// Moves the key in the same way as HandleCopyConstruct: the source holder is zeroed and only
    /// the new one owns the key.
    /// </summary>
    [SpecialName]
    public unsafe static ATL.CRegKey* RegKeyCopyConstruct(ATL.CRegKey* h, ATL.CRegKey* key)
    {
        *(int*)h = 0;
        HKEY__* hKey = (HKEY__*)(*(int*)key);
        *(int*)key = 0;
        *(int*)h = (int)hKey;
        return h;
    }

    public unsafe static HKEY__* RegKeyDetach(ATL.CRegKey* h)
    {
        int hKey = *(int*)h;
        *(int*)h = 0;
        return (HKEY__*)hKey;
    }

    /// <summary>
    /// Overwrites the stored key without closing any key held before.
    /// </summary>
    public unsafe static void RegKeyAttach(ATL.CRegKey* h, HKEY__* hKey)
    {
        *(int*)h = (int)hKey;
    }

    /// <summary>
    /// Returns E_INVALIDARG for a null structure, or when its size field is not exactly 44.
    /// Otherwise it clears offset 28 and initialises the critical section at offset 4, returning
    /// that method's HRESULT.
    /// </summary>
    public unsafe static int WinModuleInit(ATL._ATL_WIN_MODULE70* pWinModule)
    {
        if (pWinModule == null)
        {
            return -2147024809;
        }
        if (*(int*)pWinModule != 44)
        {
            return -2147024809;
        }
        *(int*)((nint)pWinModule + 28) = 0;
        return CriticalSectionInit((ATL.CComCriticalSection*)((nint)pWinModule + 4));
    }

    /// <summary>
    /// Reads four bytes as a big-endian value. For example, the bytes 00 00 01 2C give 300. A null
    /// pointer gives 0.
    /// </summary>
    public unsafe static uint swapBytes(byte* pByte)
    {
        if (pByte == null)
        {
            return 0u;
        }
        return ((((uint)(*pByte) << 8) | *(byte*)((nint)pByte + 1)) << 8 | *(byte*)((nint)pByte + 2)) << 8 | *(byte*)((nint)pByte + 3);
    }

    /// <summary>
    /// Builds a 64-bit big-endian value from two 32-bit halves. High is widened through uint so
    /// that a top bit set in byte 0 is not sign-extended. For example, 00 00 00 01 00 00 00 02
    /// gives 4294967298.
    /// </summary>
    public unsafe static ulong swapI64(byte* pByte)
    {
        int high = pByte != null ? ((((*pByte << 8) | *(byte*)((nint)pByte + 1)) << 8 | *(byte*)((nint)pByte + 2)) << 8 | *(byte*)((nint)pByte + 3)) : 0;
        byte* lowBytes = (byte*)((nint)pByte + 4);
        uint low = ((lowBytes == null) ? 0u : ((((uint)(*lowBytes) << 8) | *(byte*)((nint)lowBytes + 1)) << 8 | *(byte*)((nint)lowBytes + 2)) << 8 | *(byte*)((nint)lowBytes + 3));
        return (ulong)(uint)high << 32 | low;
    }

    /// <summary>
    /// The child count at offset 24 is filled lazily by FilterScanChildAtoms on first use. An atom
    /// whose count is still 0 after that call has no children, and the result is null.
    /// </summary>
    public unsafe static tAtom* FindChildAtom(CMP4Filter* h, tAtom* basePtr, uint atomName)
    {
        uint index = 1u;
        if (*(int*)((nint)basePtr + 24) == 0)
        {
            FilterScanChildAtoms(h, basePtr, 0u);
        }
        uint count = (uint)(*(int*)((nint)basePtr + 24));
        if (count == 0)
        {
            return null;
        }
        // Walks at most count entries, starting at the parent's first child (offset 32) and
        // following each entry's offset-28 sibling link. The type field at offset 16 is compared as
        // a raw 32-bit value, so atomName must use the same byte order the atoms were stored with.
        tAtom* child = (tAtom*)(*(int*)((nint)basePtr + 32));
        while (index <= count)
        {
            if (*(int*)((nint)child + 16) == (int)atomName)
            {
                return child;
            }
            index++;
            child = (tAtom*)(*(int*)((nint)child + 28));
        }
        return null;
    }

    /// <summary>
    /// Scans lazily in the same way as FindChildAtom. An atom with no children keeps a count of 0,
    /// so it is scanned again on every call.
    /// </summary>
    public unsafe static uint GetChildAtomCount(CMP4Filter* h, tAtom* @base)
    {
        if (*(int*)((nint)@base + 24) == 0)
        {
            FilterScanChildAtoms(h, @base, 0u);
        }
        return (uint)(*(int*)((nint)@base + 24));
    }

    /// <summary>
    /// Requests larger than 5242880 bytes (5 MiB) return 0, and buf is left untouched. Other sizes
    /// go to the input pin held at filter offset 124, and 1 is returned whatever that read does.
    /// </summary>
    public unsafe static byte ReadBytes(CMP4Filter* h, uint offset, uint numBytes, byte* buf)
    {
        if (numBytes > 5242880u)
        {
            return 0;
        }
        InputPinReadBytes((CMP4InputPin*)(*(int*)((nint)h + 124)), offset, numBytes, buf);
        return 1;
    }

    /// <summary>
    /// Offset 0 holds the data pointer and offset 4 the element count used by SimpleArrayGetSize
    /// and SimpleArrayGetAt.
    /// </summary>
    [SpecialName]
    public unsafe static ATL.CAtomArray* SimpleArrayConstruct(ATL.CAtomArray* h)
    {
        *(int*)h = 0;
        *(int*)((nint)h + 4) = 0;
        *(int*)((nint)h + 8) = 0;
        return h;
    }

    /// <summary>
    /// Frees the storage and resets both counts, so the array can be reused as empty afterwards.
    /// SimpleArrayRemoveAll does the same steps.
    /// </summary>
    public unsafe static void SimpleArrayDestruct(ATL.CAtomArray* h)
    {
        uint data = (uint)(*(int*)h);
        if (data != 0)
        {
            free((void*)data);
            *(int*)h = 0;
        }
        *(int*)((nint)h + 4) = 0;
        *(int*)((nint)h + 8) = 0;
    }

    public unsafe static int SimpleArrayGetSize(ATL.CAtomArray* h)
    {
        return *(int*)((nint)h + 4);
    }

    public unsafe static void SimpleArrayRemoveAll(ATL.CAtomArray* h)
    {
        uint data = (uint)(*(int*)h);
        if (data != 0)
        {
            free((void*)data);
            *(int*)h = 0;
        }
        *(int*)((nint)h + 4) = 0;
        *(int*)((nint)h + 8) = 0;
    }

    /// <summary>
    /// Elements are 2 bytes wide, so index 3 reads at data + 6. An index below 0 or at or past the
    /// count raises a noncontinuable array-bounds exception (flag 1), so the null return is not
    /// reached in normal flow.
    /// </summary>
    public unsafe static ushort* SimpleArrayGetAt(ATL.CAtomArray* h, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((nint)h + 4))
        {
            return (ushort*)(nIndex * 2 + *(int*)h);
        }
        RaiseException(3221225612u, 1u, 0u, null);
        return null;
    }

    [SpecialName]
    public unsafe static CCritSec* CritSecConstruct(CCritSec* h)
    {
        InitializeCriticalSection((_RTL_CRITICAL_SECTION*)h);
        return h;
    }

    public unsafe static void CritSecDestruct(CCritSec* h)
    {
        DeleteCriticalSection((_RTL_CRITICAL_SECTION*)h);
    }

    public unsafe static void CritSecLock(CCritSec* h)
    {
        EnterCriticalSection((_RTL_CRITICAL_SECTION*)h);
    }

    public unsafe static void CritSecUnlock(CCritSec* h)
    {
        LeaveCriticalSection((_RTL_CRITICAL_SECTION*)h);
    }

    /// <summary>
    /// The lock pointer is stored before entering. This lets AutoLockDestruct leave the same
    /// section, and the two calls must pair up on the same thread.
    /// </summary>
    [SpecialName]
    public unsafe static CAutoLock* AutoLockConstruct(CAutoLock* h, CCritSec* plock)
    {
        *(int*)h = (int)plock;
        EnterCriticalSection((_RTL_CRITICAL_SECTION*)plock);
        return h;
    }

    public unsafe static void AutoLockDestruct(CAutoLock* h)
    {
        LeaveCriticalSection((_RTL_CRITICAL_SECTION*)(*(int*)h));
    }

    /// <summary>
    /// Returns no setup data, so registration gets none from this filter.
    /// </summary>
    public unsafe static _AMOVIESETUP_FILTER* GetSetupData(CBaseFilter* h)
    {
        return null;
    }

    /// <summary>
    /// Offset 24 holds the connected pin, which PinGetConnected also reads. Nonzero means
    /// connected.
    /// </summary>
    public unsafe static int PinIsConnected(CBasePin* h)
    {
        return (*(int*)((nint)h + 24) == 0) ? 0 : 1;
    }

    public unsafe static void InputPinResetPosition(CMP4InputPin* h)
    {
        *(long*)((nint)h + 320) = 0L;
    }

    public unsafe static void InputPinClearEndReached(CMP4InputPin* h)
    {
        *(sbyte*)((nint)h + 332) = 0;
    }

    /// <summary>
    /// Passes 1 to register and DllUnregisterServer passes 0 to unregister. Both return the HRESULT
    /// from the shared routine.
    /// </summary>
    public static int DllRegisterServer()
    {
        return AMovieDllRegisterServer2(1);
    }

    public static int DllUnregisterServer()
    {
        return AMovieDllRegisterServer2(0);
    }

    public unsafe static int DllMain(void* hDllHandle, uint dwReason, void* lpReserved)
    {
        return DllEntryPoint((HINSTANCE__*)hDllHandle, dwReason, lpReserved);
    }

    /// <summary>
    /// Allocates 224 bytes and constructs the filter in place. If the allocation fails, null is
    /// returned and *pHR is not written here. If construction throws, the finally block frees the
    /// memory.
    /// </summary>
    public unsafe static CUnknown* CreateFilterInstance(IUnknown* pUnk, int* pHR)
    {
        CMP4Filter* memory = (CMP4Filter*)@new(224u);
        bool constructed = false;
        CMP4Filter* filter;
        try
        {
            if (memory != null)
            {
                filter = FilterConstruct(memory, pUnk, pHR);
                constructed = true;
            }
            else
            {
                filter = null;
                constructed = true;
            }
        }
        finally
        {
            if (!constructed)
            {
                delete(memory);
            }
        }
        return (CUnknown*)filter;
    }

    /// <summary>
    /// The input pin at offset 124 is always counted. Each output pin present at offset 128 or 132
    /// adds one, so the result is 1, 2 or 3.
    /// </summary>
    public unsafe static int FilterGetPinCount(CMP4Filter* h)
    {
        uint firstOutput = (uint)(*(int*)((nint)h + 128));
        if (firstOutput != 0 && *(int*)((nint)h + 132) != 0)
        {
            return 3;
        }
        if (firstOutput != 0 && *(int*)((nint)h + 132) == 0)
        {
            return 2;
        }
        if (firstOutput == 0 && *(int*)((nint)h + 132) != 0)
        {
            return 2;
        }
        return 1;
    }

    /// <summary>
    /// Index 0 is the input pin. Index 1 is the output at 128 if it is present, otherwise the one
    /// at 132. Index 2 is the one at 132, which may be null. When only 132 is set, indexes 1 and 2
    /// both return it, but the count of 2 keeps callers from asking for index 2.
    /// </summary>
    public unsafe static CBasePin* FilterGetPin(CMP4Filter* h, int n)
    {
        if (n == 0)
        {
            return (CBasePin*)(*(int*)((nint)h + 124));
        }
        if (n == 1)
        {
            uint firstOutput = (uint)(*(int*)((nint)h + 128));
            if (firstOutput != 0)
            {
                return (CBasePin*)firstOutput;
            }
            return (CBasePin*)(*(int*)((nint)h + 132));
        }
        if (n == 2)
        {
            return (CBasePin*)(*(int*)((nint)h + 132));
        }
        return null;
    }

    /// <summary>
    /// Bit 0 of n selects whether the media type's memory is freed after destruction, in the same
    /// way as the other deleting destructors here.
    /// </summary>
    public unsafe static void* MediaTypeDeletingDestruct(CMediaType* h, uint n)
    {
        MediaTypeDestruct(h);
        if ((n & 1) != 0)
        {
            delete(h);
        }
        return h;
    }

    public unsafe static int FilterEnumPins(CMP4Filter* h, IEnumPins** ppEnum)
    {
        return BaseFilterEnumPins((CBaseFilter*)h, ppEnum);
    }

    /// <summary>
    /// The state is read before BaseFilterPause changes it. The start step at offset 108 and
    /// InputPinStart therefore run only when pausing from state 0, and not on pause after run.
    /// </summary>
    public unsafe static int FilterPause(CMP4Filter* h)
    {
        int state = *(int*)((nint)h + 8);
        int hr = BaseFilterPause((CBaseFilter*)h);
        if (hr < 0)
        {
            return hr;
        }
        if (state == 0)
        {
            *(sbyte*)((nint)h + 108) = 1;
            InputPinStart((CMP4InputPin*)(*(int*)((nint)h + 124)));
        }
        return 0;
    }

    /// <summary>
    /// The four ints at offsets 68 to 80 are set to 1 before the base stop runs. This way they are
    /// already set when the base class changes state.
    /// </summary>
    public unsafe static int FilterStop(CMP4Filter* h)
    {
        *(int*)((nint)h + 80) = 1;
        *(int*)((nint)h + 76) = 1;
        *(int*)((nint)h + 72) = 1;
        *(int*)((nint)h + 68) = 1;
        return BaseFilterStop((CBaseFilter*)h);
    }

    /// <summary>
    /// Returns the 64-bit duration at offset 168, which the output pin also uses for both its stop
    /// position and its duration.
    /// </summary>
    public unsafe static long FilterGetDuration(CMP4Filter* h)
    {
        return *(long*)((nint)h + 168);
    }

    /// <summary>
    /// The input pin's worker is stopped first, then end of stream is delivered downstream.
    /// </summary>
    public unsafe static void FilterRestart(CMP4Filter* h)
    {
        InputPinExit((CMP4InputPin*)(*(int*)((nint)h + 124)));
        FilterDeliverEndOfStream(h);
    }

    /// <summary>
    /// Copies the width at offset 140 and the height at offset 144 and always returns S_OK.
    /// </summary>
    public unsafe static int FilterGetVideoSize(CMP4Filter* h, uint* ulWidth, uint* ulHeight)
    {
        *(int*)ulWidth = *(int*)((nint)h + 140);
        *(int*)ulHeight = *(int*)((nint)h + 144);
        return 0;
    }

    /// <summary>
    /// Writes a fixed value whatever the file contains, and returns S_OK.
    /// </summary>
    public unsafe static int FilterGetAacConfig(CMP4Filter* h, ushort* usAACConfig)
    {
        *usAACConfig = 4496;
        return 0;
    }

    public unsafe static int FilterDefaultResult(CMP4Filter* h)
    {
        return 0;
    }

    /// <summary>
    /// An empty holder is a null pointer at offset 0, which H264UtilPtrDestruct and H264UtilPtrFree
    /// treat as nothing to free.
    /// </summary>
    [SpecialName]
    public unsafe static ATL.CH264UtilAutoPtr* H264UtilPtrConstruct(ATL.CH264UtilAutoPtr* h)
    {
        *(int*)h = 0;
        return h;
    }

    /// <summary>
    /// Destroys and deletes the held object, then nulls the holder. This makes a second call
    /// harmless. H264UtilPtrFree does the same steps.
    /// </summary>
    public unsafe static void H264UtilPtrDestruct(ATL.CH264UtilAutoPtr* h)
    {
        CH264Util* util = (CH264Util*)(*(int*)h);
        if (util != null)
        {
            H264UtilDestruct(util);
            delete(util);
        }
        *(int*)h = 0;
    }

    /// <summary>
    /// Overwrites the held pointer without freeing the previous object. Free the holder first if it
    /// already owns one.
    /// </summary>
    public unsafe static void H264UtilPtrAttach(ATL.CH264UtilAutoPtr* h, CH264Util* p)
    {
        *(int*)h = (int)p;
    }

    public unsafe static void H264UtilPtrFree(ATL.CH264UtilAutoPtr* h)
    {
        CH264Util* util = (CH264Util*)(*(int*)h);
        if (util != null)
        {
            H264UtilDestruct(util);
            delete(util);
        }
        *(int*)h = 0;
    }

    public unsafe static void* H264UtilDeletingDestruct(CH264Util* h, uint n)
    {
        H264UtilDestruct(h);
        if ((n & 1) != 0)
        {
            delete(h);
        }
        return h;
    }

    /// <summary>
    /// Compares all 16 bytes directly and returns 1 for equal and 0 otherwise. GuidEquals works the
    /// same way.
    /// </summary>
    public unsafe static int IsEqualGUID(_GUID* rguid1, _GUID* rguid2)
    {
        return (memcmp(rguid1, rguid2, 16u) == 0) ? 1 : 0;
    }

    [SpecialName]
    public unsafe static int GuidEquals(_GUID* guidOne, _GUID* guidOther)
    {
        return (memcmp(guidOne, guidOther, 16u) == 0) ? 1 : 0;
    }

    /// <summary>
    /// The handle at offset 20 is swapped for 0 atomically, so if two callers race only one of them
    /// waits and closes it. The wait has no timeout (uint.MaxValue), so this blocks until the
    /// thread ends.
    /// </summary>
    public unsafe static void ThreadClose(CAMThread* h)
    {
        void* handle = (void*)InterlockedExchange((int*)((nint)h + 20), 0);
        if (handle != null)
        {
            WaitForSingleObject(handle, uint.MaxValue);
            CloseHandle(handle);
        }
    }

    public unsafe static int ThreadExists(CAMThread* h)
    {
        return (*(int*)((nint)h + 20) == 0) ? 0 : 1;
    }

    /// <summary>
    /// The major type GUID is at offset 0 and the subtype at offset 16, as laid out in the media
    /// type structure.
    /// </summary>
    public unsafe static _GUID* MediaTypeMajorType(CMediaType* h)
    {
        return (_GUID*)h;
    }

    public unsafe static _GUID* MediaTypeSubtype(CMediaType* h)
    {
        return (_GUID*)((nint)h + 16);
    }

    /// <summary>
    /// Always returns E_NOTIMPL.
    /// </summary>
    public unsafe static int PinQueryInternalConnections(CBasePin* h, IPin** apPin, uint* nPin)
    {
        return -2147467263;
    }

    /// <summary>
    /// Both pin types keep their filter at offset 40, as OutputPinGetFilter also shows.
    /// </summary>
    public unsafe static CMP4Filter* InputPinGetFilter(CMP4InputPin* h)
    {
        return (CMP4Filter*)(*(int*)((nint)h + 40));
    }

    public unsafe static int InputPinDefaultResult(CMP4InputPin* h)
    {
        return 0;
    }

    public unsafe static int InputPinSetMediaType(CMP4InputPin* h, CMediaType* __unnamed000)
    {
        return BasePinSetMediaType((CBasePin*)h, __unnamed000);
    }

    /// <summary>
    /// Performs both InputPinResetPosition and InputPinClearEndReached in one call and returns
    /// S_OK.
    /// </summary>
    public unsafe static int InputPinReset(CMP4InputPin* h)
    {
        *(long*)((nint)h + 320) = 0L;
        *(sbyte*)((nint)h + 332) = 0;
        return 0;
    }

    /// <summary>
    /// Records the worker's thread id at offset 112, then serves requests. Request 0 is
    /// acknowledged at once, and request 2 leaves the loop and is acknowledged on the way out.
    /// Other request values get no reply, and the loop just waits for the next one.
    /// </summary>
    public unsafe static uint InputPinThreadProc(CMP4InputPin* h)
    {
        *(int*)((nint)h + 112) = (int)GetCurrentThreadId();
        while (true)
        {
            uint request = ThreadGetRequest((CAMThread*)h);
            switch (request)
            {
                default:
                    continue;
                case 0u:
                    ThreadReply((CAMThread*)h, 0u);
                    continue;
                // The reply is sent before the work so the requesting thread is released while
                // FilterParseFile and FilterDeliverEndOfStream run. Offset -176 reaches the owning
                // filter from this embedded thread object.
                case 1u:
                    ThreadReply((CAMThread*)h, 0u);
                    FilterParseFile((CMP4Filter*)(*(int*)((nint)h - 176)));
                    FilterDeliverEndOfStream((CMP4Filter*)(*(int*)((nint)h - 176)));
                    continue;
                case 2u:
                    break;
            }
            break;
        }
        ThreadReply((CAMThread*)h, 0u);
        return 0u;
    }

    /// <summary>
    /// Adds to the 64-bit position rather than setting it. For example, a position of 100 advanced
    /// by 50 becomes 150.
    /// </summary>
    public unsafe static int InputPinAdvancePosition(CMP4InputPin* h, ulong ulNewPos)
    {
        *(long*)((nint)h + 320) = *(long*)((nint)h + 320) + (long)ulNewPos;
        return 0;
    }

    /// <summary>
    /// The end-reached byte at offset 332 is set by InputPinSetEndReached and cleared by
    /// InputPinReset and InputPinClearEndReached.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    public unsafe static bool InputPinIsEndReached(CMP4InputPin* h)
    {
        return (*(byte*)((nint)h + 332) == 0) ? false : true;
    }

    public unsafe static void InputPinSetEndReached(CMP4InputPin* h)
    {
        *(sbyte*)((nint)h + 332) = 1;
    }

    public unsafe static int InputPinReceiveConnection(CMP4InputPin* h, IPin* pConnector, _AMMediaType* pmt)
    {
        return BasePinReceiveConnection((CBasePin*)h, pConnector, pmt);
    }

    [SpecialName]
    public unsafe static ATL.CComPtrBase_IAsyncReader* PointerHolderConstruct(ATL.CComPtrBase_IAsyncReader* h)
    {
        *(int*)h = 0;
        return h;
    }

    /// <summary>
    /// Returns the raw reader pointer without adding a reference, so the caller must not release
    /// it.
    /// </summary>
    public unsafe static IAsyncReader* ReaderPtrGet(ATL.CComPtr_IAsyncReader* h)
    {
        return (IAsyncReader*)(*(int*)h);
    }

    public unsafe static IAsyncReader** ReaderPtrAddress(ATL.CComPtr_IAsyncReader* h)
    {
        return (IAsyncReader**)h;
    }

    public unsafe static ATL.NoAddRefRelease_IAsyncReader* ReaderPtrMember(ATL.CComPtr_IAsyncReader* h)
    {
        return (ATL.NoAddRefRelease_IAsyncReader*)(*(int*)h);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    public unsafe static bool ReaderPtrIsNull(ATL.CComPtr_IAsyncReader* h)
    {
        return *(int*)h == 0;
    }

    [SpecialName]
    public unsafe static ATL.CComPtr_IAsyncReader* ReaderPtrConstruct(ATL.CComPtr_IAsyncReader* h)
    {
        *(int*)h = 0;
        return h;
    }

    public unsafe static IPin* PinGetConnected(CBasePin* h)
    {
        return (IPin*)(*(int*)((nint)h + 24));
    }

    [SpecialName]
    public unsafe static IUnknown* UnknownConstruct(IUnknown* h)
    {
        return h;
    }

    public unsafe static CMP4Filter* OutputPinGetFilter(CMP4OutputPin* h)
    {
        return (CMP4Filter*)(*(int*)((nint)h + 40));
    }

    public unsafe static void BaseOutputPinDestruct(CBaseOutputPin* h)
    {
        BasePinDestruct((CBasePin*)h);
    }

    [SpecialName]
    public unsafe static IMediaSeeking* MediaSeekingConstruct(IMediaSeeking* h)
    {
        return h;
    }

    /// <summary>
    /// MediaTypeEquals is nonzero on a match, so an exact match with the stored type at offset 164
    /// gives S_OK (0) and anything else gives S_FALSE (1).
    /// </summary>
    public unsafe static int OutputPinCheckMediaType(CMP4OutputPin* h, CMediaType* pmt)
    {
        return (MediaTypeEquals(pmt, (CMediaType*)((nint)h + 164)) == 0) ? 1 : 0;
    }

    /// <summary>
    /// Replaces the stored type at offset 164 and always returns S_OK.
    /// </summary>
    public unsafe static int OutputPinSetMediaType(CMP4OutputPin* h, CMediaType* pmt)
    {
        MediaTypeAssign((CMediaType*)((nint)h + 164), pmt);
        return 0;
    }

    public unsafe static void* OutputQueueDeletingDestruct(COutputQueue* h, uint n)
    {
        OutputQueueDestruct(h);
        if ((n & 1) != 0)
        {
            delete(h);
        }
        return h;
    }

    /// <summary>
    /// The base disconnect runs first, then the queue at offset 236 is destroyed and nulled. The
    /// base result is returned even though the queue is always removed.
    /// </summary>
    public unsafe static int OutputPinBreakConnect(CMP4OutputPin* h)
    {
        int result = BaseOutputPinBreakConnect((CBaseOutputPin*)h);
        COutputQueue* queue = (COutputQueue*)(*(int*)((nint)h + 236));
        if (queue != null)
        {
            OutputQueueDestruct(queue);
            delete(queue);
            *(int*)((nint)h + 236) = 0;
        }
        return result;
    }

    /// <summary>
    /// With no queue, the flush is skipped and S_OK is still returned. OutputPinDeliverEndFlush
    /// does the same.
    /// </summary>
    public unsafe static int OutputPinDeliverBeginFlush(CMP4OutputPin* h)
    {
        COutputQueue* queue = (COutputQueue*)(*(int*)((nint)h + 236));
        if (queue != null)
        {
            OutputQueueBeginFlush(queue);
        }
        return 0;
    }

    public unsafe static int OutputPinDeliverEndFlush(CMP4OutputPin* h)
    {
        COutputQueue* queue = (COutputQueue*)(*(int*)((nint)h + 236));
        if (queue != null)
        {
            OutputQueueEndFlush(queue);
        }
        return 0;
    }

    /// <summary>
    /// The flag at offset 240 is set even when there is no queue to pass the end of stream to.
    /// </summary>
    public unsafe static int OutputPinDeliverEndOfStream(CMP4OutputPin* h)
    {
        *(int*)((nint)h + 240) = 1;
        COutputQueue* queue = (COutputQueue*)(*(int*)((nint)h + 236));
        if (queue != null)
        {
            OutputQueueEndOfStream(queue);
        }
        return 0;
    }

    /// <summary>
    /// Always returns E_NOTIMPL. OutputPinConvertTimeFormat does the same.
    /// </summary>
    public unsafe static int OutputPinGetCurrentPosition(CMP4OutputPin* h, long* pPosition)
    {
        return -2147467263;
    }

    public unsafe static int OutputPinConvertTimeFormat(CMP4OutputPin* h, long* pTarget, _GUID* pTargetFormat, long source, _GUID* pSourceFormat)
    {
        return -2147467263;
    }

    /// <summary>
    /// Only the low two bits of the current-position flags count; the stop flags and stop value are
    /// ignored. Values 1 and 2 both take *pCurrent as given. Value 0 returns S_FALSE without
    /// seeking. Value 3 falls through with position 0. For example, flags 5 become 1. A negative
    /// position returns S_OK without seeking. The filter is reached at offset −120 from this
    /// interface.
    /// </summary>
    public unsafe static int OutputPinSetPositions(CMP4OutputPin* h, long* pCurrent, uint dwCurrentFlags, long* pStart, uint dwStopFlags)
    {
        long position = 0L;
        dwCurrentFlags = dwCurrentFlags & 3u;
        switch (dwCurrentFlags)
        {
            case 1u:
                position = *pCurrent;
                break;
            case 2u:
                position = *pCurrent;
                break;
            case 0u:
                return 1;
        }
        if (position < 0)
        {
            return 0;
        }
        return FilterSeek((CMP4Filter*)(*(int*)((nint)h - 120)), position);
    }

    public unsafe static int OutputPinGetPositions(CMP4OutputPin* h, long* pCurrent, long* pStop)
    {
        return 0;
    }

    public unsafe static int OutputPinGetAvailable(CMP4OutputPin* h, long* pEarliest, long* pLatest)
    {
        return 0;
    }

    /// <summary>
    /// Stores the rate at offset 88 with no range check, and OutputPinGetRate returns it unchanged.
    /// </summary>
    public unsafe static int OutputPinSetRate(CMP4OutputPin* h, double dRate)
    {
        *(double*)((nint)h + 88) = dRate;
        return 0;
    }

    public unsafe static int OutputPinGetRate(CMP4OutputPin* h, double* pdRate)
    {
        *pdRate = *(double*)((nint)h + 88);
        return 0;
    }

    public unsafe static int OutputPinGetPreroll(CMP4OutputPin* h, long* pllPreroll)
    {
        *pllPreroll = 0L;
        return 0;
    }

    /// <summary>
    /// The stop position is always the full duration from the filter.
    /// </summary>
    public unsafe static int OutputPinGetStopPosition(CMP4OutputPin* h, long* pPosition)
    {
        *pPosition = FilterGetDuration((CMP4Filter*)(*(int*)((nint)h - 120)));
        return 0;
    }

    public unsafe static int OutputPinGetDuration(CMP4OutputPin* h, long* pDuration)
    {
        *pDuration = FilterGetDuration((CMP4Filter*)(*(int*)((nint)h - 120)));
        return 0;
    }

    [SpecialName]
    public unsafe static IMediaSamplePtr* SamplePtrConstruct(IMediaSamplePtr* h)
    {
        *(int*)h = 0;
        return h;
    }

    public unsafe static IMediaSample* SamplePtrGet(IMediaSamplePtr* h)
    {
        return (IMediaSample*)(*(int*)h);
    }

    /// <summary>
    /// A null sample raises E_POINTER through _com_issue_error before any dereference.
    /// </summary>
    public unsafe static IMediaSample* SamplePtrMember(IMediaSamplePtr* h)
    {
        if (*(int*)h == 0)
        {
            _com_issue_error(-2147467261);
        }
        return (IMediaSample*)(*(int*)h);
    }

    /// <summary>
    /// asChild chooses the link slot of prev that receives the new atom: nonzero uses offset 32,
    /// zero uses offset 28. All fields of the new atom start at zero, so its child count begins as
    /// "not yet scanned".
    /// </summary>
    public unsafe static tAtom* tAllocAtom(tAtom* prev, byte asChild)
    {
        // The new atom is linked into prev before its fields are cleared. A null prev creates an
        // unlinked root.
        tAtom* atom = (tAtom*)malloc(36u);
        if (prev != null)
        {
            if (asChild != 0)
            {
                *(int*)((nint)prev + 32) = (int)atom;
            }
            else
            {
                *(int*)((nint)prev + 28) = (int)atom;
            }
        }
        *(int*)((nint)atom + 16) = 0;
        *(int*)atom = 0;
        *(int*)((nint)atom + 4) = 0;
        *(int*)((nint)atom + 8) = 0;
        *(int*)((nint)atom + 12) = 0;
        *(int*)((nint)atom + 20) = 0;
        *(int*)((nint)atom + 24) = 0;
        *(int*)((nint)atom + 32) = 0;
        *(int*)((nint)atom + 28) = 0;
        return atom;
    }

    /// <summary>
    /// Frees the children first, then the siblings, then the atom itself, so a whole subtree is
    /// released from its root. The recursion deepens with each sibling as well as with each level.
    /// Any link that still points at atom must be cleared by the caller.
    /// </summary>
    public unsafe static byte FreeAtomTree(CMP4Filter* h, tAtom* atom)
    {
        uint child = (uint)(*(int*)((nint)atom + 32));
        if (child != 0)
        {
            FreeAtomTree(h, (tAtom*)child);
        }
        uint sibling = (uint)(*(int*)((nint)atom + 28));
        if (sibling != 0)
        {
            FreeAtomTree(h, (tAtom*)sibling);
        }
        free(atom);
        return 1;
    }
}
