internal partial class Module
{
    /// <summary>
    /// Turns a failing HRESULT into the error raised by _com_issue_error. Any value of zero or
    /// above, including S_FALSE (1), passes through with no effect.
    /// </summary>
    public static void CheckError(System.Int32 hr)
    {
        if ((hr < 0)) _com_issue_error(hr);
    }

    /// <summary>
    /// Shares the string rather than duplicating it. The first 4-byte field of a _bstr_t holds a
    /// pointer to its data block, and the copy takes the same pointer and bumps the reference count
    /// kept 8 bytes into that block. A null source pointer gives a null copy and changes no count.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe _bstr_t* _bstr_t_CopyConstruct(
        _bstr_t* self,
        _bstr_t* s)
    {
        // The data pointer is read as a 32-bit value, matching the 4-byte pointer layout that
        // every offset in this file uses.
        int data = *(int*)s;
        *(int*)self = data;
        if (data != 0)
        {
            // Interlocked so that copies made on different threads cannot lose an increment.
            InterlockedIncrement((int*)(data + 8));
        }
        return self;
    }

    /// <summary>
    /// Adds one reference to the shared data block of an existing _bstr_t, using the same offset-8
    /// counter as the copy constructor. When no block is held, nothing happens.
    /// </summary>
    public static unsafe void _bstr_t_AddRef(
        _bstr_t* self)
    {
        uint data = (uint)(*(int*)self);
        if (data != 0u)
        {
            InterlockedIncrement((int*)(data + 8u));
        }
    }

    /// <summary>
    /// Increments the counter at offset 8, then reads it back with a second, ordinary read, so the
    /// returned number is the value seen after the increment.
    /// </summary>
    public static unsafe uint Data_t_AddRef(
        _bstr_t.Data_t* self)
    {
        int* refCount = (int*)((byte*)self + 8);
        InterlockedIncrement(refCount);
        return (uint)(*refCount);
    }

    /// <summary>
    /// Builds a _variant_t as a deep copy of varSrc. VariantInit must run first because VariantCopy
    /// clears its destination before copying, and clearing uninitialized memory could release
    /// garbage. A failing HRESULT is raised through _com_issue_error rather than returned.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe _variant_t* _variant_t_CopyConstruct(
        _variant_t* self,
        _variant_t* varSrc)
    {
        VariantInit((tagVARIANT*)self);
        int hr = VariantCopy((tagVARIANT*)self, (tagVARIANT*)varSrc);
        if (hr < 0)
        {
            _com_issue_error(hr);
        }
        return self;
    }

    /// <summary>
    /// Sets up a reader with no input. The pointer, length and position fields at 16, 20 and 24
    /// start at zero, the bytes at 4 and 12 start at 32, and the flag at 8 starts at 1, so DecUE
    /// and DecSE would load a byte before their first read.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe CExpGolomb* CExpGolomb_Construct(
        CExpGolomb* self)
    {
        *(int*)((byte*)self + 8) = 1;
        *((sbyte*)self + 12) = 32;
        *((sbyte*)self + 4) = 32;
        *(int*)((byte*)self + 16) = 0;
        *(int*)((byte*)self + 20) = 0;
        *(int*)((byte*)self + 24) = 0;
        *((sbyte*)self + 28) = 0;
        return self;
    }

    /// <summary>
    /// Clears the input fields but frees nothing; the bytes given to SetNAL stay owned by whoever
    /// supplied them.
    /// </summary>
    public static unsafe void CExpGolomb_Destruct(
        CExpGolomb* self)
    {
        *(int*)self = 0;
        *((sbyte*)self + 4) = 0;
        *(int*)((byte*)self + 16) = 0;
        *(int*)((byte*)self + 20) = 0;
        *(int*)((byte*)self + 24) = 0;
    }

    /// <summary>
    /// Points the reader at a new buffer by copying the pointer and length out of the caller's
    /// variables and loading the first byte. It then clears the flag at offset 8, so the next DecUE
    /// or DecSE reads from that byte instead of loading another.
    /// </summary>
    public static unsafe void CExpGolomb_SetNAL(
        CExpGolomb* self,
        byte** pInNAL,
        uint* cInNAL)
    {
        *(int*)((byte*)self + 16) = *(int*)pInNAL;
        *(int*)((byte*)self + 20) = *(int*)cInNAL;
        // Must come after the pointer and length are stored, since loading reads through them.
        CExpGolomb_LoadNextByte(self);
        *(int*)((byte*)self + 8) = 0;
    }

    /// <summary>
    /// Reads one unsigned Exp-Golomb code: it counts 0 bits up to the first 1, reads that many more
    /// bits and returns 2^zeros + bits - 1. For the bit string 00101 the count is 2 and the next
    /// two bits give 1, so the value is 4 + 1 - 1 = 4. Returns 1 on success, or 0 when input runs
    /// out while counting zeros.
    /// </summary>
    public static unsafe int CExpGolomb_ReadUE(
        CExpGolomb* self,
        uint* value)
    {
        // The zero counter is kept in the object at offset 13 rather than in a local, and it is
        // reset at the start of every call.
        byte* leadingZeros = (byte*)self + 13;
        *leadingZeros = 0;
        while (CExpGolomb_ReadBits(self, 1) == 0)
        {
            // When the byte at offset 4 is zero, the flag at 8 is set. Reading then stops with 0
            // once the position at 24 exceeds the length at 20; otherwise the next byte is loaded
            // and the count goes on.
            if (*((byte*)self + 4) == 0)
            {
                *(int*)((byte*)self + 8) = 1;
                if (*(uint*)((byte*)self + 24) > *(uint*)((byte*)self + 20))
                {
                    // *value is left unwritten on this path, so callers must check the return
                    // before using it.
                    return 0;
                }
                CExpGolomb_LoadNextByte(self);
            }
            *leadingZeros = (byte)(*leadingZeros + 1);
        }
        *(int*)value = (int)((1 << *leadingZeros) + CExpGolomb_ReadBits(self, *leadingZeros) - 1);
        return 1;
    }

    /// <summary>
    /// If the previous read left the flag at offset 8 set, the next byte is loaded first, so
    /// decoding starts on fresh input.
    /// </summary>
    public static unsafe int CExpGolomb_DecUE(
        CExpGolomb* self,
        uint* val)
    {
        if (*(int*)((byte*)self + 8) != 0)
        {
            CExpGolomb_LoadNextByte(self);
        }
        return CExpGolomb_ReadUE(self, val);
    }

    /// <summary>
    /// Decodes a signed Exp-Golomb value by reading the unsigned code into *val and remapping it:
    /// odd codes become positive and even codes negative. Codes 0, 1, 2, 3 and 4 give 0, 1, -1, 2
    /// and -2.
    /// </summary>
    public static unsafe int CExpGolomb_DecSE(
        CExpGolomb* self,
        int* val)
    {
        if (*(int*)((byte*)self + 8) != 0)
        {
            CExpGolomb_LoadNextByte(self);
        }
        if (CExpGolomb_ReadUE(self, (uint*)val) != 0)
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
            return 1;
        }
        // The unsigned read ran out of input; *val may hold nothing meaningful and must not be
        // used.
        return 0;
    }

    /// <summary>
    /// Reports the flag at offset 8. It is 1 right after construction, set by ReadUE when a byte
    /// runs out during the zero count, and cleared by SetNAL.
    /// </summary>
    public static unsafe int CExpGolomb_ByteFlushed(
        CExpGolomb* self)
    {
        return *(int*)((byte*)self + 8);
    }

    /// <summary>
    /// Zeroes all 32 bytes of the utility object, then allocates and constructs its Exp-Golomb
    /// reader and stores it in the first field. The try/finally frees the raw allocation only if
    /// construction does not complete, so the memory is not leaked. If the allocation returns null,
    /// the stored reader is null too.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe CH264Util* CH264Util_Construct(
        CH264Util* self)
    {
        for (int i = 0; i < 8; i++)
        {
            ((int*)self)[i] = 0;
        }
        // 32 bytes are allocated; the reader's constructor writes fields up to offset 28.
        CExpGolomb* memory = (CExpGolomb*)@new(32u);
        bool constructed = false;
        CExpGolomb* golomb;
        try
        {
            golomb = memory != null ? CExpGolomb_Construct(memory) : null;
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                delete(memory);
            }
        }
        *(CExpGolomb**)self = golomb;
        return self;
    }

    /// <summary>
    /// Destroys and frees the reader that construction created. The input pointer recorded by
    /// SetInput is left alone, since this object does not own that buffer.
    /// </summary>
    public static unsafe void CH264Util_Destruct(
        CH264Util* self)
    {
        CExpGolomb* golomb = *(CExpGolomb**)self;
        if (golomb != null)
        {
            CExpGolomb_Destruct(golomb);
            delete(golomb);
        }
    }

    /// <summary>
    /// Always runs the destructor, and frees the memory only when bit 0 of flags is set, so one
    /// entry point serves both in-place destruction and delete. self is returned either way.
    /// </summary>
    public static unsafe void* CExpGolomb_DeletingDestruct(
        CExpGolomb* self,
        uint flags)
    {
        CExpGolomb_Destruct(self);
        if ((flags & 1u) != 0u)
        {
            delete(self);
        }
        return self;
    }

    /// <summary>
    /// Records the input pointer at offset 24 and its length at offset 28 by copying them from the
    /// caller's variables. The bytes themselves are not copied, so the buffer must outlive its use
    /// here.
    /// </summary>
    public static unsafe void CH264Util_SetInput(
        CH264Util* self,
        byte** pIBuffer,
        uint* cIBuffer)
    {
        *(int*)((byte*)self + 24) = *(int*)pIBuffer;
        *(int*)((byte*)self + 28) = *(int*)cIBuffer;
    }

    /// <summary>
    /// Decodes one unsigned Exp-Golomb value from the shared Buffer. It reads bits from bit 7
    /// downward and advances *pByte and *pBit in place, so the next call continues where this one
    /// stopped. Trace with byte 0x28 (00101000) and *pBit 7: bits 7 and 6 are 0 and bit 5 is 1,
    /// giving 2 leading zeros. Bits 4 and 3 give 0 and 1, building value 1 -&gt; 2 -&gt; 5. The
    /// result is 5 - 1 = 4, with *pBit left at 2.
    /// </summary>
    public static unsafe ushort decExpGol(
        ushort* pByte,
        ushort* pBit)
    {
        ushort leadingZeros = 0;
        ushort value = 1;
        // The bit about to be read; *pBit moves past it at once, before the bit is tested.
        ushort bitIndex = *pBit;
        *pBit = (ushort)(bitIndex - 1);
        if ((*((byte*)Buffer + *pByte) >> (byte)bitIndex & 1) == 0)
        {
            do
            {
                leadingZeros = (ushort)(leadingZeros + 1);
                // *pBit is unsigned, so stepping below 0 wraps to a large value. Any value above 7
                // therefore means the byte is used up, and the position moves to bit 7 of the next
                // byte.
                if (*pBit > 7u)
                {
                    *pBit = 7;
                    *pByte = (ushort)(*pByte + 1);
                }
                bitIndex = *pBit;
                *pBit = (ushort)(bitIndex - 1);
            }
            while ((*((byte*)Buffer + *pByte) >> (byte)bitIndex & 1) == 0);
        }
        // Same wrap check after the terminating 1 bit, so the suffix read starts at the right byte
        // and bit.
        if (*pBit > 7u)
        {
            *pBit = 7;
            *pByte = (ushort)(*pByte + 1);
        }
        // A code whose first bit is 1 encodes 0 and has no suffix bits to read.
        if (leadingZeros == 0)
        {
            return 0;
        }
        for (uint count = leadingZeros; count > 0u; count--)
        {
            bitIndex = *pBit;
            *pBit = (ushort)(bitIndex - 1);
            // Shifts the next bit in below the implied leading 1 that value started with.
            value = (ushort)((*((byte*)Buffer + *pByte) >> (byte)bitIndex & 1) | value << 1);
            if (*pBit > 7u)
            {
                *pBit = 7;
                *pByte = (ushort)(*pByte + 1);
            }
        }
        // Subtracting 1 removes the offset built into the code, so k leading zeros map onto 2^k -
        // 1 through 2^(k+1) - 2; for k = 2 that is 3 to 6.
        return (ushort)(value - 1);
    }

    /// <summary>
    /// Returns bit BitPos of Value, counted from the least significant end: GetBit(0x28, 3) is 1
    /// and GetBit(0x28, 4) is 0.
    /// </summary>
    public static byte GetBit(
        byte Value,
        ushort BitPos)
    {
        return (byte)((uint)Value >> (byte)BitPos & 1u);
    }

    /// <summary>
    /// Puts the parser in its starting state: byte 0 is 1 and the 4-byte fields at 4, 8 and 12 are
    /// zero. DeInit later restores fields 0, 8 and 12 to these values but leaves the one at 4.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe QBoxParser* QBoxParser_Construct(
        QBoxParser* self)
    {
        *(sbyte*)self = 1;
        *(int*)((byte*)self + 4) = 0;
        *(int*)((byte*)self + 8) = 0;
        *(int*)((byte*)self + 12) = 0;
        return self;
    }

    public static unsafe void QBoxParser_Destruct(
        QBoxParser* self)
    {
    }

    /// <summary>
    /// Returns the parse state to what construction set, except for the field at offset 4, which
    /// keeps its value. Always returns S_OK.
    /// </summary>
    public static unsafe int QBoxParser_DeInit(
        QBoxParser* self)
    {
        *(int*)((byte*)self + 12) = 0;
        *(sbyte*)self = 1;
        *(int*)((byte*)self + 8) = 0;
        return 0;
    }

    /// <summary>
    /// Decodes a 24-byte big-endian header into the QBox structure: 32-bit fields at 0, 4, 8, 16
    /// and 20 and 16-bit fields at 12 and 14, each built most significant byte first. The caller
    /// must supply 24 readable bytes. Null arguments or a wrong tag give E_UNEXPECTED, and a first
    /// field above 24 gives 0. Otherwise the result is E_UNEXPECTED when bit 1 of the field at 8 is
    /// clear, or -1 when it is set.
    /// </summary>
    public static unsafe int QBoxParser_ReadHeader(
        QBoxParser* self,
        byte* pusReadData,
        QBox* pQBoxHeader)
    {
        if (pusReadData == null || pQBoxHeader == null)
        {
            return -2147418113;
        }
        byte* header = (byte*)pQBoxHeader;
        *(int*)header = pusReadData[0] << 24 | pusReadData[1] << 16 | pusReadData[2] << 8 | pusReadData[3];
        *(int*)(header + 4) = pusReadData[4] << 24 | pusReadData[5] << 16 | pusReadData[6] << 8 | pusReadData[7];
        *(int*)(header + 8) = pusReadData[8] << 24 | pusReadData[9] << 16 | pusReadData[10] << 8 | pusReadData[11];
        *(short*)(header + 12) = (short)(pusReadData[12] << 8 | pusReadData[13]);
        *(short*)(header + 14) = (short)(pusReadData[14] << 8 | pusReadData[15]);
        *(int*)(header + 16) = pusReadData[16] << 24 | pusReadData[17] << 16 | pusReadData[18] << 8 | pusReadData[19];
        *(int*)(header + 20) = pusReadData[20] << 24 | pusReadData[21] << 16 | pusReadData[22] << 8 | pusReadData[23];
        // The second field must equal this fixed tag, or the header is rejected before any other
        // field is examined.
        if (*(int*)(header + 4) != 0x71626F78)
        {
            return -2147418113;
        }
        // The comparison is unsigned, so a first field such as 0xFFFFFFFF counts as greater than
        // 24 rather than as negative.
        if (*(uint*)header > 24u)
        {
            return 0;
        }
        if ((*(int*)(header + 8) & 2) == 0)
        {
            return -2147418113;
        }
        return -1;
    }

    /// <summary>
    /// Compares all 16 bytes and returns 1 for identical GUIDs, 0 otherwise; op_Equality below
    /// performs the same comparison.
    /// </summary>
    public static unsafe int IsEqualGUID(
        _GUID* rguid1,
        _GUID* rguid2)
    {
        return memcmp(rguid1, rguid2, 16u) == 0 ? 1 : 0;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe int op_Equality(
        _GUID* guidOne,
        _GUID* guidOther)
    {
        return memcmp(guidOne, guidOther, 16u) == 0 ? 1 : 0;
    }

    /// <summary>
    /// Lock and Unlock must be paired on the same thread; the owning thread may enter the section
    /// again, and each entry needs its own Unlock.
    /// </summary>
    public static unsafe void CCritSec_Lock(
        CCritSec* self)
    {
        EnterCriticalSection((_RTL_CRITICAL_SECTION*)self);
    }

    public static unsafe void CCritSec_Unlock(
        CCritSec* self)
    {
        LeaveCriticalSection((_RTL_CRITICAL_SECTION*)self);
    }

    /// <summary>
    /// Stores the lock before entering it, so CAutoLock_Destruct leaves exactly the section this
    /// object entered. The lock is held for the span between construction and destruction.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe CAutoLock* CAutoLock_Construct(
        CAutoLock* self,
        CCritSec* plock)
    {
        *(CCritSec**)self = plock;
        EnterCriticalSection((_RTL_CRITICAL_SECTION*)plock);
        return self;
    }

    public static unsafe void CAutoLock_Destruct(
        CAutoLock* self)
    {
        LeaveCriticalSection(*(_RTL_CRITICAL_SECTION**)self);
    }

    /// <summary>
    /// Returns E_NOTIMPL and leaves both out parameters untouched.
    /// </summary>
    public static unsafe int CBasePin_QueryInternalConnections(
        CBasePin* self,
        IPin** apPin,
        uint* nPin)
    {
        return -2147467263;
    }

    /// <summary>
    /// A pin counts as connected whenever the peer pointer at offset 24 is non-null. GetConnected
    /// returns that same pointer as is, with no reference taken.
    /// </summary>
    public static unsafe int CBasePin_IsConnected(
        CBasePin* self)
    {
        if (*(int*)((byte*)self + 24) == 0)
        {
            return 0;
        }
        return 1;
    }

    public static unsafe IPin* CBasePin_GetConnected(
        CBasePin* self)
    {
        return *(IPin**)((byte*)self + 24);
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe IUnknown* AsUnknown(
        IUnknown* self)
    {
        return self;
    }

    /// <summary>
    /// Swaps the pointer through the 32-bit InterlockedExchange, which matches the 4-byte pointer
    /// layout this file assumes everywhere.
    /// </summary>
    public static unsafe void* InterlockedExchangePointer(
        void** pp,
        void* pNew)
    {
        return (void*)InterlockedExchange((int*)pp, (int)pNew);
    }

    /// <summary>
    /// Returns 3, CP_THREAD_ACP, so ATL string conversions use the current thread's ANSI code page.
    /// </summary>
    public static uint AtlGetConversionACP()
    {
        return 3u;
    }

    public static unsafe void AtlRaiseException(
        uint dwExceptionCode,
        uint dwExceptionFlags)
    {
        RaiseException(dwExceptionCode, dwExceptionFlags, 0u, null);
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe ATL.CAtlException* CAtlException_Construct(
        ATL.CAtlException* self,
        int hr)
    {
        *(int*)self = hr;
        return self;
    }

    /// <summary>
    /// InitializeCriticalSection can raise a structured exception when memory is short, and this
    /// wrapper turns that into an HRESULT. STATUS_NO_MEMORY becomes E_OUTOFMEMORY, any other
    /// exception code becomes E_FAIL, and success returns S_OK.
    /// </summary>
    public static unsafe int CComCriticalSection_Init(
        ATL.CComCriticalSection* self)
    {
        int result = 0;
        try
        {
            InitializeCriticalSection((_RTL_CRITICAL_SECTION*)self);
        }
        catch
        {
            if (System.Runtime.InteropServices.Marshal.GetExceptionCode() != -1073741801)
            {
                result = -2147467259;
            }
            else
            {
                result = -2147024882;
            }
        }
        return result;
    }

    /// <summary>
    /// Always returns S_OK; the section must not be held by any thread when it is deleted.
    /// </summary>
    public static unsafe int CComCriticalSection_Term(
        ATL.CComCriticalSection* self)
    {
        DeleteCriticalSection((_RTL_CRITICAL_SECTION*)self);
        return 0;
    }

    public static unsafe HINSTANCE__* CAtlBaseModule_GetModuleInstance(
        ATL.CAtlBaseModule* self)
    {
        return *(HINSTANCE__**)((byte*)self + 4);
    }

    /// <summary>
    /// Makes an independent copy of the BSTR through SysAllocStringByteLen with the source's byte
    /// length, so embedded nulls and odd byte counts survive. A null source gives a null copy. A
    /// non-null source whose copy could not be allocated raises E_OUTOFMEMORY through AtlThrow.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe ATL.CComBSTR* CComBSTR_CopyConstruct(
        ATL.CComBSTR* self,
        ATL.CComBSTR* src)
    {
        ushort* source = *(ushort**)src;
        ushort* copy;
        if (source == null)
        {
            copy = null;
        }
        else
        {
            copy = SysAllocStringByteLen((sbyte*)source, SysStringByteLen(source));
        }
        *(ushort**)self = copy;
        // Testing the source as well keeps a legitimately null copy from being taken for an
        // allocation failure.
        if (*(int*)src != 0 && copy == null)
        {
            AtlThrow(-2147024882);
        }
        return self;
    }

    /// <summary>
    /// Returns a new BSTR that the caller owns and must free; the object keeps its own string. A
    /// null string returns null.
    /// </summary>
    public static unsafe ushort* CComBSTR_Copy(
        ATL.CComBSTR* self)
    {
        ushort* str = *(ushort**)self;
        if (str == null)
        {
            return null;
        }
        return SysAllocStringByteLen((sbyte*)str, SysStringByteLen(str));
    }

    /// <summary>
    /// True only when no string pointer is held; an allocated empty string counts as present.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    public static unsafe bool CComBSTR_LogicalNot(
        ATL.CComBSTR* self)
    {
        return *(int*)self == 0;
    }

    /// <summary>
    /// Starts the destination as VT_EMPTY (type 0) so VariantCopy has nothing to clear. On failure
    /// the variant becomes VT_ERROR (10) with the HRESULT in the value slot at offset 8, and no
    /// exception is raised.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe ATL.CComVariant* CComVariant_CopyConstruct(
        ATL.CComVariant* self,
        ATL.CComVariant* varSrc)
    {
        *(short*)self = 0;
        int hr = VariantCopy((tagVARIANT*)self, (tagVARIANT*)varSrc);
        if (hr < 0)
        {
            *(short*)self = 10;
            *(int*)((byte*)self + 8) = hr;
        }
        return self;
    }

    /// <summary>
    /// Unlike InternalCopy, this hands the HRESULT back and leaves the variant as VariantCopy left
    /// it.
    /// </summary>
    public static unsafe int CComVariant_Copy(
        ATL.CComVariant* self,
        tagVARIANT* pSrc)
    {
        return VariantCopy((tagVARIANT*)self, pSrc);
    }

    /// <summary>
    /// Returns nothing, so a failed copy is recorded inside the variant as VT_ERROR plus the
    /// HRESULT, the same way the copy constructor records it.
    /// </summary>
    public static unsafe void CComVariant_InternalCopy(
        ATL.CComVariant* self,
        tagVARIANT* pSrc)
    {
        int hr = VariantCopy((tagVARIANT*)self, pSrc);
        if (hr < 0)
        {
            *(short*)self = 10;
            *(int*)((byte*)self + 8) = hr;
        }
    }

    /// <summary>
    /// Moves ownership: the handle is taken from source and source is zeroed, so only one CHandle
    /// holds it afterwards.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe ATL.CHandle* CHandle_CopyConstruct(
        ATL.CHandle* self,
        ATL.CHandle* source)
    {
        *(int*)self = 0;
        void* handle = *(void**)source;
        *(int*)source = 0;
        *(void**)self = handle;
        return self;
    }

    /// <summary>
    /// Overwrites the stored handle without closing one already held; detach or close that one
    /// first if it matters.
    /// </summary>
    public static unsafe void CHandle_Attach(
        ATL.CHandle* self,
        void* h)
    {
        *(void**)self = h;
    }

    /// <summary>
    /// Hands the handle to the caller, who becomes responsible for it, and leaves this object
    /// empty.
    /// </summary>
    public static unsafe void* CHandle_Detach(
        ATL.CHandle* self)
    {
        void* handle = *(void**)self;
        *(int*)self = 0;
        return handle;
    }

    /// <summary>
    /// Releases the atom array held at offset 32 of the module: it frees the buffer if there is one
    /// and zeroes the fields at 36 and 40, the same steps AtomArray_RemoveAll takes for a
    /// standalone array.
    /// </summary>
    public static unsafe void AtlWinModule_Term(
        ATL._ATL_WIN_MODULE70* self)
    {
        byte* atoms = (byte*)self + 32;
        void* data = *(void**)atoms;
        if (data != null)
        {
            free(data);
            *(int*)atoms = 0;
        }
        *(int*)(atoms + 4) = 0;
        *(int*)(atoms + 8) = 0;
    }

    /// <summary>
    /// Move-constructs the key wrapper: key is emptied so that closing it later cannot affect the
    /// handle now held here.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe ATL.CRegKey* CRegKey_Construct(
        ATL.CRegKey* self,
        ATL.CRegKey* key)
    {
        *(int*)self = 0;
        HKEY__* hKey = *(HKEY__**)key;
        *(int*)key = 0;
        *(HKEY__**)self = hKey;
        return self;
    }

    /// <summary>
    /// Returns the key without closing it; the caller then owns it and must call RegCloseKey.
    /// </summary>
    public static unsafe HKEY__* CRegKey_Detach(
        ATL.CRegKey* self)
    {
        HKEY__* hKey = *(HKEY__**)self;
        *(int*)self = 0;
        return hKey;
    }

    /// <summary>
    /// Replaces the stored key without closing one already held.
    /// </summary>
    public static unsafe void CRegKey_Attach(
        ATL.CRegKey* self,
        HKEY__* hKey)
    {
        *(HKEY__**)self = hKey;
    }

    /// <summary>
    /// Checks that the module pointer is present and that its first field holds 44; otherwise it
    /// returns E_INVALIDARG before writing anything. It then zeroes the field at 28 and returns the
    /// HRESULT from initializing the critical section at offset 4.
    /// </summary>
    public static unsafe int AtlWinModuleInit(
        ATL._ATL_WIN_MODULE70* pWinModule)
    {
        if (pWinModule == null)
        {
            return -2147024809;
        }
        if (*(int*)pWinModule != 44)
        {
            return -2147024809;
        }
        *(int*)((byte*)pWinModule + 28) = 0;
        return CComCriticalSection_Init((ATL.CComCriticalSection*)((byte*)pWinModule + 4));
    }

    public static unsafe void CharTraits_Assign(
        sbyte* _Left,
        sbyte* _Right)
    {
        *_Left = *_Right;
    }

    /// <summary>
    /// memmove rather than memcpy, so overlapping ranges inside one string are copied correctly.
    /// </summary>
    public static unsafe sbyte* CharTraits_Move(
        sbyte* _First1,
        sbyte* _First2,
        uint _Count)
    {
        return (sbyte*)memmove(_First1, _First2, _Count);
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.string_allocator* StringAllocator_CopyConstruct(
        std.string_allocator* self,
        std.string_allocator* other)
    {
        return self;
    }

    public static unsafe CSplitterFilter* CSplitterOutputPin_GetFilter(
        CSplitterOutputPin* self)
    {
        return *(CSplitterFilter**)((byte*)self + 40);
    }

    public static unsafe void CBaseOutputPin_Destroy(
        CBaseOutputPin* self)
    {
        CBasePin_Destruct((CBasePin*)self);
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe IMediaSeeking* AsMediaSeeking(
        IMediaSeeking* self)
    {
        return self;
    }

    /// <summary>
    /// Accepts only a type equal to the one stored at offset 164: a match gives S_OK and anything
    /// else gives S_FALSE (1), so a connection offering another type is declined.
    /// </summary>
    public static unsafe int CSplitterOutputPin_CheckMediaType(
        CSplitterOutputPin* self,
        CMediaType* pmt)
    {
        if (CMediaType_Equals(pmt, (CMediaType*)((byte*)self + 164)) == 0)
        {
            return 1;
        }
        return 0;
    }

    /// <summary>
    /// Replaces the stored type with pmt and always reports S_OK; no check is made here, so callers
    /// decide whether the type is acceptable.
    /// </summary>
    public static unsafe int CSplitterOutputPin_SetMediaType(
        CSplitterOutputPin* self,
        CMediaType* pmt)
    {
        CMediaType_Assign((CMediaType*)((byte*)self + 164), pmt);
        return 0;
    }

    public static unsafe int CSplitterOutputPin_GetCapabilities(
        CSplitterOutputPin* self,
        uint* pCapabilities)
    {
        if (*((byte*)self + 97) != 0 && !CSplitterFilter_IsSeekable(*(CSplitterFilter**)((byte*)self - 120)))
        {
            *pCapabilities = 63u;
            return 0;
        }
        *pCapabilities = 63u;
        return 0;
    }

    /// <summary>
    /// Reaches the filter through the pointer stored 120 bytes before this interface and returns
    /// its duration, which is recomputed from the filter's fields on every call.
    /// </summary>
    public static unsafe int CSplitterOutputPin_GetDuration(
        CSplitterOutputPin* self,
        long* pDuration)
    {
        CSplitterFilter* filter = *(CSplitterFilter**)((byte*)self - 120);
        *pDuration = CSplitterFilter_GetDuration(filter);
        return 0;
    }

    /// <summary>
    /// The stop position is always reported as the full duration.
    /// </summary>
    public static unsafe int CSplitterOutputPin_GetStopPosition(
        CSplitterOutputPin* self,
        long* pPosition)
    {
        CSplitterFilter* filter = *(CSplitterFilter**)((byte*)self - 120);
        *pPosition = CSplitterFilter_GetDuration(filter);
        return 0;
    }

    public static unsafe int CSplitterOutputPin_GetCurrentPosition(
        CSplitterOutputPin* self,
        long* pPosition)
    {
        return -2147467263;
    }

    public static unsafe int CSplitterOutputPin_ConvertTimeFormat(
        CSplitterOutputPin* self,
        long* pTarget,
        _GUID* pTargetFormat,
        long source,
        _GUID* pSourceFormat)
    {
        return -2147467263;
    }

    public static unsafe int CSplitterOutputPin_GetPositions(
        CSplitterOutputPin* self,
        long* pCurrent,
        long* pStop)
    {
        return 0;
    }

    public static unsafe int CSplitterOutputPin_GetAvailable(
        CSplitterOutputPin* self,
        long* pEarliest,
        long* pLatest)
    {
        return 0;
    }

    /// <summary>
    /// Stores the rate at offset 88 exactly as given, accepting zero or negative values; GetRate
    /// reads the same field back.
    /// </summary>
    public static unsafe int CSplitterOutputPin_SetRate(
        CSplitterOutputPin* self,
        double dRate)
    {
        *(double*)((byte*)self + 88) = dRate;
        return 0;
    }

    public static unsafe int CSplitterOutputPin_GetRate(
        CSplitterOutputPin* self,
        double* pdRate)
    {
        *pdRate = *(double*)((byte*)self + 88);
        return 0;
    }

    /// <summary>
    /// Reports a preroll of zero and S_OK.
    /// </summary>
    public static unsafe int CSplitterOutputPin_GetPreroll(
        CSplitterOutputPin* self,
        long* pllPreroll)
    {
        *pllPreroll = 0L;
        return 0;
    }

    /// <summary>
    /// Bit 0 of flags decides whether the queue's memory is freed after it is destroyed; self is
    /// returned either way.
    /// </summary>
    public static unsafe void* COutputQueue_DeletingDestruct(
        COutputQueue* self,
        uint flags)
    {
        COutputQueue_Destruct(self);
        if ((flags & 1u) != 0u)
        {
            delete(self);
        }
        return self;
    }

    /// <summary>
    /// Runs the base Inactive first, then destroys the output queue at offset 236 and clears the
    /// field so the Deliver methods find no queue. The base class result is returned no matter how
    /// the teardown went.
    /// </summary>
    public static unsafe int CSplitterOutputPin_Inactive(
        CSplitterOutputPin* self)
    {
        int result = CBaseOutputPin_Inactive((CBaseOutputPin*)self);
        COutputQueue* queue = *(COutputQueue**)((byte*)self + 236);
        if (queue != null)
        {
            COutputQueue_Destruct(queue);
            delete(queue);
            *(int*)((byte*)self + 236) = 0;
        }
        return result;
    }

    /// <summary>
    /// With no queue the end-of-stream goes nowhere, and S_OK is still returned; the two flush
    /// methods below follow the same rule.
    /// </summary>
    public static unsafe int CSplitterOutputPin_DeliverEndOfStream(
        CSplitterOutputPin* self)
    {
        COutputQueue* queue = *(COutputQueue**)((byte*)self + 236);
        if (queue != null)
        {
            COutputQueue_EOS(queue);
        }
        return 0;
    }

    public static unsafe int CSplitterOutputPin_DeliverBeginFlush(
        CSplitterOutputPin* self)
    {
        COutputQueue* queue = *(COutputQueue**)((byte*)self + 236);
        if (queue != null)
        {
            COutputQueue_BeginFlush(queue);
        }
        return 0;
    }

    /// <summary>
    /// Sets the field at offset 240 even when no queue exists, then forwards EndFlush if a queue
    /// does exist.
    /// </summary>
    public static unsafe int CSplitterOutputPin_DeliverEndFlush(
        CSplitterOutputPin* self)
    {
        *(int*)((byte*)self + 240) = 1;
        COutputQueue* queue = *(COutputQueue**)((byte*)self + 236);
        if (queue != null)
        {
            COutputQueue_EndFlush(queue);
        }
        return 0;
    }

    /// <summary>
    /// Starts empty, with the buffer pointer at 0, the element count at 4 and the field at 8 all
    /// zero.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe ATL.CAtomArray* AtomArray_Construct(
        ATL.CAtomArray* self)
    {
        *(int*)self = 0;
        *(int*)((byte*)self + 4) = 0;
        *(int*)((byte*)self + 8) = 0;
        return self;
    }

    /// <summary>
    /// Frees the buffer and zeroes the count and the field at 8. AtomArray_Destruct performs the
    /// same steps, so an emptied array is back in its constructed state and can be reused.
    /// </summary>
    public static unsafe void AtomArray_RemoveAll(
        ATL.CAtomArray* self)
    {
        void* data = *(void**)self;
        if (data != null)
        {
            free(data);
            *(int*)self = 0;
        }
        *(int*)((byte*)self + 4) = 0;
        *(int*)((byte*)self + 8) = 0;
    }

    public static unsafe int AtomArray_GetSize(
        ATL.CAtomArray* self)
    {
        return *(int*)((byte*)self + 4);
    }

    public static unsafe void AtomArray_Destruct(
        ATL.CAtomArray* self)
    {
        void* data = *(void**)self;
        if (data != null)
        {
            free(data);
            *(int*)self = 0;
        }
        *(int*)((byte*)self + 4) = 0;
        *(int*)((byte*)self + 8) = 0;
    }

    /// <summary>
    /// Bounds-checked access. Indexes 0 to count - 1 return a pointer into the buffer, stepping 2
    /// bytes per element, so index 3 lies 6 bytes past the start. Any other index, including a
    /// negative one, raises EXCEPTION_ARRAY_BOUNDS_EXCEEDED as a non-continuable structured
    /// exception.
    /// </summary>
    public static unsafe ushort* AtomArray_GetAt(
        ATL.CAtomArray* self,
        int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((byte*)self + 4))
        {
            return *(ushort**)self + nIndex;
        }
        RaiseException(3221225612u, 1u, 0u, null);
        return null;
    }

    /// <summary>
    /// Puts the string in its empty inline state (capacity 15, size 0, terminator at offset 4)
    /// before assigning, so String_Assign starts from a valid object. The range 0 to uint.MaxValue
    /// takes all of _Right.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.basic_string* String_Construct(
        std.basic_string* self,
        std.basic_string* _Right)
    {
        *(int*)((byte*)self + 24) = 15;
        *(int*)((byte*)self + 20) = 0;
        *((sbyte*)self + 4) = 0;
        String_Assign(self, _Right, 0u, uint.MaxValue);
        return self;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe IMediaSamplePtr* IMediaSamplePtr_Construct(
        IMediaSamplePtr* self)
    {
        *(int*)self = 0;
        return self;
    }

    public static unsafe IMediaSample* IMediaSamplePtr_Get(
        IMediaSamplePtr* self)
    {
        return *(IMediaSample**)self;
    }

    /// <summary>
    /// An empty smart pointer raises E_POINTER through _com_issue_error instead of returning null.
    /// </summary>
    public static unsafe IMediaSample* IMediaSamplePtr_Deref(
        IMediaSamplePtr* self)
    {
        if (*(int*)self == 0)
        {
            _com_issue_error(-2147467261);
        }
        return *(IMediaSample**)self;
    }

    /// <summary>
    /// Small-string rule shared by CStr, Data, Inside and Tidy: up to 15 characters live inline at
    /// offset 4, while a capacity of 16 or more means offset 4 holds a heap pointer. With capacity
    /// 15 the result is self + 4; with capacity 31 it is the pointer stored there.
    /// </summary>
    public static unsafe sbyte* String_CStr(
        std.basic_string* self)
    {
        if (16u <= *(uint*)((byte*)self + 24))
        {
            return *(sbyte**)((byte*)self + 4);
        }
        return (sbyte*)self + 4;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.string_val* StringVal_Construct(
        std.string_val* self,
        std.allocator_char* _Al)
    {
        return self;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.allocator_char* CharAllocator_Construct(
        std.allocator_char* self,
        std.allocator_char* other)
    {
        return self;
    }

    public static unsafe uint String_Size(
        std.basic_string* self)
    {
        return *(uint*)((byte*)self + 20);
    }

    /// <summary>
    /// Same inline-or-heap choice as String_CStr.
    /// </summary>
    public static unsafe sbyte* String_Data(
        std.basic_string* self)
    {
        if (16u <= *(uint*)((byte*)self + 24))
        {
            return *(sbyte**)((byte*)self + 4);
        }
        return (sbyte*)self + 4;
    }

    /// <summary>
    /// Releases the block with delete; the size argument plays no part in the release.
    /// </summary>
    public static unsafe void CharAllocator_Deallocate(
        std.allocator_char* self,
        sbyte* _Ptr,
        uint size)
    {
        delete(_Ptr);
    }

    public static unsafe uint String_MaxSize(
        std.basic_string* self)
    {
        return 4294967294u;
    }

    public static unsafe sbyte* CharAllocator_Allocate(
        std.allocator_char* self,
        uint _Count)
    {
        return (sbyte*)@new(_Count);
    }

    public static unsafe uint CharAllocator_MaxSize(
        std.allocator_char* self)
    {
        return uint.MaxValue;
    }

    public static unsafe sbyte* Allocate(
        uint _Count,
        sbyte* typeHint)
    {
        return (sbyte*)@new(_Count);
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe CCritSec* CCritSec_Construct(
        CCritSec* self)
    {
        InitializeCriticalSection((_RTL_CRITICAL_SECTION*)self);
        return self;
    }

    public static unsafe void CCritSec_Destruct(
        CCritSec* self)
    {
        DeleteCriticalSection((_RTL_CRITICAL_SECTION*)self);
    }

    public static unsafe _AMOVIESETUP_FILTER* CBaseFilter_GetSetupData(
        CBaseFilter* self)
    {
        return null;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe ATL.CRegKey* CRegKey_Construct(
        ATL.CRegKey* self)
    {
        *(int*)self = 0;
        return self;
    }

    /// <summary>
    /// Closes an open key and clears the field; a wrapper holding no key is left as it is.
    /// </summary>
    public static unsafe void CRegKey_Destruct(
        ATL.CRegKey* self)
    {
        HKEY__* hKey = *(HKEY__**)self;
        if (hKey != null)
        {
            RegCloseKey(hKey);
            *(int*)self = 0;
        }
    }

    /// <summary>
    /// Returns ERROR_SUCCESS (0) when there is nothing to close, otherwise RegCloseKey's result.
    /// The field is cleared whenever a close was attempted, even if it failed.
    /// </summary>
    public static unsafe int CRegKey_Close(
        ATL.CRegKey* self)
    {
        int result = 0;
        HKEY__* hKey = *(HKEY__**)self;
        if (hKey != null)
        {
            result = RegCloseKey(hKey);
            *(int*)self = 0;
        }
        return result;
    }

    /// <summary>
    /// Writes a string value as REG_MULTI_SZ (7) when bMulti is set, or REG_SZ (1) otherwise. A
    /// length of -1 asks for the length to be computed, which works only for a single string,
    /// because lstrlenA stops at the first null. For a multi-string, -1 returns
    /// ERROR_INVALID_PARAMETER (87) before the registry is touched.
    /// </summary>
    public static unsafe int CRegKey_SetValue(
        ATL.CRegKey* self,
        sbyte* lpszValue,
        sbyte* lpszValueName,
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool bMulti,
        int nValueLen)
    {
        if (bMulti && nValueLen == -1)
        {
            return 87;
        }
        if (!bMulti && nValueLen == -1)
        {
            // The + 1 stores the terminating null as well, so "abc" gives nValueLen 4.
            nValueLen = lstrlenA(lpszValue) + 1;
        }
        return RegSetValueExA(*(HKEY__**)self, lpszValueName, 0u, bMulti ? 7u : 1u, (byte*)lpszValue, (uint)nValueLen);
    }

    /// <summary>
    /// Stores the bytes as REG_BINARY (3), exactly nBytes of them as given.
    /// </summary>
    public static unsafe int CRegKey_SetBinaryValue(
        ATL.CRegKey* self,
        sbyte* pszValueName,
        void* pValue,
        uint nBytes)
    {
        return RegSetValueExA(*(HKEY__**)self, pszValueName, 0u, 3u, (byte*)pValue, nBytes);
    }

    /// <summary>
    /// Rounds up through the double-precision ceil and narrows the result back to float; the float
    /// overload of ceil below does the same.
    /// </summary>
    public static float ceilf(
        float _X)
    {
        return (float)ceil((double)_X);
    }

    public static float ceil(
        float _X)
    {
        return (float)ceil((double)_X);
    }

    public static unsafe uint CharTraits_Length(
        sbyte* _First)
    {
        return strlen(_First);
    }

    /// <summary>
    /// The tag's type selects the scalar-pointer overloads below, which copy and fill with plain
    /// memory operations.
    /// </summary>
    public static unsafe std._Scalar_ptr_iterator_tag PointerCategory(
        uint* first,
        uint* last)
    {
        return default(std._Scalar_ptr_iterator_tag);
    }

    public static unsafe std._Scalar_ptr_iterator_tag PointerCategory(
        ulong* first,
        ulong* last)
    {
        return default(std._Scalar_ptr_iterator_tag);
    }

    /// <summary>
    /// The message is the string stored at offset 12 of the exception object.
    /// </summary>
    public static unsafe sbyte* LogicError_What(
        std.logic_error* self)
    {
        return String_CStr((std.basic_string*)((byte*)self + 12));
    }

    public static unsafe uint CSplitterFilter_GetTotalSamples(
        CSplitterFilter* self)
    {
        return *(uint*)((byte*)self + 276);
    }

    public static unsafe uint CSplitterFilter_GetFrameCount(
        CSplitterFilter* self)
    {
        return *(uint*)((byte*)self + 280);
    }

    /// <summary>
    /// Read as a 64-bit value; GetDuration divides by it when the pin at offset 116 exists.
    /// </summary>
    public static unsafe long CSplitterFilter_GetFrameRate(
        CSplitterFilter* self)
    {
        return *(long*)((byte*)self + 136);
    }

    /// <summary>
    /// The read position is a 64-bit counter at offset 296, shared with SetPosition, GetPosition
    /// and AdvancePosition.
    /// </summary>
    public static unsafe void CSplitterInputPin_ResetPosition(
        CSplitterInputPin* self)
    {
        *(long*)((byte*)self + 296) = 0L;
    }

    public static unsafe void CSplitterInputPin_SetPosition(
        CSplitterInputPin* self,
        ulong llNewCurPos)
    {
        *(long*)((byte*)self + 296) = (long)llNewCurPos;
    }

    public static unsafe ulong CSplitterInputPin_GetPosition(
        CSplitterInputPin* self)
    {
        return *(ulong*)((byte*)self + 296);
    }

    public static unsafe void CSplitterInputPin_ClearEndOfFile(
        CSplitterInputPin* self)
    {
        *((sbyte*)self + 308) = 0;
    }

    /// <summary>
    /// Argument 1 registers through AMovieDllRegisterServer2, and DllUnregisterServer passes 0 to
    /// unregister.
    /// </summary>
    public static int DllRegisterServer()
    {
        return AMovieDllRegisterServer2(1);
    }

    public static int DllUnregisterServer()
    {
        return AMovieDllRegisterServer2(0);
    }

    /// <summary>
    /// Passes every loader notification unchanged to DllEntryPoint and returns its result.
    /// </summary>
    public static unsafe int DllMain(
        void* hDllHandle,
        uint dwReason,
        void* lpReserved)
    {
        return DllEntryPoint((HINSTANCE__*)hDllHandle, dwReason, lpReserved);
    }

    /// <summary>
    /// Allocates 344 bytes and constructs the filter in place, with construction errors reported
    /// through pHR. If construction does not complete, the finally block frees the raw memory. A
    /// null allocation returns null and leaves pHR untouched.
    /// </summary>
    public static unsafe CUnknown* CSplitterFilter_CreateInstance(
        IUnknown* pUnk,
        int* pHR)
    {
        CSplitterFilter* memory = (CSplitterFilter*)@new(344u);
        bool constructed = false;
        CSplitterFilter* filter;
        try
        {
            filter = memory != null ? CSplitterFilter_Construct(memory, pUnk, pHR) : null;
            constructed = true;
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
    /// The input pin at offset 112 is always counted, and the pins at 116 and 120 each add one when
    /// present, giving 1, 2 or 3.
    /// </summary>
    public static unsafe int CSplitterFilter_GetPinCount(
        CSplitterFilter* self)
    {
        int videoPin = *(int*)((byte*)self + 116);
        int audioPin = *(int*)((byte*)self + 120);
        if (videoPin != 0 && audioPin != 0)
        {
            return 3;
        }
        if (videoPin != 0 || audioPin != 0)
        {
            return 2;
        }
        return 1;
    }

    /// <summary>
    /// Index 1 is the pin at 116 when it exists and otherwise falls through to the one at 120,
    /// which keeps the indexes contiguous. With only the 120 pin, GetPinCount is 2 and GetPin(1)
    /// returns it. With both, 1 and 2 return the pins at 116 and 120 in that order, and any index
    /// outside 0 to 2 gives null.
    /// </summary>
    public static unsafe CBasePin* CSplitterFilter_GetPin(
        CSplitterFilter* self,
        int n)
    {
        if (n == 0)
        {
            return *(CBasePin**)((byte*)self + 112);
        }
        if (n == 1)
        {
            CBasePin* videoPin = *(CBasePin**)((byte*)self + 116);
            if (videoPin != null)
            {
                return videoPin;
            }
            return *(CBasePin**)((byte*)self + 120);
        }
        if (n == 2)
        {
            return *(CBasePin**)((byte*)self + 120);
        }
        return null;
    }

    /// <summary>
    /// Destroys the media type and frees it only when bit 0 of flags is set.
    /// </summary>
    public static unsafe void* CMediaType_DeletingDestruct(
        CMediaType* self,
        uint flags)
    {
        CMediaType_Destruct(self);
        if ((flags & 1u) != 0u)
        {
            delete(self);
        }
        return self;
    }

    public static unsafe int CSplitterFilter_EnumPins(
        CSplitterFilter* self,
        IEnumPins** ppEnum)
    {
        return CBaseFilter_EnumPins((CBaseFilter*)self, ppEnum);
    }

    /// <summary>
    /// Clears the flag at 97 and the 64-bit value at 316 before the base Stop runs, and returns the
    /// base result.
    /// </summary>
    public static unsafe int CSplitterFilter_Stop(
        CSplitterFilter* self)
    {
        *((sbyte*)self + 97) = 0;
        *(long*)((byte*)self + 316) = 0L;
        return CBaseFilter_Stop((CBaseFilter*)self);
    }

    /// <summary>
    /// Derives the duration from stored fields. With the pin at 116, it is the count at 280 times
    /// 10,000,000 divided by the value at 136: 300 and 30 give 100,000,000. Otherwise, with the pin
    /// at 120, it is the value at 152 times 1024 times 10,000,000, over the value at 156: 100 and
    /// 44100 give 23,219,954. With neither pin the result is 0, and whichever divisor is used must
    /// be nonzero.
    /// </summary>
    public static unsafe long CSplitterFilter_GetDuration(
        CSplitterFilter* self)
    {
        if (*(int*)((byte*)self + 116) != 0)
        {
            // The product is formed in 64 unsigned bits, so a large count does not overflow before
            // the division.
            return (long)(*(uint*)((byte*)self + 280) * 10000000ul) / *(long*)((byte*)self + 136);
        }
        if (*(int*)((byte*)self + 120) != 0)
        {
            return (uint)(*(int*)((byte*)self + 152) * 1024) * 10000000L / *(uint*)((byte*)self + 156);
        }
        return 0L;
    }

    /// <summary>
    /// The input pin's Exit runs before end-of-stream is delivered downstream.
    /// </summary>
    public static unsafe void CSplitterFilter_Shutdown(
        CSplitterFilter* self)
    {
        CSplitterInputPin_Exit(*(CSplitterInputPin**)((byte*)self + 112));
        CSplitterFilter_DeliverEndOfStream(self);
    }

    /// <summary>
    /// The parser holds no resources, so bit 0 of flags only decides whether its memory is freed.
    /// </summary>
    public static unsafe void* QBoxParser_DeletingDestruct(
        QBoxParser* self,
        uint flags)
    {
        QBoxParser_Destruct(self);
        if ((flags & 1u) != 0u)
        {
            delete(self);
        }
        return self;
    }

    /// <summary>
    /// The seek time at offset 328 is read and written by these two methods with no locking of
    /// their own.
    /// </summary>
    public static unsafe long CSplitterFilter_GetSeekTime(
        CSplitterFilter* self)
    {
        return *(long*)((byte*)self + 328);
    }

    public static unsafe void CSplitterFilter_SetSeekTime(
        CSplitterFilter* self,
        long tSeekTime)
    {
        *(long*)((byte*)self + 328) = tSeekTime;
    }

    public static unsafe int CSplitterFilter_GetMiscFlags(
        CSplitterFilter* self)
    {
        return 0;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    public static unsafe bool CSplitterFilter_IsSeekable(
        CSplitterFilter* self)
    {
        return *((byte*)self + 336) != 0;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    public static unsafe bool CSplitterFilter_IsInSeek(
        CSplitterFilter* self)
    {
        return *((byte*)self + 337) != 0;
    }

    /// <summary>
    /// Frees a heap buffer if the string had one, then returns it to the empty inline state, so the
    /// object can be reused or discarded.
    /// </summary>
    public static unsafe void String_Tidy(
        std.basic_string* self)
    {
        if (16u <= *(uint*)((byte*)self + 24))
        {
            delete(*(void**)((byte*)self + 4));
        }
        *(int*)((byte*)self + 24) = 15;
        *(int*)((byte*)self + 20) = 0;
        *((sbyte*)self + 4) = 0;
    }

    /// <summary>
    /// Layout shared by all the vector helpers: offset 4 is the first element, 8 is one past the
    /// last used element and 12 is the end of the allocation. Destruction frees the buffer and
    /// nulls all three.
    /// </summary>
    public static unsafe void UIntVector_Destruct(
        std.UIntVector* self)
    {
        void* first = *(void**)((byte*)self + 4);
        if (first != null)
        {
            delete(first);
        }
        *(int*)((byte*)self + 4) = 0;
        *(int*)((byte*)self + 8) = 0;
        *(int*)((byte*)self + 12) = 0;
    }

    /// <summary>
    /// Same as the uint vector, with 8-byte elements.
    /// </summary>
    public static unsafe void ULongVector_Destruct(
        std.ULongVector* self)
    {
        void* first = *(void**)((byte*)self + 4);
        if (first != null)
        {
            delete(first);
        }
        *(int*)((byte*)self + 4) = 0;
        *(int*)((byte*)self + 8) = 0;
        *(int*)((byte*)self + 12) = 0;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe ATL.CH264UtilAutoPtr* H264UtilAutoPtr_Construct(
        ATL.CH264UtilAutoPtr* self)
    {
        *(int*)self = 0;
        return self;
    }

    /// <summary>
    /// Destroys and frees the owned utility, then nulls the pointer. H264UtilAutoPtr_Free does the
    /// same, so freeing after destruction finds null and does nothing.
    /// </summary>
    public static unsafe void H264UtilAutoPtr_Destruct(
        ATL.CH264UtilAutoPtr* self)
    {
        CH264Util* util = *(CH264Util**)self;
        if (util != null)
        {
            CH264Util_Destruct(util);
            delete(util);
        }
        *(int*)self = 0;
    }

    public static unsafe CH264Util* H264UtilAutoPtr_Get(
        ATL.CH264UtilAutoPtr* self)
    {
        return *(CH264Util**)self;
    }

    /// <summary>
    /// Takes ownership of p without freeing a utility that may already be held.
    /// </summary>
    public static unsafe void H264UtilAutoPtr_Attach(
        ATL.CH264UtilAutoPtr* self,
        CH264Util* p)
    {
        *(CH264Util**)self = p;
    }

    /// <summary>
    /// Counts 4-byte slots from first to the end of the allocation: 0x1000 to 0x1028 is 10. A
    /// vector that never allocated reports 0.
    /// </summary>
    public static unsafe uint UIntVector_Capacity(
        std.UIntVector* self)
    {
        uint first = *(uint*)((byte*)self + 4);
        if (first == 0u)
        {
            return 0u;
        }
        return (uint)((*(int*)((byte*)self + 12) - (int)first) >> 2);
    }

    public static unsafe std.UIntVector.iterator* UIntVector_Begin(
        std.UIntVector* self,
        std.UIntVector.iterator* result)
    {
        *(int*)result = *(int*)((byte*)self + 4);
        return result;
    }

    public static unsafe std.UIntVector.iterator* UIntVector_End(
        std.UIntVector* self,
        std.UIntVector.iterator* result)
    {
        *(int*)result = *(int*)((byte*)self + 8);
        return result;
    }

    /// <summary>
    /// Counts used 4-byte slots from first to last: 0x1000 to 0x1010 is 4 elements.
    /// </summary>
    public static unsafe uint UIntVector_Size(
        std.UIntVector* self)
    {
        uint first = *(uint*)((byte*)self + 4);
        if (first == 0u)
        {
            return 0u;
        }
        return (uint)((*(int*)((byte*)self + 8) - (int)first) >> 2);
    }

    public static unsafe void UIntVector_Tidy(
        std.UIntVector* self)
    {
        void* first = *(void**)((byte*)self + 4);
        if (first != null)
        {
            delete(first);
        }
        *(int*)((byte*)self + 4) = 0;
        *(int*)((byte*)self + 8) = 0;
        *(int*)((byte*)self + 12) = 0;
    }

    /// <summary>
    /// Writes _Count copies of *_Val starting at _Ptr and returns the slot just past them, where
    /// the next element goes.
    /// </summary>
    public static unsafe uint* UIntVector_Ufill(
        std.UIntVector* self,
        uint* _Ptr,
        uint _Count,
        uint* _Val)
    {
        UninitializedFillN(_Ptr, _Count, _Val, (std.UIntAllocator*)self, default(std._Scalar_ptr_iterator_tag));
        return _Ptr + _Count;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.UIntVectorVal* UIntVectorVal_Construct(
        std.UIntVectorVal* self,
        std.UIntAllocator* _Al)
    {
        return self;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.UIntAllocator* UIntAllocator_Construct(
        std.UIntAllocator* self)
    {
        return self;
    }

    /// <summary>
    /// Shifting by 3 counts 8-byte slots, so an 80-byte allocation holds 10.
    /// </summary>
    public static unsafe uint ULongVector_Capacity(
        std.ULongVector* self)
    {
        uint first = *(uint*)((byte*)self + 4);
        if (first == 0u)
        {
            return 0u;
        }
        return (uint)((*(int*)((byte*)self + 12) - (int)first) >> 3);
    }

    public static unsafe std.ULongVector.iterator* ULongVector_Begin(
        std.ULongVector* self,
        std.ULongVector.iterator* result)
    {
        *(int*)result = *(int*)((byte*)self + 4);
        return result;
    }

    public static unsafe std.ULongVector.iterator* ULongVector_End(
        std.ULongVector* self,
        std.ULongVector.iterator* result)
    {
        *(int*)result = *(int*)((byte*)self + 8);
        return result;
    }

    public static unsafe uint ULongVector_Size(
        std.ULongVector* self)
    {
        uint first = *(uint*)((byte*)self + 4);
        if (first == 0u)
        {
            return 0u;
        }
        return (uint)((*(int*)((byte*)self + 8) - (int)first) >> 3);
    }

    public static unsafe void ULongVector_Tidy(
        std.ULongVector* self)
    {
        void* first = *(void**)((byte*)self + 4);
        if (first != null)
        {
            delete(first);
        }
        *(int*)((byte*)self + 4) = 0;
        *(int*)((byte*)self + 8) = 0;
        *(int*)((byte*)self + 12) = 0;
    }

    public static unsafe ulong* ULongVector_Ufill(
        std.ULongVector* self,
        ulong* _Ptr,
        uint _Count,
        ulong* _Val)
    {
        UninitializedFillN(_Ptr, _Count, _Val, (std.ULongAllocator*)self, default(std._Scalar_ptr_iterator_tag));
        return _Ptr + _Count;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.ULongVectorVal* ULongVectorVal_Construct(
        std.ULongVectorVal* self,
        std.ULongAllocator* _Al)
    {
        return self;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.ULongAllocator* ULongAllocator_Construct(
        std.ULongAllocator* self)
    {
        return self;
    }

    public static unsafe void H264UtilAutoPtr_Free(
        ATL.CH264UtilAutoPtr* self)
    {
        CH264Util* util = *(CH264Util**)self;
        if (util != null)
        {
            CH264Util_Destruct(util);
            delete(util);
        }
        *(int*)self = 0;
    }

    public static unsafe uint* UIntIterator_Get(
        std.UIntVector.iterator* self)
    {
        return *(uint**)self;
    }

    public static unsafe ulong* ULongIterator_Get(
        std.ULongVector.iterator* self)
    {
        return *(ulong**)self;
    }

    public static unsafe void* CH264Util_DeletingDestruct(
        CH264Util* self,
        uint flags)
    {
        CH264Util_Destruct(self);
        if ((flags & 1u) != 0u)
        {
            delete(self);
        }
        return self;
    }

    /// <summary>
    /// Gives the vector an empty buffer of _Capacity elements. first and last both point at the
    /// start, and the end pointer sits _Capacity * 4 bytes on, e.g. 40 bytes for 10. A zero
    /// capacity leaves all three null and returns false. 1073741823 is the largest count whose byte
    /// size still fits in 32 bits, and larger requests go to UIntVector_Xlen.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    public static unsafe bool UIntVector_Buy(
        std.UIntVector* self,
        uint _Capacity)
    {
        *(int*)((byte*)self + 4) = 0;
        *(int*)((byte*)self + 8) = 0;
        *(int*)((byte*)self + 12) = 0;
        if (_Capacity == 0u)
        {
            return false;
        }
        if (1073741823u < _Capacity)
        {
            UIntVector_Xlen(self);
        }
        uint byteCount = _Capacity * 4u;
        byte* buffer = (byte*)@new(byteCount);
        *(byte**)((byte*)self + 4) = buffer;
        *(byte**)((byte*)self + 8) = buffer;
        *(byte**)((byte*)self + 12) = buffer + byteCount;
        return true;
    }

    /// <summary>
    /// uint elements have no destructors, so there is nothing to do for the range.
    /// </summary>
    public static unsafe void UIntVector_Destroy(
        std.UIntVector* self,
        uint* _First,
        uint* _Last)
    {
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.UIntAllocator* UIntAllocator_Construct(
        std.UIntAllocator* self,
        std.UIntAllocator* other)
    {
        return self;
    }

    public static unsafe void UIntAllocator_Deallocate(
        std.UIntAllocator* self,
        uint* _Ptr,
        uint size)
    {
        delete(_Ptr);
    }

    /// <summary>
    /// Same as UIntVector_Buy with 8-byte elements; 536870911 is the largest count whose byte size
    /// fits in 32 bits (536870911 * 8 = 4294967288).
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    public static unsafe bool ULongVector_Buy(
        std.ULongVector* self,
        uint _Capacity)
    {
        *(int*)((byte*)self + 4) = 0;
        *(int*)((byte*)self + 8) = 0;
        *(int*)((byte*)self + 12) = 0;
        if (_Capacity == 0u)
        {
            return false;
        }
        if (536870911u < _Capacity)
        {
            ULongVector_Xlen(self);
        }
        uint byteCount = _Capacity * 8u;
        byte* buffer = (byte*)@new(byteCount);
        *(byte**)((byte*)self + 4) = buffer;
        *(byte**)((byte*)self + 8) = buffer;
        *(byte**)((byte*)self + 12) = buffer + byteCount;
        return true;
    }

    public static unsafe void ULongVector_Destroy(
        std.ULongVector* self,
        ulong* _First,
        ulong* _Last)
    {
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.ULongAllocator* ULongAllocator_Construct(
        std.ULongAllocator* self,
        std.ULongAllocator* other)
    {
        return self;
    }

    public static unsafe void ULongAllocator_Deallocate(
        std.ULongAllocator* self,
        ulong* _Ptr,
        uint size)
    {
        delete(_Ptr);
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.UIntVector.iterator* UIntIterator_Construct(
        std.UIntVector.iterator* self,
        uint* _Ptr)
    {
        *(uint**)self = _Ptr;
        return self;
    }

    /// <summary>
    /// Moves by _Off elements scaled to bytes, so _Off 3 moves the stored pointer 12 bytes and a
    /// negative offset moves it back.
    /// </summary>
    public static unsafe std.UIntVector.iterator* UIntIterator_Advance(
        std.UIntVector.iterator* self,
        int _Off)
    {
        *(int*)self = *(int*)self + (_Off << 2);
        return self;
    }

    public static unsafe uint* UIntConstIterator_Get(
        std.UIntVector.const_iterator* self)
    {
        return *(uint**)self;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.ULongVector.iterator* ULongIterator_Construct(
        std.ULongVector.iterator* self,
        ulong* _Ptr)
    {
        *(ulong**)self = _Ptr;
        return self;
    }

    /// <summary>
    /// 8 bytes per element, so _Off 2 moves the stored pointer 16 bytes.
    /// </summary>
    public static unsafe std.ULongVector.iterator* ULongIterator_Advance(
        std.ULongVector.iterator* self,
        int _Off)
    {
        *(int*)self = *(int*)self + (_Off << 3);
        return self;
    }

    public static unsafe ulong* ULongConstIterator_Get(
        std.ULongVector.const_iterator* self)
    {
        return *(ulong**)self;
    }

    public static unsafe uint UIntVector_MaxSize(
        std.UIntVector* self)
    {
        return 1073741823u;
    }

    /// <summary>
    /// The byte count is the element count times 4, and the contents start uninitialized.
    /// </summary>
    public static unsafe uint* UIntAllocator_Allocate(
        std.UIntAllocator* self,
        uint _Count)
    {
        return (uint*)@new(_Count << 2);
    }

    public static unsafe uint ULongVector_MaxSize(
        std.ULongVector* self)
    {
        return 536870911u;
    }

    public static unsafe ulong* ULongAllocator_Allocate(
        std.ULongAllocator* self,
        uint _Count)
    {
        return (ulong*)@new(_Count << 3);
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.UIntVector.const_iterator* UIntConstIterator_Construct(
        std.UIntVector.const_iterator* self,
        uint* _Ptr)
    {
        *(uint**)self = _Ptr;
        return self;
    }

    /// <summary>
    /// Element distance between two iterators: addresses 12 bytes apart give 3, and the arithmetic
    /// shift keeps a negative distance negative.
    /// </summary>
    public static unsafe int UIntConstIterator_Difference(
        std.UIntVector.const_iterator* self,
        std.UIntVector.const_iterator* _Right)
    {
        return (*(int*)self - *(int*)_Right) >> 2;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.ULongVector.const_iterator* ULongConstIterator_Construct(
        std.ULongVector.const_iterator* self,
        ulong* _Ptr)
    {
        *(ulong**)self = _Ptr;
        return self;
    }

    /// <summary>
    /// Same as the uint difference with 8-byte elements, so addresses 24 bytes apart give 3.
    /// </summary>
    public static unsafe int ULongConstIterator_Difference(
        std.ULongVector.const_iterator* self,
        std.ULongVector.const_iterator* _Right)
    {
        return (*(int*)self - *(int*)_Right) >> 3;
    }

    /// <summary>
    /// Empties the string into its inline state, then copies strlen(_Ptr) characters, so _Ptr must
    /// be null-terminated.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.basic_string* String_Construct(
        std.basic_string* self,
        sbyte* _Ptr)
    {
        *(int*)((byte*)self + 24) = 15;
        *(int*)((byte*)self + 20) = 0;
        *((sbyte*)self + 4) = 0;
        uint length = strlen(_Ptr);
        String_Assign(self, _Ptr, length);
        return self;
    }

    public static unsafe uint UIntAllocator_MaxSize(
        std.UIntAllocator* self)
    {
        return 1073741823u;
    }

    public static unsafe uint ULongAllocator_MaxSize(
        std.ULongAllocator* self)
    {
        return 536870911u;
    }

    public static unsafe std.basic_string* String_Assign(
        std.basic_string* self,
        sbyte* _Ptr)
    {
        uint length = strlen(_Ptr);
        return String_Assign(self, _Ptr, length);
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe std.allocator_char* CharAllocator_Construct(
        std.allocator_char* self)
    {
        return self;
    }

    /// <summary>
    /// True only when _Ptr lies in [buffer, buffer + size), with the buffer chosen by the same
    /// inline-or-heap rule as String_CStr. With size 5, buffer + 4 is inside and buffer + 5 is not.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    public static unsafe bool String_Inside(
        std.basic_string* self,
        sbyte* _Ptr)
    {
        uint capacity = *(uint*)((byte*)self + 24);
        sbyte* buffer = 16u <= capacity ? *(sbyte**)((byte*)self + 4) : (sbyte*)self + 4;
        if (!(_Ptr < buffer))
        {
            if (!(buffer + *(int*)((byte*)self + 20) <= _Ptr))
            {
                return true;
            }
        }
        return false;
    }

    public static unsafe void UninitializedFillN(
        uint* _First,
        uint _Count,
        uint* _Val,
        std.UIntAllocator* _Al)
    {
        UninitializedFillN(_First, _Count, _Val, _Al, default(std._Scalar_ptr_iterator_tag));
    }

    public static unsafe void UninitializedFillN(
        ulong* _First,
        uint _Count,
        ulong* _Val,
        std.ULongAllocator* _Al)
    {
        UninitializedFillN(_First, _Count, _Val, _Al, default(std._Scalar_ptr_iterator_tag));
    }

    /// <summary>
    /// uint elements need no destruction, so the range is left as it is.
    /// </summary>
    public static unsafe void DestroyRange(
        uint* _First,
        uint* _Last,
        std.UIntAllocator* _Al)
    {
    }

    /// <summary>
    /// Copies [_First, _Last) to _Ptr and returns the end of the copied range.
    /// </summary>
    public static unsafe uint* UIntVector_Umove(
        std.UIntVector* self,
        uint* _First,
        uint* _Last,
        uint* _Ptr)
    {
        return UninitializedCopy(_First, _Last, _Ptr, (std.UIntAllocator*)self, default(std._Scalar_ptr_iterator_tag));
    }

    /// <summary>
    /// Assigns *_Val to every slot from _First up to but not including _Last; an empty range writes
    /// nothing.
    /// </summary>
    public static unsafe void Fill(
        uint* _First,
        uint* _Last,
        uint* _Val)
    {
        while (_First != _Last)
        {
            *_First = *_Val;
            _First++;
        }
    }

    public static unsafe uint* CopyBackward(
        uint* _First,
        uint* _Last,
        uint* _Dest)
    {
        return CopyBackward(_First, _Last, _Dest, default(std._Scalar_ptr_iterator_tag));
    }

    public static unsafe void DestroyRange(
        ulong* _First,
        ulong* _Last,
        std.ULongAllocator* _Al)
    {
    }

    public static unsafe ulong* ULongVector_Umove(
        std.ULongVector* self,
        ulong* _First,
        ulong* _Last,
        ulong* _Ptr)
    {
        return UninitializedCopy(_First, _Last, _Ptr, (std.ULongAllocator*)self, default(std._Scalar_ptr_iterator_tag));
    }

    public static unsafe void Fill(
        ulong* _First,
        ulong* _Last,
        ulong* _Val)
    {
        while (_First != _Last)
        {
            *_First = *_Val;
            _First++;
        }
    }

    public static unsafe ulong* CopyBackward(
        ulong* _First,
        ulong* _Last,
        ulong* _Dest)
    {
        return CopyBackward(_First, _Last, _Dest, default(std._Scalar_ptr_iterator_tag));
    }

    /// <summary>
    /// Raw storage for _Count uint elements of 4 bytes each, left uninitialized.
    /// </summary>
    public static unsafe uint* Allocate(
        uint _Count,
        uint* typeHint)
    {
        return (uint*)@new(_Count << 2);
    }

    public static unsafe ulong* Allocate(
        uint _Count,
        ulong* typeHint)
    {
        return (ulong*)@new(_Count << 3);
    }

    public static unsafe void UninitializedFillN(
        uint* _First,
        uint _Count,
        uint* _Val,
        std.UIntAllocator* _Al,
        std._Scalar_ptr_iterator_tag _Cat)
    {
        uint* current = _First;
        for (uint remaining = _Count; remaining > 0u; remaining--)
        {
            *current = *_Val;
            current++;
        }
    }

    public static unsafe void UninitializedFillN(
        ulong* _First,
        uint _Count,
        ulong* _Val,
        std.ULongAllocator* _Al,
        std._Scalar_ptr_iterator_tag _Cat)
    {
        ulong* current = _First;
        for (uint remaining = _Count; remaining > 0u; remaining--)
        {
            *current = *_Val;
            current++;
        }
    }

    public static unsafe void DestroyRange(
        uint* _First,
        uint* _Last,
        std.UIntAllocator* _Al,
        std._Scalar_ptr_iterator_tag _Cat)
    {
    }

    public static unsafe uint* UninitializedCopy(
        uint* _First,
        uint* _Last,
        uint* _Dest,
        std.UIntAllocator* _Al)
    {
        return UninitializedCopy(_First, _Last, _Dest, _Al, default(std._Scalar_ptr_iterator_tag));
    }

    /// <summary>
    /// Copies [_First, _Last) so that it ends just before _Dest, moving bytes with memmove so the
    /// ranges may overlap. It returns the start of the destination: three elements copied to _Dest
    /// land at _Dest - 3, and that address is returned.
    /// </summary>
    public static unsafe uint* CopyBackward(
        uint* _First,
        uint* _Last,
        uint* _Dest,
        std._Scalar_ptr_iterator_tag _Cat)
    {
        uint byteCount = (uint)((_Last - _First) * 4);
        return (uint*)memmove((byte*)_Dest - byteCount, _First, byteCount);
    }

    public static unsafe void DestroyRange(
        ulong* _First,
        ulong* _Last,
        std.ULongAllocator* _Al,
        std._Scalar_ptr_iterator_tag _Cat)
    {
    }

    public static unsafe ulong* UninitializedCopy(
        ulong* _First,
        ulong* _Last,
        ulong* _Dest,
        std.ULongAllocator* _Al)
    {
        return UninitializedCopy(_First, _Last, _Dest, _Al, default(std._Scalar_ptr_iterator_tag));
    }

    /// <summary>
    /// Same as the uint version with 8-byte elements.
    /// </summary>
    public static unsafe ulong* CopyBackward(
        ulong* _First,
        ulong* _Last,
        ulong* _Dest,
        std._Scalar_ptr_iterator_tag _Cat)
    {
        uint byteCount = (uint)((_Last - _First) * 8);
        return (ulong*)memmove((byte*)_Dest - byteCount, _First, byteCount);
    }

    /// <summary>
    /// Writes *_Val into _Count consecutive slots starting at _First; a count of 0 writes nothing.
    /// </summary>
    public static unsafe void FillN(
        uint* _First,
        uint _Count,
        uint* _Val)
    {
        for (uint remaining = _Count; remaining > 0u; remaining--)
        {
            *_First = *_Val;
            _First++;
        }
    }

    public static unsafe void FillN(
        ulong* _First,
        uint _Count,
        ulong* _Val)
    {
        for (uint remaining = _Count; remaining > 0u; remaining--)
        {
            *_First = *_Val;
            _First++;
        }
    }

    /// <summary>
    /// memmove returns its destination, so adding the byte count gives the slot after the last one
    /// written: copying 4 elements to D returns D + 4.
    /// </summary>
    public static unsafe uint* UninitializedCopy(
        uint* _First,
        uint* _Last,
        uint* _Dest,
        std.UIntAllocator* _Al,
        std._Scalar_ptr_iterator_tag _Cat)
    {
        uint byteCount = (uint)((_Last - _First) * 4);
        return (uint*)((byte*)memmove(_Dest, _First, byteCount) + byteCount);
    }

    public static unsafe ulong* UninitializedCopy(
        ulong* _First,
        ulong* _Last,
        ulong* _Dest,
        std.ULongAllocator* _Al,
        std._Scalar_ptr_iterator_tag _Cat)
    {
        uint byteCount = (uint)((_Last - _First) * 8);
        return (ulong*)((byte*)memmove(_Dest, _First, byteCount) + byteCount);
    }

    /// <summary>
    /// Atomically takes the thread handle at offset 20 and sets the field to 0, so repeated or
    /// concurrent calls close the handle at most once. The caller then waits with no time limit for
    /// the thread to end before closing, so this call blocks until the thread finishes.
    /// </summary>
    public static unsafe void CAMThread_Close(
        CAMThread* self)
    {
        void* handle = (void*)InterlockedExchange((int*)((byte*)self + 20), 0);
        if (handle != null)
        {
            WaitForSingleObject(handle, uint.MaxValue);
            CloseHandle(handle);
        }
    }

    /// <summary>
    /// Tests the same field that Close empties, so the result is 0 once Close has run.
    /// </summary>
    public static unsafe int CAMThread_ThreadExists(
        CAMThread* self)
    {
        if (*(int*)((byte*)self + 20) != 0)
        {
            return 1;
        }
        return 0;
    }

    /// <summary>
    /// The major type GUID starts at offset 0 of the media type and the subtype at offset 16.
    /// </summary>
    public static unsafe _GUID* CMediaType_Type(
        CMediaType* self)
    {
        return (_GUID*)self;
    }

    public static unsafe _GUID* CMediaType_Subtype(
        CMediaType* self)
    {
        return (_GUID*)((byte*)self + 16);
    }

    public static unsafe CSplitterFilter* CSplitterInputPin_GetFilter(
        CSplitterInputPin* self)
    {
        return *(CSplitterFilter**)((byte*)self + 40);
    }

    public static unsafe int CSplitterInputPin_Active(
        CSplitterInputPin* self)
    {
        return 0;
    }

    public static unsafe int CSplitterInputPin_CheckMediaType(
        CSplitterInputPin* self,
        CMediaType* pmt)
    {
        return CBasePin_SetMediaType((CBasePin*)self, pmt);
    }

    /// <summary>
    /// Worker loop for the input pin. It records its thread id at offset 88, then serves requests
    /// from CAMThread_GetRequest. Request 0 is only acknowledged. Request 1 is acknowledged, then
    /// the file is parsed and end-of-stream delivered. Request 2 is acknowledged and ends the
    /// thread with 0. Any other value gets no reply, and the loop waits for the next request.
    /// </summary>
    public static unsafe uint CSplitterInputPin_ThreadProc(
        CSplitterInputPin* self)
    {
        *(int*)((byte*)self + 88) = (int)GetCurrentThreadId();
        while (true)
        {
            uint request = CAMThread_GetRequest((CAMThread*)self);
            switch (request)
            {
                case 0:
                    CAMThread_Reply((CAMThread*)self, 0u);
                    break;
                case 1:
                    // Replying before parsing lets the requester carry on while the whole file is
                    // processed on this thread.
                    CAMThread_Reply((CAMThread*)self, 0u);
                    // The filter pointer sits 176 bytes before this object.
                    CSplitterFilter_ParseFile(*(CSplitterFilter**)((byte*)self - 176));
                    CSplitterFilter_DeliverEndOfStream(*(CSplitterFilter**)((byte*)self - 176));
                    break;
                case 2:
                    CAMThread_Reply((CAMThread*)self, 0u);
                    return 0u;
            }
        }
    }

    /// <summary>
    /// Adds a signed offset to the 64-bit position at 296; a negative ulNewPos moves it back.
    /// </summary>
    public static unsafe int CSplitterInputPin_AdvancePosition(
        CSplitterInputPin* self,
        long ulNewPos)
    {
        *(long*)((byte*)self + 296) = *(long*)((byte*)self + 296) + ulNewPos;
        return 0;
    }

    /// <summary>
    /// End-of-file flag at offset 308, set by SetEndOfFile and cleared by ClearEndOfFile.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    public static unsafe bool CSplitterInputPin_IsEndOfFile(
        CSplitterInputPin* self)
    {
        return *((byte*)self + 308) != 0;
    }

    public static unsafe void CSplitterInputPin_SetEndOfFile(
        CSplitterInputPin* self)
    {
        *((sbyte*)self + 308) = 1;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe ATL.CComPtrBase_IAsyncReader* CComPtrBase_Construct(
        ATL.CComPtrBase_IAsyncReader* self)
    {
        *(int*)self = 0;
        return self;
    }

    public static unsafe IAsyncReader* AsyncReaderPtr_Get(
        ATL.CComPtr_IAsyncReader* self)
    {
        return *(IAsyncReader**)self;
    }

    /// <summary>
    /// Returns the address of the stored field itself, so anything written through it replaces the
    /// current pointer with no release.
    /// </summary>
    public static unsafe IAsyncReader** AsyncReaderPtr_AddressOf(
        ATL.CComPtr_IAsyncReader* self)
    {
        return (IAsyncReader**)self;
    }

    /// <summary>
    /// No null check is made here; an empty pointer yields null.
    /// </summary>
    public static unsafe ATL.NoAddRefRelease_IAsyncReader* AsyncReaderPtr_Deref(
        ATL.CComPtr_IAsyncReader* self)
    {
        return *(ATL.NoAddRefRelease_IAsyncReader**)self;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    public static unsafe bool AsyncReaderPtr_LogicalNot(
        ATL.CComPtr_IAsyncReader* self)
    {
        return *(int*)self == 0;
    }

    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe ATL.CComPtr_IAsyncReader* AsyncReaderPtr_Construct(
        ATL.CComPtr_IAsyncReader* self)
    {
        *(int*)self = 0;
        return self;
    }
}
