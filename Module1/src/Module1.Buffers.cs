/*
 * Static helpers that work on raw pointers, treating the first four bytes of each flag value as
 * one 32-bit word. Bit getters, setters, masks, assignments and comparisons change that word in
 * place and return the same pointer, so calls can be chained. The ai, ak and am records follow a
 * fixed lifecycle: Construct zeroes a record, Release hands its leading 64-bit field to
 * ReleaseHandle and then zeroes it, MoveFrom releases the target, copies the source in and clears
 * the source, and CopyFrom copies but zeroes the target's leading field. A shared PrivateHeap
 * handle links the heap helpers: nothing is freed or validated until CreatePrivateHeap has made a
 * heap.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

partial class Module1
{
    internal static unsafe void SetBit6(ᜤ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        // Clears bit 6 (0x40) and writes value into it, keeping all other bits. Example: 0x41 with
        // false gives 0x01, and 0x01 with true gives 0x41.
        *(int*)flags = (int)(*(uint*)flags & ~0x40u | (value ? 1u : 0u) << 6);
    }

    /// <summary>
    /// Same clear-then-OR pattern as SetBit6, on bit 7 (0x80). Example: 0x01 with true gives 0x81,
    /// and 0x81 with false gives 0x01. Other bits are kept.
    /// </summary>
    internal static unsafe void SetBit7(ᜤ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x80u | (value ? 1u : 0u) << 7);
    }

    /// <summary>
    /// Mask 5 is bits 0 and 2; true when either is set. ClearBits0And2 clears the same two bits.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HasBits0Or2(ᜤ* flags)
    {
        // Example: 0x04 gives true because bit 2 is set. 0x0A gives false because only bits 1 and
        // 3 are set.
        return (*(int*)flags & 5u) != 0;
    }

    /// <summary>
    /// Mask 10 is bits 1 and 3; true when either is set. ClearBits1And3 clears the same two bits.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HasBits1Or3(ᜤ* flags)
    {
        // Example: 0x08 gives true. 0x05 gives false, since mask 10 has no bit in common with bits
        // 0 and 2.
        return (*(int*)flags & 10u) != 0;
    }

    /// <summary>
    /// Mask 1312 (0x520) is bits 5, 8 and 10. Unlike HasBits4Or5Or8Or10, bit 4 is not tested.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HasBits5Or8Or10(ᜤ* flags)
    {
        return (*(int*)flags & 1312u) != 0;
    }

    /// <summary>
    /// Mask 1328 (0x530) is bits 4, 5, 8 and 10, the same bits ClearBits4And5And8And10 clears.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HasBits4Or5Or8Or10(ᜤ* flags)
    {
        return (*(int*)flags & 1328u) != 0;
    }

    /// <summary>
    /// Mask 704 (0x2C0) is bits 6, 7 and 9, the same bits ClearBits6And7And9 clears.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HasBits6Or7Or9(ᜤ* flags)
    {
        return (*(int*)flags & 704u) != 0;
    }

    /// <summary>
    /// Clears bits 0 and 2, the bits HasBits0Or2 tests.
    /// </summary>
    internal static unsafe void ClearBits0And2(ᜤ* flags)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x5u);
    }

    /// <summary>
    /// Clears bits 1 and 3, the bits HasBits1Or3 tests.
    /// </summary>
    internal static unsafe void ClearBits1And3(ᜤ* flags)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0xau);
    }

    /// <summary>
    /// Clears bits 4, 5, 8 and 10, the bits HasBits4Or5Or8Or10 tests.
    /// </summary>
    internal static unsafe void ClearBits4And5And8And10(ᜤ* flags)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x530u);
    }

    /// <summary>
    /// Clears bits 6, 7 and 9, the bits HasBits6Or7Or9 tests.
    /// </summary>
    internal static unsafe void ClearBits6And7And9(ᜤ* flags)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x2c0u);
    }

    /// <summary>
    /// Copies the whole 32-bit word from other, including bits that no accessor here names.
    /// Returning flags lets the call be used like an assignment expression.
    /// </summary>
    internal static unsafe ᜤ* Assign(ᜤ* flags, ᜤ* other)
    {
        *(int*)flags = *(int*)other;
        return flags;
    }

    /// <summary>
    /// Same as the overload above, but the source is a plain uint reached through a pointer rather
    /// than another flag value.
    /// </summary>
    internal static unsafe ᜤ* Assign(ᜤ* flags, uint* value)
    {
        *(int*)flags = *(int*)value;
        return flags;
    }

    /// <summary>
    /// Keeps only the bits set in both words and writes the result back. Example: 0x530 with mask
    /// 0x0F0 leaves 0x030.
    /// </summary>
    internal static unsafe ᜤ* AndAssign(ᜤ* flags, uint* mask)
    {
        *(uint*)flags &= *(uint*)mask;
        return flags;
    }

    /// <summary>
    /// Adds the bits of other to flags in place. Bits already set stay set, so 0x41 OR 0x02 gives
    /// 0x43.
    /// </summary>
    internal static unsafe ᜤ* OrAssign(ᜤ* flags, ᜤ* other)
    {
        *(uint*)flags |= *(uint*)other;
        return flags;
    }

    /// <summary>
    /// Reads both words and writes neither. The result has a bit set wherever the two differ, so
    /// zero means equal. Example: 0x41 ^ 0x01 = 0x40.
    /// </summary>
    internal static unsafe uint Xor(ᜤ* flags, ᜤ* other)
    {
        return (uint)(*(int*)flags ^ *(int*)other);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AreEqual(ᜤ* flags, uint* value)
    {
        // Compares all 32 bits, so two values that differ only in an unnamed bit are still
        // unequal.
        return *(int*)flags == *(int*)value;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AreNotEqual(ᜤ* flags, ᜤ* other)
    {
        return *(int*)flags != *(int*)other;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AreNotEqual(ᜤ* flags, uint* value)
    {
        return *(int*)flags != *(int*)value;
    }

    internal static unsafe uint ToUInt32(ᜤ* flags)
    {
        // Returns the raw word unchanged. Negative int patterns come back as large unsigned
        // values.
        return *(uint*)flags;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit2(ᜦ.ᜀ* flags)
    {
        // Shifts bit 2 down to position 0 and masks it. Example: 0x04 gives true and 0x03 gives
        // false.
        return (*(uint*)flags >> 2 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit3(ᜦ.ᜀ* flags)
    {
        return (*(uint*)flags >> 3 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HasBits0And3(ᜦ.ᜀ* flags)
    {
        // Both bits must be set, unlike the HasBitsXOrY checks. Mask 9 is bits 0 and 3. Example:
        // 0x09 and 0x0B give true, while 0x08 and 0x01 give false.
        return (*(int*)flags & 9u) == 9u;
    }

    internal static unsafe uint And(ᜦ.ᜀ* flags, ᜦ.ᜀ* other)
    {
        // Returns the common bits without writing to either value. Compare with AndAssign, which
        // stores the result.
        return (uint)(*(int*)flags & *(int*)other);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AreEqual(ᜦ.ᜀ* flags, uint* value)
    {
        return *(int*)flags == *(int*)value;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit0(ᜦ.ᜁ* flags)
    {
        // Bit 0 needs no shift, so the word is masked with 1 directly.
        return (*(int*)flags & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit1(ᜦ.ᜁ* flags)
    {
        return (*(uint*)flags >> 1 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit2(ᜦ.ᜁ* flags)
    {
        return (*(uint*)flags >> 2 & 1u) != 0;
    }

    internal static unsafe void SetBit0(ᜦ.ᜁ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x1u | (value ? 1u : 0u));
    }

    internal static unsafe uint And(ᜦ.ᜁ* flags, uint* mask)
    {
        // Returns the masked word without storing it. Example: 0x07 with mask 0x05 gives 0x05.
        return (uint)(*(int*)flags & *(int*)mask);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AreNotEqual(ᜦ.ᜁ* flags, uint* value)
    {
        return *(int*)flags != *(int*)value;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit0(ᜧ.ᜀ* flags)
    {
        // The getters and setters for ᜧ.ᜀ cover bits 0 to 7 and 9, one bit each, using the same
        // shift-and-mask pattern as the other flag types.
        return (*(int*)flags & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit4(ᜧ.ᜀ* flags)
    {
        return (*(uint*)flags >> 4 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit5(ᜧ.ᜀ* flags)
    {
        return (*(uint*)flags >> 5 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit6(ᜧ.ᜀ* flags)
    {
        return (*(uint*)flags >> 6 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit7(ᜧ.ᜀ* flags)
    {
        return (*(uint*)flags >> 7 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit9(ᜧ.ᜀ* flags)
    {
        return (*(uint*)flags >> 9 & 1u) != 0;
    }

    internal static unsafe void SetBit0(ᜧ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x1u | (value ? 1u : 0u));
    }

    internal static unsafe void SetBit1(ᜧ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x2u | (value ? 1u : 0u) << 1);
    }

    internal static unsafe void SetBit3(ᜧ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x8u | (value ? 1u : 0u) << 3);
    }

    internal static unsafe void SetBit4(ᜧ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x10u | (value ? 1u : 0u) << 4);
    }

    internal static unsafe void SetBit5(ᜧ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x20u | (value ? 1u : 0u) << 5);
    }

    internal static unsafe void SetBit6(ᜧ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x40u | (value ? 1u : 0u) << 6);
    }

    internal static unsafe void SetBit7(ᜧ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x80u | (value ? 1u : 0u) << 7);
    }

    internal static unsafe void SetBit9(ᜧ.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x200u | (value ? 1u : 0u) << 9);
    }

    internal static unsafe ᜧ.ᜀ* AndAssign(ᜧ.ᜀ* flags, uint* mask)
    {
        *(uint*)flags &= *(uint*)mask;
        return flags;
    }

    internal static unsafe uint And(ᜧ.ᜀ* flags, uint* mask)
    {
        return (uint)(*(int*)flags & *(int*)mask);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit0(ᜧ.ᜁ* flags)
    {
        // Same bit 0 test as the other types. The ᜧ.ᜁ getters cover bits 0, 1, 3, 4 and 5.
        return (*(int*)flags & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit1(ᜧ.ᜁ* flags)
    {
        return (*(uint*)flags >> 1 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit3(ᜧ.ᜁ* flags)
    {
        return (*(uint*)flags >> 3 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit4(ᜧ.ᜁ* flags)
    {
        return (*(uint*)flags >> 4 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit5(ᜧ.ᜁ* flags)
    {
        return (*(uint*)flags >> 5 & 1u) != 0;
    }

    /// <summary>
    /// Takes the new value directly rather than through a pointer, unlike the other Assign
    /// overloads. The uint is stored as the same 32-bit pattern.
    /// </summary>
    internal static unsafe ᜧ.ᜁ* Assign(ᜧ.ᜁ* flags, uint value)
    {
        *(int*)flags = (int)value;
        return flags;
    }

    internal static unsafe ᜧ.ᜁ* Assign(ᜧ.ᜁ* flags, ᜧ.ᜁ* other)
    {
        *(int*)flags = *(int*)other;
        return flags;
    }

    internal static unsafe ᜧ.ᜁ* AndAssign(ᜧ.ᜁ* flags, uint* mask)
    {
        *(uint*)flags &= *(uint*)mask;
        return flags;
    }

    internal static unsafe ᜧ.ᜁ* OrAssign(ᜧ.ᜁ* flags, uint* mask)
    {
        *(uint*)flags |= *(uint*)mask;
        return flags;
    }

    internal static unsafe uint And(ᜧ.ᜁ* flags, uint* mask)
    {
        return (uint)(*(int*)flags & *(int*)mask);
    }

    internal static unsafe uint Or(ᜧ.ᜁ* flags, uint* mask)
    {
        // Returns the union without writing to flags, unlike OrAssign above.
        return (uint)(*(int*)flags | *(int*)mask);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AreNotEqual(ᜧ.ᜁ* flags, uint* value)
    {
        return *(int*)flags != *(int*)value;
    }

    internal static unsafe ᜦ.ᜁ* ᜁ(ᜦ.ᜁ* flags, ᜦ.ᜁ* other)
    {
        // ᜀ is called on other with false before other is passed to ᜀ(flags, other), the same
        // order that AssignWithBit0 uses with SetBit0.
        ᜀ(other, false);
        ᜀ(flags, other);
        return flags;
    }

    internal static unsafe ᜦ.ᜁ* AssignWithBit0(ᜦ.ᜁ* flags, ᜦ.ᜁ* other)
    {
        // SetBit0 writes into the caller's other as well, so after the call the source also has
        // bit 0 set, not only flags.
        SetBit0(other, true);
        ᜀ(flags, other);
        return flags;
    }

    internal static unsafe ᜦ.ᜁ* AssignWithoutBit0(ᜦ.ᜁ* flags, ᜦ.ᜁ* other)
    {
        // As in AssignWithBit0, other itself is changed here: its bit 0 stays cleared after the
        // call returns.
        SetBit0(other, false);
        ᜀ(flags, other);
        return flags;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit0(ᝄ* flags)
    {
        // The ᝄ accessors read bits 0 and 1 and set bits 1 and 2, each with the same
        // shift-and-mask form used above.
        return (*(int*)flags & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit1(ᝄ* flags)
    {
        return (*(uint*)flags >> 1 & 1u) != 0;
    }

    internal static unsafe void SetBit1(ᝄ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x2u | (value ? 1u : 0u) << 1);
    }

    internal static unsafe void SetBit2(ᝄ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x4u | (value ? 1u : 0u) << 2);
    }

    internal static unsafe ᝄ* Zero(ᝄ* flags)
    {
        *(int*)flags = 0;
        return flags;
    }

    internal static unsafe ᝄ* OrAssign(ᝄ* flags, uint* mask)
    {
        *(uint*)flags |= *(uint*)mask;
        return flags;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AreNotEqual(ᝄ* flags, uint* value)
    {
        return *(int*)flags != *(int*)value;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit6(ᜦ.ᜀ* flags)
    {
        return (*(uint*)flags >> 6 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool CreatePrivateHeap(ulong initialSize)
    {
        // A heap is created only once. A second call returns true without making a new heap and
        // ignores initialSize.
        if (PrivateHeap == null)
        {
            // Options 0 and a maximum size of 0 ask HeapCreate for a growable heap. On failure it
            // returns null, PrivateHeap stays null, and a later call tries again.
            PrivateHeap = HeapCreate(0u, initialSize, 0ul);
        }

        // The result reports whether a heap exists now, whether it came from this call or from an
        // earlier one.
        return PrivateHeap != null;
    }

    /// <summary>
    /// Destroys the heap and sets PrivateHeap to null so a later CreatePrivateHeap can create a new
    /// one. Does nothing when there is no heap, so a second call is harmless. Until
    /// CreatePrivateHeap runs again, FreeFromPrivateHeap ignores its block and
    /// ValidatePrivateHeapBlock returns false.
    /// </summary>
    internal static unsafe void DestroyPrivateHeap()
    {
        if (PrivateHeap != null)
        {
            HeapDestroy(PrivateHeap);
            PrivateHeap = null;
        }
    }

    internal static unsafe void FreeFromPrivateHeap(void* block)
    {
        // Null blocks are skipped. With no heap the block is left alone, so a block freed after
        // DestroyPrivateHeap is not passed to HeapFree.
        if ((block != null) && (PrivateHeap != null))
        {
            HeapFree(PrivateHeap, 0u, block);
        }
    }

    /// <summary>
    /// Returns false without touching block when there is no heap; otherwise true only when
    /// HeapValidate(PrivateHeap, 0, block) returns nonzero.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool ValidatePrivateHeapBlock(void* block)
    {
        return PrivateHeap != null && HeapValidate(PrivateHeap, 0u, block) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool ᜂ(void* block, ulong size)
    {
        // Forwards block and size to ᜁ unchanged and returns its result.
        return ᜁ(block, size);
    }

    [SpecialName]
    internal static unsafe ae* CopyFrom(ae* target, ae* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    [SpecialName]
    internal static unsafe af* CopyFrom(af* target, af* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    internal static unsafe ag.ᜀ* Zero(ag.ᜀ* flags)
    {
        *(int*)flags = 0;
        return flags;
    }

    internal static unsafe ah.ᜀ* Zero(ah.ᜀ* flags)
    {
        *(int*)flags = 0;
        return flags;
    }

    /// <summary>
    /// The count 32 here matches the one used by CopyFrom and MoveFrom(ai*, ai*), so all three must
    /// change together if ai changes size.
    /// </summary>
    internal static unsafe void Clear(ai* buffer)
    {
        FillMemory(buffer, 0, 32ul);
    }

    /// <summary>
    /// The leading 64-bit field is read and passed to ReleaseHandle before Clear(buffer) runs.
    /// Swapping the two calls would pass whatever Clear(buffer) leaves in that field instead.
    /// </summary>
    internal static unsafe void Release(ai* buffer)
    {
        ReleaseHandle(*(long*)buffer);
        Clear(buffer);
    }

    /// <summary>
    /// Zeroes the record without calling ReleaseHandle. Use it only on fresh memory: on a live
    /// record, its leading field would be dropped without being passed on.
    /// </summary>
    internal static unsafe ai* Construct(ai* buffer)
    {
        Clear(buffer);
        return buffer;
    }

    internal static unsafe void Destroy(ai* buffer)
    {
        // Because Release zeroes the record, a second Destroy passes 0 to ReleaseHandle rather
        // than the old value.
        Release(buffer);
    }

    internal static unsafe ai* Assign(ai* buffer, ai* source)
    {
        // This is a move, not a copy: after the call, source is all zero and target's earlier
        // leading field has gone through ReleaseHandle.
        MoveFrom(buffer, source);
        return buffer;
    }

    /// <summary>
    /// The count 32 here matches CopyFrom and MoveFrom(ak*, ak*); keep them in step.
    /// </summary>
    internal static unsafe void Clear(ak* buffer)
    {
        FillMemory(buffer, 0, 32ul);
    }

    internal static unsafe void Release(ak* buffer)
    {
        // Same order as Release(ai*): the leading field is handed off before Clear zeroes the 32
        // bytes.
        ReleaseHandle(*(long*)buffer);
        Clear(buffer);
    }

    internal static unsafe ak* Construct(ak* buffer)
    {
        Clear(buffer);
        return buffer;
    }

    internal static unsafe void Destroy(ak* buffer)
    {
        Release(buffer);
    }

    internal static unsafe ak* Assign(ak* buffer, ak* source)
    {
        MoveFrom(buffer, source);
        return buffer;
    }

    internal static unsafe al* ql(al* buffer, al* source)
    {
        // Passes both pointers to ᜀ and returns buffer, in the chaining form used by the Assign
        // helpers.
        ᜀ(buffer, source);
        return buffer;
    }

    /// <summary>
    /// The count 36 here matches CopyFrom and MoveFrom(am*, am*); keep them in step.
    /// </summary>
    internal static unsafe void Clear(am* buffer)
    {
        FillMemory(buffer, 0, 36ul);
    }

    internal static unsafe void Release(am* buffer)
    {
        // Same order as the ai and ak versions: ReleaseHandle gets the old leading field first,
        // then all 36 bytes are zeroed.
        ReleaseHandle(*(long*)buffer);
        Clear(buffer);
    }

    internal static unsafe am* Construct(am* buffer)
    {
        Clear(buffer);
        return buffer;
    }

    internal static unsafe void Destroy(am* buffer)
    {
        Release(buffer);
    }

    internal static unsafe am* Assign(am* buffer, am* source)
    {
        // Moves rather than copies, as with ai and ak, so source is left zeroed.
        MoveFrom(buffer, source);
        return buffer;
    }

    internal static unsafe an.ᜀ* Zero(an.ᜀ* flags)
    {
        *(int*)flags = 0;
        return flags;
    }

    [SpecialName]
    internal static unsafe an.ᜀ* Assign(an.ᜀ* target, an.ᜀ* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    internal static unsafe void Clear(an* buffer)
    {
        // No Release for an is shown here. This only zeroes the 266 bytes and calls nothing else.
        FillMemory(buffer, 0, 266ul);
    }

    [SpecialName]
    internal static unsafe ᝤ.ᜁ* Assign(ᝤ.ᜁ* target, ᝤ.ᜁ* source)
    {
        *(uint*)target = *(uint*)source;
        return target;
    }

    internal static unsafe void ᜁ(ᜂ* target, c* source, int length)
    {
        // Passes target, source and length straight to qx.
        qx(target, source, length);
    }

    internal static unsafe ae* Assign(ae* flags, uint value)
    {
        *(int*)flags = (int)value;
        return flags;
    }

    internal static unsafe uint And(ae* flags, uint* mask)
    {
        // Masks the ae word without storing the result.
        return (uint)(*(int*)flags & *(int*)mask);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AreEqual(ae* flags, uint* value)
    {
        return *(int*)flags == *(int*)value;
    }

    internal static unsafe void CopyFrom(ai* target, ai* source)
    {
        // When target and source are the same record nothing happens, so its leading field is not
        // zeroed.
        if (target != source)
        {
            // Unlike MoveFrom, target is not released first, so its old leading field is
            // overwritten without reaching ReleaseHandle.
            CopyMemory(target, source, 32ul);
            *(long*)target = 0;
        }
    }

    /// <summary>
    /// Same as CopyFrom(ai*, ai*): the target's leading 64-bit field is zeroed after the copy, and nothing happens
    /// when both are the same record.
    /// </summary>
    internal static unsafe void CopyFrom(ak* target, ak* source)
    {
        if (target != source)
        {
            CopyMemory(target, source, 32ul);
            *(long*)target = 0;
        }
    }

    /// <summary>
    /// Same as CopyFrom(ai*, ai*) but with the count 36; nothing happens when both are the same record.
    /// </summary>
    internal static unsafe void CopyFrom(am* target, am* source)
    {
        if (target != source)
        {
            CopyMemory(target, source, 36ul);
            *(long*)target = 0;
        }
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit4(an.ᜀ* flags)
    {
        // Bits 1, 3, 4 and 5 of an.ᜀ each have getters. Only bits 1 and 3 have setters.
        return (*(uint*)flags >> 4 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit5(an.ᜀ* flags)
    {
        return (*(uint*)flags >> 5 & 1u) != 0;
    }

    internal static unsafe void ᜀ(ᝩ* instance)
    {
        // Forwards instance unchanged to the single-argument ᜁ.
        ᜁ(instance);
    }

    internal static unsafe void ᜀ(ᝩ* instance, c* source, int length)
    {
        // Reads the leading 64-bit field of instance and passes that value, not the pointer, as
        // the first argument to ᜁ.
        ᜁ(*(long*)instance, source, length);
    }

    /// <summary>
    /// Destroy(instance) always runs, and runs first. Only bit 0 of options decides whether
    /// Free((void*)instance) follows; the other bits are ignored. The same pointer is returned either
    /// way.
    /// </summary>
    internal static unsafe void* DeletingDestroy(ᝤ* instance, uint options)
    {
        Destroy(instance);
        if ((options & 1u) != 0u)
        {
            Free((void*)instance);
        }

        return instance;
    }

    /// <summary>
    /// Moves source into target. The self-check matters: if target were source, Release(target) would
    /// reset the record and the copy would bring nothing back. Target goes through Release first, so its
    /// old leading 64-bit field is passed on before the copy overwrites it. Source is reset last,
    /// so afterwards only target holds those contents.
    /// </summary>
    internal static unsafe void MoveFrom(ai* target, ai* source)
    {
        if (target != source)
        {
            Release(target);
            CopyMemory(target, source, 32ul);
            Clear(source);
        }
    }

    internal static unsafe void MoveFrom(ak* target, ak* source)
    {
        // Same self-check and order as MoveFrom(ai*, ai*), with 32 bytes.
        if (target != source)
        {
            Release(target);
            CopyMemory(target, source, 32ul);
            Clear(source);
        }
    }

    internal static unsafe void MoveFrom(am* target, am* source)
    {
        if (target != source)
        {
            // Same as the ai version but with 36 bytes: release target, copy, then clear source.
            Release(target);
            CopyMemory(target, source, 36ul);
            Clear(source);
        }
    }

    internal static unsafe void Increment(ab* counter)
    {
        *(int*)counter = *(int*)counter + 1;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit7(ae* flags)
    {
        // Bit 7 of the ae word. Example: 0x80 gives true and 0x7F gives false.
        return (*(uint*)flags >> 7 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HasBit12AndBits8Or14(ae* flags)
    {
        // Bit 12 must be set, and mask 16640 (0x4100) also needs bit 8 or bit 14. Example: 0x1100
        // gives true, while 0x1000 and 0x0100 give false. When bit 12 is clear, the second test
        // does not run.
        return (((*(uint*)flags >> 12 & 1u) != 0) && ((*(int*)flags & 16640u) != 0));
    }

    internal static unsafe af* Zero(af* flags)
    {
        *(int*)flags = 0;
        return flags;
    }

    internal static unsafe af* Assign(af* flags, uint* value)
    {
        *(int*)flags = *(int*)value;
        return flags;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AreEqual(af* flags, uint* value)
    {
        // Compares the full af word, so every bit must match.
        return *(int*)flags == *(int*)value;
    }

    internal static unsafe ag.ᜀ* OrAssign(ag.ᜀ* flags, uint* mask)
    {
        *(uint*)flags |= *(uint*)mask;
        return flags;
    }

    internal static unsafe uint And(ag.ᜀ* flags, uint* mask)
    {
        return (uint)(*(int*)flags & *(int*)mask);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit1(an.ᜀ* flags)
    {
        // Bit 1 of an.ᜀ. Example: 0x02 gives true and 0x05 gives false.
        return (*(uint*)flags >> 1 & 1u) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit3(an.ᜀ* flags)
    {
        return (*(uint*)flags >> 3 & 1u) != 0;
    }

    internal static unsafe void SetBit1(an.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x2u | (value ? 1u : 0u) << 1);
    }

    internal static unsafe void SetBit3(an.ᜀ* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = (int)(*(uint*)flags & ~0x8u | (value ? 1u : 0u) << 3);
    }
}
