/*
 * Manages three kinds of native state through raw offsets into 32-bit structures. The first is a
 * network-card object: a singly linked list of 284-byte adapter records whose head is at offset 0,
 * a receive thread at offset 8 with its stop event at 12, and a queue of packet pointers at 20.
 * That queue is a hand-built vector (first, last and end-of-storage pointers at 0, 4 and 8,
 * allocator at 12) with iterator, growth and copy helpers. The second is a user-thread object
 * whose state word drives suspend and resume and whose eight buffer entries feed a list. The rest
 * are standalone helpers: substring search, Adler-32, zlib allocators, code-page conversion, a
 * handle- or memory-backed stream, and file-name comparison.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

internal unsafe partial class Module1
{
    /// <summary>
    /// Must run only while no other code holds pointers into the queue, because every queued packet
    /// is deleted and the vector ends empty.
    /// </summary>
    internal static unsafe void NetworkCardClearPackets(FC_VISION.CNetworkCard* self)
    {
        // Drains the packet queue at offset 20 and deletes every queued packet. Each element is
        // read before PacketVectorPopBack removes the last element.
        while (!PacketVectorEmpty((std.jw*)((nint)self + 20)))
        {
            FC_VISION._tagNetPacketInfo* _PNETPACKET = (FC_VISION._tagNetPacketInfo*)(*(int*)csm((std.jw*)((nint)self + 20)));
            PacketVectorPopBack((std.jw*)((nint)self + 20));
            // A null slot is still popped, so the loop always ends, but there is nothing to
            // delete.
            if (_PNETPACKET != null)
            {
                delete((void*)_PNETPACKET);
            }
        }
    }

    /// <summary>
    /// Walks the adapter list from the head at offset 0 of the card, following the next pointer at
    /// offset 280 of each record; index 0 returns the head itself.
    /// </summary>
    internal static unsafe _PNETADAPT* NetworkCardGetAdapter(FC_VISION.CNetworkCard* self, uint ulIndex)
    {
        _PNETADAPT* _PNETE = (_PNETADAPT*)(*(int*)self);

        // The post-decrement tests the old value, so ulIndex 2 tests 2, 1, then 0 and makes
        // exactly two hops, landing on the third record.
        while (ulIndex-- != 0)
        {
            _PNETE = (_PNETADAPT*)(*(int*)((nint)_PNETE + 280));
        }
        return _PNETE;
    }

    /// <summary>
    /// The record is zeroed, so its next pointer at offset 280 starts null; the new record is not
    /// linked into the card's list here.
    /// </summary>
    internal static unsafe _PNETADAPT* NetworkCardNewAdapter(FC_VISION.CNetworkCard* self)
    {
        _PNETADAPT* _ThisPtr2 = (_PNETADAPT*)@new(284);

        memset((void*)_ThisPtr2, 0, 284);
        return _ThisPtr2;
    }

    /// <summary>
    /// Frees every adapter record, then clears the head at offset 0 so later calls to
    /// NetworkCardGetAdapter or this method see an empty list.
    /// </summary>
    internal static unsafe void NetworkCardFreeAdapters(FC_VISION.CNetworkCard* self)
    {
        _PNETADAPT* _PNET = (_PNETADAPT*)0;
        _PNETADAPT* _PNETNEXT = (_PNETADAPT*)0;

        _PNET = (_PNETADAPT*)(*(int*)self);
        while (_PNET != (_PNETADAPT*)0)
        {
            // The next pointer must be read before the delete, because the record's memory cannot
            // be read after it is freed.
            _PNETNEXT = (_PNETADAPT*)(*(int*)((nint)_PNET + 280));
            delete((void*)_PNET);
            _PNET = _PNETNEXT;
        }
        *(int*)self = 0;
    }

    /// <summary>
    /// Copies the whole 248-byte record, then rewrites its numeric header fields in network
    /// (big-endian) byte order, reading every value from fcSrc rather than from the copy.
    /// </summary>
    internal static unsafe void BroadcastToNetworkOrder(FC_VISION.CNetworkCard* self, _tagFC_RETURN_BROADCAST* fcSrc, _tagFC_RETURN_BROADCAST* fcDest)
    {
        memcpy((void*)fcDest, (void*)fcSrc, 248);

        // Together with the single stores at 36, 52 and 68, this loop converts every 32-bit word
        // from offset 24 through 71. Bytes 72 to 247 keep the values memcpy copied.
        for (int i = 0; i < 3; i++)
        {
            *(int*)((nint)fcDest + 24 + i * 4) = (int)htonl((uint)(*(int*)((nint)fcSrc + 24 + i * 4)));
            *(int*)((nint)fcDest + 40 + i * 4) = (int)htonl((uint)(*(int*)((nint)fcSrc + 40 + i * 4)));
            *(int*)((nint)fcDest + 56 + i * 4) = (int)htonl((uint)(*(int*)((nint)fcSrc + 56 + i * 4)));
        }

        *(ushort*)fcDest = (ushort)(htons(*(ushort*)fcSrc));
        *(ushort*)((nint)fcDest + 2) = (ushort)(htons(*(ushort*)((nint)fcSrc + 2)));
        *(int*)((nint)fcDest + 4) = (int)htonl((uint)(*(int*)((nint)fcSrc + 4)));
        *(ushort*)((nint)fcDest + 8) = (ushort)(htons(*(ushort*)((nint)fcSrc + 8)));
        *(ushort*)((nint)fcDest + 10) = (ushort)(htons(*(ushort*)((nint)fcSrc + 10)));
        *(int*)((nint)fcDest + 12) = (int)htonl((uint)(*(int*)((nint)fcSrc + 12)));
        *(int*)((nint)fcDest + 16) = (int)htonl((uint)(*(int*)((nint)fcSrc + 16)));
        *(int*)((nint)fcDest + 20) = (int)htonl((uint)(*(int*)((nint)fcSrc + 20)));
        *(int*)((nint)fcDest + 36) = (int)htonl((uint)(*(int*)((nint)fcSrc + 36)));
        *(int*)((nint)fcDest + 52) = (int)htonl((uint)(*(int*)((nint)fcSrc + 52)));
        *(int*)((nint)fcDest + 68) = (int)htonl((uint)(*(int*)((nint)fcSrc + 68)));
    }

    /// <summary>
    /// Shuts down the receive thread started for this card, using the thread handle at offset 8 and
    /// the stop event at offset 12. It always returns 0, and it does nothing when the thread handle
    /// is 0.
    /// </summary>
    internal static unsafe uint NetworkCardStopThread(FC_VISION.CNetworkCard* self)
    {
        if (*(int*)((nint)self + 8) != 0)
        {
            // Signalling the event ends the wait loop in NetworkCardReceiveLoop.
            SetEvent(*(int*)((nint)self + 12));

            // Zero means the thread ended within 1000 ms; a timeout or any other result leads to
            // forced termination.
            if (0U != WaitForSingleObject(*(int*)((nint)self + 8), 1000))
            {
                TerminateThread(*(int*)((nint)self + 8), 3221282835);
            }

            // Both handles are closed and zeroed, so a second call finds offset 8 zero and returns
            // at once.
            CloseHandle(*(int*)((nint)self + 8));
            CloseHandle(*(int*)((nint)self + 12));
            *(int*)((nint)self + 8) = 0;
            *(int*)((nint)self + 12) = 0;
        }

        return 0;
    }

    /// <summary>
    /// Thread entry point: converts the opaque parameter back to the card, and the loop's return
    /// value becomes the thread's exit code.
    /// </summary>
    internal static unsafe uint NetworkCardThreadProc(void* pParam)
    {
        uint result;

        FC_VISION.CNetworkCard* _ThisPtr = (FC_VISION.CNetworkCard*)pParam;
        result = NetworkCardReceiveLoop(_ThisPtr);
        return result;
    }

    /// <summary>
    /// Runs on the card's own thread, in a single-threaded COM apartment (flag 2) that it enters at
    /// the start and leaves at the end.
    /// </summary>
    internal static unsafe uint NetworkCardReceiveLoop(FC_VISION.CNetworkCard* self)
    {
        CoInitializeEx(0, 2);

        // A nonzero wait result means the 500 ms timed out without the stop event being set, so
        // crs runs roughly twice a second. The loop ends once NetworkCardStopThread signals the
        // event.
        while (0U != WaitForSingleObject(*(int*)((nint)self + 12), 500))
        {
            crs(self);
            // Sleep(0) gives up the rest of the time slice to other ready threads before the next
            // wait.
            Sleep(0);
        }

        CoUninitialize();
        return 0;
    }

    internal static unsafe std.db* StringMoveAssignOperator(std.db* self, std.db* _Right)
    {
        std.db* result = dkr(self, StringMove(_Right));
        return result;
    }

    /// <summary>
    /// Builds an iterator at the first-element pointer (offset 0); PacketVectorEnd does the same
    /// with the one-past-last pointer at offset 4.
    /// </summary>
    internal static unsafe std.jx* PacketVectorBegin(std.jw* self, std.jx* result)
    {
        PacketIteratorInit(result, (FC_VISION._tagNetPacketInfo**)(*(int*)self), (std._Container_base0*)self);
        return result;
    }

    internal static unsafe std.jx* PacketVectorEnd(std.jw* self, std.jx* result)
    {
        PacketIteratorInit(result, (FC_VISION._tagNetPacketInfo**)(*(int*)((nint)self + 4)), (std._Container_base0*)self);
        return result;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool PacketVectorEmpty(std.jw* self)
    {
        // First and last are equal both when all elements have been popped and when no storage was
        // ever allocated (both 0).
        return *(int*)self == *(int*)((nint)self + 4);
    }

    /// <summary>
    /// Appends one packet pointer. When _Val points into the vector's own storage, its slot index
    /// is saved first because PacketVectorReserve may move the storage. The source is then found
    /// again from the new first pointer; for example, _Val at first+8 gives index 2, and after
    /// growth the copy comes from newFirst+8.
    /// </summary>
    internal static unsafe void PacketVectorPushBack(std.jw* self, FC_VISION._tagNetPacketInfo** _Val)
    {
        if (PacketVectorInside(self, PacketAddressOf(_Val)))
        {
            // The byte distance is divided by 4 because each element is a 4-byte pointer.
            uint index = (uint)(((nint)PacketAddressOf(_Val) - *(int*)self) >> 2);

            // Last equal to end-of-storage means every slot is used, so room for one more must be
            // made before constructing.
            if (*(int*)((nint)self + 4) == *(int*)((nint)self + 8))
            {
                PacketVectorReserve(self, 1);
            }

            PacketVectorOrphanRange(self, (FC_VISION._tagNetPacketInfo**)(*(int*)((nint)self + 4)), (FC_VISION._tagNetPacketInfo**)(*(int*)((nint)self + 4)));
            PacketConstruct((std.jz*)((nint)self + 12), (FC_VISION._tagNetPacketInfo**)(*(int*)((nint)self + 4)), (FC_VISION._tagNetPacketInfo**)(*(int*)self + (int)(index * 4)));
            *(int*)((nint)self + 4) = *(int*)((nint)self + 4) + 4;
        }
        else
        {
            if (*(int*)((nint)self + 4) == *(int*)((nint)self + 8))
            {
                PacketVectorReserve(self, 1);
            }

            PacketVectorOrphanRange(self, (FC_VISION._tagNetPacketInfo**)(*(int*)((nint)self + 4)), (FC_VISION._tagNetPacketInfo**)(*(int*)((nint)self + 4)));
            PacketConstructConst((std.jz*)((nint)self + 12), (FC_VISION._tagNetPacketInfo**)(*(int*)((nint)self + 4)), _Val);
            *(int*)((nint)self + 4) = *(int*)((nint)self + 4) + 4;
        }
    }

    /// <summary>
    /// Empty vectors are left unchanged. PacketDestroyValue ends in the empty PacketDestroyElement,
    /// so the packet the slot points at is not freed here; NetworkCardClearPackets deletes it
    /// itself.
    /// </summary>
    internal static unsafe void PacketVectorPopBack(std.jw* self)
    {
        if (!PacketVectorEmpty(self))
        {
            PacketDestroyValue((std.jz*)((nint)self + 12), (FC_VISION._tagNetPacketInfo**)(*(int*)((nint)self + 4) - 4));
            *(int*)((nint)self + 4) = *(int*)((nint)self + 4) - 4;
        }
    }

    internal static unsafe FC_VISION._tagNetPacketInfo** PacketIteratorDeref(std.jx* self)
    {
        FC_VISION._tagNetPacketInfo** result = PacketConstIteratorDeref((std.jy*)self);
        return result;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool PacketConstIteratorNotEqual(std.jy* self, std.jy* _Right)
    {
        return !PacketConstIteratorEqual(self, _Right);
    }

    /// <summary>
    /// Finds the first place at or after _Off where the _Count bytes at _Ptr occur in the string
    /// whose length is at offset 16. It returns that index, or 0xffffffff when there is none.
    /// </summary>
    internal static unsafe uint StringFind(std.db* self, sbyte* _Ptr, uint _Off, uint _Count)
    {
        uint _Pos;
        sbyte* _Cp;
        sbyte* _Start;
        uint _Qpos;

        // An empty pattern matches at _Off itself, provided _Off is no past the end of the string.
        if (_Count == 0 && _Off <= (uint)(*(int*)((nint)self + 16)))
        {
            _Qpos = _Off;
        }
        else
        {
            _Qpos = 0xffffffff;

            if (_Off < (uint)(*(int*)((nint)self + 16)))
            {
                // _Pos starts as the number of characters from _Off to the end of the string.
                _Pos = (uint)(*(int*)((nint)self + 16)) - _Off;

                if (_Count <= _Pos)
                {
                    // The window becomes the number of possible start positions. For "abcabd"
                    // searched for "abd" from 0, it is 6 - 2 = 4 starts (0 to 3).
                    _Pos -= _Count - 1;
                    _Start = (sbyte*)((nint)dkt(self) + (int)_Off);
                    // memchr finds the next byte that equals the pattern's first byte, and memcmp
                    // then checks the whole pattern there. In the example, 'a' at 0 fails against
                    // "abc", and the next 'a' at 3 matches, giving 3.
                    while ((_Cp = CharFind(_Start, _Pos, _Ptr)) != null)
                    {
                        if (CharCompare(_Cp, _Ptr, _Count) == 0)
                        {
                            _Qpos = (uint)(int)((nint)_Cp - (nint)dkt(self));
                            break;
                        }
                        // The window shrinks by the bytes skipped plus the failed candidate, and
                        // the search resumes one byte past it; in the example, 4 becomes 3,
                        // starting from index 1.
                        _Pos = (uint)(int)((int)_Pos - ((nint)_Cp - (nint)_Start + 1));
                        _Start = (sbyte*)((nint)_Cp + 1);
                    }
                }
            }
        }
        return _Qpos;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool PacketVectorInside(std.jw* self, FC_VISION._tagNetPacketInfo** _Ptr)
    {
        // True only when first <= _Ptr < last, so a pointer into unused capacity, or any pointer
        // while the vector is empty, is outside.
        return !((nuint)(nint)_Ptr >= (uint)(*(int*)((nint)self + 4))) && !((uint)(*(int*)self) > (nuint)(nint)_Ptr);
    }

    internal static unsafe void PacketVectorReserve(std.jw* self, uint _Count)
    {
        uint size = PacketVectorSize(self);

        // The test subtracts from the maximum instead of adding to size, so size + _Count cannot
        // wrap around; ctj is called when the total would exceed PacketVectorMaxSize.
        if (PacketVectorMaxSize(self) - _Count < size)
        {
            ctj(self);
        }
        else
        {
            size += _Count;

            // Storage is reallocated through ctd only when the needed size is above the current
            // capacity; otherwise the call changes nothing.
            if (size > PacketVectorCapacity(self))
            {
                ctd(self, PacketVectorGrowTo(self, size));
            }
        }
    }

    /// <summary>
    /// Releases the storage through dim, PacketVectorDestroyRange and a deallocation sized by
    /// capacity. It always leaves all three pointers zero, the state PacketVectorEmpty reports as
    /// empty.
    /// </summary>
    internal static unsafe void PacketVectorTidy(std.jw* self)
    {
        if (*(int*)self != 0)
        {
            dim((std._Container_base0*)self);
            PacketVectorDestroyRange(self, (FC_VISION._tagNetPacketInfo**)(*(int*)self), (FC_VISION._tagNetPacketInfo**)(*(int*)((nint)self + 4)));
            PacketAllocatorDeallocate((std.jz*)((nint)self + 12), (FC_VISION._tagNetPacketInfo**)(*(int*)self), (uint)((*(int*)((nint)self + 8) - *(int*)self) >> 2));
        }

        *(int*)self = 0;
        *(int*)((nint)self + 4) = 0;
        *(int*)((nint)self + 8) = 0;
    }

    internal static unsafe void PacketVectorOrphanRange(std.jw* self, FC_VISION._tagNetPacketInfo** first, FC_VISION._tagNetPacketInfo** last)
    {
    }

    /// <summary>
    /// Sets up the allocator slot at offset 12 and zeroes the first, last and end pointers, so a
    /// new vector owns no storage until its first push.
    /// </summary>
    internal static unsafe std.kc* PacketVectorValInit(std.kc* self, std.jz* _Al)
    {
        PacketAllocatorInit((std.jz*)((nint)self + 12), _Al);
        *(int*)self = 0;
        *(int*)((nint)self + 4) = 0;
        *(int*)((nint)self + 8) = 0;
        return self;
    }

    internal static unsafe void PacketVectorValDestroy(std.kc* self)
    {
    }

    internal static unsafe std.jz* PacketAllocatorInit(std.jz* self)
    {
        return self;
    }

    [SpecialName]
    internal static unsafe std.jz* PacketAllocatorInit(std.jz* self, std.jz* _Right)
    {
        return self;
    }

    internal static unsafe std.jx* PacketIteratorInit(std.jx* self, FC_VISION._tagNetPacketInfo** _Parg, std._Container_base0* _Pvector)
    {
        PacketConstIteratorInit((std.jy*)self, _Parg, _Pvector);
        return self;
    }

    internal static unsafe std.jx* PacketIteratorIncrement(std.jx* self)
    {
        PacketConstIteratorIncrement((std.jy*)self);
        return self;
    }

    internal static unsafe FC_VISION._tagNetPacketInfo** PacketConstIteratorDeref(std.jy* self)
    {
        FC_VISION._tagNetPacketInfo** result = (FC_VISION._tagNetPacketInfo**)(*(int*)self);
        return result;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool PacketConstIteratorEqual(std.jy* self, std.jy* _Right)
    {
        PacketConstIteratorCompat(self, _Right);

        return *(int*)self == *(int*)_Right;
    }

    internal static unsafe uint PacketVectorCapacity(std.jw* self)
    {
        // Capacity and size are byte spans divided by 4. For example, first 0x1000 and last 0x100C
        // give a size of 3.
        uint result = (uint)((*(int*)((nint)self + 8) - *(int*)self) >> 2);
        return result;
    }

    internal static unsafe uint PacketVectorSize(std.jw* self)
    {
        uint result = (uint)((*(int*)((nint)self + 4) - *(int*)self) >> 2);
        return result;
    }

    internal static unsafe uint PacketVectorMaxSize(std.jw* self)
    {
        uint result = PacketAllocatorMaxSize((std.jz*)((nint)self + 12));
        return result;
    }

    internal static unsafe void PacketVectorDestroyRange(std.jw* self, FC_VISION._tagNetPacketInfo** _First, FC_VISION._tagNetPacketInfo** _Last)
    {
        PacketDestroyRange(_First, _Last, (std.jz*)((nint)self + 12));
    }

    /// <summary>
    /// Proposes 1.5 times the current capacity, but never less than _Count. Capacity 4 with _Count
    /// 5 gives 6, capacity 10 with _Count 16 gives 16, and capacity 0 falls back to _Count.
    /// </summary>
    internal static unsafe uint PacketVectorGrowTo(std.jw* self, uint _Count)
    {
        uint capacity = PacketVectorCapacity(self);
        int grown;

        // When adding half again would pass PacketVectorMaxSize, grown becomes 0, so the result is
        // exactly _Count.
        if (PacketVectorMaxSize(self) - capacity / 2 < capacity)
        {
            grown = 0;
        }
        else
        {
            grown = (int)(capacity + capacity / 2);
        }

        capacity = (uint)grown;
        if (capacity < _Count)
        {
            capacity = _Count;
        }
        return capacity;
    }

    /// <summary>
    /// The element count is not used; the whole block is released with delete.
    /// </summary>
    internal static unsafe void PacketAllocatorDeallocate(std.jz* self, FC_VISION._tagNetPacketInfo** _Ptr, uint count)
    {
        delete((void*)_Ptr);
    }

    internal static unsafe std.jx* PacketIteratorSubtract(std.jx* self, int _Off)
    {
        std.jx* result = PacketIteratorAdd(self, -_Off);
        return result;
    }

    /// <summary>
    /// The iterator stores only the raw element pointer in its first word, and IteratorAdopt
    /// records the owning vector.
    /// </summary>
    internal static unsafe std.jy* PacketConstIteratorInit(std.jy* self, FC_VISION._tagNetPacketInfo** _Parg, std._Container_base0* _Pvector)
    {
        *(int*)self = (int)_Parg;
        IteratorAdopt((std._Iterator_base0*)self, (void*)_Pvector);
        return self;
    }

    internal static unsafe std.jy* PacketConstIteratorIncrement(std.jy* self)
    {
        *(int*)self = *(int*)self + 4;
        return self;
    }

    internal static unsafe void PacketConstIteratorCompat(std.jy* self, std.jy* other)
    {
    }

    internal static unsafe FC_VISION._tagNetPacketInfo** PacketAllocatorAllocate(std.jz* self, uint _Count)
    {
        FC_VISION._tagNetPacketInfo** result = ctz(_Count, 0);
        return result;
    }

    internal static unsafe uint PacketAllocatorMaxSize(std.jz* self)
    {
        // 1073741823 elements of 4 bytes come to 4294967292 bytes, which still fits in a uint, so
        // the count * 4 byte sizes used here cannot wrap. Because the constant is positive, the
        // else branch is never taken.
        uint maxCount = 1073741823u;
        uint result;

        if (0U < maxCount)
        {
            result = maxCount;
        }
        else
        {
            result = 1;
        }

        return result;
    }

    internal static unsafe std.jx* PacketIteratorAdd(std.jx* self, int _Off)
    {
        PacketConstIteratorAdd((std.jy*)self, _Off);
        return self;
    }

    internal static unsafe std.jy* PacketConstIteratorAdd(std.jy* self, int _Off)
    {
        *(int*)self = *(int*)self + _Off * 4;
        return self;
    }

    internal static unsafe FC_VISION._tagNetPacketInfo** PacketAddressOf(FC_VISION._tagNetPacketInfo** _Val)
    {
        FC_VISION._tagNetPacketInfo** result = _Val;
        return result;
    }

    internal static unsafe void PacketConstruct(std.jz* _Alval, FC_VISION._tagNetPacketInfo** _Pdest, FC_VISION._tagNetPacketInfo** _Src)
    {
        cud(_Alval, _Pdest, PacketForward(_Src));
    }

    internal static unsafe void PacketConstructConst(std.jz* _Alval, FC_VISION._tagNetPacketInfo** _Pdest, FC_VISION._tagNetPacketInfo** _Src)
    {
        PacketAllocatorConstruct(_Alval, _Pdest, PacketForwardConst(_Src));
    }

    internal static unsafe void PacketDestroyValue(std.jz* _Alval, FC_VISION._tagNetPacketInfo** _Pdest)
    {
        PacketAllocatorDestroy(_Alval, _Pdest);
    }

    internal static unsafe FC_VISION._tagNetPacketInfo** PacketVectorUninitCopy(std.jw* self, FC_VISION._tagNetPacketInfo** _First, FC_VISION._tagNetPacketInfo** _Last, FC_VISION._tagNetPacketInfo** _Ptr)
    {
        FC_VISION._tagNetPacketInfo** result = PacketUninitializedCopy(_First, _Last, _Ptr, (std.jz*)((nint)self + 12));
        return result;
    }

    internal static unsafe void PacketDestroyRange(FC_VISION._tagNetPacketInfo** _First, FC_VISION._tagNetPacketInfo** _Last, std.jz* _Al)
    {
        std._Scalar_ptr_iterator_tag _Ucat = PacketPtrCategory(_First, _Last);
        PacketDestroyRange(_First, _Last, _Al, _Ucat);
    }

    internal static unsafe void PacketAllocatorConstruct(std.jz* self, FC_VISION._tagNetPacketInfo** _Ptr, FC_VISION._tagNetPacketInfo** _Val)
    {
        cuh(_Ptr, _Val);
    }

    internal static unsafe void PacketAllocatorDestroy(std.jz* self, FC_VISION._tagNetPacketInfo** _Ptr)
    {
        PacketDestroyElement(_Ptr);
    }

    internal static unsafe FC_VISION._tagNetPacketInfo** PacketForward(FC_VISION._tagNetPacketInfo** _Arg)
    {
        FC_VISION._tagNetPacketInfo** result = _Arg;
        return result;
    }

    internal static unsafe FC_VISION._tagNetPacketInfo** PacketForwardConst(FC_VISION._tagNetPacketInfo** _Arg)
    {
        FC_VISION._tagNetPacketInfo** result = _Arg;
        return result;
    }

    internal static unsafe FC_VISION._tagNetPacketInfo** PacketUninitializedCopy(FC_VISION._tagNetPacketInfo** _First, FC_VISION._tagNetPacketInfo** _Last, FC_VISION._tagNetPacketInfo** _Dest, std.jz* _Al)
    {
        std._Scalar_ptr_iterator_tag _Ucat = PacketPtrCategory(_First, _Dest);
        FC_VISION._tagNetPacketInfo** result = PacketUninitCopy(_First, _Last, _Dest, _Al, PacketValType(_First), _Ucat);
        return result;
    }

    /// <summary>
    /// Returns an empty tag value used only to pick an overload; neither argument is read.
    /// PacketValType likewise returns null only for its type.
    /// </summary>
    internal static unsafe std._Scalar_ptr_iterator_tag PacketPtrCategory(FC_VISION._tagNetPacketInfo** _First, FC_VISION._tagNetPacketInfo** _Dest)
    {
        return default(std._Scalar_ptr_iterator_tag);
    }

    /// <summary>
    /// This overload and PacketDestroyElement do nothing, so destroying a range or a single slot
    /// leaves the pointed-to packets allocated.
    /// </summary>
    internal static unsafe void PacketDestroyRange(FC_VISION._tagNetPacketInfo** _First, FC_VISION._tagNetPacketInfo** _Last, std.jz* _Al, std._Scalar_ptr_iterator_tag tag)
    {
    }

    internal static unsafe void PacketDestroyElement(FC_VISION._tagNetPacketInfo** _Ptr)
    {
    }

    internal static unsafe FC_VISION._tagNetPacketInfo** PacketValType(FC_VISION._tagNetPacketInfo** first)
    {
        FC_VISION._tagNetPacketInfo** _Pnext = (FC_VISION._tagNetPacketInfo**)0;
        return _Pnext;
    }

    internal static unsafe FC_VISION._tagNetPacketInfo** PacketUninitCopy(FC_VISION._tagNetPacketInfo** _First, FC_VISION._tagNetPacketInfo** _Last, FC_VISION._tagNetPacketInfo** _Dest, std.jz* allocator, FC_VISION._tagNetPacketInfo** category, std._Scalar_ptr_iterator_tag tag)
    {
        // Counts the pointers in [_First, _Last) and moves their bytes with memmove, which stays
        // correct if the ranges overlap. It returns the slot just past the last one written; three
        // elements give _Dest + 12 bytes.
        uint count = (uint)(int)(((nint)_Last - (nint)_First) >> 2);
        FC_VISION._tagNetPacketInfo** result = (FC_VISION._tagNetPacketInfo**)((nint)memmove((void*)_Dest, (void*)_First, count * 4) + (int)(count * 4));

        return result;
    }

    internal static unsafe int CharCompare(sbyte* _First1, sbyte* _First2, uint _Count)
    {
        int result = memcmp((void*)_First1, (void*)_First2, _Count);
        return result;
    }

    internal static unsafe sbyte* CharFind(sbyte* _First, uint _Count, sbyte* _Ch)
    {
        // Finds the first byte equal to *_Ch within _Count bytes and returns null when there is
        // none, which is what ends the loop in StringFind.
        sbyte* result = (sbyte*)memchr((void*)_First, *_Ch, _Count);
        return result;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool StringInside(std.db* self, sbyte* _Ptr)
    {
        bool result;

        // True only for a non-null pointer in the half-open range that starts at crd(self) and
        // runs for the length stored at offset 16.
        if (_Ptr == null || (nuint)(nint)_Ptr < (nuint)(nint)crd(self) || (nuint)((nint)crd(self) + *(int*)((nint)self + 16)) <= (nuint)(nint)_Ptr)
        {
            result = false;
        }
        else
        {
            result = true;
        }
        return result;
    }

    internal static unsafe uint CharLength(sbyte* _First)
    {
        uint result = strlen(_First);
        return result;
    }

    internal static unsafe std.db* StringAssign(std.db* self, sbyte* _Ptr)
    {
        // strlen gives the length without the terminating zero, so only the visible characters are
        // passed on.
        std.db* result = StringAssign(self, _Ptr, CharLength(_Ptr));
        return result;
    }

    internal static unsafe sbyte* StringCStr(std.db* self)
    {
        sbyte* result = dkt(self);
        return result;
    }

    [SpecialName]
    internal static unsafe std._Exception_ptr* ExceptionPtrInit(std._Exception_ptr* self, std._Exception_ptr* _Rhs)
    {
        __ExceptionPtrCopy((void*)self, (void*)_Rhs);
        return self;
    }

    [SpecialName]
    internal static unsafe std._Iterator_base12* IteratorBase12Copy(std._Iterator_base12* self, std._Iterator_base12* _Right)
    {
        *(int*)self = 0;
        *(int*)((nint)self + 4) = 0;
        cus(self, _Right);
        return self;
    }

    internal static unsafe void IteratorBase12Adopt(std._Iterator_base12* self, std._Container_base12* _Parent)
    {
        // With a null parent the iterator is left as it was; otherwise it stores the container's
        // first word, its proxy pointer.
        if (_Parent != null)
        {
            std._Container_proxy* proxy = (std._Container_proxy*)(*(int*)_Parent);
            *(int*)self = (int)proxy;
        }
    }

    [SpecialName]
    internal static unsafe std.ky* cuu(std.ky* self, std.ky* other)
    {
        return self;
    }

    /// <summary>
    /// Layout used by the thread methods: info pointer at 0, thread handle at 4, state word at 8,
    /// three 44-byte lists from 12, buffer info at 144, eight 16-byte buffer entries from 148 to
    /// 275, and a flag byte at 276. The state starts at 1, the value UserThreadPause rejects.
    /// </summary>
    internal static unsafe FC_VISION.CUserThread* UserThreadInit(FC_VISION.CUserThread* self)
    {
        *(int*)((nint)self + 4) = 0;
        *(int*)((nint)self + 8) = 1;
        *(int*)self = 0;
        *(int*)((nint)self + 144) = 0;
        *(sbyte*)((nint)self + 276) = 0;
        cve(self);
        return self;
    }

    internal static unsafe void UserThreadDestroy(FC_VISION.CUserThread* self)
    {
        UserThreadStop(self);
    }

    /// <summary>
    /// In state 1 it returns an error code. In state 0 it records state 2 and suspends the thread,
    /// returning SuspendThread's previous suspend count. In any other state, which includes an
    /// already paused thread, it returns 0.
    /// </summary>
    internal static unsafe uint UserThreadPause(FC_VISION.CUserThread* self)
    {
        uint result;

        if (*(int*)((nint)self + 8) == 1)
        {
            result = 3221282822;
        }
        else if (*(int*)((nint)self + 8) == 0)
        {
            *(int*)((nint)self + 8) = 2;
            result = SuspendThread(*(int*)((nint)self + 4));
        }
        else
        {
            result = 0;
        }
        return result;
    }

    /// <summary>
    /// A null info pointer returns an error code and changes nothing; otherwise the pointer is
    /// stored at offset 0 before status 0 is applied through cux.
    /// </summary>
    internal static unsafe uint UserThreadStart(FC_VISION.CUserThread* self, FC_VISION._FC_THREAD_INFO* threadInfo)
    {
        uint result;

        if (0 == (nint)threadInfo)
        {
            result = 3221282817;
        }
        else
        {
            *(int*)self = (int)threadInfo;
            UserThreadSetStatus(self, (FC_VISION._FC_CAMERA_STATUS)0);
            result = 0;
        }

        return result;
    }

    /// <summary>
    /// cuy runs only when a thread handle exists, but the buffers are released in every case, and
    /// the result is always 0.
    /// </summary>
    internal static unsafe uint UserThreadStop(FC_VISION.CUserThread* self)
    {
        if (0 != *(int*)((nint)self + 4))
        {
            cuy(self);
        }

        UserThreadFreeBuffers(self);
        return 0;
    }

    /// <summary>
    /// Dispatches the requested status: 0 goes to cux, 1 to cuy and 2 to UserThreadPause. Any other
    /// value returns an error code without changing state.
    /// </summary>
    internal static unsafe uint UserThreadSetStatus(FC_VISION.CUserThread* self, FC_VISION._FC_CAMERA_STATUS CameraStatus)
    {
        uint result = 0;
        int status = (int)CameraStatus;

        if (status == 0)
        {
            result = cux(self);
        }
        else if (status == 1)
        {
            result = cuy(self);
        }
        else if (status == 2)
        {
            result = UserThreadPause(self);
        }
        else
        {
            result = 3221282818;
        }

        return result;
    }

    /// <summary>
    /// Acts only while the flag byte at 276 is set, and clears it afterwards, so repeated calls
    /// release the three lists at 12, 56 and 100 just once.
    /// </summary>
    internal static unsafe void UserThreadFreeBuffers(FC_VISION.CUserThread* self)
    {
        if (*(byte*)((nint)self + 276) == 0)
        {
            return;
        }

        for (int i = 0; i < 3; i++)
        {
            crh((FC_VISION._FC_LIST*)((nint)self + 12 + i * 44));
        }

        *(sbyte*)((nint)self + 276) = 0;
    }

    /// <summary>
    /// Status 2 goes through UserThreadPause before any buffer entry changes, and status 0 is
    /// applied only after all eight entries succeed.
    /// </summary>
    internal static unsafe uint UserThreadAllocBuffers(FC_VISION.CUserThread* self, uint ulSize, FC_VISION._BUFFER_INFO* pInfo)
    {
        UserThreadSetStatus(self, (FC_VISION._FC_CAMERA_STATUS)2);
        *(int*)((nint)self + 144) = (int)pInfo;

        cve(self);

        for (int i = 0; i < 8; i++)
        {
            // Each entry keeps its data block at entry offset 12. Because realloc on a null
            // pointer allocates a new block, the first call allocates and later calls resize to
            // ulSize.
            void* data = realloc((void*)(*(int*)((nint)self + 148 + i * 16 + 12)), ulSize);

            // On an allocation failure the old block stays in its entry, the pools are freed and
            // the function returns without resuming the thread.
            if (0 == (nint)data)
            {
                UserThreadFreeBuffers(self);
                return 3221282832;
            }

            *(int*)((nint)self + 148 + i * 16 + 12) = (int)data;

            *(int*)((nint)self + 148 + i * 16 + 8) = 0;
            // Each entry's state word at offset 8 is reset to 0, and the entry is pushed onto the
            // first list at offset 12 through its leading list link.
            ListPush((FC_VISION._FC_LIST*)((nint)self + 12), (_LIST_ENTRY*)((nint)self + 148 + i * 16));
        }

        UserThreadSetStatus(self, (FC_VISION._FC_CAMERA_STATUS)0);
        return 0;
    }

    /// <summary>
    /// Matches a list callback shape and ignores pParam. It marks the entry with state 3, frees the
    /// data block at offset 12, then zeroes all 16 bytes; the cleared pointer means a later call
    /// frees nothing again.
    /// </summary>
    internal static unsafe void FreeBufferEntry(_LIST_ENTRY* pList, void* pParam)
    {
        if (0 == (nint)pList)
        {
            return;
        }

        FC_VISION._FC_BUFFER* _tagFCBUFFER = (FC_VISION._FC_BUFFER*)pList;
        *(int*)((nint)_tagFCBUFFER + 8) = 3;
        if (*(int*)((nint)_tagFCBUFFER + 12) != 0)
        {
            free((void*)(*(int*)((nint)_tagFCBUFFER + 12)));
        }

        memset((void*)_tagFCBUFFER, 0, 16);
    }

    internal static unsafe tm* GmTime(long* _Time)
    {
        tm* result = _gmtime64(_Time);
        return result;
    }

    /// <summary>
    /// Computes the zlib Adler-32 checksum. The running sum s1 sits in the low 16 bits and the sum
    /// of sums s2 in the high 16 bits. For the single byte 'a' (97) starting from 1, s1 = 98 and s2
    /// = 98, giving 0x00620062.
    /// </summary>
    internal static unsafe uint adler32(uint adler, byte* buf, uint len)
    {
        uint result;

        uint s1 = adler & 0xffff;
        uint s2 = (adler >> 0x10) & 0xffff;
        int k;

        // A null buffer returns 1, the starting value callers pass in for a new checksum.
        if (buf == null)
        {
            result = 1;
        }
        else
        {
            while (len > 0)
            {
                uint n;

                // The modulo is put off for up to 5552 bytes, the largest run for which s2 cannot
                // overflow 32 bits before it is reduced.
                if (len < 5552)
                {
                    n = len;
                }
                else
                {
                    n = 5552;
                }

                k = (int)n;

                len -= (uint)k;

                // Sixteen bytes per pass with the same two-step update; the do-while below handles
                // the 0 to 15 bytes left in the run.
                while (k >= 16)
                {
                    s1 += *buf;
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 1);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 2);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 3);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 4);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 5);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 6);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 7);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 8);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 9);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 10);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 11);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 12);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 13);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 14);
                    s2 += s1;
                    s1 += *(byte*)((nint)buf + 15);
                    s2 += s1;
                    buf += 16;
                    k -= 16;
                }

                if (k != 0)
                {
                    do
                    {
                        s1 += *buf;
                        ++buf;
                        s2 += s1;
                        --k;
                    }
                    while (k != 0);
                }

                // 65521 is the largest prime below 65536, the modulus Adler-32 defines.
                s1 %= 65521;
                s2 %= 65521;
            }

            result = s2 << 0x10 | s1;
        }

        return result;
    }

    /// <summary>
    /// The opaque pointer has no effect, since items += size - size adds zero; calloc returns
    /// zeroed memory for items * size bytes.
    /// </summary>
    internal static unsafe void* zcalloc(void* opaque, uint items, uint size)
    {
        if (opaque != null)
        {
            items += size - size;
        }

        void* result = calloc(items, size);
        return result;
    }

    internal static unsafe void zcfree(void* opaque, void* ptr)
    {
        free(ptr);
    }

    internal static unsafe int WideToAnsiBuffer(char* name, sbyte* buf, int nBufSize)
    {
        // The buffer is cleared first so it holds a string even on failure. -1 makes the
        // conversion include the source's terminator, and code page 0 is the system ANSI page.
        memset((void*)buf, 0, (uint)nBufSize);
        int result = WideCharToMultiByte(0, 0, name, -1, buf, nBufSize, 0, 0);
        return result;
    }

    internal static unsafe int AnsiToWideBuffer(sbyte* name, char* buf, int nBufSize)
    {
        // nBufSize counts wide characters, so twice that many bytes are cleared.
        memset((void*)buf, 0, (uint)(nBufSize * 2));
        int result = MultiByteToWideChar(0, 0, name, -1, buf, nBufSize);
        return result;
    }

    /// <summary>
    /// A null stream returns -1. The handle at offset 4 is closed only for handle-backed streams
    /// (byte 0 set), and then the stream object is deleted.
    /// </summary>
    internal static unsafe int lufclose(LUFILE* stream)
    {
        int result;

        if (stream == null)
        {
            result = -1;
        }
        else
        {
            if (*(byte*)stream != 0)
            {
                CloseHandle(*(int*)((nint)stream + 4));
            }

            delete((void*)stream);
            result = 0;
        }
        return result;
    }

    internal static unsafe int luferror(LUFILE* stream)
    {
        int result;

        // Reports 1 only for a handle-backed stream whose error byte at offset 8 is set;
        // memory-backed streams always report 0.
        if (*(byte*)stream != 0 && *(byte*)((nint)stream + 8) != 0)
        {
            result = 1;
        }
        else
        {
            result = 0;
        }
        return result;
    }

    internal static unsafe int luftell(LUFILE* stream)
    {
        int result;

        // For a seekable handle, the current file position (move method 1 is current) minus the
        // base at offset 12 gives the stream-relative position; base 100 and file position 150
        // give 50.
        if (*(byte*)stream != 0 && *(byte*)((nint)stream + 1) != 0)
        {
            result = (int)SetFilePointer(*(int*)((nint)stream + 4), 0, 0, 1) - *(int*)((nint)stream + 12);
        }
        else if (*(byte*)stream != 0)
        {
            result = 0;
        }
        else
        {
            result = *(int*)((nint)stream + 24);
        }

        return result;
    }

    internal static unsafe int lufseek(LUFILE* stream, int offset, int whence)
    {
        int result;

        // whence 0, 1 and 2 map to begin, current and end. Only the begin case adds the base at
        // offset 12, so offset 0 lands at the start of the stream rather than the file.
        if (*(byte*)stream != 0 && *(byte*)((nint)stream + 1) != 0)
        {
            result = 0;

            if (whence == 0)
            {
                SetFilePointer(*(int*)((nint)stream + 4), *(int*)((nint)stream + 12) + offset, 0, 0);
            }
            else if (whence == 1)
            {
                SetFilePointer(*(int*)((nint)stream + 4), offset, 0, 1);
            }
            else if (whence == 2)
            {
                SetFilePointer(*(int*)((nint)stream + 4), offset, 0, 2);
            }
            else
            {
                result = 19;
            }
        }
        else if (*(byte*)stream != 0)
        {
            // A handle stream without the seek byte returns 29, and an unknown whence on a
            // seekable handle returns 19.
            result = 29;
        }
        else
        {
            // For memory streams, whence 2 measures from the value at offset 20. An unknown whence
            // leaves the position unchanged and still returns 0.
            if (whence == 0)
            {
                *(int*)((nint)stream + 24) = offset;
            }
            else if (whence == 1)
            {
                *(int*)((nint)stream + 24) = *(int*)((nint)stream + 24) + offset;
            }
            else if (whence == 2)
            {
                *(int*)((nint)stream + 24) = *(int*)((nint)stream + 20) + offset;
            }
            result = 0;
        }
        return result;
    }

    /// <summary>
    /// Compares two zero-terminated names, with ASCII a to z folded to upper case. It returns only
    /// -1, 0 or 1; "abc" against "ABD" gives -1 at the third character.
    /// </summary>
    internal static unsafe int strcmpcasenosensitive_internal(sbyte* fileName1, sbyte* fileName2)
    {
        sbyte c1;
        sbyte c2;
        int result;

        while (true)
        {
            c1 = *(fileName1++);
            c2 = *(fileName2++);

            if (c1 >= 97 && c1 <= 122)
            {
                c1 -= 32;
            }

            if (c2 >= 97 && c2 <= 122)
            {
                c2 -= 32;
            }

            // When the first name ends first, it sorts lower unless both end together; "ab"
            // against "abc" gives -1.
            if (c1 == 0)
            {
                result = c2 == 0 ? 0 : -1;
                break;
            }

            if (c2 == 0)
            {
                result = 1;
                break;
            }

            if (c1 < c2)
            {
                result = -1;
                break;
            }

            if (c1 > c2)
            {
                result = 1;
                break;
            }
        }

        return result;
    }

    internal static unsafe int unzStringFileNameCompare(sbyte* fileName1, sbyte* fileName2, int iCaseSensitivity)
    {
        int result;

        // Only the value 1 selects an exact strcmp; any other value, 0 included, compares without
        // regard to case.
        if (iCaseSensitivity == 1)
        {
            result = strcmp(fileName1, fileName2);
        }
        else
        {
            result = strcmpcasenosensitive_internal(fileName1, fileName2);
        }

        return result;
    }
}
