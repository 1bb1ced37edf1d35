/*
 * Static pointer helpers that read and write the first four bytes of several record types (ae, af,
 * ag.ᜀ, ah.ᜀ, an.ᜀ, ᝢ.ᜁ, ᝤ.ᜀ and ᝤ.ᜁ) as one 32-bit flag word, using shifts and masks. Getters
 * shift the word right and keep one bit. Setters clear one bit with a mask and OR the new value
 * back in. The group tests and clears work on several bits at once through a single mask. Other
 * members zero fixed byte counts through FillMemory to construct or clear records, release or
 * forward a handle, and test key state through GetKeyState. The class keeps no state of its own,
 * so callers own all the memory and the order of calls.
 */
using System.Runtime.InteropServices;

internal partial class Module1 {
	/// <summary>
	/// Uses the signed mask -3 where the other SetBit1 methods use 4294967293U. The uint &amp; int
	/// mix widens to long, and the cast back to int keeps only the low 32 bits, so only bit 1
	/// changes.
	/// </summary>
	internal static unsafe void SetBit1(ᝤ.ᜁ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & -3) | (int)((value ? 1U : 0U) << 1);
	}

	/// <summary>
	/// Writes zero to 134 bytes from the pointer, so the caller must pass storage at least that
	/// long. Unlike the flag helpers, this covers the whole record, not just its first four bytes.
	/// </summary>
	internal static unsafe void Clear(ᜋ* flags) {
		FillMemory(flags, 0, 134UL);
	}

	/// <summary>
	/// Forwards to Clear, so a reset ᜋ is byte for byte the same as a cleared one.
	/// </summary>
	internal static unsafe void Reset(ᜋ* flags) {
		Clear(flags);
	}

	/// <summary>
	/// Reads the first four bytes as an int and adds one in place. No other byte of ac changes.
	/// </summary>
	internal static unsafe void Increment(ac* counter) {
		*(int*)counter += 1;
	}

	/// <summary>
	/// Each GetBitN shifts the word right by N and keeps the lowest bit. For flags = 36 (bits 2 and
	/// 5), GetBit2 gives 36 &gt;&gt; 2 = 9 and 9 &amp; 1 = 1, so true. GetBit3 gives 4 &amp; 1 = 0,
	/// so false.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit0(ae* flags) {
		return (*(uint*)flags & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit1(ae* flags) {
		return (*(uint*)flags >> 1 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit2(ae* flags) {
		return (*(uint*)flags >> 2 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit3(ae* flags) {
		return (*(uint*)flags >> 3 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit5(ae* flags) {
		return (*(uint*)flags >> 5 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit8(ae* flags) {
		return (*(uint*)flags >> 8 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit14(ae* flags) {
		return (*(uint*)flags >> 14 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit16(ae* flags) {
		return (*(uint*)flags >> 16 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit17(ae* flags) {
		return (*(uint*)flags >> 17 & 1U) != 0U;
	}

	/// <summary>
	/// Each SetBitN first clears bit N with a mask that has every other bit set, then ORs in value
	/// shifted to N. With flags = 33, false gives 33 &amp; 4294967263 = 1, and true on 1 gives 1 |
	/// 32 = 33. No other bit changes.
	/// </summary>
	internal static unsafe void SetBit5(ae* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967263U) | (int)((value ? 1U : 0U) << 5);
	}

	internal static unsafe void SetBit7(ae* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967167U) | (int)((value ? 1U : 0U) << 7);
	}

	internal static unsafe void SetBit8(ae* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967039U) | (int)((value ? 1U : 0U) << 8);
	}

	internal static unsafe void SetBit10(ae* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294966271U) | (int)((value ? 1U : 0U) << 10);
	}

	internal static unsafe void SetBit16(ae* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294901759U) | (int)((value ? 1U : 0U) << 16);
	}

	internal static unsafe void SetBit17(ae* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294836223U) | (int)((value ? 1U : 0U) << 17);
	}

	/// <summary>
	/// 196608 is 65536 + 131072, so the result is true when either or both of bits 16 and 17 are
	/// set.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool HasBits16Or17(ae* flags) {
		return (*(uint*)flags & 196608U) != 0U;
	}

	/// <summary>
	/// 1056 is 32 + 1024, that is bits 5 and 10. ClearBits5And10 uses the complement of this same
	/// mask.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool HasBits5Or10(ae* flags) {
		return (*(uint*)flags & 1056U) != 0U;
	}

	/// <summary>
	/// 16768 is 128 + 256 + 16384, that is bits 7, 8 and 14. HasBits8Or14 uses the same mask
	/// without bit 7.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool HasBits7Or8Or14(ae* flags) {
		return (*(uint*)flags & 16768U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool HasBits8Or14(ae* flags) {
		return (*(uint*)flags & 16640U) != 0U;
	}

	/// <summary>
	/// 4294770687 is all ones minus 196608, so after this call HasBits16Or17 returns false.
	/// </summary>
	internal static unsafe void ClearBits16And17(ae* flags) {
		*(int*)flags = (int)(*(uint*)flags & 4294770687U);
	}

	internal static unsafe void ClearBits5And10(ae* flags) {
		*(int*)flags = (int)(*(uint*)flags & 4294966239U);
	}

	/// <summary>
	/// The mask is all ones minus 16768, so it clears every bit that HasBits7Or8Or14 tests.
	/// </summary>
	internal static unsafe void ClearBits7And8And14(ae* flags) {
		*(int*)flags = (int)(*(uint*)flags & 4294950527U);
	}

	/// <summary>
	/// 4294966640 is all ones minus 655 = 1 + 2 + 4 + 8 + 128 + 512. Bits 0 to 3, 7 and 9 become
	/// zero, while bits 4 to 6, 8 and 10 upward stay as they were.
	/// </summary>
	internal static unsafe void ClearBits0To3And7And9(ae* flags) {
		*(int*)flags = (int)(*(uint*)flags & 4294966640U);
	}

	/// <summary>
	/// Both tests must pass, and &amp;&amp; skips the mask test when bit 11 is clear. For 2304
	/// (bits 8 and 11) the result is true. For 2048 (bit 11 only) or 256 (bit 8 only) it is false.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool HasBit11AndBits8Or14(ae* flags) {
		return (*(uint*)flags >> 11 & 1U) != 0U && (*(uint*)flags & 16640U) != 0U;
	}

	/// <summary>
	/// Zero, Assign, AndAssign and OrAssign write the word in place and return the same pointer, so
	/// calls can be chained.
	/// </summary>
	internal static unsafe ae* Zero(ae* flags) {
		*(int*)flags = 0;
		return flags;
	}

	internal static unsafe ae* Assign(ae* flags, ae* other) {
		*(int*)flags = *(int*)other;
		return flags;
	}

	internal static unsafe ae* Assign(ae* flags, uint* value) {
		*(int*)flags = (int)(*value);
		return flags;
	}

	/// <summary>
	/// Keeps only the bits also set in *value. With flags 7 and value 5, the word becomes 5.
	/// </summary>
	internal static unsafe ae* AndAssign(ae* flags, uint* value) {
		*(int*)flags = (int)(*(uint*)flags & *value);
		return flags;
	}

	internal static unsafe ae* OrAssign(ae* flags, ae* other) {
		*(int*)flags |= *(int*)other;
		return flags;
	}

	internal static unsafe ae* OrAssign(ae* flags, uint* value) {
		*(int*)flags = (int)(*(uint*)flags | *value);
		return flags;
	}

	/// <summary>
	/// And, Or and Xor return the combined word without writing to either operand. Xor of two equal
	/// words is 0.
	/// </summary>
	internal static unsafe uint And(ae* flags, ae* other) {
		return (uint)(*(int*)flags & *(int*)other);
	}

	internal static unsafe uint Or(ae* flags, ae* other) {
		return (uint)(*(int*)flags | *(int*)other);
	}

	internal static unsafe uint Xor(ae* flags, ae* other) {
		return (uint)(*(int*)flags ^ *(int*)other);
	}

	/// <summary>
	/// Compares all 32 bits, so a difference in any single bit makes the words unequal.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool AreNotEqual(ae* flags, ae* other) {
		return *(int*)flags != *(int*)other;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool AreNotEqual(ae* flags, uint* value) {
		return *(uint*)flags != *value;
	}

	internal static unsafe uint ToUInt32(ae* flags) {
		return *(uint*)flags;
	}

	/// <summary>
	/// Takes the value itself rather than a pointer, unlike the ag.ᜀ overload below, which reads it
	/// through uint*.
	/// </summary>
	internal static unsafe af* Assign(af* flags, uint value) {
		*(int*)flags = (int)value;
		return flags;
	}

	internal static unsafe ag.ᜀ* Assign(ag.ᜀ* flags, uint* value) {
		*(int*)flags = (int)(*value);
		return flags;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit2(ah.ᜀ* flags) {
		return (*(uint*)flags >> 2 & 1U) != 0U;
	}

	/// <summary>
	/// Bit 0 needs no shift, because the bool becomes 0 or 1 and goes straight into place.
	/// </summary>
	internal static unsafe void SetBit0(ah.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967294U) | (value ? 1 : 0);
	}

	internal static unsafe void SetBit2(ah.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967291U) | (int)((value ? 1U : 0U) << 2);
	}

	/// <summary>
	/// Reads *value through an int pointer. The bits ORed in are the same ones the uint holds.
	/// </summary>
	internal static unsafe ah.ᜀ* OrAssign(ah.ᜀ* flags, uint* value) {
		*(int*)flags |= *(int*)value;
		return flags;
	}

	internal static unsafe uint And(ah.ᜀ* flags, uint* value) {
		return (uint)(*(int*)flags & *(int*)value);
	}

	internal static unsafe void SetBit0(an.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967294U) | (value ? 1 : 0);
	}

	/// <summary>
	/// ReleaseHandle is called only when the first 8 bytes are nonzero, so a zero handle skips it.
	/// ᜀ(handle) runs in both cases.
	/// </summary>
	internal static unsafe void Release(ao* handle) {
		if (*(long*)handle != 0L) {
			ReleaseHandle(*(long*)handle);
		}
		ᜀ(handle);
	}

	/// <summary>
	/// Runs only the ᜀ(handle) step that Release ends with and never calls ReleaseHandle. It
	/// returns the pointer so the call can be chained.
	/// </summary>
	internal static unsafe ao* Construct(ao* handle) {
		ᜀ(handle);
		return handle;
	}

	/// <summary>
	/// Has exactly the effect of Release, including skipping ReleaseHandle for a zero handle.
	/// </summary>
	internal static unsafe void Destroy(ao* handle) {
		Release(handle);
	}

	/// <summary>
	/// Zeroes 40 bytes from the pointer. Construct relies on this, so the storage must be at least
	/// that long.
	/// </summary>
	internal static unsafe void Clear(ᝡ* data) {
		FillMemory(data, 0, 40UL);
	}

	internal static unsafe ᝡ* Construct(ᝡ* data) {
		Clear(data);
		return data;
	}

	/// <summary>
	/// The body is empty, so destroying a ᝡ changes none of its bytes. The zeroing comes from
	/// Construct and Clear, not from here.
	/// </summary>
	internal static unsafe void Destroy(ᝡ* data) {
	}

	/// <summary>
	/// Clears the whole ᝢ.ᜁ word, so GetBit0, GetBit1 and GetBit2 below all return false
	/// afterwards.
	/// </summary>
	internal static unsafe ᝢ.ᜁ* Zero(ᝢ.ᜁ* flags) {
		*(int*)flags = 0;
		return flags;
	}

	internal static unsafe void Destroy(ᝢ* data) {
	}

	/// <summary>
	/// Zeroes 120 bytes for ᝣ, following the same Clear, Construct and empty Destroy pattern as ᝡ
	/// and ᝠ with their own sizes.
	/// </summary>
	internal static unsafe void Clear(ᝣ* data) {
		FillMemory(data, 0, 120UL);
	}

	internal static unsafe ᝣ* Construct(ᝣ* data) {
		Clear(data);
		return data;
	}

	internal static unsafe void Destroy(ᝣ* data) {
	}

	/// <summary>
	/// Reads the first 8 bytes of handle as a long and passes it to ᜀ, with data and count
	/// unchanged. This method does not check count.
	/// </summary>
	internal static unsafe void Dispatch(ᝩ* handle, c* data, int count) {
		ᜀ(*(long*)handle, data, count);
	}

	/// <summary>
	/// Forwards exactly like Dispatch, but to ᜂ instead of ᜀ.
	/// </summary>
	internal static unsafe void DispatchAlternate(ᝩ* handle, c* data, int count) {
		ᜂ(*(long*)handle, data, count);
	}

	/// <summary>
	/// The ᝤ.ᜀ getters use the same shift-and-mask test as the ae ones, on that record's own word.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit2(ᝤ.ᜀ* flags) {
		return (*(uint*)flags >> 2 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit3(ᝤ.ᜀ* flags) {
		return (*(uint*)flags >> 3 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit6(ᝤ.ᜀ* flags) {
		return (*(uint*)flags >> 6 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit9(ᝤ.ᜀ* flags) {
		return (*(uint*)flags >> 9 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit14(ᝤ.ᜀ* flags) {
		return (*(uint*)flags >> 14 & 1U) != 0U;
	}

	internal static unsafe void SetBit0(ᝤ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967294U) | (value ? 1 : 0);
	}

	internal static unsafe void SetBit1(ᝤ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967293U) | (int)((value ? 1U : 0U) << 1);
	}

	internal static unsafe void SetBit2(ᝤ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967291U) | (int)((value ? 1U : 0U) << 2);
	}

	internal static unsafe void SetBit3(ᝤ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967287U) | (int)((value ? 1U : 0U) << 3);
	}

	internal static unsafe void SetBit6(ᝤ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967231U) | (int)((value ? 1U : 0U) << 6);
	}

	internal static unsafe void SetBit7(ᝤ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967167U) | (int)((value ? 1U : 0U) << 7);
	}

	internal static unsafe void SetBit8(ᝤ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967039U) | (int)((value ? 1U : 0U) << 8);
	}

	internal static unsafe void SetBit9(ᝤ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294966783U) | (int)((value ? 1U : 0U) << 9);
	}

	internal static unsafe void SetBit14(ᝤ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294950911U) | (int)((value ? 1U : 0U) << 14);
	}

	/// <summary>
	/// 4294966847 is all ones minus 448 = 64 + 128 + 256. The result matches calling SetBit6,
	/// SetBit7 and SetBit8 with false.
	/// </summary>
	internal static unsafe void ClearBits6To8(ᝤ.ᜀ* flags) {
		*(int*)flags = (int)(*(uint*)flags & 4294966847U);
	}

	internal static unsafe ᝤ.ᜀ* Zero(ᝤ.ᜀ* flags) {
		*(int*)flags = 0;
		return flags;
	}

	internal static unsafe ᝤ.ᜀ* Assign(ᝤ.ᜀ* flags, uint* value) {
		*(int*)flags = (int)(*value);
		return flags;
	}

	internal static unsafe ᝤ.ᜀ* AndAssign(ᝤ.ᜀ* flags, uint* value) {
		*(int*)flags = (int)(*(uint*)flags & *value);
		return flags;
	}

	internal static unsafe ᝤ.ᜀ* OrAssign(ᝤ.ᜀ* flags, uint* value) {
		*(int*)flags = (int)(*(uint*)flags | *value);
		return flags;
	}

	/// <summary>
	/// Mixing int and uint widens to long, and the cast to uint keeps the low 32 bits, which are
	/// the plain bitwise AND.
	/// </summary>
	internal static unsafe uint And(ᝤ.ᜀ* flags, uint* value) {
		return (uint)(*(int*)flags & *value);
	}

	/// <summary>
	/// The ᝤ.ᜁ getters cover bits 0 through 7 of the word, one method per bit.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit0(ᝤ.ᜁ* flags) {
		return (*(uint*)flags & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit1(ᝤ.ᜁ* flags) {
		return (*(uint*)flags >> 1 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit2(ᝤ.ᜁ* flags) {
		return (*(uint*)flags >> 2 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit3(ᝤ.ᜁ* flags) {
		return (*(uint*)flags >> 3 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit4(ᝤ.ᜁ* flags) {
		return (*(uint*)flags >> 4 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit5(ᝤ.ᜁ* flags) {
		return (*(uint*)flags >> 5 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit6(ᝤ.ᜁ* flags) {
		return (*(uint*)flags >> 6 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit7(ᝤ.ᜁ* flags) {
		return (*(uint*)flags >> 7 & 1U) != 0U;
	}

	internal static unsafe void SetBit0(ᝤ.ᜁ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967294U) | (value ? 1 : 0);
	}

	internal static unsafe void SetBit3(ᝤ.ᜁ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967287U) | (int)((value ? 1U : 0U) << 3);
	}

	internal static unsafe void SetBit4(ᝤ.ᜁ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967279U) | (int)((value ? 1U : 0U) << 4);
	}

	internal static unsafe void SetBit6(ᝤ.ᜁ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967231U) | (int)((value ? 1U : 0U) << 6);
	}

	internal static unsafe void SetBit7(ᝤ.ᜁ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967167U) | (int)((value ? 1U : 0U) << 7);
	}

	/// <summary>
	/// ORs in 12 (bits 2 and 3) without clearing anything, so bits already set stay set and
	/// HasBits2Or3 is true afterwards.
	/// </summary>
	internal static unsafe void SetBits2And3(ᝤ.ᜁ* flags) {
		*(int*)flags |= 12;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool HasBits2Or3(ᝤ.ᜁ* flags) {
		return (*(uint*)flags & 12U) != 0U;
	}

	/// <summary>
	/// 60 is 4 + 8 + 16 + 32, that is bits 2 to 5. HasBits2To5 tests the same mask.
	/// </summary>
	internal static unsafe void SetBits2To5(ᝤ.ᜁ* flags) {
		*(int*)flags |= 60;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool HasBits2To5(ᝤ.ᜁ* flags) {
		return (*(uint*)flags & 60U) != 0U;
	}

	/// <summary>
	/// 78 is 2 + 4 + 8 + 64, that is bits 1 to 3 and bit 6. Bits 0, 4 and 5 keep their values.
	/// </summary>
	internal static unsafe void SetBits1To3And6(ᝤ.ᜁ* flags) {
		*(int*)flags |= 78;
	}

	/// <summary>
	/// 3 sets bits 0 and 1 together and leaves every other bit as it was.
	/// </summary>
	internal static unsafe void SetBits0And1(ᝤ.ᜁ* flags) {
		*(int*)flags |= 3;
	}

	internal static unsafe ᝤ.ᜁ* Zero(ᝤ.ᜁ* flags) {
		*(int*)flags = 0;
		return flags;
	}

	/// <summary>
	/// The by-value and by-pointer Assign store the same word, and the pointer form reads *value
	/// once.
	/// </summary>
	internal static unsafe ᝤ.ᜁ* Assign(ᝤ.ᜁ* flags, uint value) {
		*(int*)flags = (int)value;
		return flags;
	}

	internal static unsafe ᝤ.ᜁ* Assign(ᝤ.ᜁ* flags, uint* value) {
		*(int*)flags = (int)(*value);
		return flags;
	}

	internal static unsafe ᝤ.ᜁ* OrAssign(ᝤ.ᜁ* flags, ᝤ.ᜁ* other) {
		*(int*)flags |= *(int*)other;
		return flags;
	}

	internal static unsafe ᝤ.ᜁ* OrAssign(ᝤ.ᜁ* flags, uint* value) {
		*(int*)flags |= *(int*)value;
		return flags;
	}

	internal static unsafe uint And(ᝤ.ᜁ* flags, uint* value) {
		return (uint)(*(int*)flags & *(int*)value);
	}

	/// <summary>
	/// AreEqual and AreNotEqual both compare the full word with *value, so for the same inputs one
	/// is always the negation of the other.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool AreEqual(ᝤ.ᜁ* flags, uint* value) {
		return *(uint*)flags == *value;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool AreNotEqual(ᝤ.ᜁ* flags, uint* value) {
		return *(uint*)flags != *value;
	}

	/// <summary>
	/// Only bit 15 (32768) of the value from GetKeyState(17) is tested, and the lower bits are ignored.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool IsControlKeyDown() {
		return (GetKeyState(17) & 32768U) != 0U;
	}

	/// <summary>
	/// Same test as IsControlKeyDown, applied to GetKeyState(16).
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool IsShiftKeyDown() {
		return (GetKeyState(16) & 32768U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit4(ae* flags) {
		return (*(uint*)flags >> 4 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit6(ae* flags) {
		return (*(uint*)flags >> 6 & 1U) != 0U;
	}

	/// <summary>
	/// Bit 13 lies between bit 11 and bit 14 but is not in the masks used by HasBit11AndBits8Or14.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit13(ae* flags) {
		return (*(uint*)flags >> 13 & 1U) != 0U;
	}

	/// <summary>
	/// Copies the whole 32-bit word from other, as the by-value af overload does from a uint.
	/// </summary>
	internal static unsafe af* Assign(af* flags, af* other) {
		*(int*)flags = *(int*)other;
		return flags;
	}

	internal static unsafe void SetBit1(ah.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967293U) | (int)((value ? 1U : 0U) << 1);
	}

	internal static unsafe void SetBit2(an.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value) {
		*(int*)flags = (int)(*(uint*)flags & 4294967291U) | (int)((value ? 1U : 0U) << 2);
	}

	/// <summary>
	/// The &amp;= reads *value as int, so any bit cleared in *value is cleared in flags and no bit
	/// is ever set.
	/// </summary>
	internal static unsafe an.ᜀ* AndAssign(an.ᜀ* flags, uint* value) {
		*(int*)flags &= *(int*)value;
		return flags;
	}

	/// <summary>
	/// Zeroes 36 bytes for ᝠ, and Construct below depends on this size.
	/// </summary>
	internal static unsafe void Clear(ᝠ* data) {
		FillMemory(data, 0, 36UL);
	}

	internal static unsafe ᝠ* Construct(ᝠ* data) {
		Clear(data);
		return data;
	}

	internal static unsafe void Destroy(ᝠ* data) {
	}

	/// <summary>
	/// These read bits 0 to 2 of the ᝢ.ᜁ word with the same shift-and-mask test as the other
	/// getters.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit0(ᝢ.ᜁ* flags) {
		return (*(uint*)flags & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit1(ᝢ.ᜁ* flags) {
		return (*(uint*)flags >> 1 & 1U) != 0U;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool GetBit2(ᝢ.ᜁ* flags) {
		return (*(uint*)flags >> 2 & 1U) != 0U;
	}
}
