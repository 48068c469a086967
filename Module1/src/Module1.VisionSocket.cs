/*
 * Handles camera acknowledgement packets, wraps a datagram socket, converts text between multibyte
 * and wide forms, and supplies byte-string, string-buffer and locked list helpers. Each On*Ack
 * handler reads a reply buffer, copies its status and payload into fixed offsets in the camera
 * object passed as context, and then sets one of that camera's event handles so a thread waiting
 * on the request can read the stored result. The socket routines share one layout: a handle at
 * offset 0 and a 16-byte destination address at offset 4, which SocketSend uses. ListPush inserts
 * at the head and ListPop takes from the tail under the list's critical section, so entries leave
 * in the order they were pushed.
 */
using System.Runtime.InteropServices;

internal partial class Module1
{
    /// <summary>
    /// Copies the pointer range from _First up to _Last into _Dest with memmove, so overlapping
    /// ranges are handled, and returns the position just past the last copied element; the tag
    /// parameters are not read.
    /// </summary>
    internal static unsafe FC_VISION._tagFC_DISCOVER** DiscoverUninitCopy(FC_VISION._tagFC_DISCOVER** _First, FC_VISION._tagFC_DISCOVER** _Last, FC_VISION._tagFC_DISCOVER** _Dest, std.ix* iterTag, FC_VISION._tagFC_DISCOVER** destTag, std._Scalar_ptr_iterator_tag scalarTag)
    {
        // The element size is taken as 4 bytes: for three pointers the byte distance is 12,
        // shifting right by 2 gives count 3, 12 bytes are moved, and the result is _Dest advanced
        // by 12 bytes.
        uint count = (uint)(int)(((byte*)_Last - (byte*)_First) >> 2);
        return (FC_VISION._tagFC_DISCOVER**)((byte*)memmove((void*)_Dest, (void*)_First, count * 4u) + (int)(count * 4u));
    }

    internal static unsafe void delete(void* _Where, void* unused)
    {
    }

    /// <summary>
    /// Returns _Where unchanged and ignores _Count, so the caller supplies the storage and no
    /// allocation happens here.
    /// </summary>
    internal static unsafe void* @new(uint _Count, void* _Where)
    {
        return _Where;
    }

    internal static unsafe void IteratorAdopt(std._Iterator_base0* iterator, void* where)
    {
    }

    /// <summary>
    /// Clears the int at offset 228 of the camera; OnReadRegAck calls this when a read-register
    /// reply carries 110 at offset 6 with a nonzero byte at offset 11.
    /// </summary>
    internal static unsafe void cnf(FC_VISION.CGFCCamera* camera)
    {
        *(int*)((byte*)camera + 228) = 0;
    }

    /// <summary>
    /// The read-memory, write-memory, generic, read-register and write-register event handles sit
    /// at consecutive 4-byte offsets from 196 to 212 in the camera; each CameraSignal method sets
    /// exactly one of them with SetEvent, releasing whoever waits for that reply.
    /// </summary>
    internal static unsafe void CameraSignalReadMemAck(FC_VISION.CGFCCamera* camera)
    {
        SetEvent(*(int*)((byte*)camera + 196));
    }

    internal static unsafe void CameraSignalWriteMemAck(FC_VISION.CGFCCamera* camera)
    {
        SetEvent(*(int*)((byte*)camera + 200));
    }

    internal static unsafe void CameraSignalAck(FC_VISION.CGFCCamera* camera)
    {
        SetEvent(*(int*)((byte*)camera + 204));
    }

    internal static unsafe void CameraSignalReadRegAck(FC_VISION.CGFCCamera* camera)
    {
        SetEvent(*(int*)((byte*)camera + 208));
    }

    internal static unsafe void CameraSignalWriteRegAck(FC_VISION.CGFCCamera* camera)
    {
        SetEvent(*(int*)((byte*)camera + 212));
    }

    internal static unsafe CGigeVision* cnl(CGigeVision* vision)
    {
        return vision;
    }

    internal static unsafe void cnm(CGigeVision* vision)
    {
    }

    /// <summary>
    /// Validates and stores a read-memory reply. The big-endian length at offset 4 counts 4 bytes
    /// more than the payload, so it must lie between 4 and 540; outside that range the status
    /// 3221282818 is returned, the raw length is stored at camera offset 8840, and the read-memory
    /// event is not set.
    /// </summary>
    internal static unsafe uint OnReadMemAck(CGigeVision* vision, byte* pBuffer, void* context)
    {
        uint status = 0u;
        FC_VISION.CGFCCamera* camera = (FC_VISION.CGFCCamera*)context;
        _tagFC_READ_MEM_ACK* ack = (_tagFC_READ_MEM_ACK*)pBuffer;
        if (camera != null)
        {
            ushort length = htons(*(ushort*)((byte*)ack + 4));
            if (length < 4 || length > 540)
            {
                status = 3221282818u;
                *(ushort*)((byte*)camera + 8840) = length;
            }
            else
            {
                // Example: a length field of 20 copies 16 payload bytes from reply offset 12 to
                // camera offset 8844 and records 16 at 8840. The status word, converted to host
                // order, goes to 8834 and 133 to 8832 before the event is set, so the waiter finds
                // complete data once it wakes.
                memcpy((void*)((byte*)camera + 8844), (void*)((byte*)ack + 12), length - 4u);
                *(short*)((byte*)camera + 8840) = (short)(length - 4);
                *(ushort*)((byte*)camera + 8834) = htons(*(ushort*)ack);
                *(short*)((byte*)camera + 8832) = 133;
                CameraSignalReadMemAck(camera);
            }
        }
        return status;
    }

    /// <summary>
    /// Stores a write-memory reply: the status word at offset 0 goes to camera offset 8834 as
    /// received, with no byte-order conversion, and 131 to 8832. The event is set before the status
    /// is tested, so the waiter is released on success and failure alike; the result is 1 for a
    /// nonzero status and 0 otherwise, or 0 when no camera context is given.
    /// </summary>
    internal static unsafe uint OnWriteMemAck(CGigeVision* vision, byte* pBuffer, void* context)
    {
        uint status = 0u;
        FC_VISION.CGFCCamera* camera = (FC_VISION.CGFCCamera*)context;
        _tagFC_WRITE_MEM_ACK* ack = (_tagFC_WRITE_MEM_ACK*)pBuffer;
        if (camera != null)
        {
            *(ushort*)((byte*)camera + 8834) = *(ushort*)ack;
            *(short*)((byte*)camera + 8832) = 131;
            CameraSignalWriteMemAck(camera);
            if (0 != *(ushort*)ack)
            {
                status = 1u;
            }
        }
        return status;
    }

    internal static unsafe uint OnReadRegAck(CGigeVision* vision, byte* pBuffer, void* context)
    {
        uint status = 0u;
        FC_VISION.CGFCCamera* camera = (FC_VISION.CGFCCamera*)context;
        _tagFC_READ_REG_ACK* ack = (_tagFC_READ_REG_ACK*)pBuffer;
        if (camera != null)
        {
            ushort length = htons(*(ushort*)((byte*)ack + 4));
            // The second bound evaluates to 4, the width of the camera field at 9392 that ends
            // where the field at 9396 begins, so only lengths 0 to 4 pass; a larger length returns
            // 3221282818 without touching the camera or setting the event.
            if (length > 540 || length > 9396 - 9392)
            {
                status = 3221282818u;
            }
            else
            {
                *(ushort*)((byte*)ack + 6) = htons(*(ushort*)((byte*)ack + 6));
                // The word at offset 6 has just been converted to host order inside the reply
                // buffer itself, so the comparison with 110 uses host order; that code together
                // with a nonzero byte at offset 11 clears the camera field at 228 through cnf.
                if (110 == *(ushort*)((byte*)ack + 6) && 0 != *((byte*)ack + 11))
                {
                    cnf(camera);
                }
                // The payload from reply offset 8 goes to camera offset 9392, and the register
                // count is length / 4, so a 4-byte reply records 1 while lengths 1 to 3 record 0.
                // The status word is stored unconverted at 9396 and 129 at 9384 before the
                // read-register event is set.
                memcpy((void*)((byte*)camera + 9392), (void*)((byte*)ack + 8), length);
                *(short*)((byte*)camera + 9398) = (short)(length / 4);
                *(ushort*)((byte*)camera + 9396) = *(ushort*)ack;
                *(short*)((byte*)camera + 9384) = 129;
                CameraSignalReadRegAck(camera);
            }
        }
        return status;
    }

    /// <summary>
    /// Stores the write-register status, converted to host order, at camera offset 9412 and 131 at
    /// 9400, then sets the write-register event. When the raw status is nonzero the result is 1,
    /// and if the word at offset 6 also equals 28, cbi is first called on the camera with 0.
    /// </summary>
    internal static unsafe uint OnWriteRegAck(CGigeVision* vision, byte* pBuffer, void* context)
    {
        uint status = 0u;
        FC_VISION.CGFCCamera* camera = (FC_VISION.CGFCCamera*)context;
        _tagFC_WRITE_REG_ACK* ack = (_tagFC_WRITE_REG_ACK*)pBuffer;
        if (camera != null)
        {
            *(ushort*)((byte*)camera + 9412) = htons(*(ushort*)ack);
            *(short*)((byte*)camera + 9400) = 131;
            CameraSignalWriteRegAck(camera);
            if (0 != *(ushort*)ack)
            {
                if (28 == *(ushort*)((byte*)ack + 6))
                {
                    cbi(camera, 0);
                }
                status = 1u;
            }
        }
        return status;
    }

    /// <summary>
    /// cbh runs only when the status word is zero, the generic event is set whenever a camera
    /// context is given, and the result is 0 in every case.
    /// </summary>
    internal static unsafe uint OnAck(CGigeVision* vision, byte* pBuffer, void* context)
    {
        FC_VISION.CGFCCamera* camera = (FC_VISION.CGFCCamera*)context;
        _tagFC_ACK_HEADER* ack = (_tagFC_ACK_HEADER*)pBuffer;
        if (camera != null)
        {
            if (0 == *(ushort*)ack)
            {
                cbh(camera);
            }
            CameraSignalAck(camera);
        }
        return 0u;
    }

    /// <summary>
    /// Zeroes the handle at offset 0, the two 16-byte address blocks at 4 and 20, the int at 36 and
    /// the short at 40, and returns the same pointer. SocketClose tests the handle against zero, so
    /// a socket that was never opened is not passed to closesocket.
    /// </summary>
    internal static unsafe CFCSocket* SocketInit(CFCSocket* socket)
    {
        *(int*)((byte*)socket + 36) = 0;
        *(int*)socket = 0;
        *(short*)((byte*)socket + 40) = 0;
        memset((void*)((byte*)socket + 4), 0, 16u);
        memset((void*)((byte*)socket + 20), 0, 16u);
        return socket;
    }

    internal static unsafe void SocketDestroy(CFCSocket* socket)
    {
        SocketClose(socket);
    }

    /// <summary>
    /// Closes the handle only when it is nonzero and then zeroes it, so a second call does not
    /// close it again; the address blocks are cleared in both cases and the result is 0.
    /// </summary>
    internal static unsafe uint SocketClose(CFCSocket* socket)
    {
        if (0 != *(int*)socket)
        {
            closesocket((uint)*(int*)socket);
            *(int*)socket = 0;
        }
        memset((void*)((byte*)socket + 4), 0, 16u);
        memset((void*)((byte*)socket + 20), 0, 16u);
        return 0u;
    }

    /// <summary>
    /// Sends one datagram to the 16-byte address stored at offset 4. sendto returns -1 on failure,
    /// which becomes status 3221283076; the WSAGetLastError value is read but not kept, so callers
    /// see only that status.
    /// </summary>
    internal static unsafe uint SocketSend(CFCSocket* socket, sbyte* szbuffer, uint ulSize)
    {
        uint status = 0u;
        int result = sendto((uint)*(int*)socket, szbuffer, (int)ulSize, 0, (sockaddr*)((byte*)socket + 4), 16);
        if (-1 == result)
        {
            WSAGetLastError();
            status = 3221283076u;
        }
        return status;
    }

    /// <summary>
    /// Calls SocketSend up to ulTime times and stops at the first 0 status, returning the last
    /// status seen. With ulTime 0 the loop does not run and 0 is returned without sending; with
    /// ulTime 3 and three failures, the third failure's status is returned. No delay separates
    /// attempts.
    /// </summary>
    internal static unsafe uint SocketSendRetry(CFCSocket* socket, sbyte* szbuffer, uint ulSize, uint ulTime)
    {
        uint status = 0u;
        for (int attempt = 0; (uint)attempt < ulTime; attempt++)
        {
            status = SocketSend(socket, szbuffer, ulSize);
            if (0u == status)
            {
                break;
            }
        }
        return status;
    }

    /// <summary>
    /// The first MultiByteToWideChar call, given no output buffer, returns the needed character
    /// count; a count of zero or less, or a null buffer from dif, clears wDest instead of
    /// converting. wDest must be large enough for the converted text, since wcscpy does not check
    /// its size.
    /// </summary>
    internal static unsafe void AnsiToWide(sbyte* cSrc, char* wDest, int srcsize)
    {
        if (wDest == null || cSrc == null)
        {
            return;
        }
        int length = MultiByteToWideChar(0u, 0u, cSrc, srcsize, null, 0);
        if (length <= 0)
        {
            memset((void*)wDest, 0, wcslen(wDest) + 1u);
            return;
        }
        // Two bytes per wide character, or -1 when the count is outside the signed range; for 6
        // characters, 12 bytes are requested from dif.
        int byteCount = (uint)length <= 2147483647u ? length * 2 : -1;
        char* wide = (char*)dif((uint)byteCount);
        if (wide == null)
        {
            memset((void*)wDest, 0, wcslen(wDest) + 1u);
            return;
        }
        MultiByteToWideChar(0u, 0u, cSrc, srcsize, wide, length);
        // The last slot is forced to a terminator, since a srcsize that leaves out the source
        // terminator yields unterminated output. A leading U+FEFF byte order mark is then removed
        // by shifting left: for length 4 holding FEFF, 'a', 'b', 0 the result is 'a', 'b', 0, 0.
        wide[length - 1] = '\0';
        if (wide[0] == '\uFEFF')
        {
            for (int i = 0; i < length - 1; i++)
            {
                wide[i] = wide[i + 1];
            }
        }
        wcscpy(wDest, wide);
        dik((void*)wide);
    }

    /// <summary>
    /// Mirrors AnsiToWide in the other direction: size with a first call, convert into a buffer
    /// from dif, terminate its last byte, strcpy into cDest and pass the buffer to dik. No byte
    /// order mark is stripped, and cDest must hold the whole result.
    /// </summary>
    internal static unsafe void WideToAnsi(char* wSrc, sbyte* cDest, int srclength)
    {
        if (cDest == null || wSrc == null)
        {
            return;
        }
        int length = WideCharToMultiByte(0u, 0u, wSrc, srclength, null, 0, null, null);
        if (length <= 0)
        {
            memset((void*)cDest, 0, strlen(cDest) + 1u);
            return;
        }
        sbyte* narrow = (sbyte*)dif((uint)length);
        if (narrow == null)
        {
            memset((void*)cDest, 0, strlen(cDest) + 1u);
            return;
        }
        WideCharToMultiByte(0u, 0u, wSrc, srclength, narrow, length, null, null);
        narrow[length - 1] = 0;
        strcpy(cDest, narrow);
        dik((void*)narrow);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsHexDigit(sbyte c)
    {
        // Accepts only the ASCII ranges '0' to '9', 'A' to 'F' and 'a' to 'f'.
        return (c >= 48 && c <= 57) || (c >= 65 && c <= 70) || (c >= 97 && c <= 102);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsUpper(sbyte c)
    {
        return c >= 65 && c <= 90;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsLower(sbyte c)
    {
        return c >= 97 && c <= 122;
    }

    internal static sbyte ToLower(sbyte c)
    {
        // Adds 32 without checking the input, mapping 'A' (65) to 'a' (97); the result is
        // meaningful only for characters IsUpper accepts, as ToUpper's is only for those IsLower
        // accepts.
        return (sbyte)(c + 32);
    }

    internal static sbyte ToUpper(sbyte c)
    {
        return (sbyte)(c - 32);
    }

    internal static unsafe void coo(std.jd* stream)
    {
        cox((std.jd*)((byte*)stream + 96));
        djm((std.ji*)((byte*)stream + 96));
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsHexString(sbyte* chr)
    {
        // Returns false for null and true for an empty string, since the loop body never runs;
        // otherwise each byte before the terminator must pass IsHexDigit, so "1aF" is true while
        // "0x1" fails at 'x'.
        if (chr == null)
        {
            return false;
        }
        int length = (int)strlen(chr);
        for (int i = 0; i < length; i++)
        {
            bool isHex = IsHexDigit(*chr);
            chr++;
            if (!isHex)
            {
                return false;
            }
        }
        return true;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool FileExists(std.dc* str)
    {
        return PathFileExistsW(cha(str)) != 0;
    }

    internal static unsafe uint WStringSize(std.dc* str)
    {
        // The wide string keeps its character count at offset 16, the same offset StringSize reads
        // in the narrow string.
        return (uint)*(int*)((byte*)str + 16);
    }

    internal static unsafe uint WStringFindLastOf(std.dc* str, char* _Ptr, uint _Off)
    {
        // Forwards to the four-argument overload with the set length taken from cgy.
        return WStringFindLastOf(str, _Ptr, _Off, cgy(_Ptr));
    }

    /// <summary>
    /// The int at offset 60 is a high-water mark and offset 64 holds the state bits. When djf's
    /// pointer is null the result is Eof, and when it lies below diq's the byte there is returned.
    /// Otherwise, unless state bit 4 is set, djh's pointer is null, or nothing lies past the read
    /// position, the range end passed to dis is raised to the mark and the byte at the read
    /// position is returned.
    /// </summary>
    internal static unsafe int StringBufUnderflow(std.jf* buffer)
    {
        std.jg* streamBuffer = (std.jg*)buffer;
        int* seekHigh = (int*)((byte*)buffer + 60);
        int result;
        if (djf(streamBuffer) == null)
        {
            result = Eof();
        }
        else if (djf(streamBuffer) < diq(streamBuffer))
        {
            result = CharToInt(djf(streamBuffer));
        }
        else if ((*(int*)((byte*)buffer + 64) & 4) != 0 || djh(streamBuffer) == null || (djh(streamBuffer) <= djf(streamBuffer) && !((uint)*seekHigh > (uint)djf(streamBuffer))))
        {
            result = Eof();
        }
        else
        {
            // The mark is first raised to djh's pointer when it lags behind, so the new end never
            // falls below that position.
            if (!((uint)*seekHigh >= (uint)djh(streamBuffer)))
            {
                *seekHigh = (int)djh(streamBuffer);
            }
            dis(streamBuffer, dio(streamBuffer), djf(streamBuffer), (sbyte*)*seekHigh);
            result = CharToInt(djf(streamBuffer));
        }
        return result;
    }

    /// <summary>
    /// Scans backward for a character that cgd finds in the first _Count characters of _Ptr,
    /// starting at _Off or, when _Off is past the end, at the last character. Example: size 5 and
    /// _Off uint.MaxValue start at index 4; if only index 1 matches, indexes 4, 3 and 2 are tried
    /// and 1 is returned. An empty set, an empty string or no match returns uint.MaxValue.
    /// </summary>
    internal static unsafe uint WStringFindLastOf(std.dc* str, char* _Ptr, uint _Off, uint _Count)
    {
        uint size = (uint)*(int*)((byte*)str + 16);
        if (0u < _Count && 0u < size)
        {
            uint start = _Off < size ? _Off : size - 1;
            char* current = cgz(str) + start;
            while (true)
            {
                if (cgd(_Ptr, _Count, current) != null)
                {
                    return (uint)(current - cgz(str));
                }
                // The start test comes before the decrement, so the pointer never moves before the
                // first character and the loop ends once index 0 fails.
                if (current == cgz(str))
                {
                    break;
                }
                current--;
            }
        }
        return uint.MaxValue;
    }

    /// <summary>
    /// Releases the block only when state bit 1 marks it as allocated by StringBufInit, measuring
    /// it up to dit's pointer when djh's is set, or up to diq's otherwise. Both pointer triples and
    /// the mark at 60 are then cleared and bit 1 removed, so a second call frees nothing.
    /// </summary>
    internal static unsafe void StringBufTidy(std.jf* buffer)
    {
        std.jg* streamBuffer = (std.jg*)buffer;
        int* state = (int*)((byte*)buffer + 64);
        if ((*state & 1) != 0)
        {
            sbyte* end = djh(streamBuffer) != null ? dit(streamBuffer) : diq(streamBuffer);
            AllocatorDeallocate((std.hv*)((byte*)buffer + 68), dio(streamBuffer), (uint)(end - dio(streamBuffer)));
        }
        dis(streamBuffer, null, null, null);
        diu(streamBuffer, null, null);
        *(int*)((byte*)buffer + 60) = 0;
        *state = *state & -2;
    }

    /// <summary>
    /// Copies _Count bytes into a new block and sets the mark at 60 to its end. Nothing is
    /// allocated when _Count is zero or when bits 2 and 4 are both set. With bit 4 clear the first
    /// triple spans the whole data; with bit 2 clear the second does, its middle pointer at the
    /// start, or at the end when bit 16 is set. Bit 1 then records the allocation for
    /// StringBufTidy.
    /// </summary>
    internal static unsafe void StringBufInit(std.jf* buffer, sbyte* _Ptr, uint _Count, int _State)
    {
        int* state = (int*)((byte*)buffer + 64);
        *(int*)((byte*)buffer + 60) = 0;
        *state = _State;
        if (_Count != 0u && (*state & 6) != 6)
        {
            std.jg* streamBuffer = (std.jg*)buffer;
            sbyte* data = AllocatorAllocate((std.hv*)((byte*)buffer + 68), _Count);
            CharCopy(data, _Ptr, _Count);
            *(int*)((byte*)buffer + 60) = (int)(data + _Count);
            if ((*state & 4) == 0)
            {
                dis(streamBuffer, data, data, data + _Count);
            }
            if ((*state & 2) == 0)
            {
                sbyte* next = (*state & 16) != 0 ? data + _Count : data;
                diu(streamBuffer, data, next, data + _Count);
                if (djf(streamBuffer) == null)
                {
                    dis(streamBuffer, data, null, data);
                }
            }
            *state = *state | 1;
        }
    }

    /// <summary>
    /// Maps open-mode bits to the state bits StringBufInit reads: a missing 1 sets 4, a missing 2
    /// sets 2, 8 is kept as 8, and 4 becomes 16. Example: mode 1 gives 2, mode 3 gives 0, and mode
    /// 6 gives 4 | 16 = 20.
    /// </summary>
    internal static unsafe int StringBufGetState(std.jf* buffer, int _Mode)
    {
        int state = 0;
        if ((_Mode & 1) == 0)
        {
            state |= 4;
        }
        if ((_Mode & 2) == 0)
        {
            state |= 2;
        }
        if ((_Mode & 8) != 0)
        {
            state |= 8;
        }
        if ((_Mode & 4) != 0)
        {
            state |= 16;
        }
        return state;
    }

    internal static unsafe std.jk* ReadStringFromStream(std.jk* _Istr, std.db* _Str)
    {
        // IstreamMove returns its argument, so the stream and string go straight to dkq.
        return dkq(IstreamMove(_Istr), _Str);
    }

    internal static unsafe std.jk* IstreamMove(std.jk* _Arg)
    {
        return _Arg;
    }

    internal static unsafe std.db* StringAppend(std.db* str, uint _Count, sbyte _Ch)
    {
        // cqs is called when adding _Count would reach apl, before any growth. After StringGrow
        // succeeds, cqb writes the characters at the old end and cre receives the new size; a
        // count of zero leaves the string untouched.
        if (apl - StringSize(str) <= _Count)
        {
            cqs(str);
        }
        if (0u < _Count)
        {
            uint newSize = StringSize(str) + _Count;
            if (StringGrow(str, newSize, false))
            {
                cqb(str, StringSize(str), _Count, _Ch);
                cre(str, newSize);
            }
        }
        return str;
    }

    internal static unsafe void SentryDestroy(std.jk.sentry* sentry)
    {
        cpq((std.jk._Sentry_base*)sentry);
    }

    internal static unsafe int CharToInt(sbyte* _Ch)
    {
        // Widens through byte, so a character 0xFF gives 255 rather than -1 and stays distinct
        // from Eof.
        return (byte)*_Ch;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool CharEq(sbyte* _Left, sbyte* _Right)
    {
        return *_Left == *_Right;
    }

    internal static unsafe sbyte IntToChar(int* _Meta)
    {
        return (sbyte)*_Meta;
    }

    internal static unsafe int NotEof(int* _Meta)
    {
        // Returns the value unchanged unless it equals Eof, in which case 0 is returned because
        // Eof is not 0; NotEof of -1 is 0 and of 65 is 65.
        if (*_Meta != Eof())
        {
            return *_Meta;
        }
        return Eof() == 0 ? 1 : 0;
    }

    internal static int Eof()
    {
        return -1;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IntEq(int* _Left, int* _Right)
    {
        return *_Left == *_Right;
    }

    internal static unsafe std.db* StringAppend(std.db* str, std.db* _Right, uint _Roff, uint _Count)
    {
        // _Roff past the end of _Right goes to cqp. Example: _Right of size 10 with _Roff 4 and
        // _Count 100 clamps the count to 6, so six characters are copied after the current end.
        if (StringSize(_Right) < _Roff)
        {
            cqp(str);
        }
        uint remaining = StringSize(_Right) - _Roff;
        if (remaining < _Count)
        {
            _Count = remaining;
        }
        if (apl - StringSize(str) <= _Count)
        {
            cqs(str);
        }
        if (0u < _Count)
        {
            uint newSize = StringSize(str) + _Count;
            if (StringGrow(str, newSize, false))
            {
                CharCopy(crd(str) + StringSize(str), dkt(_Right) + _Roff, _Count);
                cre(str, newSize);
            }
        }
        return str;
    }

    internal static unsafe std.db* StringAppend(std.db* str, std.db* _Right)
    {
        // apl as the count takes everything from the start of _Right once clamped to its size.
        return StringAppend(str, _Right, 0u, apl);
    }

    internal static unsafe std.db* StringAppendOperator(std.db* str, std.db* _Right)
    {
        return StringAppend(str, _Right);
    }

    internal static unsafe sbyte* CharAssign(sbyte* _First, uint _Count, sbyte _Ch)
    {
        return (sbyte*)memset((void*)_First, _Ch, _Count);
    }

    internal static unsafe std.db* StringAssign(std.db* str, uint _Count, sbyte _Ch)
    {
        // A count equal to apl goes to cqs first. A count of zero is handled inside StringGrow,
        // which passes 0 to cre and returns false, so no fill follows.
        if (_Count == apl)
        {
            cqs(str);
        }
        if (StringGrow(str, _Count, false))
        {
            cqb(str, 0u, _Count, _Ch);
            cre(str, _Count);
        }
        return str;
    }

    internal static unsafe std.ios_base* IosHex(std.ios_base* _Iosbase)
    {
        djn(_Iosbase, 2048, 3584);
        return _Iosbase;
    }

    internal static unsafe std.hv* AllocatorForward(std.hv* _Arg)
    {
        return _Arg;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AllocatorEq(std.hv* _Left, std.hv* _Right)
    {
        // Every instance compares equal, so AllocatorNotEq is always false.
        return true;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AllocatorNotEq(std.hv* _Left, std.hv* _Right)
    {
        return !AllocatorEq(_Left, _Right);
    }

    internal static unsafe std.hv* StringGetAllocator(std.db* str, std.hv* allocator)
    {
        AllocatorInit(allocator, (std.hv*)((byte*)str + 24));
        return allocator;
    }

    internal static unsafe std.db* StringAssign(std.db* str, std.db* _Right)
    {
        return StringAssign(str, _Right, 0u, apl);
    }

    internal static unsafe std.db* StringAssignOperator(std.db* str, std.db* _Right)
    {
        return StringAssign(str, _Right);
    }

    internal static unsafe std.db* StringMove(std.db* _Arg)
    {
        return _Arg;
    }

    internal static unsafe std.ia* StringValInit(std.ia* str, std.hv* _Al)
    {
        AllocatorInit((std.hv*)((byte*)str + 24), _Al);
        return str;
    }

    internal static unsafe std.hv* AllocatorInit(std.hv* allocator)
    {
        return allocator;
    }

    internal static unsafe void StringValDestroy(std.ia* str)
    {
    }

    internal static unsafe uint StringSize(std.db* str)
    {
        return (uint)*(int*)((byte*)str + 16);
    }

    internal static unsafe sbyte* CharMove(sbyte* _First1, sbyte* _First2, uint _Count)
    {
        return (sbyte*)memmove((void*)_First1, (void*)_First2, _Count);
    }

    /// <summary>
    /// Removes up to _Count characters at _Off by moving the tail down with memmove. Example: size
    /// 10, _Off 3 and _Count 4 move the 3 characters from index 7 to index 3 and pass 6 to cre.
    /// _Off past the end goes to cqp, and a _Count beyond the tail is clamped.
    /// </summary>
    internal static unsafe std.db* StringErase(std.db* str, uint _Off, uint _Count)
    {
        if (StringSize(str) < _Off)
        {
            cqp(str);
        }
        if (StringSize(str) - _Off < _Count)
        {
            _Count = StringSize(str) - _Off;
        }
        if (0u < _Count)
        {
            CharMove(crd(str) + _Off, crd(str) + _Off + _Count, StringSize(str) - _Off - _Count);
            uint newSize = StringSize(str) - _Count;
            cre(str, newSize);
        }
        return str;
    }

    /// <summary>
    /// When str and _Right are the same object the tail is erased before the head, since erasing
    /// the head first would shift the tail's offsets. Example: size 10, _Roff 2, count 3 erases
    /// from index 5 to leave 5 characters, then the first 2, keeping the original characters 2 to
    /// 4.
    /// </summary>
    internal static unsafe std.db* StringAssign(std.db* str, std.db* _Right, uint _Roff, uint _Count)
    {
        if (StringSize(_Right) < _Roff)
        {
            cqp(str);
        }
        uint count = StringSize(_Right) - _Roff;
        if (_Count < count)
        {
            count = _Count;
        }
        if (str == _Right)
        {
            StringErase(str, _Roff + count, apl);
            StringErase(str, 0u, _Roff);
        }
        else if (StringGrow(str, count, false))
        {
            CharCopy(crd(str), dkt(_Right) + _Roff, count);
            cre(str, count);
        }
        return str;
    }

    internal static unsafe uint AllocatorMaxSize(std.hv* allocator)
    {
        // max is uint.MaxValue, so 4294967295 is returned and StringMaxSize yields one less.
        uint max = uint.MaxValue;
        return 0u < max ? max : 1u;
    }

    internal static unsafe uint StringMaxSize(std.db* str)
    {
        uint max = AllocatorMaxSize((std.hv*)((byte*)str + 24));
        return max <= 1u ? 1u : max - 1u;
    }

    internal static unsafe sbyte* AllocatorAllocate(std.hv* allocator, uint _Count)
    {
        return cqv(_Count, null);
    }

    internal static unsafe void AllocatorDeallocate(std.hv* allocator, sbyte* _Ptr, uint count)
    {
        // The count is not used; the pointer goes to the one-argument delete.
        delete((void*)_Ptr);
    }

    internal static unsafe void StringTidy(std.db* str, [MarshalAs(UnmanagedType.U1)] bool _Built, uint _Newsize)
    {
        // Capacity lives at offset 20, and a capacity of 16 or more marks a heap buffer whose
        // pointer sits at offset 0. Up to _Newsize characters are then copied into the inline area
        // at the start of the object and the heap block of capacity + 1 bytes is released, after
        // which the capacity is reset to 15 and the size passed to cre.
        if (_Built && 16u <= (uint)*(int*)((byte*)str + 20))
        {
            sbyte* heap = *(sbyte**)str;
            if (0u < _Newsize)
            {
                CharCopy((sbyte*)str, heap, _Newsize);
            }
            AllocatorDeallocate((std.hv*)((byte*)str + 24), heap, (uint)(*(int*)((byte*)str + 20) + 1));
        }
        *(int*)((byte*)str + 20) = 15;
        cre(str, _Newsize);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool StringGrow(std.db* str, uint _Newsize, [MarshalAs(UnmanagedType.U1)] bool _Trim)
    {
        // Returns true only for a nonzero size. A size above StringMaxSize goes to cqs; a capacity
        // below the size goes to cqx with the current size; with _Trim, a size under 16 moves the
        // string back inline through StringTidy, keeping the smaller of the two sizes; a size of 0
        // is passed to cre.
        if (StringMaxSize(str) < _Newsize)
        {
            cqs(str);
        }
        if ((uint)*(int*)((byte*)str + 20) < _Newsize)
        {
            cqx(str, _Newsize, StringSize(str));
        }
        else if (_Trim && _Newsize < 16u)
        {
            StringTidy(str, true, _Newsize < StringSize(str) ? _Newsize : StringSize(str));
        }
        else if (_Newsize == 0u)
        {
            cre(str, 0u);
        }
        return 0u < _Newsize;
    }

    internal static unsafe sbyte* CharCopy(sbyte* _First1, sbyte* _First2, uint _Count)
    {
        return (sbyte*)memcpy((void*)_First1, (void*)_First2, _Count);
    }

    internal static unsafe void CharAssign(sbyte* _Left, sbyte* _Right)
    {
        *_Left = *_Right;
    }

    internal static unsafe void* DeviceManagerDelete(FC_VISION.CDeviceManager* manager, uint flags)
    {
        // chm runs on the manager first; the memory is freed only when flags bit 1 is set, and the
        // pointer is returned either way.
        chm(manager);
        if ((flags & 1u) != 0u)
        {
            delete((void*)manager);
        }
        return (void*)manager;
    }

    /// <summary>
    /// The forward link is at offset 0 and the back link at offset 4; an empty list points both at
    /// its own head.
    /// </summary>
    internal static unsafe void InitializeListHead(_LIST_ENTRY* ListHead)
    {
        *(_LIST_ENTRY**)((byte*)ListHead + 4) = ListHead;
        *(_LIST_ENTRY**)ListHead = ListHead;
    }

    /// <summary>
    /// Unlinks Entry from its neighbours without clearing its own links; it stops early when Entry
    /// or its back link is null, and skips updating next's back link when next is null.
    /// </summary>
    internal static unsafe void RemoveEntryList(_LIST_ENTRY* Entry)
    {
        if (Entry == null)
        {
            return;
        }
        _LIST_ENTRY* next = *(_LIST_ENTRY**)Entry;
        _LIST_ENTRY* previous = *(_LIST_ENTRY**)((byte*)Entry + 4);
        if (previous == null)
        {
            return;
        }
        *(_LIST_ENTRY**)previous = next;
        if (next == null)
        {
            return;
        }
        *(_LIST_ENTRY**)((byte*)next + 4) = previous;
    }

    /// <summary>
    /// Takes the entry after the head and points the head at that entry's successor. On an empty
    /// circular list that entry is the head itself, which is why ListPop tests the count before
    /// removing.
    /// </summary>
    internal static unsafe _LIST_ENTRY* RemoveHeadList(_LIST_ENTRY* ListHead)
    {
        if (ListHead == null)
        {
            return null;
        }
        _LIST_ENTRY* entry = *(_LIST_ENTRY**)ListHead;
        if (entry != null)
        {
            _LIST_ENTRY* next = *(_LIST_ENTRY**)entry;
            *(_LIST_ENTRY**)ListHead = next;
            if (next != null)
            {
                *(_LIST_ENTRY**)((byte*)next + 4) = ListHead;
            }
        }
        return entry;
    }

    /// <summary>
    /// Mirror of RemoveHeadList over back links: the last entry is detached and the head's back
    /// link moves to its predecessor.
    /// </summary>
    internal static unsafe _LIST_ENTRY* RemoveTailList(_LIST_ENTRY* ListHead)
    {
        if (ListHead == null)
        {
            return null;
        }
        _LIST_ENTRY* entry = *(_LIST_ENTRY**)((byte*)ListHead + 4);
        if (entry != null)
        {
            _LIST_ENTRY* previous = *(_LIST_ENTRY**)((byte*)entry + 4);
            *(_LIST_ENTRY**)((byte*)ListHead + 4) = previous;
            if (previous != null)
            {
                *(_LIST_ENTRY**)previous = ListHead;
            }
        }
        return entry;
    }

    internal static unsafe void InsertHeadList(_LIST_ENTRY* ListHead, _LIST_ENTRY* Entry)
    {
        if (ListHead == null || Entry == null)
        {
            return;
        }
        // Entry's own links are set before the neighbours are updated, placing it between the head
        // and the previous first entry.
        _LIST_ENTRY* first = *(_LIST_ENTRY**)ListHead;
        *(_LIST_ENTRY**)Entry = first;
        *(_LIST_ENTRY**)((byte*)Entry + 4) = ListHead;
        if (first == null)
        {
            return;
        }
        *(_LIST_ENTRY**)((byte*)first + 4) = Entry;
        *(_LIST_ENTRY**)ListHead = Entry;
    }

    internal static unsafe void ListLock(FC_VISION._FC_LIST* list)
    {
        if (list != null)
        {
            // The critical section sits at offset 8 of the list, right after the head's two links;
            // a null list is ignored by both lock and unlock.
            EnterCriticalSection((_RTL_CRITICAL_SECTION*)((byte*)list + 8));
        }
    }

    internal static unsafe void ListUnlock(FC_VISION._FC_LIST* list)
    {
        if (list != null)
        {
            LeaveCriticalSection((_RTL_CRITICAL_SECTION*)((byte*)list + 8));
        }
    }

    internal static unsafe void ListPush(FC_VISION._FC_LIST* list, _LIST_ENTRY* entry)
    {
        if (list == null || entry == null)
        {
            return;
        }
        // The insert and the count increment at offset 32 happen inside one lock, so other threads
        // never see the links and the count disagree.
        ListLock(list);
        InsertHeadList((_LIST_ENTRY*)list, entry);
        *(int*)((byte*)list + 32) = *(int*)((byte*)list + 32) + 1;
        ListUnlock(list);
    }

    internal static unsafe _LIST_ENTRY* ListPop(FC_VISION._FC_LIST* list)
    {
        if (list == null)
        {
            return null;
        }
        _LIST_ENTRY* entry = null;
        ListLock(list);
        // The count at offset 32, not the links, decides emptiness. Entries leave from the tail
        // while ListPush adds at the head, so the oldest leaves first; an empty list yields null.
        if (0 != *(int*)((byte*)list + 32))
        {
            entry = RemoveTailList((_LIST_ENTRY*)list);
            *(int*)((byte*)list + 32) = *(int*)((byte*)list + 32) - 1;
        }
        ListUnlock(list);
        return entry;
    }

    internal static unsafe void WCharToMByte_LIB(char* lpwszStr, sbyte* narrowChar)
    {
        // A length of -1 converts up to and including the terminator; the first call measures the
        // needed bytes, and narrowChar must hold that many because its size is not checked.
        int length = WideCharToMultiByte(0u, 0u, lpwszStr, -1, null, 0, null, null);
        WideCharToMultiByte(0u, 0u, lpwszStr, -1, narrowChar, length, null, null);
    }

    internal static unsafe void MByteToWChar_LIB(sbyte* lpcszStr, char* lpwszStr, uint dwSize)
    {
        // dwSize is the capacity of lpwszStr in wide characters; the input is read up to its
        // terminator.
        MultiByteToWideChar(0u, 0u, lpcszStr, -1, lpwszStr, (int)dwSize);
    }

    internal static unsafe uint crn(FC_VISION.CNetworkCard* card)
    {
        // Returns the int stored at offset 4 of the network card object.
        return (uint)*(int*)((byte*)card + 4);
    }
}
