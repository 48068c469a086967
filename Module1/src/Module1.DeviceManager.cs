internal partial class Module1 {
    /// <summary>
    /// Copies _N wide characters by handing memcpy a byte count of _N * 2, so _N = 5 moves 10
    /// bytes. memcpy's return value, the destination, is passed back. memcpy does not allow the two
    /// ranges to overlap.
    /// </summary>
    internal static unsafe char* wmemcpy(char* _S1, char* _S2, uint _N) {
        var result = (char*)memcpy((void*)_S1, (void*)_S2, _N * 2u);
        return result;
    }

    /// <summary>
    /// Forwards to wmemcpy unchanged and returns the destination pointer.
    /// </summary>
    internal static unsafe char* WCharCopy(char* _First1, char* _First2, uint _Count) {
        var result = wmemcpy(_First1, _First2, _Count);
        return result;
    }

    /// <summary>
    /// Frees _Ptr with delete. The allocator and count arguments are ignored, so any count a caller
    /// passes has no effect.
    /// </summary>
    internal static unsafe void WCharDeallocate(std.ed* allocator, char* _Ptr, uint count) {
        delete((void*)_Ptr);
    }

    /// <summary>
    /// Copies a single 16-bit character unit from _Right to _Left.
    /// </summary>
    internal static unsafe void WCharAssign(char* _Left, char* _Right) {
        *(ushort*)_Left = *(ushort*)_Right;
    }

    /// <summary>
    /// The string keeps its characters inline at self while the capacity word at +20 is below 8. At
    /// 8 or more, the first word of self holds a pointer to a heap buffer instead. This routine
    /// moves a heap string back to inline form, then marks the capacity as 7 and calls che with
    /// _Newsize.
    /// </summary>
    internal static unsafe void WStringTidy(std.dc* self, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]bool _Built, uint _Newsize) {
        // When _Built is false, nothing is copied or freed. The capacity is still reset to 7 and
        // che still runs.
        if (!_Built) {
        } else if (8u <= (uint)(*(int*)((nint)self + 20))) {
            // The heap pointer is read before the copy on the next lines, because that copy writes
            // into self and overwrites the word that holds the pointer.
            char* buffer = (char*)(*(int*)self);
            // When _Newsize is 0 there is nothing to move, so only the free below happens.
            if (0u < _Newsize) {
                // Copies the first _Newsize wide characters from the heap buffer into the inline
                // storage that starts at self.
                Module1.WCharCopy((char*)self, buffer, _Newsize);
            }
            // Frees the old heap buffer and passes capacity + 1 as the count, for example 16 for a
            // capacity of 15. The allocator object sits at +24.
            Module1.WCharDeallocate((std.ed*)((nint)self + 24), buffer, (uint)(*(int*)((nint)self + 20) + 1));
        }
        *(int*)((nint)self + 20) = 7;
        // Runs after the capacity has been set to 7, so che sees the inline state.
        Module1.che(self, _Newsize);
    }

    /// <summary>
    /// Returns self without reading or copying anything from other.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    internal static unsafe std.hv* AllocatorInit(std.hv* self, std.hv* other) {
        return self;
    }

    /// <summary>
    /// Shutdown order matters. The list at +40 is emptied and the network card at +96 destroyed
    /// before DeviceManagerCloseDriver closes the driver handles at +104 and +100.
    /// </summary>
    internal static unsafe void DeviceManagerDestroy(FC_VISION.CDeviceManager* self) {
        // cih runs first, before the list or the card is touched.
        Module1.cih(self);
        // Takes the list lock at +56, closes each entry's handle and frees every entry, leaving
        // the vector at +40 empty.
        Module1.DeviceManagerClearDiscoverList(self);
        // Zero in the slot means no card is attached. In that case the delete is skipped entirely.
        if (0 != *(int*)((nint)self + 96)) {
            // Flag 1 makes NetworkCardDelete both clean up and free the card. The slot is then zeroed so a
            // second call skips it.
            var card = (FC_VISION.CNetworkCard*)(*(int*)((nint)self + 96));
            if (card != null) {
                Module1.NetworkCardDelete(card, 1u);
            }
            *(int*)((nint)self + 96) = 0;
        }
        // cil, shown below, only returns 0, and that result is ignored here.
        Module1.cil(self);
        // The driver is closed last, after everything that used it. Its status is discarded, so
        // Destroy reports nothing.
        Module1.DeviceManagerCloseDriver(self);
    }

    /// <summary>
    /// crp is called on the card every time, whatever the flags. Only bit 0 of flags decides
    /// whether the card is also freed: flags 1 frees it, while flags 0 runs crp alone and leaves
    /// the memory in place.
    /// </summary>
    internal static unsafe void* NetworkCardDelete(FC_VISION.CNetworkCard* card, uint flags) {
        Module1.crp(card);
        if ((flags & 1u) != 0u) {
            delete((void*)card);
        }
        // The original pointer is returned even after delete. When bit 0 is set, callers must not
        // dereference it.
        void* result = (void*)card;
        return result;
    }

    /// <summary>
    /// The byte at +108 selects the path. When it is 0, the result of cim is returned; otherwise
    /// the call does nothing and returns 0.
    /// </summary>
    internal static unsafe int cia(FC_VISION.CDeviceManager* self) {
        int status;
        if (*(byte*)((nint)self + 108) == 0) {
            status = (int)Module1.cim(self);
        } else {
            status = 0;
        }
        return status;
    }

    /// <summary>
    /// This is the mirror of cia on the same byte at +108. cin runs only when the byte is nonzero;
    /// otherwise 0 is returned.
    /// </summary>
    internal static unsafe int cib(FC_VISION.CDeviceManager* self) {
        int status;
        if (*(byte*)((nint)self + 108) != 0) {
            status = (int)Module1.cin(self);
        } else {
            status = 0;
        }
        return status;
    }

    /// <summary>
    /// Forwards to cio, which as shown always returns 0, so this also returns 0.
    /// </summary>
    internal static unsafe int cic(FC_VISION.CDeviceManager* self) {
        int status = (int)Module1.cio(self);
        return status;
    }

    /// <summary>
    /// Reads the element count while holding the same critical section at +56 that
    /// DeviceManagerClearDiscoverList holds. The count therefore cannot be taken part way through a
    /// clear. ulCount must point to writable memory.
    /// </summary>
    internal static unsafe int DeviceManagerGetDiscoverCount(FC_VISION.CDeviceManager* self, uint* ulCount) {
        EnterCriticalSection((_RTL_CRITICAL_SECTION*)((nint)self + 56));
        *(int*)(ulCount) = (int)Module1.DiscoverVectorSize((std.it*)((nint)self + 40));
        LeaveCriticalSection((_RTL_CRITICAL_SECTION*)((nint)self + 56));
        // The result is 0 on every path. The count itself reaches the caller only through ulCount.
        int status = 0;
        return status;
    }

    /// <summary>
    /// Passes every argument straight to DeviceManagerCallDriver and returns its status unchanged.
    /// </summary>
    internal static unsafe uint DeviceManagerIoControl(FC_VISION.CDeviceManager* self, void* pInBuffer, uint ulInSize, void* pOutBuffer, uint ulOutSize, uint dwIoControlCode, uint* pReturnSize) {
        uint status = Module1.DeviceManagerCallDriver(self, pInBuffer, ulInSize, pOutBuffer, ulOutSize, dwIoControlCode, pReturnSize);
        return status;
    }

    /// <summary>
    /// The status starts at the nonzero value 3221282841 and becomes 0 only when a handle was open
    /// at +100. A second call finds both slots zero, closes nothing and returns 3221282841.
    /// </summary>
    internal static unsafe uint DeviceManagerCloseDriver(FC_VISION.CDeviceManager* self) {
        var status = 3221282841u;
        // The value at +104 goes to dik and is zeroed first. Whether it was set has no effect on
        // the returned status.
        if (*(int*)((nint)self + 104) != 0) {
            Module1.dik(*(int*)((nint)self + 104));
            *(int*)((nint)self + 104) = 0;
        }
        // CloseHandle is called only for a nonzero handle, and the slot is cleared so a later call
        // will not close it again.
        if (0 != *(int*)((nint)self + 100)) {
            CloseHandle(*(int*)((nint)self + 100));
            *(int*)((nint)self + 100) = 0;
            status = 0u;
        }
        var result = status;
        return result;
    }

    /// <summary>
    /// The lock at +56 is held for the whole loop, so no other caller that takes the same lock can
    /// see a half-emptied list. On an empty list the loop body never runs and the lock is simply
    /// taken and released.
    /// </summary>
    internal static unsafe void DeviceManagerClearDiscoverList(FC_VISION.CDeviceManager* self) {
        EnterCriticalSection((_RTL_CRITICAL_SECTION*)((nint)self + 56));
        while (!Module1.DiscoverVectorEmpty((std.it*)((nint)self + 40))) {
            // The entry pointer is copied out of the last slot before the pop below, since after
            // the pop that slot is no longer part of the vector.
            FC_VISION._tagFC_DISCOVER* entry = (FC_VISION._tagFC_DISCOVER*)(*(int*)Module1.cjf((std.it*)((nint)self + 40)));
            // Pop only shrinks the vector by one slot; the entry itself is released further down.
            Module1.DiscoverVectorPopBack((std.it*)((nint)self + 40));
            // Null entries are popped and otherwise ignored.
            if (entry != null) {
                // The handle at +268 of an entry is closed only when it is nonzero, then zeroed
                // before the entry is freed.
                if (*(int*)((nint)entry + 268) != 0) {
                    CloseHandle(*(int*)((nint)entry + 268));
                    *(int*)((nint)entry + 268) = 0;
                }
                // Each non-null entry is freed with delete, so the list owns its entries.
                delete((void*)entry);
            }
        }
        // The lock is released only after the list is empty.
        LeaveCriticalSection((_RTL_CRITICAL_SECTION*)((nint)self + 56));
    }

    internal static unsafe uint cij(FC_VISION.CDeviceManager* self, uint ulAddress) {
        // Forwards to the card stored at +96. DeviceManagerDestroy sets that slot to zero during shutdown.
        uint result = Module1.crx((FC_VISION.CNetworkCard*)(*(int*)((nint)self + 96)), ulAddress);
        // Returns crx's value unchanged.
        return result;
    }

    /// <summary>
    /// Takes no action on self and always returns 0.
    /// </summary>
    internal static unsafe uint cil(FC_VISION.CDeviceManager* self) {
        uint status;
        status = 0u;
        return status;
    }

    /// <summary>
    /// Takes no action on self and always returns 0. cic returns exactly this value.
    /// </summary>
    internal static unsafe uint cio(FC_VISION.CDeviceManager* self) {
        uint status;
        status = 0u;
        return status;
    }

    /// <summary>
    /// Sends the request to the handle stored at +100 with no OVERLAPPED structure (last argument
    /// 0). pReturnSize receives the byte count that DeviceIoControl reports.
    /// </summary>
    internal static unsafe uint DeviceManagerCallDriver(FC_VISION.CDeviceManager* self, void* pInBuffer, uint ulInSize, void* pOutBuffer, uint ulOutSize, uint dwIoControlCode, uint* pReturnSize) {
        uint status = 0u;
        // DeviceIoControl returns a nonzero BOOL on success. A result of 1 is mapped to 0, a
        // failure (0) to the error code from GetLastError, and any other value is passed back
        // unchanged.
        status = (uint)DeviceIoControl(*(int*)((nint)self + 100), dwIoControlCode, pInBuffer, ulInSize, pOutBuffer, ulOutSize, pReturnSize, 0);
        // For example, a failure after which GetLastError returns 5 gives a result of 5, and a
        // success gives 0.
        int code;
        if (status == 1u) {
            code = 0;
        } else if (status == 0u) {
            // GetLastError must be read right after DeviceIoControl, before any other call can
            // change the thread's last error.
            code = (int)GetLastError();
        } else {
            code = (int)status;
        }
        var result = (uint)code;
        return result;
    }

    /// <summary>
    /// Both vectors use the same layout. The word at +0 is the first element, +4 is one past the
    /// last used element, +8 is one past the end of the allocated block, and +12 holds the
    /// allocator. Each element is a 4-byte pointer. Begin wraps the +0 pointer in an iterator tied
    /// to this vector.
    /// </summary>
    internal static unsafe std.ir* CameraVectorBegin(std.iq* self, std.ir* iterator) {
        Module1.CameraIteratorInit(iterator, (FC_VISION.CGFCCamera**)(*(int*)self), (std._Container_base0*)self);
        var result = iterator;
        return result;
    }

    /// <summary>
    /// Wraps the +4 pointer, one past the last element, so a loop from Begin stops before it.
    /// </summary>
    internal static unsafe std.ir* CameraVectorEnd(std.iq* self, std.ir* iterator) {
        Module1.CameraIteratorInit(iterator, (FC_VISION.CGFCCamera**)(*(int*)((nint)self + 4)), (std._Container_base0*)self);
        var result = iterator;
        return result;
    }

    /// <summary>
    /// Empty exactly when first equals last. This includes a freshly initialized vector, where both
    /// are 0.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool CameraVectorEmpty(std.iq* self) {
        int isEmpty;
        if (*(int*)self == *(int*)((nint)self + 4)) {
            isEmpty = 1;
        } else {
            isEmpty = 0;
        }
        bool result = isEmpty != 0;
        return result;
    }

    /// <summary>
    /// Appends _Val. If _Val points into this vector's own storage, its index is computed before
    /// growth, because CameraVectorReserve may move the storage. The value is then reread from the new base. For
    /// example, _Val at first + 8 bytes gives index 2.
    /// </summary>
    internal static unsafe void CameraVectorPushBack(std.iq* self, FC_VISION.CGFCCamera** _Val) {
        // Decides whether _Val lives inside the used range, because only then can growth move it.
        if (Module1.CameraVectorInside(self, Module1.CameraAddressOf(_Val))) {
            // The byte offset is divided by 4 to get an element index that stays valid after the
            // storage moves.
            uint index = (uint)(int)((nint)Module1.CameraAddressOf(_Val) - *(int*)self >> 2);
            // The vector is full when last has reached the end of the allocated block.
            if (*(int*)((nint)self + 4) == *(int*)((nint)self + 8)) {
                // Asks for room for one more element. This may replace the block, so any old
                // pointer into it is stale afterwards.
                Module1.CameraVectorReserve(self, 1u);
            }
            // CameraVectorOrphanRange has an empty body, so this call changes nothing.
            Module1.CameraVectorOrphanRange(self, (FC_VISION.CGFCCamera**)(*(int*)((nint)self + 4)), (FC_VISION.CGFCCamera**)(*(int*)((nint)self + 4)));
            // The source is rebuilt as the new first + index * 4 rather than taken from _Val,
            // which may point into freed storage.
            Module1.CameraConstruct((std.iv*)((nint)self + 12), (FC_VISION.CGFCCamera**)(*(int*)((nint)self + 4)), (FC_VISION.CGFCCamera**)(*(int*)self + (int)(index * 4u)));
            *(int*)((nint)self + 4) = *(int*)((nint)self + 4) + 4;
        } else {
            // _Val lies outside the vector, so it stays valid across growth and is used directly.
            if (*(int*)((nint)self + 4) == *(int*)((nint)self + 8)) {
                Module1.CameraVectorReserve(self, 1u);
            }
            Module1.CameraVectorOrphanRange(self, (FC_VISION.CGFCCamera**)(*(int*)((nint)self + 4)), (FC_VISION.CGFCCamera**)(*(int*)((nint)self + 4)));
            // Writes *_Val into the slot at last, which is then advanced by 4 bytes.
            Module1.CameraConstructConst((std.iv*)((nint)self + 12), (FC_VISION.CGFCCamera**)(*(int*)((nint)self + 4)), _Val);
            *(int*)((nint)self + 4) = *(int*)((nint)self + 4) + 4;
        }
    }

    /// <summary>
    /// Does nothing on an empty vector. Otherwise it runs the destroy step on the last slot, which
    /// does no work for pointer elements, and moves last back 4 bytes. The allocated block is kept.
    /// </summary>
    internal static unsafe void CameraVectorPopBack(std.iq* self) {
        if (!Module1.CameraVectorEmpty(self)) {
            Module1.CameraDestroyValue((std.iv*)((nint)self + 12), (FC_VISION.CGFCCamera**)(*(int*)((nint)self + 4) - 4));
            *(int*)((nint)self + 4) = *(int*)((nint)self + 4) - 4;
        }
    }

    /// <summary>
    /// Returns an iterator on the first slot of the discover vector, built the same way as
    /// CameraVectorBegin.
    /// </summary>
    internal static unsafe std.iu* DiscoverVectorBegin(std.it* self, std.iu* iterator) {
        Module1.DiscoverIteratorInit(iterator, (FC_VISION._tagFC_DISCOVER**)(*(int*)self), (std._Container_base0*)self);
        var result = iterator;
        return result;
    }

    /// <summary>
    /// Returns an iterator one past the last used slot.
    /// </summary>
    internal static unsafe std.iu* DiscoverVectorEnd(std.it* self, std.iu* iterator) {
        Module1.DiscoverIteratorInit(iterator, (FC_VISION._tagFC_DISCOVER**)(*(int*)((nint)self + 4)), (std._Container_base0*)self);
        var result = iterator;
        return result;
    }

    /// <summary>
    /// The count is the distance between last and first in bytes, divided by 4. For example, 12
    /// bytes gives 3.
    /// </summary>
    internal static unsafe uint DiscoverVectorSize(std.it* self) {
        uint count = (uint)(*(int*)((nint)self + 4) - *(int*)self >> 2);
        return count;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool DiscoverVectorEmpty(std.it* self) {
        int isEmpty;
        if (*(int*)self == *(int*)((nint)self + 4)) {
            isEmpty = 1;
        } else {
            isEmpty = 0;
        }
        bool result = isEmpty != 0;
        return result;
    }

    /// <summary>
    /// This follows the same steps as CameraVectorPushBack. The index is taken before DiscoverVectorReserve, because growth can move
    /// the storage that _Val points into.
    /// </summary>
    internal static unsafe void DiscoverVectorPushBack(std.it* self, FC_VISION._tagFC_DISCOVER** _Val) {
        if (Module1.DiscoverVectorInside(self, Module1.DiscoverAddressOf(_Val))) {
            // The index is taken from the old base before any reserve, for example an offset of 4
            // bytes gives index 1.
            uint index = (uint)(int)((nint)Module1.DiscoverAddressOf(_Val) - *(int*)self >> 2);
            if (*(int*)((nint)self + 4) == *(int*)((nint)self + 8)) {
                Module1.DiscoverVectorReserve(self, 1u);
            }
            Module1.DiscoverVectorOrphanRange(self, (FC_VISION._tagFC_DISCOVER**)(*(int*)((nint)self + 4)), (FC_VISION._tagFC_DISCOVER**)(*(int*)((nint)self + 4)));
            // Reads the value back at first + index * 4, which works whether or not the reserve
            // above moved the block.
            Module1.DiscoverConstruct((std.ix*)((nint)self + 12), (FC_VISION._tagFC_DISCOVER**)(*(int*)((nint)self + 4)), (FC_VISION._tagFC_DISCOVER**)(*(int*)self + (int)(index * 4u)));
            *(int*)((nint)self + 4) = *(int*)((nint)self + 4) + 4;
        } else {
            if (*(int*)((nint)self + 4) == *(int*)((nint)self + 8)) {
                Module1.DiscoverVectorReserve(self, 1u);
            }
            Module1.DiscoverVectorOrphanRange(self, (FC_VISION._tagFC_DISCOVER**)(*(int*)((nint)self + 4)), (FC_VISION._tagFC_DISCOVER**)(*(int*)((nint)self + 4)));
            // Copies *_Val into the slot at last. Because _Val is outside the vector, reading it
            // after the reserve needs no adjustment.
            Module1.DiscoverConstructConst((std.ix*)((nint)self + 12), (FC_VISION._tagFC_DISCOVER**)(*(int*)((nint)self + 4)), _Val);
            *(int*)((nint)self + 4) = *(int*)((nint)self + 4) + 4;
        }
    }

    /// <summary>
    /// Empty vectors are left unchanged. Only the slot is dropped; the _tagFC_DISCOVER it pointed
    /// to is not freed here, which is why DeviceManagerClearDiscoverList frees each entry itself.
    /// </summary>
    internal static unsafe void DiscoverVectorPopBack(std.it* self) {
        if (!Module1.DiscoverVectorEmpty(self)) {
            Module1.DiscoverDestroyValue((std.ix*)((nint)self + 12), (FC_VISION._tagFC_DISCOVER**)(*(int*)((nint)self + 4) - 4));
            *(int*)((nint)self + 4) = *(int*)((nint)self + 4) - 4;
        }
    }

    /// <summary>
    /// Returns the slot address held by the iterator, not the camera pointer stored in that slot.
    /// </summary>
    internal static unsafe FC_VISION.CGFCCamera** CameraIteratorDeref(std.ir* iterator) {
        FC_VISION.CGFCCamera** result = Module1.CameraConstIteratorDeref((std.ij*)iterator);
        return result;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool CameraConstIteratorNotEqual(std.ij* self, std.ij* _Right) {
        int notEqual;
        if (!Module1.CameraConstIteratorEqual(self, _Right)) {
            notEqual = 1;
        } else {
            notEqual = 0;
        }
        bool result = notEqual != 0;
        return result;
    }

    /// <summary>
    /// Returns the slot address held by the iterator.
    /// </summary>
    internal static unsafe FC_VISION._tagFC_DISCOVER** DiscoverIteratorDeref(std.iu* iterator) {
        FC_VISION._tagFC_DISCOVER** result = Module1.DiscoverConstIteratorDeref((std.ik*)iterator);
        return result;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool DiscoverConstIteratorNotEqual(std.ik* self, std.ik* _Right) {
        int notEqual;
        if (!Module1.DiscoverConstIteratorEqual(self, _Right)) {
            notEqual = 1;
        } else {
            notEqual = 0;
        }
        bool result = notEqual != 0;
        return result;
    }

    /// <summary>
    /// Passes the vector's allocator at +12 to the range destroyer. The tag overload that does the
    /// work has an empty body, so no element is touched.
    /// </summary>
    internal static unsafe void CameraVectorDestroyRange(std.iq* self, FC_VISION.CGFCCamera** _First, FC_VISION.CGFCCamera** _Last) {
        Module1.CameraDestroyRange(_First, _Last, (std.iv*)((nint)self + 12));
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool CameraVectorInside(std.iq* self, FC_VISION.CGFCCamera** _Ptr) {
        int inside;
        if (!((nuint)(nint)_Ptr >= (uint)(*(int*)((nint)self + 4))) && !((uint)(*(int*)self) > (nuint)(nint)_Ptr)) {
            inside = 1;
        } else {
            inside = 0;
        }
        bool result = inside != 0;
        return result;
    }

    /// <summary>
    /// _Count is the number of extra elements needed on top of the current size, not a total
    /// capacity. Writing the test as max - _Count &lt; size avoids computing size + _Count, which
    /// could overflow; in that case cku is called.
    /// </summary>
    internal static unsafe void CameraVectorReserve(std.iq* self, uint _Count) {
        var size = Module1.CameraVectorSize(self);
        if ((Module1.CameraVectorMaxSize(self) - _Count < size)) {
            Module1.cku(self);
        } else {
            size = size + _Count;
            // With size 4, capacity 4 and _Count 1, the new size of 5 exceeds capacity.
            // CameraVectorGrowTo(5) then returns 6 and ckp is called with 6.
            if (size > Module1.CameraVectorCapacity(self)) {
                Module1.ckp(self, Module1.CameraVectorGrowTo(self, size));
            }
        }
    }

    /// <summary>
    /// Releases the whole allocated block, not just the used part; the count passed is (end -
    /// first) / 4. The camera objects the slots point to are not freed here.
    /// </summary>
    internal static unsafe void CameraVectorTidy(std.iq* self) {
        if (*(int*)self != 0) {
            // dim is given the container before the range is destroyed and the block freed.
            Module1.dim((std._Container_base0*)self);
            // This call does nothing, since the destroy overload for pointer ranges has an empty
            // body.
            Module1.CameraVectorDestroyRange(self, (FC_VISION.CGFCCamera**)(*(int*)self), (FC_VISION.CGFCCamera**)(*(int*)((nint)self + 4)));
            // The count argument is ignored by CameraAllocatorDeallocate, which simply deletes the
            // block.
            Module1.CameraAllocatorDeallocate((std.iv*)((nint)self + 12), (FC_VISION.CGFCCamera**)(*(int*)self), (uint)(*(int*)((nint)self + 8) - *(int*)self >> 2));
        }
        *(int*)self = 0;
        *(int*)((nint)self + 4) = 0;
        *(int*)((nint)self + 8) = 0;
    }

    /// <summary>
    /// Empty body. The push-back routines call it with last, last, and it has no effect.
    /// </summary>
    internal static unsafe void CameraVectorOrphanRange(std.iq* self, FC_VISION.CGFCCamera** first, FC_VISION.CGFCCamera** last) {
    }

    /// <summary>
    /// Sets up an empty vector. The allocator overload used on the next line copies nothing from
    /// _Al, then first, last and end are all set to 0.
    /// </summary>
    internal static unsafe std.iz* CameraVectorValInit(std.iz* self, std.iv* _Al) {
        Module1.CameraAllocatorInit((std.iv*)((nint)self + 12), _Al);
        *(int*)self = 0;
        *(int*)((nint)self + 4) = 0;
        *(int*)((nint)self + 8) = 0;
        return self;
    }

    /// <summary>
    /// Empty body; the block is released only by CameraVectorTidy.
    /// </summary>
    internal static unsafe void CameraVectorValDestroy(std.iz* self) {
    }

    /// <summary>
    /// The allocator keeps no state, so initialization returns self untouched.
    /// </summary>
    internal static unsafe std.iv* CameraAllocatorInit(std.iv* self) {
        return self;
    }

    /// <summary>
    /// Ignores other and returns self; nothing is copied because the allocator has no fields to
    /// copy.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    internal static unsafe std.iv* CameraAllocatorInit(std.iv* self, std.iv* other) {
        return self;
    }

    /// <summary>
    /// Forwards to the tag overload with the allocator at +12. That overload is empty, so no
    /// element is touched.
    /// </summary>
    internal static unsafe void DiscoverVectorDestroyRange(std.it* self, FC_VISION._tagFC_DISCOVER** _First, FC_VISION._tagFC_DISCOVER** _Last) {
        Module1.DiscoverDestroyRange(_First, _Last, (std.ix*)((nint)self + 12));
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool DiscoverVectorInside(std.it* self, FC_VISION._tagFC_DISCOVER** _Ptr) {
        int inside;
        if (!((nuint)(nint)_Ptr >= (uint)(*(int*)((nint)self + 4))) && !((uint)(*(int*)self) > (nuint)(nint)_Ptr)) {
            inside = 1;
        } else {
            inside = 0;
        }
        bool result = inside != 0;
        return result;
    }

    /// <summary>
    /// The same overflow-safe check as CameraVectorReserve, written as max - _Count &lt; size.
    /// </summary>
    internal static unsafe void DiscoverVectorReserve(std.it* self, uint _Count) {
        var size = Module1.DiscoverVectorSize(self);
        // When this holds, cla is called and the size is not raised.
        if ((Module1.DiscoverVectorMaxSize(self) - _Count < size)) {
            Module1.cla(self);
        } else {
            size = size + _Count;
            // Grows only when the requested size exceeds capacity, passing the result of
            // DiscoverVectorGrowTo to ckw.
            if (size > Module1.DiscoverVectorCapacity(self)) {
                Module1.ckw(self, Module1.DiscoverVectorGrowTo(self, size));
            }
        }
    }

    /// <summary>
    /// Same sequence as CameraVectorTidy. The _tagFC_DISCOVER entries the slots point to are not
    /// freed here, only the block of slots.
    /// </summary>
    internal static unsafe void DiscoverVectorTidy(std.it* self) {
        if (*(int*)self != 0) {
            Module1.dim((std._Container_base0*)self);
            Module1.DiscoverVectorDestroyRange(self, (FC_VISION._tagFC_DISCOVER**)(*(int*)self), (FC_VISION._tagFC_DISCOVER**)(*(int*)((nint)self + 4)));
            Module1.DiscoverAllocatorDeallocate((std.ix*)((nint)self + 12), (FC_VISION._tagFC_DISCOVER**)(*(int*)self), (uint)(*(int*)((nint)self + 8) - *(int*)self >> 2));
        }
        *(int*)self = 0;
        *(int*)((nint)self + 4) = 0;
        *(int*)((nint)self + 8) = 0;
    }

    /// <summary>
    /// Empty body with no effect.
    /// </summary>
    internal static unsafe void DiscoverVectorOrphanRange(std.it* self, FC_VISION._tagFC_DISCOVER** first, FC_VISION._tagFC_DISCOVER** last) {
    }

    /// <summary>
    /// Leaves an empty vector with first, last and end at 0. The allocator init copies nothing from
    /// _Al.
    /// </summary>
    internal static unsafe std.ja* DiscoverVectorValInit(std.ja* self, std.ix* _Al) {
        Module1.DiscoverAllocatorInit((std.ix*)((nint)self + 12), _Al);
        *(int*)self = 0;
        *(int*)((nint)self + 4) = 0;
        *(int*)((nint)self + 8) = 0;
        return self;
    }

    /// <summary>
    /// Empty body; the block is freed by DiscoverVectorTidy.
    /// </summary>
    internal static unsafe void DiscoverVectorValDestroy(std.ja* self) {
    }

    /// <summary>
    /// The allocator has no state; self is returned as given.
    /// </summary>
    internal static unsafe std.ix* DiscoverAllocatorInit(std.ix* self) {
        return self;
    }

    /// <summary>
    /// Ignores other and returns self.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    internal static unsafe std.ix* DiscoverAllocatorInit(std.ix* self, std.ix* other) { 
        return self;
    }

    /// <summary>
    /// Delegates to the const form, which stores _Parg in the iterator's first word and passes the
    /// container along with it.
    /// </summary>
    internal static unsafe std.ir* CameraIteratorInit(std.ir* self, FC_VISION.CGFCCamera** _Parg, std._Container_base0* _Pvector) {
        Module1.CameraConstIteratorInit((std.ij*)self, _Parg, _Pvector);
        return self;
    }

    /// <summary>
    /// Advances by one element, which is 4 bytes, through the const form.
    /// </summary>
    internal static unsafe std.ir* CameraIteratorIncrement(std.ir* self) {
        Module1.CameraConstIteratorIncrement((std.ij*)self);
        var result = self;
        return result;
    }

    /// <summary>
    /// Returns the pointer stored in the iterator's first word, that is, the slot address.
    /// </summary>
    internal static unsafe FC_VISION.CGFCCamera** CameraConstIteratorDeref(std.ij* self) {
        FC_VISION.CGFCCamera** result = (FC_VISION.CGFCCamera**)(*(int*)self);
        return result;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool CameraConstIteratorEqual(std.ij* self, std.ij* _Right) {
        Module1.CameraConstIteratorCompat(self, _Right);
        int equal;
        if (*(int*)self == *(int*)_Right) {
            equal = 1;
        } else {
            equal = 0;
        }
        bool result = equal != 0;
        return result;
    }

    /// <summary>
    /// Same as CameraIteratorInit, for discover slots.
    /// </summary>
    internal static unsafe std.iu* DiscoverIteratorInit(std.iu* self, FC_VISION._tagFC_DISCOVER** _Parg, std._Container_base0* _Pvector) {
        Module1.DiscoverConstIteratorInit((std.ik*)self, _Parg, _Pvector);
        return self;
    }

    /// <summary>
    /// Moves to the next 4-byte slot.
    /// </summary>
    internal static unsafe std.iu* DiscoverIteratorIncrement(std.iu* self) {
        Module1.DiscoverConstIteratorIncrement((std.ik*)self);
        var result = self;
        return result;
    }

    /// <summary>
    /// Returns the slot address stored in the iterator.
    /// </summary>
    internal static unsafe FC_VISION._tagFC_DISCOVER** DiscoverConstIteratorDeref(std.ik* self) {
        FC_VISION._tagFC_DISCOVER** result = (FC_VISION._tagFC_DISCOVER**)(*(int*)self);
        return result;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool DiscoverConstIteratorEqual(std.ik* self, std.ik* _Right) {
        Module1.DiscoverConstIteratorCompat(self, _Right);
        int equal;
        if (*(int*)self == *(int*)_Right) {
            equal = 1;
        } else {
            equal = 0;
        }
        bool result = equal != 0;
        return result;
    }

    /// <summary>
    /// Allocated slots are counted as (end - first) / 4. For example, a 24-byte block gives 6.
    /// </summary>
    internal static unsafe uint CameraVectorCapacity(std.iq* self) {
        uint capacity = (uint)(*(int*)((nint)self + 8) - *(int*)self >> 2);
        return capacity;
    }

    /// <summary>
    /// Used slots are counted as (last - first) / 4.
    /// </summary>
    internal static unsafe uint CameraVectorSize(std.iq* self) {
        uint size = (uint)(*(int*)((nint)self + 4) - *(int*)self >> 2);
        return size;
    }

    /// <summary>
    /// Takes the limit from the allocator, which is 1073741823 elements.
    /// </summary>
    internal static unsafe uint CameraVectorMaxSize(std.iq* self) {
        uint maxSize = Module1.CameraAllocatorMaxSize((std.iv*)((nint)self + 12));
        return maxSize;
    }

    /// <summary>
    /// Grows capacity by half again, for example 4 becomes 6 and 10 becomes 15, and never goes
    /// below _Count.
    /// </summary>
    internal static unsafe uint CameraVectorGrowTo(std.iq* self, uint _Count) {
        uint grown;
        uint capacity = Module1.CameraVectorCapacity(self);
        // The check max - capacity / 2 < capacity avoids overflow in capacity + capacity / 2. When
        // growth would pass the limit, grown becomes 0 and the floor below then yields _Count.
        if ((Module1.CameraVectorMaxSize(self) - capacity / 2u < capacity)) {
            grown = 0;
        } else {
            grown = (uint)(capacity + capacity / 2u);
        }
        capacity = grown;
        // With capacity 0, growth gives 0 and _Count wins. With capacity 3, growth gives 4, so
        // _Count 5 wins.
        if (capacity < _Count) {
            capacity = _Count;
        }
        var result = capacity;
        return result;
    }

    /// <summary>
    /// The allocator and count are ignored; the block is freed with delete.
    /// </summary>
    internal static unsafe void CameraAllocatorDeallocate(std.iv* allocator, FC_VISION.CGFCCamera** _Ptr, uint count) {
        delete((void*)_Ptr);
    }

    /// <summary>
    /// Allocated discover slots, counted as (end - first) / 4.
    /// </summary>
    internal static unsafe uint DiscoverVectorCapacity(std.it* self) {
        uint capacity = (uint)(*(int*)((nint)self + 8) - *(int*)self >> 2);
        return capacity;
    }

    /// <summary>
    /// Forwards to the discover allocator's limit.
    /// </summary>
    internal static unsafe uint DiscoverVectorMaxSize(std.it* self) {
        uint maxSize = Module1.DiscoverAllocatorMaxSize((std.ix*)((nint)self + 12));
        return maxSize;
    }

    /// <summary>
    /// The same 1.5x growth as CameraVectorGrowTo, raised to at least _Count.
    /// </summary>
    internal static unsafe uint DiscoverVectorGrowTo(std.it* self, uint _Count) {
        uint grown;
        uint capacity = Module1.DiscoverVectorCapacity(self);
        // With capacity 10 the test is max - 5 < 10, which is false, so growth gives 15.
        if ((Module1.DiscoverVectorMaxSize(self) - capacity / 2u < capacity)) {
            grown = 0;
        } else {
            grown = (uint)(capacity + capacity / 2u);
        }
        capacity = grown;
        // When _Count is 20 and growth gives 15, the result is 20.
        if (capacity < _Count) {
            capacity = _Count;
        }
        var result = capacity;
        return result;
    }

    /// <summary>
    /// Frees the block with delete; count and allocator play no part.
    /// </summary>
    internal static unsafe void DiscoverAllocatorDeallocate(std.ix* allocator, FC_VISION._tagFC_DISCOVER** _Ptr, uint count) {
        delete((void*)_Ptr);
    }

    /// <summary>
    /// Implemented as an add of the negated offset, so subtracting 2 moves back 8 bytes.
    /// </summary>
    internal static unsafe std.ir* CameraIteratorSubtract(std.ir* self, int _Off) {
        std.ir* result = Module1.CameraIteratorAdd(self, -_Off);
        return result;
    }

    /// <summary>
    /// Stores _Parg as a 32-bit value in the first word, then passes the iterator and container to
    /// IteratorAdopt.
    /// </summary>
    internal static unsafe std.ij* CameraConstIteratorInit(std.ij* self, FC_VISION.CGFCCamera** _Parg, std._Container_base0* _Pvector) {
        *(int*)self = (int)_Parg;
        Module1.IteratorAdopt((std._Iterator_base0*)self, (void*)_Pvector);
        return self;
    }

    /// <summary>
    /// Adds 4 bytes to the stored pointer, one slot.
    /// </summary>
    internal static unsafe std.ij* CameraConstIteratorIncrement(std.ij* self) {
        *(int*)self = *(int*)self + 4;
        var result = self;
        return result;
    }

    /// <summary>
    /// Empty body; no compatibility check is made.
    /// </summary>
    internal static unsafe void CameraConstIteratorCompat(std.ij* self, std.ij* other) {
    }

    /// <summary>
    /// Subtracts by adding -_Off.
    /// </summary>
    internal static unsafe std.iu* DiscoverIteratorSubtract(std.iu* self, int _Off) {
        std.iu* result = Module1.DiscoverIteratorAdd(self, -_Off);
        return result;
    }

    /// <summary>
    /// Stores _Parg in the first word and passes the container to IteratorAdopt.
    /// </summary>
    internal static unsafe std.ik* DiscoverConstIteratorInit(std.ik* self, FC_VISION._tagFC_DISCOVER** _Parg, std._Container_base0* _Pvector) {
        *(int*)self = (int)_Parg;
        Module1.IteratorAdopt((std._Iterator_base0*)self, (void*)_Pvector);
        return self;
    }

    /// <summary>
    /// Advances the stored pointer by one 4-byte slot.
    /// </summary>
    internal static unsafe std.ik* DiscoverConstIteratorIncrement(std.ik* self) {
        *(int*)self = *(int*)self + 4;
        var result = self;
        return result;
    }

    /// <summary>
    /// Empty body, so equality tests do not check that both iterators belong to the same vector.
    /// </summary>
    internal static unsafe void DiscoverConstIteratorCompat(std.ik* self, std.ik* other) {
    }

    /// <summary>
    /// Obtains storage for _Count slots from cmg; the allocator argument is not used.
    /// </summary>
    internal static unsafe FC_VISION.CGFCCamera** CameraAllocatorAllocate(std.iv* allocator, uint _Count) {
        FC_VISION.CGFCCamera** result = Module1.cmg(_Count, 0);
        return result;
    }

    /// <summary>
    /// The limit is a positive constant, so the branch always returns 1073741823 and the fallback
    /// to 1 is never taken.
    /// </summary>
    internal static unsafe uint CameraAllocatorMaxSize(std.iv* allocator) {
        uint limit = 1073741823u;
        uint maxSize;
        if (0u < limit) {
            maxSize = limit;
        } else {
            maxSize = 1u;
        }
        uint result = maxSize;
        return result;
    }

    /// <summary>
    /// Obtains storage for _Count slots from cmh; the allocator argument is unused.
    /// </summary>
    internal static unsafe FC_VISION._tagFC_DISCOVER** DiscoverAllocatorAllocate(std.ix* allocator, uint _Count) {
        FC_VISION._tagFC_DISCOVER** result = Module1.cmh(_Count, 0);
        return result;
    }

    /// <summary>
    /// Same constant limit as the camera allocator. Because the limit is positive, the fallback of
    /// 1 never applies.
    /// </summary>
    internal static unsafe uint DiscoverAllocatorMaxSize(std.ix* allocator) {
        uint limit = 1073741823u;
        uint maxSize;
        if (0u < limit) {
            maxSize = limit;
        } else {
            maxSize = 1u;
        }
        uint result = maxSize;
        return result;
    }

    /// <summary>
    /// Delegates to the const form and returns self for chaining.
    /// </summary>
    internal static unsafe std.ir* CameraIteratorAdd(std.ir* self, int _Off) {
        Module1.CameraConstIteratorAdd((std.ij*)self, _Off);
        var result = self;
        return result;
    }

    /// <summary>
    /// Delegates to the const form and returns self.
    /// </summary>
    internal static unsafe std.iu* DiscoverIteratorAdd(std.iu* self, int _Off) {
        Module1.DiscoverConstIteratorAdd((std.ik*)self, _Off);
        var result = self;
        return result;
    }

    /// <summary>
    /// Moves by _Off * 4 bytes. _Off 3 adds 12, and a negative offset moves backward.
    /// </summary>
    internal static unsafe std.ij* CameraConstIteratorAdd(std.ij* self, int _Off) {
        *(int*)self = *(int*)self + _Off * 4;
        var result = self;
        return result;
    }

    /// <summary>
    /// Moves by _Off slots of 4 bytes each.
    /// </summary>
    internal static unsafe std.ik* DiscoverConstIteratorAdd(std.ik* self, int _Off) {
        *(int*)self = *(int*)self + _Off * 4;
        var result = self;
        return result;
    }

    /// <summary>
    /// Returns _Val unchanged; used only for the range check in push-back.
    /// </summary>
    internal static unsafe FC_VISION.CGFCCamera** CameraAddressOf(FC_VISION.CGFCCamera** _Val) {
        var result = _Val;
        return result;
    }

    /// <summary>
    /// CameraForward returns _Src unchanged, so cmn receives the destination slot and source
    /// address directly.
    /// </summary>
    internal static unsafe void CameraConstruct(std.iv* _Alval, FC_VISION.CGFCCamera** _Pdest, FC_VISION.CGFCCamera** _Src) {
        Module1.cmn(_Alval, _Pdest, Module1.CameraForward(_Src));
    }

    /// <summary>
    /// Routes through CameraForwardConst, which returns its argument, and CameraAllocatorConstruct,
    /// which hands the pair to cmw.
    /// </summary>
    internal static unsafe void CameraConstructConst(std.iv* _Alval, FC_VISION.CGFCCamera** _Pdest, FC_VISION.CGFCCamera** _Src) {
        Module1.CameraAllocatorConstruct(_Alval, _Pdest, Module1.CameraForwardConst(_Src));
    }

    /// <summary>
    /// Ends in CameraDestroyElement, which is empty, so destroying a slot does no work.
    /// </summary>
    internal static unsafe void CameraDestroyValue(std.iv* _Alval, FC_VISION.CGFCCamera** _Pdest) {
        Module1.CameraAllocatorDestroy(_Alval, _Pdest);
    }

    /// <summary>
    /// Chooses the tag overload below, which moves the pointers as raw bytes with memmove.
    /// </summary>
    internal static unsafe FC_VISION.CGFCCamera** CameraCopy(FC_VISION.CGFCCamera** _First, FC_VISION.CGFCCamera** _Last, FC_VISION.CGFCCamera** _Dest) {
        FC_VISION.CGFCCamera** result;
        var tag = Module1.CameraPtrCategory(_First, _Dest);
        result = Module1.CameraCopy(_First, _Last, _Dest, tag);
        return result;
    }

    /// <summary>
    /// Returns _Val as is.
    /// </summary>
    internal static unsafe FC_VISION._tagFC_DISCOVER** DiscoverAddressOf(FC_VISION._tagFC_DISCOVER** _Val) {
        var result = _Val;
        return result;
    }

    /// <summary>
    /// DiscoverForward returns _Src unchanged before it reaches cmr.
    /// </summary>
    internal static unsafe void DiscoverConstruct(std.ix* _Alval, FC_VISION._tagFC_DISCOVER** _Pdest, FC_VISION._tagFC_DISCOVER** _Src) {
        Module1.cmr(_Alval, _Pdest, Module1.DiscoverForward(_Src));
    }

    /// <summary>
    /// Passes the unchanged source to DiscoverAllocatorConstruct, which calls cmy.
    /// </summary>
    internal static unsafe void DiscoverConstructConst(std.ix* _Alval, FC_VISION._tagFC_DISCOVER** _Pdest, FC_VISION._tagFC_DISCOVER** _Src) {
        Module1.DiscoverAllocatorConstruct(_Alval, _Pdest, Module1.DiscoverForwardConst(_Src));
    }

    /// <summary>
    /// Ends in an empty element destroyer, so no work is done on the slot.
    /// </summary>
    internal static unsafe void DiscoverDestroyValue(std.ix* _Alval, FC_VISION._tagFC_DISCOVER** _Pdest) {
        Module1.DiscoverAllocatorDestroy(_Alval, _Pdest);
    }

    /// <summary>
    /// Selects the memmove overload through the default tag.
    /// </summary>
    internal static unsafe FC_VISION._tagFC_DISCOVER** DiscoverCopy(FC_VISION._tagFC_DISCOVER** _First, FC_VISION._tagFC_DISCOVER** _Last, FC_VISION._tagFC_DISCOVER** _Dest) {
        FC_VISION._tagFC_DISCOVER** result;
        var tag = Module1.DiscoverPtrCategory(_First, _Dest);
        result = Module1.DiscoverCopy(_First, _Last, _Dest, tag);
        return result;
    }

    /// <summary>
    /// The tag overload is empty, so the range is left as it is.
    /// </summary>
    internal static unsafe void CameraDestroyRange(FC_VISION.CGFCCamera** _First, FC_VISION.CGFCCamera** _Last, std.iv* _Al) {
        var tag = Module1.CameraPtrCategory(_First, _Last);
        Module1.CameraDestroyRange(_First, _Last, _Al, tag);
    }

    /// <summary>
    /// Same as CameraDestroyRange; nothing is destroyed.
    /// </summary>
    internal static unsafe void DiscoverDestroyRange(FC_VISION._tagFC_DISCOVER** _First, FC_VISION._tagFC_DISCOVER** _Last, std.ix* _Al) {
        var tag = Module1.DiscoverPtrCategory(_First, _Last);
        Module1.DiscoverDestroyRange(_First, _Last, _Al, tag);
    }

    /// <summary>
    /// Copies into raw storage at _Ptr using the allocator at +12 and returns one past the last
    /// slot written.
    /// </summary>
    internal static unsafe FC_VISION.CGFCCamera** CameraVectorUninitCopy(std.iq* self, FC_VISION.CGFCCamera** _First, FC_VISION.CGFCCamera** _Last, FC_VISION.CGFCCamera** _Ptr) {
        FC_VISION.CGFCCamera** result;
        FC_VISION.CGFCCamera** end = Module1.CameraUninitializedCopy(_First, _Last, _Ptr, (std.iv*)((nint)self + 12));
        result = end;
        return result;
    }

    /// <summary>
    /// Returns the end of the copied range in the destination.
    /// </summary>
    internal static unsafe FC_VISION._tagFC_DISCOVER** DiscoverVectorUninitCopy(std.it* self, FC_VISION._tagFC_DISCOVER** _First, FC_VISION._tagFC_DISCOVER** _Last, FC_VISION._tagFC_DISCOVER** _Ptr) {
        FC_VISION._tagFC_DISCOVER** result;
        FC_VISION._tagFC_DISCOVER** end = Module1.DiscoverUninitializedCopy(_First, _Last, _Ptr, (std.ix*)((nint)self + 12));
        result = end;
        return result;
    }

    /// <summary>
    /// The allocator is unused; cmw receives the slot and the value's address.
    /// </summary>
    internal static unsafe void CameraAllocatorConstruct(std.iv* allocator, FC_VISION.CGFCCamera** _Ptr, FC_VISION.CGFCCamera** _Val) {
        Module1.cmw(_Ptr, _Val);
    }

    /// <summary>
    /// Forwards to CameraDestroyElement, whose body is empty.
    /// </summary>
    internal static unsafe void CameraAllocatorDestroy(std.iv* allocator, FC_VISION.CGFCCamera** _Ptr) {
        Module1.CameraDestroyElement(_Ptr);
    }

    /// <summary>
    /// The allocator is unused; cmy receives the slot and value.
    /// </summary>
    internal static unsafe void DiscoverAllocatorConstruct(std.ix* allocator, FC_VISION._tagFC_DISCOVER** _Ptr, FC_VISION._tagFC_DISCOVER** _Val) {
        Module1.cmy(_Ptr, _Val);
    }

    /// <summary>
    /// Forwards to DiscoverDestroyElement, which does nothing.
    /// </summary>
    internal static unsafe void DiscoverAllocatorDestroy(std.ix* allocator, FC_VISION._tagFC_DISCOVER** _Ptr) {
        Module1.DiscoverDestroyElement(_Ptr);
    }

    /// <summary>
    /// Identity function; returns _Arg.
    /// </summary>
    internal static unsafe FC_VISION.CGFCCamera** CameraForward(FC_VISION.CGFCCamera** _Arg) {
        var result = _Arg;
        return result;
    }

    /// <summary>
    /// Identity function; returns _Arg.
    /// </summary>
    internal static unsafe FC_VISION.CGFCCamera** CameraForwardConst(FC_VISION.CGFCCamera** _Arg) {
        var result = _Arg;
        return result;
    }

    /// <summary>
    /// Returns a default tag whatever the arguments are. Its only use is to select the tag
    /// overloads.
    /// </summary>
    internal static unsafe std._Scalar_ptr_iterator_tag CameraPtrCategory(FC_VISION.CGFCCamera** first, FC_VISION.CGFCCamera** last) {
        var tag = default(std._Scalar_ptr_iterator_tag);
        return tag;
    }

    /// <summary>
    /// memmove handles overlapping ranges. Three elements move 12 bytes and the result is _Dest +
    /// 12. An empty range moves 0 bytes and returns _Dest.
    /// </summary>
    internal static unsafe FC_VISION.CGFCCamera** CameraCopy(FC_VISION.CGFCCamera** _First, FC_VISION.CGFCCamera** _Last, FC_VISION.CGFCCamera** _Dest, std._Scalar_ptr_iterator_tag tag) {
        int count = (int)((nint)_Last - (nint)_First >> 2);
        memmove((void*)_Dest, (void*)_First, (uint)(count * 4));
        FC_VISION.CGFCCamera** result = (FC_VISION.CGFCCamera**)((nint)_Dest + count * 4);
        return result;
    }

    /// <summary>
    /// Identity function.
    /// </summary>
    internal static unsafe FC_VISION._tagFC_DISCOVER** DiscoverForward(FC_VISION._tagFC_DISCOVER** _Arg) {
        var result = _Arg;
        return result;
    }

    /// <summary>
    /// Identity function.
    /// </summary>
    internal static unsafe FC_VISION._tagFC_DISCOVER** DiscoverForwardConst(FC_VISION._tagFC_DISCOVER** _Arg) {
        var result = _Arg;
        return result;
    }

    /// <summary>
    /// Always a default tag, which selects the memmove-based overloads.
    /// </summary>
    internal static unsafe std._Scalar_ptr_iterator_tag DiscoverPtrCategory(FC_VISION._tagFC_DISCOVER** first, FC_VISION._tagFC_DISCOVER** last) {
        var tag = default(std._Scalar_ptr_iterator_tag);
        return tag;
    }

    /// <summary>
    /// Moves (last - first) / 4 elements as raw bytes and returns the address just past the last
    /// one written.
    /// </summary>
    internal static unsafe FC_VISION._tagFC_DISCOVER** DiscoverCopy(FC_VISION._tagFC_DISCOVER** _First, FC_VISION._tagFC_DISCOVER** _Last, FC_VISION._tagFC_DISCOVER** _Dest, std._Scalar_ptr_iterator_tag tag) {
        int count = (int)((nint)_Last - (nint)_First >> 2);
        memmove((void*)_Dest, (void*)_First, (uint)(count * 4));
        FC_VISION._tagFC_DISCOVER** result = (FC_VISION._tagFC_DISCOVER**)((nint)_Dest + count * 4);
        return result;
    }

    /// <summary>
    /// Empty body: pointer slots need no destruction, and the objects they point to are left alone.
    /// </summary>
    internal static unsafe void CameraDestroyRange(FC_VISION.CGFCCamera** _First, FC_VISION.CGFCCamera** _Last, std.iv* _Al, std._Scalar_ptr_iterator_tag tag) {
    }

    /// <summary>
    /// Empty body; the pointed-to entries are not freed.
    /// </summary>
    internal static unsafe void DiscoverDestroyRange(FC_VISION._tagFC_DISCOVER** _First, FC_VISION._tagFC_DISCOVER** _Last, std.ix* _Al, std._Scalar_ptr_iterator_tag tag) {
    }

    /// <summary>
    /// Passes a null type hint from CameraValType along with the default tag.
    /// </summary>
    internal static unsafe FC_VISION.CGFCCamera** CameraUninitializedCopy(FC_VISION.CGFCCamera** _First, FC_VISION.CGFCCamera** _Last, FC_VISION.CGFCCamera** _Dest, std.iv* _Al) {
        FC_VISION.CGFCCamera** result;
        var tag = Module1.CameraPtrCategory(_First, _Dest);
        result = Module1.CameraUninitCopy(_First, _Last, _Dest, _Al, Module1.CameraValType(_First), tag);
        return result;
    }

    /// <summary>
    /// Same path as CameraUninitializedCopy, for discover slots.
    /// </summary>
    internal static unsafe FC_VISION._tagFC_DISCOVER** DiscoverUninitializedCopy(FC_VISION._tagFC_DISCOVER** _First, FC_VISION._tagFC_DISCOVER** _Last, FC_VISION._tagFC_DISCOVER** _Dest, std.ix* _Al) {
        FC_VISION._tagFC_DISCOVER** result;
        var tag = Module1.DiscoverPtrCategory(_First, _Dest);
        result = Module1.DiscoverUninitCopy(_First, _Last, _Dest, _Al, Module1.DiscoverValType(_First), tag);
        return result;
    }

    /// <summary>
    /// Empty body, so destroying a camera slot has no effect.
    /// </summary>
    internal static unsafe void CameraDestroyElement(FC_VISION.CGFCCamera** _Ptr) {
    }

    /// <summary>
    /// Empty body with no effect.
    /// </summary>
    internal static unsafe void DiscoverDestroyElement(FC_VISION._tagFC_DISCOVER** _Ptr) {
    }

    /// <summary>
    /// Always returns null. The value serves only as a type hint and is never read.
    /// </summary>
    internal static unsafe FC_VISION.CGFCCamera** CameraValType(FC_VISION.CGFCCamera** first) {
        FC_VISION.CGFCCamera** result = null;
        return result;
    }

    /// <summary>
    /// The allocator and valueHint are unused. memmove returns _Dest, so the result is _Dest plus
    /// count * 4 bytes; for example, 2 elements give _Dest + 8.
    /// </summary>
    internal static unsafe FC_VISION.CGFCCamera** CameraUninitCopy(FC_VISION.CGFCCamera** _First, FC_VISION.CGFCCamera** _Last, FC_VISION.CGFCCamera** _Dest, std.iv* allocator, FC_VISION.CGFCCamera** valueHint, std._Scalar_ptr_iterator_tag tag) {
        uint count = (uint)(int)((nint)_Last - (nint)_First >> 2);
        FC_VISION.CGFCCamera** result = (FC_VISION.CGFCCamera**)((nint)memmove((void*)_Dest, (void*)_First, (uint)(count * 4)) + (int)(count * 4u));
        return result;
    }

    /// <summary>
    /// Always null; serves only as a type hint.
    /// </summary>
    internal static unsafe FC_VISION._tagFC_DISCOVER** DiscoverValType(FC_VISION._tagFC_DISCOVER** first) {
        FC_VISION._tagFC_DISCOVER** result = null;
        return result;
    }
}
