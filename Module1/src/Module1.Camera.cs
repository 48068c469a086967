/*
 * Holds helpers for reference-counted _bstr_t data, _variant_t, TinyXML strings and handles, and
 * raw CGFCCamera objects, all reached through fixed byte offsets. The _bstr_t helpers share one
 * block layout: the wide-string pointer is at offset 0, a second pointer is at 4, and a reference
 * count is at 8. BstrAddRef and BstrFree move that count, and the block is deleted when the count
 * reaches zero. Most camera methods first test the byte at 8400; the notice and some IP calls test
 * the pointer at 276 instead. They then check out-pointers and copy cached fields or forward to
 * other routines. CameraConnect sets the pointer at 276 and CameraDisconnect clears it, while
 * CameraStartCapture and CameraStopCapture toggle the byte at 8402.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using FC_VISION;

internal partial class Module1
{
	/// <summary>
	/// Negative values are failure HRESULTs because the high bit is set, and these go to
	/// _com_issue_error; zero and positive success codes pass through without effect.
	/// </summary>
	internal static void CheckComError(int hr)
	{
		if (hr < 0)
		{
			_com_issue_error(hr);
		}
	}

	/// <summary>
	/// Copies only the block pointer from source and then adds a reference, so both _bstr_t values
	/// share one block and its count rises by one. Whatever block target held before is overwritten
	/// without a release.
	/// </summary>
	[SpecialName]
	internal unsafe static _bstr_t* BstrAssign(_bstr_t* target, _bstr_t* source)
	{
		*(int*)target = *(int*)source;
		BstrAddRef(target);
		return target;
	}

	internal unsafe static void BstrDestroy(_bstr_t* str)
	{
		BstrFree(str);
	}

	/// <summary>
	/// Returns null for an empty _bstr_t, whose block pointer is 0. Otherwise it reads the
	/// wide-string pointer at offset 0 of the block through BstrDataGetWString.
	/// </summary>
	internal unsafe static char* BstrToWideString(_bstr_t* str)
	{
		int result = ((*(int*)str == 0) ? 0 : (*(int*)BstrDataGetWString((_bstr_t.Data_t*)(*(int*)str))));
		return (char*)result;
	}

	/// <summary>
	/// Does the same lookup as BstrToWideString. Either way the result points into the shared block
	/// and stays valid only while some holder still has a reference.
	/// </summary>
	internal unsafe static char* BstrToWideStringConst(_bstr_t* str)
	{
		int result = ((*(int*)str == 0) ? 0 : (*(int*)BstrDataGetWString((_bstr_t.Data_t*)(*(int*)str))));
		return (char*)result;
	}

	internal unsafe static void BstrAddRef(_bstr_t* str)
	{
		// An empty _bstr_t has no block, so there is no count to raise.
		if (*(int*)str != 0)
		{
			BstrDataAddRef((_bstr_t.Data_t*)(*(int*)str));
		}
	}

	internal unsafe static void BstrFree(_bstr_t* str)
	{
		// Drops this holder's reference and then zeroes its pointer, so a second BstrFree or
		// BstrDestroy on the same _bstr_t does nothing instead of decrementing again.
		if (*(int*)str != 0)
		{
			BstrDataRelease((_bstr_t.Data_t*)(*(int*)str));
			*(int*)str = 0;
		}
	}

	/// <summary>
	/// Each BstrDataInit overload starts a block with a count of 1 at offset 8 and the pointer at 4
	/// cleared. This overload fills the string pointer at 0 from dil(s).
	/// </summary>
	internal unsafe static _bstr_t.Data_t* BstrDataInit(_bstr_t.Data_t* data, sbyte* s)
	{
		*(int*)((byte*)data + 4) = 0;
		*(int*)((byte*)data + 8) = 1;
		*(int*)data = (int)dil(s);
		return data;
	}

	internal unsafe static _bstr_t.Data_t* BstrDataInit(_bstr_t.Data_t* data, char* s)
	{
		*(int*)((byte*)data + 4) = 0;
		*(int*)((byte*)data + 8) = 1;
		*(int*)data = (int)SysAllocString(s);
		// SysAllocString(null) returning null is expected, so a zero result counts as failure only
		// when s was non-null.
		if (*(int*)data == 0 && s != null)
		{
			_com_issue_error(-2147024882);
		}
		return data;
	}

	internal unsafe static _bstr_t.Data_t* BstrDataInit(_bstr_t.Data_t* data, char* bstr, [MarshalAs(UnmanagedType.U1)] bool fCopy)
	{
		*(int*)((byte*)data + 4) = 0;
		*(int*)((byte*)data + 8) = 1;
		// With fCopy set, the BSTR is duplicated byte for byte using SysStringByteLen, so embedded
		// nulls survive. Without fCopy, or for a null bstr, the block adopts the given pointer,
		// and BstrDataFree later hands it to SysFreeString.
		if (fCopy && bstr != null)
		{
			*(int*)data = (int)SysAllocStringByteLen((sbyte*)bstr, SysStringByteLen(bstr));
			if (*(int*)data == 0)
			{
				_com_issue_error(-2147024882);
			}
		}
		else
		{
			*(int*)data = (int)bstr;
		}
		return data;
	}

	internal unsafe static uint BstrDataAddRef(_bstr_t.Data_t* data)
	{
		// The count at offset 8 changes atomically so holders on several threads can share one
		// block. The returned value is read again separately and may already include another
		// thread's change.
		InterlockedIncrement((int*)((byte*)data + 8));
		return (uint)(*(int*)((byte*)data + 8));
	}

	/// <summary>
	/// When the last reference goes, BstrDataDelete frees both strings and then the block itself (flag 1 means
	/// delete). The count is returned after the decrement.
	/// </summary>
	internal unsafe static uint BstrDataRelease(_bstr_t.Data_t* data)
	{
		// Example: two holders share a block with a count of 2. The first release leaves 1, and
		// the second reaches 0 and deletes the block.
		uint count = (uint)InterlockedDecrement((int*)((byte*)data + 8));
		if (count == 0 && data != null)
		{
			BstrDataDelete(data, 1u);
		}
		return count;
	}

	internal unsafe static char** BstrDataGetWString(_bstr_t.Data_t* data)
	{
		// The wide-string pointer is the block's first field, so the block address also works as a
		// char** to it.
		return (char**)data;
	}

	internal unsafe static void* BstrDataAllocate(uint sz)
	{
		return @new(sz);
	}

	internal unsafe static void BstrDataDestroy(_bstr_t.Data_t* data)
	{
		BstrDataFree(data);
	}

	internal unsafe static void BstrDataFree(_bstr_t.Data_t* data)
	{
		// Frees whichever of the two stored pointers is set: offset 0 through SysFreeString and
		// offset 4 through dik. The count is left alone here.
		if (*(int*)data != 0)
		{
			SysFreeString((char*)(*(int*)data));
		}
		if (*(int*)((byte*)data + 4) != 0)
		{
			dik(*(int*)((byte*)data + 4));
		}
	}

	/// <summary>
	/// VariantInit only marks the variant empty and releases nothing, so this overload is for
	/// memory that does not yet hold a variant.
	/// </summary>
	internal unsafe static _variant_t* VariantInitFrom(_variant_t* variant)
	{
		VariantInit((tagVARIANT*)variant);
		return variant;
	}

	[SpecialName]
	internal unsafe static _variant_t* VariantInitFrom(_variant_t* variant, _variant_t* varSrc)
	{
		// VariantInit runs first so the destination is a valid empty variant before VariantCopy
		// touches it. A failed copy is raised through CheckComError.
		VariantInit((tagVARIANT*)variant);
		CheckComError(VariantCopy((tagVARIANT*)variant, (tagVARIANT*)varSrc));
		return variant;
	}

	internal unsafe static _variant_t* VariantInitFrom(_variant_t* variant, tagVARIANT* varSrc, [MarshalAs(UnmanagedType.U1)] bool fCopy)
	{
		// With fCopy false, the variant is moved instead of copied. The 16 raw bytes are taken,
		// and the source's type field is set to 0 (VT_EMPTY), so only the new variant owns any
		// resources.
		if (fCopy)
		{
			VariantInit((tagVARIANT*)variant);
			CheckComError(VariantCopy((tagVARIANT*)variant, varSrc));
		}
		else
		{
			memcpy_s((void*)variant, 16u, (void*)varSrc, 16u);
			*(short*)varSrc = 0;
		}
		return variant;
	}

	/// <summary>
	/// Builds a VT_BSTR variant, with type 8 in the first two bytes and the string pointer at
	/// offset 8. As in BstrDataInit, a null result counts as failure only for non-null input.
	/// </summary>
	internal unsafe static _variant_t* VariantInitFrom(_variant_t* variant, char* pSrc)
	{
		*(ushort*)variant = 8;
		*(int*)((byte*)variant + 8) = (int)SysAllocString(pSrc);
		if (*(int*)((byte*)variant + 8) == 0 && pSrc != null)
		{
			_com_issue_error(-2147024882);
		}
		return variant;
	}

	/// <summary>
	/// VariantCopy clears the destination first, so unlike VariantInitFrom this is meant for an already
	/// initialised variant.
	/// </summary>
	internal unsafe static _variant_t* VariantAssign(_variant_t* variant, _variant_t* varSrc)
	{
		CheckComError(VariantCopy((tagVARIANT*)variant, (tagVARIANT*)varSrc));
		return variant;
	}

	internal unsafe static void VariantChangeTypeChecked(_variant_t* variant, ushort vartype, _variant_t* pSrc)
	{
		// A null pSrc means the variant is converted in place.
		if (pSrc == null)
		{
			pSrc = variant;
		}
		// The call is skipped only for an in-place conversion to the type already held. Example:
		// with type 8 already held, vartype 8 and pSrc null, nothing happens; any other source or
		// type goes to VariantChangeType with flags 0.
		if (variant != pSrc || vartype != *(ushort*)variant)
		{
			CheckComError(VariantChangeType((tagVARIANT*)variant, (tagVARIANT*)pSrc, 0, vartype));
		}
	}

	internal unsafe static void VariantDestroy(_variant_t* variant)
	{
		VariantClear((tagVARIANT*)variant);
	}

	/// <summary>
	/// Always destroys the contents, and flag bit 1 also frees the block itself; this is how
	/// BstrDataRelease ends a block's life. When the bit is set, the returned pointer refers to
	/// freed memory.
	/// </summary>
	internal unsafe static void* BstrDataDelete(_bstr_t.Data_t* data, uint flags)
	{
		BstrDataDestroy(data);
		if ((flags & 1) != 0)
		{
			delete((void*)data);
		}
		return (void*)data;
	}

	/// <summary>
	/// Reads the 16-bit field at offset 40 of the socket object.
	/// </summary>
	internal unsafe static ushort btn(CFCSocket* socket)
	{
		return *(ushort*)((byte*)socket + 40);
	}

	/// <summary>
	/// The length is reserved before copying, and the copy uses the new string's length. Zeroing
	/// the rep pointer first keeps XmlStringInit from treating garbage as an existing buffer.
	/// </summary>
	[SpecialName]
	internal unsafe static TiXmlString* XmlStringCopy(TiXmlString* xmlString, TiXmlString* copy)
	{
		*(int*)xmlString = 0;
		XmlStringInit(xmlString, btq(copy));
		memcpy((void*)XmlStringStart(xmlString), (void*)XmlStringCStr(copy), btq(xmlString));
		return xmlString;
	}

	internal unsafe static sbyte* XmlStringCStr(TiXmlString* xmlString)
	{
		// The characters start 8 bytes into the rep block whose pointer is the string's first
		// field. XmlStringStart computes the same address.
		return (sbyte*)((byte*)(*(int*)xmlString + 8));
	}

	internal unsafe static void XmlStringInit(TiXmlString* xmlString, uint sz)
	{
		// Reserves capacity equal to the length by calling the three-argument XmlStringInit.
		XmlStringInit(xmlString, sz, sz);
	}

	internal unsafe static sbyte* XmlStringStart(TiXmlString* xmlString)
	{
		return (sbyte*)((byte*)(*(int*)xmlString + 8));
	}

	/// <summary>
	/// Every NodeTo conversion here returns null, whatever kind of node it is given. Only the
	/// TextToText and UnknownToUnknown forms below return their argument.
	/// </summary>
	internal unsafe static TiXmlDocument* NodeToDocument(TiXmlNode* node)
	{
		return null;
	}

	internal unsafe static TiXmlElement* NodeToElement(TiXmlNode* node)
	{
		return null;
	}

	internal unsafe static TiXmlComment* NodeToComment(TiXmlNode* node)
	{
		return null;
	}

	internal unsafe static TiXmlUnknown* NodeToUnknown(TiXmlNode* node)
	{
		return null;
	}

	internal unsafe static TiXmlText* NodeToText(TiXmlNode* node)
	{
		return null;
	}

	internal unsafe static TiXmlDeclaration* NodeToDeclaration(TiXmlNode* node)
	{
		return null;
	}

	internal unsafe static TiXmlDocument* NodeToDocumentConst(TiXmlNode* node)
	{
		return (TiXmlDocument*)null;
	}

	internal unsafe static TiXmlElement* NodeToElementConst(TiXmlNode* node)
	{
		return (TiXmlElement*)null;
	}

	internal unsafe static TiXmlComment* NodeToCommentConst(TiXmlNode* node)
	{
		return (TiXmlComment*)null;
	}

	internal unsafe static TiXmlUnknown* NodeToUnknownConst(TiXmlNode* node)
	{
		return (TiXmlUnknown*)null;
	}

	internal unsafe static TiXmlText* NodeToTextConst(TiXmlNode* node)
	{
		return (TiXmlText*)null;
	}

	internal unsafe static TiXmlDeclaration* NodeToDeclarationConst(TiXmlNode* node)
	{
		return (TiXmlDeclaration*)null;
	}

	/// <summary>
	/// These identity conversions hand back the same pointer unchanged.
	/// </summary>
	internal unsafe static TiXmlText* TextToText(TiXmlText* text)
	{
		return text;
	}

	internal unsafe static TiXmlText* TextToTextConst(TiXmlText* text)
	{
		return text;
	}

	internal unsafe static TiXmlUnknown* UnknownToUnknown(TiXmlUnknown* unknown)
	{
		return unknown;
	}

	internal unsafe static TiXmlUnknown* UnknownToUnknownConst(TiXmlUnknown* unknown)
	{
		return unknown;
	}

	/// <summary>
	/// A handle is a single pointer-sized field, so assignment copies just that pointer.
	/// </summary>
	[SpecialName]
	internal unsafe static TiXmlHandle* XmlHandleAssign(TiXmlHandle* handle, TiXmlHandle* source)
	{
		*(int*)handle = *(int*)source;
		return handle;
	}

	/// <summary>
	/// Shuts the camera down in a fixed order. Capture is stopped first, then can, bxy and bxu run.
	/// The pointer at 1772 is released with dik and zeroed, so a repeat close skips it, and finally
	/// the field at 8 is cleared. Every step's status is ignored and 0 is returned.
	/// </summary>
	internal unsafe static int CameraClose(CGFCCamera* camera)
	{
		CameraStopCapture(camera);
		can(camera);
		bxy(camera);
		bxu(camera);
		if (*(int*)((byte*)camera + 1772) != 0)
		{
			dik(*(int*)((byte*)camera + 1772));
			*(int*)((byte*)camera + 1772) = 0;
		}
		*(int*)((byte*)camera + 8) = 0;
		return 0;
	}

	internal unsafe static int CameraStartCapture(CGFCCamera* camera, int Mode)
	{
		// Returns the same error code that every 8400-gated method uses when that byte is clear.
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		// If capture is already running (byte 8402 set), the call counts as success, so a second
		// start does nothing.
		if (*(sbyte*)((byte*)camera + 8402) != 0)
		{
			return 0;
		}
		// The value at 368, which bvl also reads, is compared unsigned with what cij reports for
		// the index at 1256. A larger value is refused before any setup runs.
		if ((uint)(*(int*)((byte*)camera + 368)) > cij(g_pDeviceManager, (uint)(*(int*)((byte*)camera + 1256))))
		{
			return -1073684439;
		}
		// caj, bye and UserThreadSetStatus run in order, and the first nonzero status is returned.
		// Byte 8402 is set only after all of them succeed, so a failed start leaves the camera
		// marked as not capturing.
		caj(camera);
		uint num = bye(camera, Mode);
		if (num != 0)
		{
			return (int)num;
		}
		num = UserThreadSetStatus(*(int*)((byte*)camera + 72), default(_FC_CAMERA_STATUS));
		if (num != 0)
		{
			return (int)num;
		}
		((byte*)camera)[8402] = 1;
		return 0;
	}

	internal unsafe static int CameraStopCapture(CGFCCamera* camera)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		((byte*)camera)[8402] = 0;
		uint num = byf(camera);
		if (num != 0)
		{
			return (int)num;
		}
		return 0;
	}

	internal unsafe static int CameraSetNotice(CGFCCamera* camera, void* pNoticed, int lsize)
	{
		// This path checks the discovery pointer at 276 instead of the 8400 flag, so it works
		// while a camera is found CameraSetNotice not opened. Exactly lsize bytes are copied as given.
		if (*(int*)((byte*)camera + 276) == 0)
		{
			return -1073684451;
		}
		memcpy((void*)((byte*)camera + 1696), pNoticed, (uint)lsize);
		return 0;
	}

	internal unsafe static int buu(CGFCCamera* camera, void* buffer, int size)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		// The size is taken as given, and that many bytes are copied from offset 620 into buffer.
		memcpy(buffer, (void*)((byte*)camera + 620), (uint)size);
		return 0;
	}

	internal unsafe static int buv(CGFCCamera* camera)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		// Needs the byte at 1449 as well as the one at 8400, and each has its own error code. On
		// success it zeroes the int at 8444 and the byte at 8448 and sets the byte at 8484.
		if (*(sbyte*)((byte*)camera + 1449) == 0)
		{
			return -1073684442;
		}
		*(int*)((byte*)camera + 8444) = 0;
		((byte*)camera)[8484] = 1;
		((byte*)camera)[8448] = 0;
		return 0;
	}

	/// <summary>
	/// Getter pattern shared by the next several methods. It checks the byte at 8400, then rejects
	/// a null out-pointer, then requires a nonzero int at a per-feature offset (1280 here). Each
	/// check has its own code, and the out value is written only when all three pass.
	/// </summary>
	internal unsafe static int CameraGetShutter(CGFCCamera* camera, int* pValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		if ((nint)pValue == 0)
		{
			return -1073684479;
		}
		if (*(int*)((byte*)camera + 1280) == 0)
		{
			return -1073684470;
		}
		*pValue = *(int*)((byte*)camera + 312);
		return 0;
	}

	/// <summary>
	/// Same pattern, gated by the int at 1300 and reading from 320.
	/// </summary>
	internal unsafe static int CameraGetGain(CGFCCamera* camera, int* pValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		if ((nint)pValue == 0)
		{
			return -1073684479;
		}
		if (*(int*)((byte*)camera + 1300) == 0)
		{
			return -1073684470;
		}
		*pValue = *(int*)((byte*)camera + 320);
		return 0;
	}

	/// <summary>
	/// Whenever byte 8400 is set, this returns the code the getters use for a zero feature gate.
	/// Value is not read.
	/// </summary>
	internal unsafe static int bva(CGFCCamera* camera, int Value)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		return -1073684470;
	}

	/// <summary>
	/// Behaves like bva, and pValue is never written.
	/// </summary>
	internal unsafe static int bvb(CGFCCamera* camera, int* pValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		return -1073684470;
	}

	/// <summary>
	/// Same getter pattern, gated by 1340 and reading from 336.
	/// </summary>
	internal unsafe static int CameraGetDigitalShift(CGFCCamera* camera, int* pValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		if ((nint)pValue == 0)
		{
			return -1073684479;
		}
		if (*(int*)((byte*)camera + 1340) == 0)
		{
			return -1073684470;
		}
		*pValue = *(int*)((byte*)camera + 336);
		return 0;
	}

	/// <summary>
	/// Same getter pattern, gated by 1360 and reading from 344.
	/// </summary>
	internal unsafe static int bvf(CGFCCamera* camera, int* pValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		if ((nint)pValue == 0)
		{
			return -1073684479;
		}
		if (*(int*)((byte*)camera + 1360) == 0)
		{
			return -1073684470;
		}
		*pValue = *(int*)((byte*)camera + 344);
		return 0;
	}

	/// <summary>
	/// Same getter pattern, gated by 1380 and reading from 352.
	/// </summary>
	internal unsafe static int bvh(CGFCCamera* camera, int* pValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		if ((nint)pValue == 0)
		{
			return -1073684479;
		}
		if (*(int*)((byte*)camera + 1380) == 0)
		{
			return -1073684470;
		}
		*pValue = *(int*)((byte*)camera + 352);
		return 0;
	}

	/// <summary>
	/// Same getter pattern, gated by 1400 and reading from 360.
	/// </summary>
	internal unsafe static int bvj(CGFCCamera* camera, int* pValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		if ((nint)pValue == 0)
		{
			return -1073684479;
		}
		if (*(int*)((byte*)camera + 1400) == 0)
		{
			return -1073684470;
		}
		*pValue = *(int*)((byte*)camera + 360);
		return 0;
	}

	/// <summary>
	/// Same getter pattern, gated by 1420 and reading from 368. This is the value that
	/// CameraStartCapture compares against cij.
	/// </summary>
	internal unsafe static int bvl(CGFCCamera* camera, int* pValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		if ((nint)pValue == 0)
		{
			return -1073684479;
		}
		if (*(int*)((byte*)camera + 1420) == 0)
		{
			return -1073684470;
		}
		*pValue = *(int*)((byte*)camera + 368);
		return 0;
	}

	internal unsafe static int CameraGetImage(CGFCCamera* camera, int* pX, int* pY, int* pWidth, int* pHeight)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		// If any of the four out-pointers is null, the call fails before anything is written. The
		// origin comes from 1636 and 1640, and the size from 1628 and 1632.
		if ((nint)pX == 0 || (nint)pY == 0 || (nint)pWidth == 0 || (nint)pHeight == 0)
		{
			return -1073684479;
		}
		*pX = *(int*)((byte*)camera + 1636);
		*pY = *(int*)((byte*)camera + 1640);
		*pWidth = *(int*)((byte*)camera + 1628);
		*pHeight = *(int*)((byte*)camera + 1632);
		return 0;
	}

	internal unsafe static int CameraGetTrigger(CGFCCamera* camera, int* pMode, int* pSource, int* pPolarity)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		if ((nint)pMode == 0 || (nint)pSource == 0 || (nint)pPolarity == 0)
		{
			return -1073684479;
		}
		*pMode = *((byte*)camera + 1646);
		*pSource = *((byte*)camera + 1652);
		*pPolarity = *((byte*)camera + 1647);
		return 0;
	}

	internal unsafe static int CameraGetTriggerDelay(CGFCCamera* camera, int* pDelay)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		if ((nint)pDelay == 0)
		{
			return -1073684479;
		}
		*pDelay = *(int*)((byte*)camera + 1648);
		return 0;
	}

	internal unsafe static int CameraGetStrobe(CGFCCamera* camera, int* pPolarity, int* pDelay, int* pDuration)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		if ((nint)pPolarity == 0 || (nint)pDelay == 0 || (nint)pDuration == 0)
		{
			return -1073684479;
		}
		*pPolarity = *((byte*)camera + 1659);
		*pDuration = *(int*)((byte*)camera + 1664);
		*pDelay = *(int*)((byte*)camera + 1660);
		return 0;
	}

	internal unsafe static int bvv(CGFCCamera* camera, int* pMode, int* pSpeed, int* pFrames)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		if ((nint)pMode == 0 || (nint)pSpeed == 0 || (nint)pFrames == 0)
		{
			return -1073684479;
		}
		*pMode = *(int*)((byte*)camera + 1676);
		*pSpeed = *(int*)((byte*)camera + 1672);
		*pFrames = *(int*)((byte*)camera + 1680);
		return 0;
	}

	internal unsafe static int CameraGetPacketGap(CGFCCamera* camera, int* pPacketGap, int* pPacketDelay)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		if ((nint)pPacketDelay == 0 || (nint)pPacketGap == 0)
		{
			return -1073684479;
		}
		*pPacketDelay = *(int*)((byte*)camera + 1692);
		*pPacketGap = *(int*)((byte*)camera + 1688);
		return 0;
	}

	internal unsafe static int CameraSetHeartBeatGap(CGFCCamera* camera, uint ulHeartBeatGap)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		int result = (int)bzd(camera, ulHeartBeatGap);
		*(int*)((byte*)camera + 232) = (int)((uint)(*(int*)((byte*)camera + 8404)) / 1000u - 1u);
		return result;
	}

	internal unsafe static int CameraGetHeartBeatGap(CGFCCamera* camera, uint* pulHeartBeatGap)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		// bze is called before the value at 8404 is copied out. Its status is ignored, and 0 is
		// returned.
		bze(camera);
		*(int*)pulHeartBeatGap = *(int*)((byte*)camera + 8404);
		return 0;
	}

	internal unsafe static int bwa(CGFCCamera* camera, bool* EnableAutoIp, bool* EnableDhcp)
	{
		// Like CameraSetNotice, these two gate on the pointer at 276 rather than the 8400 byte,
		// then return the callee's status unchanged.
		if (*(int*)((byte*)camera + 276) == 0)
		{
			return -1073684451;
		}
		return (int)byk(camera, EnableAutoIp, EnableDhcp);
	}

	internal unsafe static int bwb(CGFCCamera* camera, bool* EnableAutoIp, bool* EnableDhcp)
	{
		if (*(int*)((byte*)camera + 276) == 0)
		{
			return -1073684451;
		}
		return (int)byl(camera, EnableAutoIp, EnableDhcp);
	}

	internal unsafe static int bwc(CGFCCamera* camera, uint* IpAddress, uint* SubnetMask, uint* DefaultGateway)
	{
		// bwc, bwd and bwe gate on byte 8400 and forward the address triple to bym, byn and byo
		// respectively.
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		return (int)bym(camera, IpAddress, SubnetMask, DefaultGateway);
	}

	internal unsafe static int bwd(CGFCCamera* camera, uint* IpAddress, uint* SubnetMask, uint* DefaultGateway)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		return (int)byn(camera, IpAddress, SubnetMask, DefaultGateway);
	}

	internal unsafe static int bwe(CGFCCamera* camera, uint* IpAddress, uint* SubnetMask, uint* DefaultGateway)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		return (int)byo(camera, IpAddress, SubnetMask, DefaultGateway);
	}

	internal unsafe static int bwf(CGFCCamera* camera, uint* IpAddress, uint* SubnetMask, uint* DefaultGateway)
	{
		if (*(int*)((byte*)camera + 276) == 0)
		{
			return -1073684451;
		}
		*(int*)((byte*)camera + 1856) = 5;
		return (int)byp(camera, IpAddress, SubnetMask, DefaultGateway);
	}

	internal unsafe static int bwg(CGFCCamera* camera, uint* IpAddress, uint* SubnetMask, uint* DefaultGateway)
	{
		if (*(int*)((byte*)camera + 276) == 0)
		{
			return -1073684451;
		}
		*(int*)((byte*)camera + 1856) = 5;
		return (int)byr(camera, IpAddress, SubnetMask, DefaultGateway);
	}

	internal unsafe static int bwl(CGFCCamera* camera, void* buffer, int size)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		// Copies size bytes from offset 1948, just as buu copies from 620.
		memcpy(buffer, (void*)((byte*)camera + 1948), (uint)size);
		return 0;
	}

	internal unsafe static int bwm(CGFCCamera* camera, int nSelect)
	{
		// Each single-value forward from here to bwr checks only byte 8400 and returns the
		// callee's status unchanged.
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		return bzv(camera, nSelect);
	}

	internal unsafe static int bwn(CGFCCamera* camera, int nValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		return bzw(camera, nValue);
	}

	internal unsafe static int bwo(CGFCCamera* camera, int nSource)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		return bzx(camera, nSource);
	}

	internal unsafe static int bwp(CGFCCamera* camera, [MarshalAs(UnmanagedType.U1)] bool bValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		return bzy(camera, bValue);
	}

	internal unsafe static int bwq(CGFCCamera* camera, int nValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		return bzz(camera, nValue);
	}

	internal unsafe static int bwr(CGFCCamera* camera, int nValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		return caa(camera, nValue);
	}

	internal unsafe static int bws(CGFCCamera* camera, [MarshalAs(UnmanagedType.U1)] bool bValue, int nValue)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		// The initial 1 is always overwritten. cab receives the boolean first, cac runs only if
		// cab returned 0, and the first nonzero status is returned.
		int num = 1;
		num = cab(camera, bValue);
		if (num != 0)
		{
			return num;
		}
		return cac(camera, nValue);
	}

	internal unsafe static int bwt(CGFCCamera* camera, sbyte* szUserID, ushort uslength)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		// Passes the buffer and its length straight to cad; bwu does the same with cae.
		return cad(camera, szUserID, uslength);
	}

	internal unsafe static int bwu(CGFCCamera* camera, sbyte* szUserID, ushort uslength)
	{
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
			return -1073684451;
		}
		return cae(camera, szUserID, uslength);
	}

	internal unsafe static void bwx(CGFCCamera* camera)
	{
		// Nothing happens when byte 8400 is clear.
		if (*(sbyte*)((byte*)camera + 8400) == 0)
		{
		}
		else if (*(sbyte*)((byte*)camera + 8403) == 0 && *(int*)((byte*)camera + 72) != 0)
		{
			cvc(*(int*)((byte*)camera + 72));
			((byte*)camera)[8403] = 1;
		}
	}

	/// <summary>
	/// Sets byte 8401, then runs byf and clears 8402 as CameraStopCapture does, then bxy and bxu as
	/// CameraClose does. The record at 276 goes to chu, and the pointer is cleared so the 276-gated
	/// calls fail afterwards. Every step's status is ignored.
	/// </summary>
	internal unsafe static uint CameraDisconnect(CGFCCamera* camera)
	{
		((byte*)camera)[8401] = 1;
		byf(camera);
		((byte*)camera)[8402] = 0;
		bxy(camera);
		bxu(camera);
		chu(g_pDeviceManager, *(int*)((byte*)camera + 276));
		*(int*)((byte*)camera + 276) = 0;
		return 0u;
	}

	internal unsafe static uint CameraConnect(CGFCCamera* camera, _tagFC_DISCOVER* discover)
	{
		uint num = 0u;
		// cas runs at the start and runs again after any failure.
		cas(camera);
		// Address setup from the discovery reply happens only when the int at 112 is zero.
		// Otherwise num stays 0 and the chain below runs directly.
		if (*(int*)((byte*)camera + 112) == 0)
		{
			num = CameraSetAddressFromBroadcast(camera, (_tagFC_RETURN_BROADCAST*)((byte*)discover + 16), (uint*)((byte*)discover + 8));
			if (num == 0)
			{
				// 248 bytes of broadcast reply are cached at 372 only after CameraSetAddressFromBroadcast accepts them.
				memcpy((void*)((byte*)camera + 372), (void*)((byte*)discover + 16), 248u);
			}
		}
		// Byte 8401 is cleared, then caw, bzu, cbk, cbm and bxv run. Each runs only if everything
		// before it returned 0.
		if (num == 0)
		{
			((byte*)camera)[8401] = 0;
			num = caw(camera);
			if (num == 0)
			{
				num = (uint)bzu(camera);
			}
			if (num == 0)
			{
				num = (uint)cbk(camera);
			}
			if (num == 0)
			{
				num = (uint)cbm(camera);
			}
			if (num == 0)
			{
				num = bxv(camera);
			}
			// On success, the discovery record gets 1 at its offset 12, and its address is stored
			// at 276, which the notice and IP calls test.
			if (num == 0)
			{
				*(int*)((byte*)discover + 12) = 1;
				*(int*)((byte*)camera + 276) = (int)discover;
			}
		}
		// On any failure, cax runs and then cas, and the first nonzero status is returned. In that
		// case 276 is left unset.
		if (num != 0)
		{
			cax(camera);
			cas(camera);
		}
		return num;
	}

	/// <summary>
	/// Copies the host address into 120 and 1852, and copies reply ints from 36 into 124 and 1832,
	/// 52 into 1836 and 68 into 1840. The 16-bit value at reply offset 10 and the 32-bit value at
	/// 12 are split most-significant byte first into bytes 1824–1829; for example, 0x1234 and
	/// 0x56789ABC become 12 34 56 78 9A BC. The field at 1856 is then set to 1, and car's status is
	/// returned.
	/// </summary>
	internal unsafe static uint CameraSetAddressFromBroadcast(CGFCCamera* camera, _tagFC_RETURN_BROADCAST* broadcast, uint* hostAddress)
	{
		uint num = 0u;
		*(int*)((byte*)camera + 120) = *(int*)hostAddress;
		*(int*)((byte*)camera + 124) = *(int*)((byte*)broadcast + 36);
		*(sbyte*)((byte*)camera + 1824) = (sbyte)((*(ushort*)((byte*)broadcast + 10) & 0xFF00) >> 8);
		*(sbyte*)((byte*)camera + 1825) = (sbyte)(*(ushort*)((byte*)broadcast + 10) & 0xFF);
		*(sbyte*)((byte*)camera + 1826) = (sbyte)((*(int*)((byte*)broadcast + 12) & 0xFF000000u) >> 24);
		*(sbyte*)((byte*)camera + 1827) = (sbyte)((*(int*)((byte*)broadcast + 12) & 0xFF0000) >> 16);
		*(sbyte*)((byte*)camera + 1828) = (sbyte)((*(int*)((byte*)broadcast + 12) & 0xFF00) >> 8);
		*(sbyte*)((byte*)camera + 1829) = (sbyte)(*(int*)((byte*)broadcast + 12) & 0xFF);
		*(int*)((byte*)camera + 1832) = *(int*)((byte*)broadcast + 36);
		*(int*)((byte*)camera + 1836) = *(int*)((byte*)broadcast + 52);
		*(int*)((byte*)camera + 1840) = *(int*)((byte*)broadcast + 68);
		*(int*)((byte*)camera + 1852) = *(int*)hostAddress;
		*(int*)((byte*)camera + 1856) = 1;
		num = car(camera);
		return num;
	}

	/// <summary>
	/// Rounds toward zero to a multiple of a positive nStep, then clamps to nMax and then to nMin,
	/// so nMin wins when it exceeds nMax. Example: 1023 with step 4 in 64..1024 gives 1020; a step
	/// of 0 only clamps. C# % keeps the sign, so -5 with step 4 becomes -4.
	/// </summary>
	internal unsafe static uint CameraAlignValue(CGFCCamera* camera, int* nValue, int nMax, int nMin, int nStep)
	{
		if (nStep > 0)
		{
			*nValue = *nValue - *nValue % nStep;
		}
		*nValue = ((*nValue <= nMax) ? (*nValue) : nMax);
		// nStep is reused here as a temporary, since its original value is no longer needed after
		// rounding.
		nStep = ((*nValue >= nMin) ? (*nValue) : nMin);
		*nValue = nStep;
		return 0u;
	}

	/// <summary>
	/// Shifts the origin so the region ends within the limit at 1424 (for left+width) and at 1428
	/// (for top+height), and never changes the size. Example: with limit 1280, left 1000 and width
	/// 400, the end is 1400 &gt; 1280, so left becomes 880.
	/// </summary>
	internal unsafe static uint CameraFitRegion(CGFCCamera* camera, int* nLeft, int* nTop, int* nWidth, int* nHeight)
	{
		// The sum is compared unsigned, so a negative sum wraps to a large value and also triggers
		// the shift. A width above the limit makes left negative.
		if ((uint)(*nLeft + *nWidth) > (uint)(*(int*)((byte*)camera + 1424)))
		{
			*nLeft = *(int*)((byte*)camera + 1424) - *nWidth;
		}
		if ((uint)(*nTop + *nHeight) > (uint)(*(int*)((byte*)camera + 1428)))
		{
			*nTop = *(int*)((byte*)camera + 1428) - *nHeight;
		}
		return 0u;
	}
}
