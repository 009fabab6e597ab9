/*
 * Holds the native bindings and hand-written member bodies of a DirectShow capture splitter filter
 * as static methods that take the object pointer explicitly and reach fields through fixed byte
 * offsets. SplitterFilterCreateInstance allocates and constructs the filter, which exposes up to
 * two output pins. Each pin forwards end-of-stream and flush calls to an output queue that it
 * owns. A worker loop, SplitterFilterThreadProc, answers numbered requests and drives the filter's
 * processing calls. Media payloads are wrapped into 188-byte transport packets and appended to the
 * shared pfmpg file, QBox headers are decoded from big-endian bytes, and decExpGol reads
 * Exp-Golomb codes from the shared Buffer.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal partial class Module
{
	/// <summary>
	/// The extern declarations bind to native functions of the same module, with no marshalling
	/// layer, so pointers and integer results pass through unchanged. SuppressUnmanagedCodeSecurity
	/// skips the code-access security stack walk on each call.
	/// </summary>
	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void _com_issue_error(int hr);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void delete(void* memory);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void* LocalFree(void* memory);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void* CreateFileA(sbyte* fileName, uint desiredAccess, uint shareMode, _SECURITY_ATTRIBUTES* securityAttributes, uint creationDisposition, uint flagsAndAttributes, void* templateFile);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void free(void* memory);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void* malloc(uint size);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int SetupDiGetDeviceInterfaceDetailA(void* deviceInfoSet, _SP_DEVICE_INTERFACE_DATA* interfaceData, _SP_DEVICE_INTERFACE_DETAIL_DATA_A* interfaceDetailData, uint detailDataSize, uint* requiredSize, _SP_DEVINFO_DATA* deviceInfoData);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int SetupDiDestroyDeviceInfoList(void* deviceInfoSet);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint GetLastError();

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int SetupDiEnumDeviceInterfaces(void* deviceInfoSet, _SP_DEVINFO_DATA* deviceInfoData, _GUID* interfaceClassGuid, uint memberIndex, _SP_DEVICE_INTERFACE_DATA* interfaceData);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void* calloc(uint count, uint size);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void* realloc(void* memory, uint size);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void* SetupDiGetClassDevsA(_GUID* classGuid, sbyte* enumerator, HWND__* parentWindow, uint flags);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int CloseHandle(void* handle);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint strlen(sbyte* text);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern sbyte* strcat(sbyte* destination, sbyte* source);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int memcmp(void* first, void* second, uint count);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void* @new(uint size);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int InterlockedExchange(int* target, int value);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void _CxxThrowException(void* exceptionObject, _s__ThrowInfo* throwInfo);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void InitializeCriticalSection(_RTL_CRITICAL_SECTION* criticalSection);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void DeleteCriticalSection(_RTL_CRITICAL_SECTION* criticalSection);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint fwrite(void* buffer, uint size, uint count, _iobuf* stream);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int remove(sbyte* fileName);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern _iobuf* fopen(sbyte* fileName, sbyte* mode);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void* NewArray(uint size);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int fclose(_iobuf* stream);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int fseek(_iobuf* stream, int offset, int origin);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint fread(void* buffer, uint size, uint count, _iobuf* stream);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern double ceil(double value);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void EnterCriticalSection(_RTL_CRITICAL_SECTION* criticalSection);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void LeaveCriticalSection(_RTL_CRITICAL_SECTION* criticalSection);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void BasePinDestructor(CBasePin* pin);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void MediaTypeDestructor(CMediaType* mediaType);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int MediaTypeEquals(CMediaType* mediaType, CMediaType* other);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern CMediaType* MediaTypeAssign(CMediaType* mediaType, CMediaType* source);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void OutputQueueDestructor(COutputQueue* queue);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int BaseOutputPinInactive(CBaseOutputPin* pin);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void OutputQueueEndOfStream(COutputQueue* queue);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void OutputQueueBeginFlush(COutputQueue* queue);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int BaseOutputPinPrepareFlush(CBaseOutputPin* pin);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void OutputQueueEndFlush(COutputQueue* queue);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SpecialName]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern CMediaType* MediaTypeConstructor(CMediaType* mediaType);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SpecialName]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern CBaseOutputPin* BaseOutputPinConstructor(CBaseOutputPin* pin, sbyte* objectName, CBaseFilter* filter, CCritSec* criticalSection, int* hr, ushort* pinName);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void DeleteArray(void* memory);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SpecialName]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern COutputQueue* OutputQueueConstructor(COutputQueue* queue, IPin* inputPin, int* hr, int autoDetect, int useQueue, int batchSize, int batchExact, int listSize, uint priority, bool flushingOptimization);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int BaseOutputPinActive(CBaseOutputPin* pin);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int OutputQueueReceive(COutputQueue* queue, IMediaSample* sample);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint WaitForSingleObject(void* handle, uint milliseconds);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int RegCloseKey(HKEY__* key);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int RegOpenKeyExA(HKEY__* key, sbyte* subKey, uint options, uint desiredAccess, HKEY__** result);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int RegQueryValueExA(HKEY__* key, sbyte* valueName, uint* reserved, uint* type, byte* data, uint* dataSize);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int RegSetValueExA(HKEY__* key, sbyte* valueName, uint reserved, uint type, byte* data, uint dataSize);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int lstrlenA(sbyte* text);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int AMovieDllRegisterServer2(int registerServer);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int DllEntryPoint(HINSTANCE__* instance, uint reason, void* reserved);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int BaseFilterRun(CBaseFilter* filter, long startTime);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int GetOverlappedResult(void* file, _OVERLAPPED* overlapped, uint* bytesTransferred, int wait);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int ReadFile(void* file, void* buffer, uint bytesToRead, uint* bytesRead, _OVERLAPPED* overlapped);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void* CreateEventA(_SECURITY_ATTRIBUTES* eventAttributes, int manualReset, int initialState, sbyte* name);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int fflush(_iobuf* stream);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint ThreadCallWorker(CAMThread* thread, uint request);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int ThreadCreate(CAMThread* thread);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int BaseFilterEnumPins(CBaseFilter* filter, IEnumPins** enumerator);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int BaseFilterStop(CBaseFilter* filter);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int WriteFile(void* file, void* buffer, uint bytesToWrite, uint* bytesWritten, _OVERLAPPED* overlapped);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int CopyRect(tagRECT* destination, tagRECT* source);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int SetRect(tagRECT* rect, int left, int top, int right, int bottom);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern byte* MediaTypeAllocFormatBuffer(CMediaType* mediaType, uint length);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void MediaTypeSetSampleSize(CMediaType* mediaType, uint size);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void MediaTypeSetTemporalCompression(CMediaType* mediaType, int compressed);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void MediaTypeSetType(CMediaType* mediaType, _GUID* guid);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void MediaTypeSetSubtype(CMediaType* mediaType, _GUID* guid);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void MediaTypeSetFormatType(CMediaType* mediaType, _GUID* guid);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int strcmp(sbyte* first, sbyte* second);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void ThreadReply(CAMThread* thread, uint result);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint ThreadGetRequest(CAMThread* thread);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint GetCurrentThreadId();

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void Sleep(uint milliseconds);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int BaseFilterPause(CBaseFilter* filter);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern sbyte* strchr(sbyte* text, int character);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SpecialName]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern CAMThread* ThreadConstructor(CAMThread* thread);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SpecialName]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern CBaseFilter* BaseFilterConstructor(CBaseFilter* filter, sbyte* name, IUnknown* outer, CCritSec* criticalSection, _GUID* classId, int* hr);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void BaseFilterDestructor(CBaseFilter* filter);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void ThreadDestructor(CAMThread* thread);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NativeDllEntry(void* instance, uint reason, void* reserved);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern CSplitterFilter* SplitterFilterConstructor(CSplitterFilter* filter, IUnknown* outer, int* hr);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void js(CSplitterFilter* filter);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void hg(CSplitterFilter* filter);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void hc(CSplitterFilter* filter);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void jt(CSplitterFilter* filter);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int iz(CSplitterFilter* filter, uint request);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void jn(CSplitterFilter* filter);

	/// <summary>
	/// Each of these three fills tsBuff from one sample. The write helpers below multiply the
	/// return value by 188 and write that many bytes, so the return is used as a count of 188-byte
	/// packets.
	/// </summary>
	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint getVideoTS(byte* samBuff, uint sam_len, byte* tsBuff, uint sam_CTS);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint getAudioTS(byte* samBuff, uint sam_len, byte* tsBuff, uint sam_CTS);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint getPrvDataTS(byte* samBuff, uint sam_len, byte* tsBuff, uint sam_CTS);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void WriteErrorNo(uint errorNo);

	// Native globals of the filter DLL: the buffer that decExpGol reads, and the MPEG-TS record
	// file with its packet buffer.
	public unsafe static byte* Buffer;

	public unsafe static _iobuf* pfmpg;

	/// <summary>
	/// Byte size that the most recent write helper computed for its packet buffer. Each call
	/// overwrites it.
	/// </summary>
	public static uint TSBuffSize;

	/// <summary>
	/// Non-null only while a write helper is running. Each helper allocates it, writes it out,
	/// frees it and sets it back to null.
	/// </summary>
	public unsafe static byte* pTSBuff;

	/// <summary>
	/// Sets the int at offset 8 to 1, puts 32 in the bytes at offsets 4 and 12, and zeroes the ints
	/// at 16, 20 and 24 and the byte at 28. The int at offset 0 is left as the allocator returned
	/// it.
	/// </summary>
	[SpecialName]
	public static unsafe CExpGolomb* ExpGolombConstructor(CExpGolomb* expGolomb)
	{
		*(int*)((long)expGolomb + 8L) = 1;
		*(sbyte*)((long)expGolomb + 12L) = 32;
		*(sbyte*)((long)expGolomb + 4L) = 32;
		*(int*)((long)expGolomb + 16L) = 0;
		*(int*)((long)expGolomb + 20L) = 0;
		*(int*)((long)expGolomb + 24L) = 0;
		*(sbyte*)((long)expGolomb + 28L) = 0;
		return expGolomb;
	}

	/// <summary>
	/// Zeroes the int at offset 0, the byte at 4 and the ints at 16 to 24. The object's memory is
	/// not released here; the caller does that with delete.
	/// </summary>
	public static unsafe void ExpGolombDestructor(CExpGolomb* expGolomb)
	{
		*(int*)expGolomb = 0;
		*(sbyte*)((long)expGolomb + 4L) = 0;
		*(int*)((long)expGolomb + 16L) = 0;
		*(int*)((long)expGolomb + 20L) = 0;
		*(int*)((long)expGolomb + 24L) = 0;
	}

	/// <summary>
	/// Zeroes eight consecutive ints (32 bytes), then stores a newly built CExpGolomb in the first
	/// one. H264UtilDestructor later frees the object through that pointer.
	/// </summary>
	[SpecialName]
	public static unsafe CH264Util* H264UtilConstructor(CH264Util* h264Util)
	{
		*(int*)h264Util = 0;
		*(int*)((long)h264Util + 4L) = 0;
		*(int*)((long)h264Util + 8L) = 0;
		*(int*)((long)h264Util + 12L) = 0;
		*(int*)((long)h264Util + 16L) = 0;
		*(int*)((long)h264Util + 20L) = 0;
		*(int*)((long)h264Util + 24L) = 0;
		*(int*)((long)h264Util + 28L) = 0;
		// 32 bytes is enough for every field that ExpGolombConstructor writes, the last of which
		// is the byte at offset 28.
		CExpGolomb* pexpGolomb = (CExpGolomb*)@new(32U);
		bool constructed = false;
		CExpGolomb* expGolomb;
		// If the constructor throws, the finally block deletes the raw allocation, because no
		// pointer to it has been stored yet. When allocation returns null, the stored helper
		// pointer is null too.
		try
		{
			if (pexpGolomb != null)
			{
				expGolomb = ExpGolombConstructor(pexpGolomb);
				constructed = true;
			}
			else
			{
				expGolomb = null;
				constructed = true;
			}
		}
		finally
		{
			if (!constructed)
			{
				delete((void*)pexpGolomb);
			}
		}
		*(int*)h264Util = (int)expGolomb;
		return h264Util;
	}

	public static unsafe void H264UtilDestructor(CH264Util* h264Util)
	{
		// Only a non-zero pointer is destroyed and freed, so a util whose allocation failed can
		// still be torn down.
		uint expGolombAddress = (uint)(*(int*)h264Util);
		if (expGolombAddress != 0U)
		{
			CExpGolomb* pexpGolomb = (CExpGolomb*)expGolombAddress;
			ExpGolombDestructor(pexpGolomb);
			delete((void*)pexpGolomb);
		}
	}

	/// <summary>
	/// Decodes one unsigned Exp-Golomb value from Buffer, starting at byte *pByte and bit *pBit,
	/// and reads bits from bit 7 down to bit 0. Both cursors are advanced past the code. For
	/// example, with byte 0x38 (00111000) and *pBit = 7, the code finds two zeros and then the
	/// terminating 1, reads the two further bits 1 and 1 into value (1 becomes 3, then 7), and
	/// returns 6 with *pBit left at 2.
	/// </summary>
	public static unsafe ushort decExpGol(ushort* pByte, ushort* pBit)
	{
		ushort leadingZeros = 0;
		ushort value = 1;
		ushort bitIndex = *pBit;
		*pBit = (ushort)(bitIndex + 65535);
		// A leading 1 bit is the one-bit code, which decodes to 0.
		if (((*(byte*)((long)(*pByte) + (long)Buffer) >> bitIndex) & 1) != 0)
		{
			// A wrapped cursor means bit 0 of this byte was consumed, so reading moves to bit 7 of
			// the next byte.
			if (*pBit > 7)
			{
				*pBit = 7;
				*pByte = (ushort)(*pByte + 1);
			}
			return 0;
		}
		// Counts zero bits until a 1 is found. The wrap check runs at the top of each pass, so a
		// run of zeros can cross byte boundaries.
		do
		{
			leadingZeros = (ushort)(leadingZeros + 1);
			if (*pBit > 7)
			{
				*pBit = 7;
				*pByte = (ushort)(*pByte + 1);
			}
			bitIndex = *pBit;
			*pBit = (ushort)(bitIndex + 65535);
		}
		while (((*(byte*)((long)(*pByte) + (long)Buffer) >> bitIndex) & 1) == 0);
		if (leadingZeros == 0)
		{
			return 0;
		}
		// Moves past the terminating 1 if it was the last bit of a byte, before the information
		// bits are read.
		if (*pBit > 7)
		{
			*pBit = 7;
			*pByte = (ushort)(*pByte + 1);
		}
		// Shifts exactly as many bits into value as there were leading zeros. Because value starts
		// at 1, the implicit top bit of the code is already present.
		if (0U < leadingZeros)
		{
			uint remaining = leadingZeros;
			do
			{
				bitIndex = *pBit;
				ushort nextBit = (ushort)(bitIndex + 65535U);
				*pBit = nextBit;
				value = (ushort)(((*(byte*)((long)(*pByte) + (long)Buffer) >> bitIndex) & 1) | (value << 1));
				// Here the wrap is checked right after each read, so the cursors already point at
				// the next unread bit when the loop ends.
				if (nextBit > 7)
				{
					*pBit = 7;
					*pByte = (ushort)(*pByte + 1);
				}
				remaining -= 1U;
			}
			while (remaining > 0U);
		}
		// Subtracting one maps the code word to its value. The code word 1 gives 0, 010 gives 1
		// and 011 gives 2.
		return (ushort)(value + 65535);
	}

	/// <summary>
	/// Returns 0 once the critical section is initialized. If initialization raises a structured
	/// exception, the catch turns it into an HRESULT instead of letting it propagate.
	/// </summary>
	public static unsafe int CriticalSectionInit(ATL.CComCriticalSection* criticalSection)
	{
		int hr = 0;
		try
		{
			InitializeCriticalSection((_RTL_CRITICAL_SECTION*)criticalSection);
		}
		catch
		{
			int errorCode;
			// The one exception code tested here is mapped to its own failure HRESULT, and any
			// other exception code is mapped to a second, generic one.
			if (-1073741801 != Marshal.GetExceptionCode())
			{
				errorCode = -2147467259;
			}
			else
			{
				errorCode = -2147024882;
			}
			hr = errorCode;
		}
		return hr;
	}

	/// <summary>
	/// Closes the transport record file when one is open. pfmpg is not reset afterwards, so it
	/// still holds the closed stream pointer.
	/// </summary>
	public static unsafe void deinitMP2TS()
	{
		if (pfmpg != null)
		{
			fclose(pfmpg);
		}
	}

	/// <summary>
	/// Sizes the packet buffer by estimating packets from the payload length. With sam_len = 1000,
	/// integer division gives 5, times 1.5 is 7.5, ceil gives 8, and 8 × 188 = 1504 bytes. The
	/// packets that getVideoTS reports are appended to pfmpg.
	/// </summary>
	public unsafe static uint writeVideoTS(byte* samBuff, uint sam_len, uint sam_CTS)
	{
		double packetCount = (double)(sam_len / 170U) * 1.5;
		TSBuffSize = (uint)(ceil(packetCount) * 188.0);
		if (TSBuffSize == 0U)
		{
			// Any payload shorter than 170 bytes divides to 0, so it falls back to room for two
			// 188-byte packets.
			TSBuffSize = 376U;
		}
		pTSBuff = (byte*)@new(TSBuffSize);
		// The returned packet count times 188 is the exact number of bytes that fwrite will take
		// from the buffer.
		uint result = getVideoTS(samBuff, sam_len, pTSBuff, sam_CTS) * 188U;
		fwrite((void*)pTSBuff, 1U, result, pfmpg);
		if (pTSBuff != null)
		{
			delete((void*)pTSBuff);
			pTSBuff = null;
		}
		// The return is 1 on every path, whatever the packet count or fwrite result.
		return 1U;
	}

	/// <summary>
	/// Same flow as writeVideoTS, with a factor of 1.2 instead of 1.5. With sam_len = 1000, 5 × 1.2
	/// = 6.0, ceil keeps 6, and the buffer is 1128 bytes.
	/// </summary>
	public unsafe static uint writeAudioTS(byte* samBuff, uint sam_len, uint sam_CTS)
	{
		double packetCount = (double)(sam_len / 170U) * 1.2;
		TSBuffSize = (uint)(ceil(packetCount) * 188.0);
		if (TSBuffSize == 0U)
		{
			TSBuffSize = 376U;
		}
		pTSBuff = (byte*)@new(TSBuffSize);
		uint result = getAudioTS(samBuff, sam_len, pTSBuff, sam_CTS) * 188U;
		fwrite((void*)pTSBuff, 1U, result, pfmpg);
		if (pTSBuff != null)
		{
			delete((void*)pTSBuff);
			pTSBuff = null;
		}
		return 1U;
	}

	/// <summary>
	/// Same sizing as writeAudioTS (factor 1.2, minimum 376 bytes), but the packets are produced by
	/// getPrvDataTS.
	/// </summary>
	public unsafe static uint writePrvDataTS(byte* samBuff, uint sam_len, uint sam_CTS)
	{
		double packetCount = (double)(sam_len / 170U) * 1.2;
		TSBuffSize = (uint)(ceil(packetCount) * 188.0);
		if (TSBuffSize == 0U)
		{
			TSBuffSize = 376U;
		}
		pTSBuff = (byte*)@new(TSBuffSize);
		uint result = getPrvDataTS(samBuff, sam_len, pTSBuff, sam_CTS) * 188U;
		fwrite((void*)pTSBuff, 1U, result, pfmpg);
		if (pTSBuff != null)
		{
			delete((void*)pTSBuff);
			pTSBuff = null;
		}
		return 1U;
	}

	/// <summary>
	/// Sets the byte flag at offset 0 to 1 and zeroes the ints at 4, 8 and 12.
	/// </summary>
	[SpecialName]
	public static unsafe QBoxParser* QBoxParserConstructor(QBoxParser* parser)
	{
		*(sbyte*)parser = 1;
		*(int*)((long)parser + 4L) = 0;
		*(int*)((long)parser + 8L) = 0;
		*(int*)((long)parser + 12L) = 0;
		return parser;
	}

	public static unsafe void QBoxParserDestructor(QBoxParser* parser)
	{
	}

	/// <summary>
	/// Restores the flag and the ints at 8 and 12 to their constructed values. Unlike the
	/// constructor, it leaves the int at offset 4 unchanged.
	/// </summary>
	public static unsafe int QBoxParserReset(QBoxParser* parser)
	{
		*(int*)((long)parser + 12L) = 0;
		*(sbyte*)parser = 1;
		*(int*)((long)parser + 8L) = 0;
		return 0;
	}

	/// <summary>
	/// Decodes a 24-byte big-endian header into the QBox: a 32-bit size at offset 0, a type at 4, a
	/// value at 8, two 16-bit values at 12 and 14, and two 32-bit values at 16 and 20. The header
	/// is filled completely before any check, so the caller sees the decoded fields even when an
	/// error is returned.
	/// </summary>
	public unsafe static int QBoxParserParseHeader(QBoxParser* parser, byte* pusReadData, QBox* pQBoxHeader)
	{
		if (pusReadData == null)
		{
			return -2147418113;
		}
		*(int*)pQBoxHeader = ((pusReadData[0] << 8 | pusReadData[1]) << 8 | pusReadData[2]) << 8 | pusReadData[3];
		*(int*)((long)pQBoxHeader + 4L) = ((pusReadData[4] << 8 | pusReadData[5]) << 8 | pusReadData[6]) << 8 | pusReadData[7];
		*(int*)((long)pQBoxHeader + 8L) = ((pusReadData[8] << 8 | pusReadData[9]) << 8 | pusReadData[10]) << 8 | pusReadData[11];
		*(short*)((long)pQBoxHeader + 12L) = (short)(pusReadData[12] << 8 | pusReadData[13]);
		*(short*)((long)pQBoxHeader + 14L) = (short)(pusReadData[14] << 8 | pusReadData[15]);
		*(int*)((long)pQBoxHeader + 16L) = ((pusReadData[16] << 8 | pusReadData[17]) << 8 | pusReadData[18]) << 8 | pusReadData[19];
		*(int*)((long)pQBoxHeader + 20L) = ((pusReadData[20] << 8 | pusReadData[21]) << 8 | pusReadData[22]) << 8 | pusReadData[23];
		// A type that differs from the expected constant fails before the size is looked at.
		if (*(int*)((long)pQBoxHeader + 4L) != 1902276472)
		{
			return -2147418113;
		}
		// The size is compared as unsigned. For example, bytes 00 00 01 00 give 256, which is
		// larger than the header, so the call succeeds; a size with the top bit set also counts as
		// large.
		if ((uint)(*(int*)pQBoxHeader) > 24U)
		{
			return 0;
		}
		int result;
		// A size of 24 or less yields -1 when bit value 2 of the field at offset 8 is set, and a
		// failure HRESULT otherwise.
		if ((*(int*)((long)pQBoxHeader + 8L) & 2) == 0)
		{
			result = -2147418113;
		}
		else
		{
			result = -1;
		}
		return result;
	}

	/// <summary>
	/// Uses the same byte layout as QBoxParserParseHeader but checks in a different order. Only the
	/// size and type are decoded before the first two checks, so the later fields stay untouched
	/// when it returns early.
	/// </summary>
	public unsafe static int ReadQBoxHeader(byte* pucQBoxHeader, QBox* qBoxHeader)
	{
		if (pucQBoxHeader == null)
		{
			return -2147418113;
		}
		*(int*)qBoxHeader = ((pucQBoxHeader[0] << 8 | pucQBoxHeader[1]) << 8 | pucQBoxHeader[2]) << 8 | pucQBoxHeader[3];
		uint boxType = (((uint)pucQBoxHeader[4] << 8 | pucQBoxHeader[5]) << 8 | pucQBoxHeader[6]) << 8 | pucQBoxHeader[7];
		*(int*)((long)qBoxHeader + 4L) = (int)boxType;
		uint boxSize = (uint)(*(int*)qBoxHeader);
		// A zero size returns the positive code 38 before the type is even validated.
		if (boxSize == 0U)
		{
			return 38;
		}
		// Only after the type matches are the remaining fields decoded.
		if (boxType != 1902276472U)
		{
			return -2147418113;
		}
		*(int*)((long)qBoxHeader + 8L) = ((pucQBoxHeader[8] << 8 | pucQBoxHeader[9]) << 8 | pucQBoxHeader[10]) << 8 | pucQBoxHeader[11];
		*(short*)((long)qBoxHeader + 12L) = (short)(pucQBoxHeader[12] << 8 | pucQBoxHeader[13]);
		*(short*)((long)qBoxHeader + 14L) = (short)(pucQBoxHeader[14] << 8 | pucQBoxHeader[15]);
		*(int*)((long)qBoxHeader + 16L) = ((pucQBoxHeader[16] << 8 | pucQBoxHeader[17]) << 8 | pucQBoxHeader[18]) << 8 | pucQBoxHeader[19];
		*(int*)((long)qBoxHeader + 20L) = ((pucQBoxHeader[20] << 8 | pucQBoxHeader[21]) << 8 | pucQBoxHeader[22]) << 8 | pucQBoxHeader[23];
		int result;
		// Here a size of 24 or less always fails; there is no flag-based -1 result as in
		// QBoxParserParseHeader.
		if (boxSize <= 24U)
		{
			result = -2147418113;
		}
		else
		{
			result = 0;
		}
		return result;
	}

	/// <summary>
	/// The first field of the lock holds the critical section it entered, so destroying the lock
	/// leaves that section.
	/// </summary>
	public static unsafe void AutoLockDestructor(CAutoLock* autoLock)
	{
		LeaveCriticalSection((_RTL_CRITICAL_SECTION*)(*(int*)autoLock));
	}

	/// <summary>
	/// Ignores its arguments and returns the same failure HRESULT on every call.
	/// </summary>
	public static unsafe int BasePinQueryInternalConnections(CBasePin* pin, IPin** apPin, uint* nPin)
	{
		return -2147467263;
	}

	/// <summary>
	/// The output-pin teardown is simply the base pin destructor on the same pointer.
	/// </summary>
	public static unsafe void BaseOutputPinDestructor(CBaseOutputPin* pin)
	{
		BasePinDestructor((CBasePin*)pin);
	}

	/// <summary>
	/// Compares the offered type with the single type stored in the pin at offset 160. The result
	/// is 0 (accept) when MediaTypeEquals returns non-zero, and 1 otherwise.
	/// </summary>
	public static unsafe int SplitterOutputPinCheckMediaType(CSplitterOutputPin* pin, CMediaType* pmt)
	{
		int result;
		if (MediaTypeEquals(pmt, (CMediaType*)((long)pin + 160L)) == 0)
		{
			result = 1;
		}
		else
		{
			result = 0;
		}
		return result;
	}

	/// <summary>
	/// Copies pmt into the pin's stored type, which is the only type that
	/// SplitterOutputPinCheckMediaType accepts afterwards. The result of MediaTypeAssign is not
	/// checked, and the method returns 0.
	/// </summary>
	public static unsafe int SplitterOutputPinSetMediaType(CSplitterOutputPin* pin, CMediaType* pmt)
	{
		CMediaType* mediaType = (CMediaType*)((long)pin + 160L);
		MediaTypeAssign(mediaType, pmt);
		return 0;
	}

	/// <summary>
	/// The base pin is deactivated first, and then the pin's output queue is destroyed.
	/// </summary>
	public static unsafe int SplitterOutputPinInactive(CSplitterOutputPin* pin)
	{
		int result = BaseOutputPinInactive((CBaseOutputPin*)pin);
		// The queue pointer is zeroed after the queue is freed, so the Deliver methods below skip
		// the queue and a second Inactive call does not free it twice.
		uint queueAddress = (uint)(*(int*)((long)pin + 232L));
		if (queueAddress != 0U)
		{
			COutputQueue* pOutputQueue = (COutputQueue*)queueAddress;
			OutputQueueDestructor(pOutputQueue);
			delete((void*)pOutputQueue);
			*(int*)((long)pin + 232L) = 0;
		}
		return result;
	}

	/// <summary>
	/// Without a queue, the end-of-stream notice is dropped and the method still returns 0.
	/// </summary>
	public static unsafe int SplitterOutputPinDeliverEndOfStream(CSplitterOutputPin* pin)
	{
		uint queueAddress = (uint)(*(int*)((long)pin + 232L));
		if (queueAddress != 0U)
		{
			OutputQueueEndOfStream((COutputQueue*)queueAddress);
		}
		return 0;
	}

	/// <summary>
	/// PrepareFlush runs on the base pin before the queue starts flushing. Without a queue, neither
	/// call is made.
	/// </summary>
	public static unsafe int SplitterOutputPinDeliverBeginFlush(CSplitterOutputPin* pin)
	{
		if (*(int*)((long)pin + 232L) != 0)
		{
			BaseOutputPinPrepareFlush((CBaseOutputPin*)pin);
			OutputQueueBeginFlush((COutputQueue*)(*(int*)((long)pin + 232L)));
		}
		return 0;
	}

	/// <summary>
	/// The int at offset 236 is set to 1 even when there is no queue and no flush call is made.
	/// </summary>
	public static unsafe int SplitterOutputPinDeliverEndFlush(CSplitterOutputPin* pin)
	{
		if (*(int*)((long)pin + 232L) != 0)
		{
			BaseOutputPinPrepareFlush((CBaseOutputPin*)pin);
			OutputQueueEndFlush((COutputQueue*)(*(int*)((long)pin + 232L)));
		}
		*(int*)((long)pin + 236L) = 1;
		return 0;
	}

	public static unsafe void CritSecDestructor(CCritSec* criticalSection)
	{
		DeleteCriticalSection((_RTL_CRITICAL_SECTION*)criticalSection);
	}

	/// <summary>
	/// InterlockedExchange takes the handle at offset 20 and stores 0 in one atomic step. When two
	/// callers race, only one of them receives the handle, waits and closes it.
	/// </summary>
	public unsafe static void ThreadClose(CAMThread* thread)
	{
		void* handle = (void*)InterlockedExchange((int*)((long)thread + 20L), 0);
		if (handle != null)
		{
			// uint.MaxValue is the infinite timeout, so this blocks until the thread object is
			// signalled.
			WaitForSingleObject(handle, uint.MaxValue);
			CloseHandle(handle);
		}
	}

	public static unsafe _AMOVIESETUP_FILTER* BaseFilterGetSetupData(CBaseFilter* filter)
	{
		return null;
	}

	/// <summary>
	/// Closes the held registry key when there is one and zeroes it, so a later close does nothing.
	/// </summary>
	public static unsafe void RegKeyDestructor(ATL.CRegKey* regKey)
	{
		uint keyHandle = (uint)(*(int*)regKey);
		if (keyHandle != 0U)
		{
			RegCloseKey((HKEY__*)keyHandle);
			*(int*)regKey = 0;
		}
	}

	/// <summary>
	/// Same as the destructor but returns RegCloseKey's result. When no key is open it returns 0.
	/// </summary>
	public static unsafe int RegKeyClose(ATL.CRegKey* regKey)
	{
		int result = 0;
		uint keyHandle = (uint)(*(int*)regKey);
		if (keyHandle != 0U)
		{
			result = RegCloseKey((HKEY__*)keyHandle);
			*(int*)regKey = 0;
		}
		return result;
	}

	/// <summary>
	/// Passes 1 to register and 0 (in DllUnregisterServer) to unregister; the call itself does the
	/// work.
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
	/// Forwards the loader's arguments unchanged and returns the entry point's result.
	/// </summary>
	public static unsafe int DllMain(void* hDllHandle, uint dwReason, void* lpReserved)
	{
		return DllEntryPoint((HINSTANCE__*)hDllHandle, dwReason, lpReserved);
	}

	/// <summary>
	/// Allocates 2168 bytes and constructs the filter in place. On allocation failure it returns
	/// null without calling the constructor, and pHR is only ever passed to the constructor.
	/// </summary>
	public static unsafe CUnknown* SplitterFilterCreateInstance(IUnknown* pUnk, int* pHR)
	{
		CSplitterFilter* memory = (CSplitterFilter*)@new(2168U);
		bool constructed = false;
		CSplitterFilter* filter;
		// If the constructor throws, the finally block frees the raw memory before the exception
		// leaves the method.
		try
		{
			if (memory != null)
			{
				filter = SplitterFilterConstructor(memory, pUnk, pHR);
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
				delete((void*)memory);
			}
		}
		return (CUnknown*)filter;
	}

	public static unsafe int SplitterFilterRun(CSplitterFilter* filter, long tStart)
	{
		return BaseFilterRun((CBaseFilter*)filter, tStart);
	}

	/// <summary>
	/// Pins live in two pointer slots at offsets 256 and 260, and the count is the number of
	/// non-null slots. For example, if only the slot at 260 is set, the count is 1.
	/// </summary>
	public static unsafe int SplitterFilterGetPinCount(CSplitterFilter* filter)
	{
		uint firstPin = (uint)(*(int*)((long)filter + 256L));
		if (firstPin != 0U && *(int*)((long)filter + 260L) != 0)
		{
			return 2;
		}
		if ((firstPin != 0U && *(int*)((long)filter + 260L) == 0) || (firstPin == 0U && *(int*)((long)filter + 260L) != 0))
		{
			return 1;
		}
		return 0;
	}

	/// <summary>
	/// Index 0 returns the first non-null slot, so a lone pin in the second slot is still pin 0.
	/// Index 1 returns the slot at 260, and any other index returns null.
	/// </summary>
	public static unsafe CBasePin* SplitterFilterGetPin(CSplitterFilter* filter, int n)
	{
		if (n == 0)
		{
			uint firstPin = (uint)(*(int*)((long)filter + 256L));
			if (firstPin != 0U)
			{
				return (CBasePin*)firstPin;
			}
			return (CBasePin*)(*(int*)((long)filter + 260L));
		}
		if (n == 1)
		{
			return (CBasePin*)(*(int*)((long)filter + 260L));
		}
		return null;
	}

	/// <summary>
	/// The pointer is used directly as the CAMThread, and the filter itself is found 80 bytes
	/// before it. The loop stores the current thread id at offset 192 and then serves requests
	/// until it is told to exit.
	/// </summary>
	public static unsafe uint SplitterFilterThreadProc(CSplitterFilter* filter)
	{
		*(int*)((long)filter + 192L) = (int)GetCurrentThreadId();
		for (;;)
		{
			// ThreadGetRequest blocks until a request arrives. A value other than 0, 1 or 2 gets
			// no reply, and the loop waits for the next request.
			uint request = ThreadGetRequest((CAMThread*)filter);
			switch (request)
			{
			case 0U:
				ThreadReply((CAMThread*)filter, 0U);
				break;
			case 1U:
			{
				// The caller is released before any work starts, so it does not wait for the
				// processing that follows.
				ThreadReply((CAMThread*)filter, 0U);
				CSplitterFilter* owner = (CSplitterFilter*)((long)filter - 80L);
				js(owner);
				// If either byte at offsets 128 or 129 is 1, error 1 is reported and the loop ends
				// for good, so later requests are never read.
				if (*(byte*)((long)filter + 128L) == 1 || *(byte*)((long)filter + 129L) == 1)
				{
					WriteErrorNo(1U);
					return 0U;
				}
				// Clearing the byte after the hg and hc calls means that pair runs once each time
				// the byte is set.
				if (*(byte*)((long)filter + 2017L) == 1)
				{
					hg(owner);
					hc(owner);
					*(sbyte*)((long)filter + 2017L) = 0;
				}
				jt(owner);
				// The value 14 passed to iz is also stored at offset 80 after the call, whatever
				// iz returns. A non-zero result only reports error 1, and the loop continues.
				int result = iz(owner, 14U);
				*(int*)((long)filter + 80L) = 14;
				if (result != 0)
				{
					WriteErrorNo(1U);
				}
				break;
			}
			// Replies before returning, so the caller waiting for the exit request is released.
			case 2U:
				ThreadReply((CAMThread*)filter, 0U);
				return 0U;
			}
		}
	}

	public static unsafe int SplitterFilterEnumPins(CSplitterFilter* filter, IEnumPins** ppEnum)
	{
		return BaseFilterEnumPins((CBaseFilter*)filter, ppEnum);
	}

	/// <summary>
	/// The byte at offset 232 is cleared before jn runs and before the base filter stops.
	/// </summary>
	public static unsafe int SplitterFilterStop(CSplitterFilter* filter)
	{
		*(sbyte*)((long)filter + 232L) = 0;
		// jn receives the filter pointer shifted back by 12 bytes, not the pointer passed in.
		jn((CSplitterFilter*)((long)filter - 12L));
		return BaseFilterStop((CBaseFilter*)filter);
	}

	/// <summary>
	/// The held util, when present, is destroyed and freed. The holder is zeroed in every case, so
	/// a second call does nothing.
	/// </summary>
	public static unsafe void H264UtilPointerDestructor(ATL.CH264UtilAutoPtr* holder)
	{
		CH264Util* pH264Util = (CH264Util*)(*(int*)holder);
		if (pH264Util != null)
		{
			H264UtilDestructor(pH264Util);
			delete((void*)pH264Util);
		}
		*(int*)holder = 0;
	}
}
