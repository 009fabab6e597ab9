internal partial class Module
{
    /// <summary>
    /// Every declaration in this class binds a native function through the same two attributes.
    /// Unmanaged with PreserveSig makes the runtime call the native body directly and return its
    /// int as is, so a failed HRESULT arrives as a negative number rather than as a managed
    /// exception, and callers must test it themselves. SuppressUnmanagedCodeSecurity skips the
    /// security stack walk on each call. This binding raises a COM error for hr and does not return
    /// normally, so code after the call should not count on running.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static extern void _com_issue_error(
        int hr);

    /// <summary>
    /// Adds one to the int at target atomically and returns the new value. A caller that tests the
    /// result sees its own increment rather than a value read by a racing thread: with 4 stored,
    /// two threads get back 5 and 6, never 5 twice. The target must be 32-bit aligned.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int InterlockedIncrement(
        int* target);

    /// <summary>
    /// Clears whatever destination holds before copying source into it. Destination must therefore
    /// already be a valid VARIANT, for instance one just set up by VariantInit. The int result is
    /// an HRESULT.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int VariantCopy(
        tagVARIANT* destination,
        tagVARIANT* source);

    /// <summary>
    /// Marks the VARIANT as empty without freeing anything. Run it on fresh memory before
    /// VariantCopy, which would otherwise try to clear leftover bytes as if they were a live value.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void VariantInit(
        tagVARIANT* variant);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void delete(
        void* memory);

    /// <summary>
    /// Follows the Win32 rule for LocalFree: it returns null on success and gives the same pointer
    /// back on failure. A non-null result therefore signals an error, not a new block.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void* LocalFree(
        void* memory);

    /// <summary>
    /// The @ prefix lets C# use the keyword new as the method name. Because size is a uint, a
    /// request of 4 GB or more cannot be expressed at all.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void* @new(
        uint size);

    /// <summary>
    /// Takes ANSI strings as sbyte* pointers. The type argument combines MB_ flags for the buttons
    /// and icon. The result is the identifier of the button the user pressed, or zero if the box
    /// could not be shown.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int MessageBoxA(
        HWND__* window,
        sbyte* text,
        sbyte* caption,
        uint type);

    /// <summary>
    /// Compares count bytes as unsigned values and returns a negative, zero or positive number
    /// according to the first byte that differs. Only zero means the ranges are equal, so callers
    /// should test the sign rather than expect exactly 1 or -1. A count of zero always yields 0.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int memcmp(
        void* first,
        void* second,
        uint count);

    /// <summary>
    /// Blocks until the calling thread owns the section. The owning thread may enter again without
    /// deadlocking, but each entry must be matched by one LeaveCriticalSection on that same thread.
    /// The section must have gone through InitializeCriticalSection first.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void EnterCriticalSection(
        _RTL_CRITICAL_SECTION* criticalSection);

    /// <summary>
    /// Releases one level of ownership. After two entries the section stays held until the second
    /// leave. Leaving from a thread that does not own the section is undefined.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void LeaveCriticalSection(
        _RTL_CRITICAL_SECTION* criticalSection);

    /// <summary>
    /// Stores value atomically and returns what the target held before. Only one thread can observe
    /// the old value: if several threads swap 1 into a flag that holds 0, exactly one of them gets
    /// 0 back.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int InterlockedExchange(
        int* target,
        int value);

    /// <summary>
    /// Returns the system ANSI code page. It decides how the bytes of every sbyte* string passed to
    /// the A-suffixed functions in this class are read as characters.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static extern uint GetACP();

    /// <summary>
    /// Writes the requested locale item into data and returns the number of characters written,
    /// counting the terminating null, or 0 on failure. With dataSize 0 it writes nothing and
    /// returns the size needed, so a caller can size its buffer in a first call and fill it in a
    /// second.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int GetLocaleInfoA(
        uint locale,
        uint infoType,
        sbyte* data,
        int dataSize);

    /// <summary>
    /// Returns the locale identifier of the calling thread. The value fits directly as the locale
    /// argument of GetLocaleInfoA.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static extern uint GetThreadLocale();

    /// <summary>
    /// The caller must set the size field at the start of the structure to the structure's own size
    /// before the call, or the call fails. A nonzero result means success.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int GetVersionExA(
        _OSVERSIONINFOA* versionInfo);

    /// <summary>
    /// arguments points at argumentCount uint values. Win32 caps that count at
    /// EXCEPTION_MAXIMUM_PARAMETERS, which is 15. The exceptionFlags value EXCEPTION_NONCONTINUABLE
    /// makes any attempt to continue after the exception raise a further exception.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void RaiseException(
        uint exceptionCode,
        uint exceptionFlags,
        uint argumentCount,
        uint* arguments);

    /// <summary>
    /// Throws a C++ exception and does not return. exceptionObject is the thrown value, and
    /// throwInfo describes its type so that catch clauses can match it.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void _CxxThrowException(
        void* exceptionObject,
        _s__ThrowInfo* throwInfo);

    /// <summary>
    /// Must run once on a section before any enter, leave or delete. Initializing a section that
    /// threads are already using is undefined.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void InitializeCriticalSection(
        _RTL_CRITICAL_SECTION* criticalSection);

    /// <summary>
    /// Frees the section's system resources. No thread may own or wait on the section after this
    /// call, and the section must be initialized again before any further use.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void DeleteCriticalSection(
        _RTL_CRITICAL_SECTION* criticalSection);

    /// <summary>
    /// Returns the length in bytes stored in the BSTR's length prefix, not counting the terminating
    /// null. It therefore stays correct for strings that hold embedded zero bytes or raw binary
    /// data.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern uint SysStringByteLen(
        ushort* bstr);

    /// <summary>
    /// Allocates a BSTR of exactly length bytes and copies them from text without any character
    /// conversion. A null result means the allocation failed.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern ushort* SysAllocStringByteLen(
        sbyte* text,
        uint length);

    /// <summary>
    /// Copies count bytes and stays correct when the two ranges overlap, which memcpy does not
    /// promise. It returns destination.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void* memmove(
        void* destination,
        void* source,
        uint count);

    /// <summary>
    /// Each Destruct binding in this class undoes the matching Construct binding on the same
    /// memory. An object built in place must be destructed exactly once; destructing it twice, or
    /// never, breaks the native object's own bookkeeping.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CBasePin_Destruct(
        CBasePin* pin);

    /// <summary>
    /// A media type owns its format block, and destructing the media type releases that block. Any
    /// pointer earlier handed out by CMediaType_AllocFormatBuffer for this object is no longer
    /// valid afterwards.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CMediaType_Destruct(
        CMediaType* mediaType);

    /// <summary>
    /// Compares the major type, subtype, format type and format bytes of the two media types. A
    /// nonzero result means they are equal.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CMediaType_Equals(
        CMediaType* mediaType,
        CMediaType* other);

    /// <summary>
    /// Makes a deep copy, including a separate copy of the format block, so that both objects can
    /// later be destructed independently. It returns mediaType so that calls can be chained.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern CMediaType* CMediaType_Assign(
        CMediaType* mediaType,
        CMediaType* source);

    /// <summary>
    /// Follows the COM QueryInterface contract. On success *result holds an interface with one
    /// added reference, which the caller must release. A negative HRESULT means the interface was
    /// not given.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBasePin_NonDelegatingQueryInterface(
        CBasePin* pin,
        _GUID* iid,
        void** result);

    /// <summary>
    /// Adds a reference to unknown, stores it in *result and returns success. The caller then owns
    /// that reference and must release it once.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int GetInterface(
        IUnknown* unknown,
        void** result);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void COutputQueue_Destruct(
        COutputQueue* queue);

    /// <summary>
    /// Decommits the pin's allocator, which releases its buffers. Getting a sample from the
    /// allocator fails after this call until CBaseOutputPin_Active commits it again.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBaseOutputPin_Inactive(
        CBaseOutputPin* pin);

    /// <summary>
    /// Queues end-of-stream behind any samples still waiting, so that downstream receives it only
    /// after all of them.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void COutputQueue_EOS(
        COutputQueue* queue);

    /// <summary>
    /// Throws away the samples still queued and passes the flush downstream.
    /// CBaseOutputPin_Inactive is not enough to end it: COutputQueue_EndFlush must follow before
    /// new samples are sent.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void COutputQueue_BeginFlush(
        COutputQueue* queue);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void COutputQueue_EndFlush(
        COutputQueue* queue);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void free(
        void* memory);

    /// <summary>
    /// Fails, returning zero, while any window of the class still exists. className must match the
    /// name used when the class was registered, in the same instance.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int UnregisterClassA(
        sbyte* className,
        HINSTANCE__* instance);

    /// <summary>
    /// SpecialName marks each Construct binding in this class as a constructor. It builds the
    /// object in memory the caller supplies and returns that same pointer, so the caller keeps
    /// ownership of the storage.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName()]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern CMediaType* CMediaType_Construct(
        CMediaType* mediaType);

    /// <summary>
    /// hr is an in/out HRESULT. Following the DirectShow base-class convention, constructors write
    /// it only when something fails, so callers should set *hr to a success value before the call
    /// and check it afterwards. pinName is a wide string, while objectName is an ANSI string.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName()]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern CBaseOutputPin* CBaseOutputPin_Construct(
        CBaseOutputPin* pin,
        sbyte* objectName,
        CBaseFilter* filter,
        CCritSec* criticalSection,
        int* hr,
        ushort* pinName);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CBaseOutputPin_Free(
        void* memory);

    /// <summary>
    /// When autoDetect is nonzero the queue asks the downstream pin whether its Receive can block,
    /// and uses a worker thread only if it can; otherwise useQueue makes that choice. batchSize
    /// sets how many samples go down in one call, and batchExact holds delivery until a batch is
    /// full. hr follows the same only-set-on-failure convention as the pin constructors.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName()]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern COutputQueue* COutputQueue_Construct(
        COutputQueue* queue,
        IPin* inputPin,
        int* hr,
        int autoDetect,
        int useQueue,
        int batchSize,
        int batchExact,
        int listSize,
        uint priority,
        bool flushingOptimization);

    /// <summary>
    /// Commits the pin's allocator. Samples can be obtained from it only after this succeeds.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBaseOutputPin_Active(
        CBaseOutputPin* pin);

    /// <summary>
    /// Per the base classes, the queue releases the sample once it has delivered it. A caller that
    /// hands over a sample must not release that reference again.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int COutputQueue_Receive(
        COutputQueue* queue,
        IMediaSample* sample);

    /// <summary>
    /// start and stop are in 100-nanosecond units. The new segment travels through the queue in
    /// order with the samples around it.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void COutputQueue_NewSegment(
        COutputQueue* queue,
        long start,
        long stop,
        double rate);

    /// <summary>
    /// Raises the standard length_error for a string that would grow past its maximum size. It does
    /// not return.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void StringBase_Xlen(
        std._String_base* stringBase);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void __CxxUnregisterExceptionObject(
        void* storage,
        int rethrow);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int __CxxRegisterExceptionObject(
        void* exceptionPointers,
        void* storage);

    /// <summary>
    /// Reports the size in bytes that a storage block needs for the exception-object registration
    /// helpers declared around it.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static extern int __CxxQueryExceptionSize();

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int __CxxDetectRethrow(
        void* exceptionPointers);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int __CxxExceptionFilter(
        void* exceptionPointers,
        void* type,
        int adjectives,
        void* buildObject);

    /// <summary>
    /// Raises the standard out_of_range error for a position past the end of a string. It does not
    /// return.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void StringBase_Xran(
        std._String_base* stringBase);

    /// <summary>
    /// Raises std::bad_alloc and does not return.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static extern void ThrowBadAlloc();

    /// <summary>
    /// Each key opened with RegOpenKeyExA must be closed exactly once. The result is a Win32 error
    /// code, where 0 means success.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int RegCloseKey(
        HKEY__* key);

    /// <summary>
    /// Returns a Win32 error code rather than an HRESULT, with 0 meaning success, and *result is
    /// valid only in that case. The options argument is reserved and must be 0.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int RegOpenKeyExA(
        HKEY__* key,
        sbyte* subKey,
        uint options,
        uint desiredAccess,
        HKEY__** result);

    /// <summary>
    /// For string values dataSize must include the terminating null. Storing the three characters
    /// "abc" takes 4 bytes, which is lstrlenA(text) plus one. The reserved argument must be 0.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int RegSetValueExA(
        HKEY__* key,
        sbyte* valueName,
        uint reserved,
        uint type,
        byte* data,
        uint dataSize);

    /// <summary>
    /// Counts the bytes before the terminating null, so "abc" gives 3. A null pointer gives 0.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int lstrlenA(
        sbyte* text);

    /// <summary>
    /// Returns the smallest whole number not below value. For example ceil(2.1) is 3.0 and
    /// ceil(-2.1) is -2.0.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static extern double ceil(
        double value);

    /// <summary>
    /// Unlike lstrlenA, this returns an unsigned count, and passing a null pointer is undefined.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern uint strlen(
        sbyte* text);

    /// <summary>
    /// A nonzero registerServer registers the module's filters, and zero unregisters them. The
    /// result is an HRESULT.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static extern int AMovieDllRegisterServer2(
        int registerServer);

    /// <summary>
    /// reason carries the Win32 DLL notification code, such as DLL_PROCESS_ATTACH, which is 1. A
    /// nonzero result means success.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int DllEntryPoint(
        HINSTANCE__* instance,
        uint reason,
        void* reserved);

    /// <summary>
    /// *enumerator receives a new reference that the caller must release.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBaseFilter_EnumPins(
        CBaseFilter* filter,
        IEnumPins** enumerator);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBaseFilter_Pause(
        CBaseFilter* filter);

    /// <summary>
    /// Per the base classes, stopping also makes each connected pin inactive, which decommits the
    /// allocators, while pausing from the stopped state makes them active again.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBaseFilter_Stop(
        CBaseFilter* filter);

    /// <summary>
    /// Can return null when memory runs out, so check the pointer before use and release it only
    /// through free.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void* malloc(
        uint size);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CopyRect(
        tagRECT* destination,
        tagRECT* source);

    /// <summary>
    /// Stores the four coordinates exactly as given, without reordering them. SetRect(r, 10, 0, 5,
    /// 0) leaves right smaller than left.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int SetRect(
        tagRECT* rect,
        int left,
        int top,
        int right,
        int bottom);

    /// <summary>
    /// Returns a format buffer of length bytes owned by the media type, or null on failure. If the
    /// existing block already has exactly that length, it is reused rather than reallocated.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern byte* CMediaType_AllocFormatBuffer(
        CMediaType* mediaType,
        uint length);

    /// <summary>
    /// A size of 0 marks the samples as variable in size. Any other value marks them as fixed at
    /// that size.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CMediaType_SetSampleSize(
        CMediaType* mediaType,
        uint size);

    /// <summary>
    /// A nonzero value records that samples depend on one another, so a single sample cannot be
    /// decoded on its own.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CMediaType_SetTemporalCompression(
        CMediaType* mediaType,
        int compressed);

    /// <summary>
    /// This call and the two that follow each copy one GUID into the media type. Together they set
    /// its major type, subtype and format type; the format type says how to read the bytes from
    /// CMediaType_AllocFormatBuffer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CMediaType_SetType(
        CMediaType* mediaType,
        _GUID* guid);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CMediaType_SetSubtype(
        CMediaType* mediaType,
        _GUID* guid);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CMediaType_SetFormatType(
        CMediaType* mediaType,
        _GUID* guid);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void* NewArray(
        uint size);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void Exception_Destruct(
        exception* error);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CBaseFilter_Destruct(
        CBaseFilter* filter);

    /// <summary>
    /// Copy-constructs error from source. The overload below instead builds an exception with no
    /// message.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName()]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern exception* Exception_Construct(
        exception* error,
        exception* source);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName()]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern exception* Exception_Construct(
        exception* error);

    /// <summary>
    /// outer is the controlling unknown used for aggregation and may be null. criticalSection is
    /// the filter lock that the pins also take, and classId is the identifier the filter reports as
    /// its class.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName()]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern CBaseFilter* CBaseFilter_Construct(
        CBaseFilter* filter,
        sbyte* name,
        IUnknown* outer,
        CCritSec* criticalSection,
        _GUID* classId,
        int* hr);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static extern void ModuleCleanup();

    /// <summary>
    /// Each handle must be closed exactly once. Closing it again may close an unrelated handle that
    /// has since reused the same value.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CloseHandle(
        void* handle);

    /// <summary>
    /// Returns WAIT_OBJECT_0, which is 0, when the object is signaled, WAIT_TIMEOUT, which is
    /// 0x102, when the time runs out, and WAIT_FAILED, which is 0xFFFFFFFF, on error. Passing
    /// INFINITE, which is 0xFFFFFFFF, as milliseconds waits with no limit.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern uint WaitForSingleObject(
        void* handle,
        uint milliseconds);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBaseInputPin_BreakConnect(
        CBaseInputPin* pin);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBaseInputPin_CompleteConnect(
        CBaseInputPin* pin);

    /// <summary>
    /// Copies the media type into the pin's own media type, so the caller keeps ownership of its
    /// argument.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBasePin_SetMediaType(
        CBasePin* pin,
        CMediaType* mediaType);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBasePin_CheckConnect(
        CBasePin* pin,
        IPin* connector);

    /// <summary>
    /// Posts request to the worker thread and blocks until the worker answers through
    /// CAMThread_Reply, then returns that answer. Requests are serialized, so only one is in flight
    /// at a time.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern uint CAMThread_CallWorker(
        CAMThread* thread,
        uint request);

    /// <summary>
    /// Starts the worker thread. A zero result means the thread could not be started or is already
    /// running.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CAMThread_Create(
        CAMThread* thread);

    /// <summary>
    /// Wakes the caller blocked in CAMThread_CallWorker and hands it result. The worker should
    /// reply once for each request it takes with CAMThread_GetRequest.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CAMThread_Reply(
        CAMThread* thread,
        uint result);

    /// <summary>
    /// Blocks the worker until a request arrives and returns the value that CAMThread_CallWorker
    /// posted.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern uint CAMThread_GetRequest(
        CAMThread* thread);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static extern uint GetCurrentThreadId();

    /// <summary>
    /// Passes the quality message on, to the quality sink if the pin has one, otherwise to the
    /// upstream pin.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBaseInputPin_PassNotify(
        CBaseInputPin* pin,
        tagQuality* quality);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CBaseInputPin_Destruct(
        CBaseInputPin* pin);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CAMThread_Destruct(
        CAMThread* thread);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBasePin_ReceiveConnection(
        CBasePin* pin,
        IPin* connector,
        _AMMediaType* mediaType);

    /// <summary>
    /// Returns success only while streaming is allowed. It gives VFW_E_WRONG_STATE when the filter
    /// is stopped, S_FALSE while flushing, and VFW_E_RUNTIME_ERROR after a runtime error, so
    /// callers should test it before delivering.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CBaseInputPin_CheckStreaming(
        CBaseInputPin* pin);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName()]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern CAMThread* CAMThread_Construct(
        CAMThread* thread);

    /// <summary>
    /// hr follows the same convention as the output pin constructor: set it to a success value
    /// before the call and read it afterwards.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName()]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern CBaseInputPin* CBaseInputPin_Construct(
        CBaseInputPin* pin,
        sbyte* objectName,
        CBaseFilter* filter,
        CCritSec* criticalSection,
        int* hr,
        ushort* pinName);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static extern void ModuleShutdown();

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern int CrtInitialize(
        void* instance,
        uint reason,
        void* reserved);

    /// <summary>
    /// CExpGolomb is opaque to managed code, so its state lives entirely on the native side. Every
    /// call for one stream must pass the same pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CExpGolomb_LoadNextByte(
        CExpGolomb* expGolomb);

    /// <summary>
    /// count travels as a byte, so it is limited to 0 through 255. The result is a uint, so no more
    /// than 32 bits can come back from one call.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern uint CExpGolomb_ReadBits(
        CExpGolomb* expGolomb,
        byte count);

    /// <summary>
    /// hr is an in/out HRESULT: set it to a success value before the call and check it afterwards.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern CSplitterFilter* CSplitterFilter_Construct(
        CSplitterFilter* filter,
        IUnknown* outer,
        int* hr);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CSplitterFilter_ParseFile(
        CSplitterFilter* filter);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CSplitterFilter_DeliverEndOfStream(
        CSplitterFilter* filter);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void CSplitterInputPin_Exit(
        CSplitterInputPin* pin);

    /// <summary>
    /// Raises an ATL exception carrying hr and does not return.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static extern void AtlThrow(
        int hr);

    /// <summary>
    /// Copies count characters from source, which need not be null-terminated, and returns text so
    /// that calls can be chained.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern std.basic_string* String_Assign(
        std.basic_string* text,
        sbyte* source,
        uint count);

    /// <summary>
    /// Assigns the part of source that starts at offset. count is clipped to the characters that
    /// remain, so an offset of 2 with a count of 100 on "abcdef" yields "cdef". An offset past the
    /// end raises out_of_range.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern std.basic_string* String_Assign(
        std.basic_string* text,
        std.basic_string* source,
        uint offset,
        uint count);

    /// <summary>
    /// Raises the standard length_error when the vector would grow past its maximum size, and does
    /// not return. The next binding does the same for the other vector type.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void UIntVector_Xlen(
        std.UIntVector* vector);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity()]
    public static unsafe extern void ULongVector_Xlen(
        std.ULongVector* vector);

    // Native global of the filter DLL: the buffer that decExpGol reads.
    public static unsafe byte* Buffer;
}
