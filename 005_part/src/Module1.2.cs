partial class Module1
{    internal static unsafe void ᜅ(ᜤ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        // Clears bit 6 (0x40) and writes value into it, keeping all other bits. enable is always
        // true, so value alone decides. Example: 0x41 with false gives 0x01, and 0x01 with true
        // gives 0x41.
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x40u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 6));
    }

    /// <summary>
    /// Same pattern as the method above, for bit 7 (0x80).
    /// </summary>
    internal static unsafe void ᜆ(ᜤ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x80u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 7));
    }

    /// <summary>
    /// Mask 5 is bits 0 and 2; true when either is set. mh clears the same two bits.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool oi(ᜤ* flags)
    {
        global::System.Boolean isSet = (*(global::System.Int32*)flags & 5u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Mask 10 is bits 1 and 3; true when either is set. oj clears the same two bits.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ok(ᜤ* flags)
    {
        global::System.Boolean isSet = (*(global::System.Int32*)flags & 10u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Mask 1312 (0x520) is bits 5, 8 and 10. Unlike op, bit 4 is not tested.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool om(ᜤ* flags)
    {
        global::System.Boolean isSet = (*(global::System.Int32*)flags & 1312u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Mask 1328 (0x530) is bits 4, 5, 8 and 10, the same bits ol clears.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool op(ᜤ* flags)
    {
        global::System.Boolean isSet = (*(global::System.Int32*)flags & 1328u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Mask 704 (0x2C0) is bits 6, 7 and 9, the same bits oo clears.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool oq(ᜤ* flags)
    {
        global::System.Boolean isSet = (*(global::System.Int32*)flags & 704u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Clears bits 0 and 2, the bits oi tests.
    /// </summary>
    internal static unsafe void mh(ᜤ* flags)
    {
        *(global::System.Int32*)flags = ((global::System.Int32)((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x5u))));
    }

    /// <summary>
    /// Clears bits 1 and 3, the bits ok tests.
    /// </summary>
    internal static unsafe void oj(ᜤ* flags)
    {
        *(global::System.Int32*)flags = ((global::System.Int32)((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0xau))));
    }

    /// <summary>
    /// Clears bits 4, 5, 8 and 10, the bits op tests.
    /// </summary>
    internal static unsafe void ol(ᜤ* flags)
    {
        *(global::System.Int32*)flags = ((global::System.Int32)((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x530u))));
    }

    /// <summary>
    /// Clears bits 6, 7 and 9, the bits oq tests.
    /// </summary>
    internal static unsafe void oo(ᜤ* flags)
    {
        *(global::System.Int32*)flags = ((global::System.Int32)((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x2c0u))));
    }

    /// <summary>
    /// Copies the whole word and returns flags so calls can be chained.
    /// </summary>
    internal static unsafe ᜤ* mj(ᜤ* flags, ᜤ* other)
    {
        *(global::System.Int32*)flags = *(global::System.Int32*)other;
        ᜤ* result = flags;
        return result;
    }

    internal static unsafe ᜤ* ni(ᜤ* flags, global::System.UInt32* value)
    {
        *(global::System.Int32*)flags = *(global::System.Int32*)value;
        ᜤ* result = flags;
        return result;
    }

    /// <summary>
    /// ANDs mask into flags in place: every bit clear in mask is cleared. Returns flags for
    /// chaining.
    /// </summary>
    internal static unsafe ᜤ* ᜁ(ᜤ* flags, global::System.UInt32* mask)
    {
        *(global::System.UInt32*)flags &= *(global::System.UInt32*)mask;
        ᜤ* result = flags;
        return result;
    }

    /// <summary>
    /// ORs other into flags in place; bits already set stay set.
    /// </summary>
    internal static unsafe ᜤ* ᜁ(ᜤ* flags, ᜤ* other)
    {
        *(global::System.UInt32*)flags |= *(global::System.UInt32*)other;
        ᜤ* result = flags;
        return result;
    }

    /// <summary>
    /// XOR of the two words: zero means they are equal; otherwise each set bit marks a position
    /// where they differ. Example: 0x5 and 0x4 give 0x1.
    /// </summary>
    internal static unsafe global::System.UInt32 mk(ᜤ* flags, ᜤ* other)
    {
        global::System.UInt32 result = (global::System.UInt32)(*(global::System.Int32*)flags ^ *(global::System.Int32*)other);
        return result;
    }

    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool nj(ᜤ* flags, global::System.UInt32* value)
    {
        global::System.Boolean result = *(global::System.Int32*)flags == *(global::System.Int32*)value;
        return result;
    }

    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ml(ᜤ* flags, ᜤ* other)
    {
        global::System.Boolean result = *(global::System.Int32*)flags != *(global::System.Int32*)other;
        return result;
    }

    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool os(ᜤ* flags, global::System.UInt32* value)
    {
        global::System.Boolean result = *(global::System.Int32*)flags != *(global::System.Int32*)value;
        return result;
    }

    /// <summary>
    /// Reinterprets the word as unsigned, so a word with bit 31 set comes back above Int32.MaxValue
    /// instead of negative.
    /// </summary>
    internal static unsafe global::System.UInt32 mi(ᜤ* flags)
    {
        global::System.UInt32 value = (global::System.UInt32)*(global::System.Int32*)flags;
        return value;
    }

    /// <summary>
    /// Reads bit 2. The word is cast to unsigned before the shift.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜄ(ᜦ.ᜀ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 2) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 3.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜅ(ᜦ.ᜀ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 3) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Needs bits 0 and 3 both set (mask 9). Comparing with 9 rather than with zero is what rejects
    /// a word with only one of them: 0x1 or 0x8 alone gives false, 0x9 gives true.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool mn(ᜦ.ᜀ* flags)
    {
        global::System.Boolean isSet = (*(global::System.Int32*)flags & 9u) == 9u;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Returns the AND of the two words; neither record is written.
    /// </summary>
    internal static unsafe global::System.UInt32 mp(ᜦ.ᜀ* flags, ᜦ.ᜀ* other)
    {
        global::System.UInt32 result = (global::System.UInt32)(*(global::System.Int32*)flags & *(global::System.Int32*)other);
        return result;
    }

    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool nn(ᜦ.ᜀ* flags, global::System.UInt32* value)
    {
        global::System.Boolean result = *(global::System.Int32*)flags == *(global::System.Int32*)value;
        return result;
    }

    /// <summary>
    /// Reads bit 0.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool no(ᜦ.ᜁ* flags)
    {
        global::System.Boolean isSet = (*(global::System.Int32*)flags & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 1.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜁ(ᜦ.ᜁ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 1) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 2.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜂ(ᜦ.ᜁ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 2) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Writes value into bit 0 only; bits 1 and 2 read above keep their values.
    /// </summary>
    internal static unsafe void ᜁ(ᜦ.ᜁ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x1u))) | (global::System.UInt32)((value && enable) ? 1u : 0u));
    }

    /// <summary>
    /// Returns flags AND mask; flags is not written.
    /// </summary>
    internal static unsafe global::System.UInt32 mu(ᜦ.ᜁ* flags, global::System.UInt32* mask)
    {
        global::System.UInt32 result = (global::System.UInt32)(*(global::System.Int32*)flags & *(global::System.Int32*)mask);
        return result;
    }

    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜁ(ᜦ.ᜁ* flags, global::System.UInt32* value)
    {
        global::System.Boolean result = *(global::System.Int32*)flags != *(global::System.Int32*)value;
        return result;
    }

    /// <summary>
    /// Reads bit 0.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜃ(ᜧ.ᜀ* flags)
    {
        global::System.Boolean isSet = (*(global::System.Int32*)flags & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 4.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜄ(ᜧ.ᜀ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 4) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 5.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜅ(ᜧ.ᜀ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 5) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 6.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜆ(ᜧ.ᜀ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 6) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 7.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜇ(ᜧ.ᜀ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 7) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 9.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜈ(ᜧ.ᜀ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 9) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Writes value into bit 0; same clear-then-set pattern as above.
    /// </summary>
    internal static unsafe void ᜂ(ᜧ.ᜀ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x1u))) | (global::System.UInt32)((value && enable) ? 1u : 0u));
    }

    /// <summary>
    /// Writes bit 1.
    /// </summary>
    internal static unsafe void ᜃ(ᜧ.ᜀ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x2u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 1));
    }

    /// <summary>
    /// Writes bit 3.
    /// </summary>
    internal static unsafe void ᜄ(ᜧ.ᜀ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x8u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 3));
    }

    /// <summary>
    /// Writes bit 4.
    /// </summary>
    internal static unsafe void ᜅ(ᜧ.ᜀ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x10u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 4));
    }

    /// <summary>
    /// Writes bit 5.
    /// </summary>
    internal static unsafe void ᜆ(ᜧ.ᜀ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x20u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 5));
    }

    /// <summary>
    /// Writes bit 6.
    /// </summary>
    internal static unsafe void ᜇ(ᜧ.ᜀ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x40u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 6));
    }

    /// <summary>
    /// Writes bit 7.
    /// </summary>
    internal static unsafe void ᜈ(ᜧ.ᜀ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x80u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 7));
    }

    /// <summary>
    /// Writes bit 9.
    /// </summary>
    internal static unsafe void ᜉ(ᜧ.ᜀ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x200u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 9));
    }

    /// <summary>
    /// ANDs mask into flags in place and returns flags.
    /// </summary>
    internal static unsafe ᜧ.ᜀ* ᜁ(ᜧ.ᜀ* flags, global::System.UInt32* mask)
    {
        *(global::System.UInt32*)flags &= *(global::System.UInt32*)mask;
        ᜧ.ᜀ* result = flags;
        return result;
    }

    /// <summary>
    /// Returns flags AND mask; flags is not written.
    /// </summary>
    internal static unsafe global::System.UInt32 nq(ᜧ.ᜀ* flags, global::System.UInt32* mask)
    {
        global::System.UInt32 result = (global::System.UInt32)(*(global::System.Int32*)flags & *(global::System.Int32*)mask);
        return result;
    }

    /// <summary>
    /// Reads bit 0.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜅ(ᜧ.ᜁ* flags)
    {
        global::System.Boolean isSet = (*(global::System.Int32*)flags & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 1.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜆ(ᜧ.ᜁ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 1) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 3.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜇ(ᜧ.ᜁ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 3) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 4.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜈ(ᜧ.ᜁ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 4) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 5.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜉ(ᜧ.ᜁ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 5) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    internal static unsafe ᜧ.ᜁ* ᜀ(ᜧ.ᜁ* flags, global::System.UInt32 value)
    {
        *(global::System.Int32*)flags = (global::System.Int32)value;
        return flags;
    }

    internal static unsafe ᜧ.ᜁ* na(ᜧ.ᜁ* flags, ᜧ.ᜁ* other)
    {
        *(global::System.Int32*)flags = *(global::System.Int32*)other;
        ᜧ.ᜁ* result = flags;
        return result;
    }

    /// <summary>
    /// ANDs mask into flags in place and returns flags.
    /// </summary>
    internal static unsafe ᜧ.ᜁ* ᜁ(ᜧ.ᜁ* flags, global::System.UInt32* mask)
    {
        *(global::System.UInt32*)flags &= *(global::System.UInt32*)mask;
        ᜧ.ᜁ* result = flags;
        return result;
    }

    /// <summary>
    /// ORs mask into flags in place and returns flags.
    /// </summary>
    internal static unsafe ᜧ.ᜁ* ᜂ(ᜧ.ᜁ* flags, global::System.UInt32* mask)
    {
        *(global::System.UInt32*)flags |= *(global::System.UInt32*)mask;
        ᜧ.ᜁ* result = flags;
        return result;
    }

    /// <summary>
    /// Returns flags AND mask; flags is not written.
    /// </summary>
    internal static unsafe global::System.UInt32 nc(ᜧ.ᜁ* flags, global::System.UInt32* mask)
    {
        global::System.UInt32 result = (global::System.UInt32)(*(global::System.Int32*)flags & *(global::System.Int32*)mask);
        return result;
    }

    /// <summary>
    /// Returns flags OR mask without storing it; flags is unchanged.
    /// </summary>
    internal static unsafe global::System.UInt32 ot(ᜧ.ᜁ* flags, global::System.UInt32* mask)
    {
        global::System.UInt32 result = (global::System.UInt32)(*(global::System.Int32*)flags | *(global::System.Int32*)mask);
        return result;
    }

    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ou(ᜧ.ᜁ* flags, global::System.UInt32* value)
    {
        global::System.Boolean result = *(global::System.Int32*)flags != *(global::System.Int32*)value;
        return result;
    }

    /// <summary>
    /// other is changed in place by ᜀ(other, false) before it is passed on, so the caller's own
    /// record changes as well as flags.
    /// </summary>
    internal static unsafe ᜦ.ᜁ* ᜁ(ᜦ.ᜁ* flags, ᜦ.ᜁ* other)
    {
        ᜀ(other, false);
        ᜀ(flags, other);
        ᜦ.ᜁ* result = flags;
        return result;
    }

    /// <summary>
    /// Sets bit 0 of other in place before passing it on, so the caller's record changes too.
    /// </summary>
    internal static unsafe ᜦ.ᜁ* ᜂ(ᜦ.ᜁ* flags, ᜦ.ᜁ* other)
    {
        ᜁ(other, true);
        ᜀ(flags, other);
        ᜦ.ᜁ* result = flags;
        return result;
    }

    /// <summary>
    /// Clears bit 0 of other in place before passing it on, so the caller's record changes too.
    /// </summary>
    internal static unsafe ᜦ.ᜁ* ᜃ(ᜦ.ᜁ* flags, ᜦ.ᜁ* other)
    {
        ᜁ(other, false);
        ᜀ(flags, other);
        ᜦ.ᜁ* result = flags;
        return result;
    }

    /// <summary>
    /// Reads bit 0.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜀ(ᝄ* flags)
    {
        global::System.Boolean isSet = (*(global::System.Int32*)flags & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 1.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜁ(ᝄ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 1) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Writes value into bit 1, keeping the other bits.
    /// </summary>
    internal static unsafe void ᜀ(ᝄ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x2u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 1));
    }

    /// <summary>
    /// Writes value into bit 2, keeping the other bits.
    /// </summary>
    internal static unsafe void ᜁ(ᝄ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x4u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 2));
    }

    /// <summary>
    /// Clears every bit at once and returns flags for chaining.
    /// </summary>
    internal static unsafe ᝄ* pb(ᝄ* flags)
    {
        *(global::System.Int32*)flags = 0;
        return flags;
    }

    /// <summary>
    /// ORs mask into flags in place and returns flags.
    /// </summary>
    internal static unsafe ᝄ* ᜀ(ᝄ* flags, global::System.UInt32* mask)
    {
        *(global::System.UInt32*)flags |= *(global::System.UInt32*)mask;
        ᝄ* result = flags;
        return result;
    }

    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool pc(ᝄ* flags, global::System.UInt32* value)
    {
        global::System.Boolean result = *(global::System.Int32*)flags != *(global::System.Int32*)value;
        return result;
    }

    /// <summary>
    /// Reads bit 6.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜆ(ᜦ.ᜀ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 6) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Creates the private heap only when none exists. A second call keeps the existing heap and
    /// ignores initialSize. Returns true whenever a heap exists after the call, including one made
    /// by an earlier call.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool kz(global::System.UInt64 initialSize)
    {
        if (ei == null)
        {
            ei = ᜀ(0u, initialSize, 0ul);
        }

        global::System.Boolean created = ei != null;
        global::System.Boolean result = created;
        return result;
    }

    /// <summary>
    /// Destroys the heap and sets ei to null so a later kz can create a new one. Does nothing when
    /// there is no heap, so a second call is harmless. Until kz runs again, ᜁ(void*) ignores its
    /// block and la returns false.
    /// </summary>
    internal static unsafe void ᜀ()
    {
        if (ei != null)
        {
            ᜃ(ei);
            ei = null;
        }
    }

    /// <summary>
    /// A null block or a missing heap makes this a no-op, so null may be passed.
    /// </summary>
    internal static unsafe void ᜁ(void* block)
    {
        if ((block != null) && (ei != null))
        {
            xo(ei, 0u, block);
        }
    }

    /// <summary>
    /// Returns false without touching block when there is no heap; otherwise true only when ᜀ(ei,
    /// 0, block) returns nonzero.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool la(void* block)
    {
        global::System.Boolean succeeded = (ei != null) ? (ᜀ(ei, 0u, block) != 0) : false;
        global::System.Boolean result = succeeded;
        return result;
    }

    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜂ(void* block, global::System.UInt64 size)
    {
        global::System.Boolean result = ᜁ(block, size);
        return result;
    }

    /// <summary>
    /// Copies only the leading 32-bit word of source; anything after it in target is left as it
    /// was.
    /// </summary>
    [global::System.Runtime.CompilerServices.SpecialName]
    internal static unsafe ae* ᜀ(ae* target, ae* source)
    {
        *(global::System.Int32*)target = (global::System.Int32)*(global::System.Int32*)source;
        return target;
    }

    [global::System.Runtime.CompilerServices.SpecialName]
    internal static unsafe af* ᜀ(af* target, af* source)
    {
        *(global::System.Int32*)target = (global::System.Int32)*(global::System.Int32*)source;
        return target;
    }

    internal static unsafe ag.ᜀ* ᜀ(ag.ᜀ* flags)
    {
        *(global::System.Int32*)flags = 0;
        return flags;
    }

    internal static unsafe ah.ᜀ* ᜀ(ah.ᜀ* flags)
    {
        *(global::System.Int32*)flags = 0;
        return flags;
    }

    /// <summary>
    /// The count 32 here matches the one used by qi and ᜁ(ai*, ai*), so all three must change
    /// together if ai changes size.
    /// </summary>
    internal static unsafe void ᜀ(ai* buffer)
    {
        ᜀ(buffer, 0, 32ul);
    }

    /// <summary>
    /// The leading 64-bit field is read and passed to ᜁ before ᜀ(buffer) runs. Swapping the two
    /// calls would pass whatever ᜀ(buffer) leaves in that field instead.
    /// </summary>
    internal static unsafe void ᜁ(ai* buffer)
    {
        ᜁ(*(global::System.Int64*)buffer);
        ᜀ(buffer);
    }

    internal static unsafe ai* qh(ai* buffer)
    {
        ᜀ(buffer);
        return buffer;
    }

    internal static unsafe void ᜂ(ai* buffer)
    {
        ᜁ(buffer);
    }

    internal static unsafe ai* ᜀ(ai* buffer, ai* source)
    {
        ᜁ(buffer, source);
        ai* result = buffer;
        return result;
    }

    /// <summary>
    /// The count 32 here matches qk and ᜁ(ak*, ak*); keep them in step.
    /// </summary>
    internal static unsafe void ᜀ(ak* buffer)
    {
        ᜀ(buffer, 0, 32ul);
    }

    /// <summary>
    /// Same order as the ai overload: the leading 64-bit field is passed on before the reset.
    /// </summary>
    internal static unsafe void ᜁ(ak* buffer)
    {
        ᜁ(*(global::System.Int64*)buffer);
        ᜀ(buffer);
    }

    internal static unsafe ak* qj(ak* buffer)
    {
        ᜀ(buffer);
        return buffer;
    }

    internal static unsafe void ᜂ(ak* buffer)
    {
        ᜁ(buffer);
    }

    internal static unsafe ak* ᜀ(ak* buffer, ak* source)
    {
        ᜁ(buffer, source);
        ak* result = buffer;
        return result;
    }

    internal static unsafe al* ql(al* buffer, al* source)
    {
        ᜀ(buffer, source);
        al* result = buffer;
        return result;
    }

    /// <summary>
    /// The count 36 here matches qo and ᜁ(am*, am*); keep them in step.
    /// </summary>
    internal static unsafe void ᜀ(am* buffer)
    {
        ᜀ(buffer, 0, 36ul);
    }

    /// <summary>
    /// Same order as the ai overload: the leading 64-bit field is passed on before the reset.
    /// </summary>
    internal static unsafe void ᜁ(am* buffer)
    {
        ᜁ(*(global::System.Int64*)buffer);
        ᜀ(buffer);
    }

    internal static unsafe am* qn(am* buffer)
    {
        ᜀ(buffer);
        return buffer;
    }

    internal static unsafe void ᜂ(am* buffer)
    {
        ᜁ(buffer);
    }

    internal static unsafe am* ᜀ(am* buffer, am* source)
    {
        ᜁ(buffer, source);
        am* result = buffer;
        return result;
    }

    internal static unsafe an.ᜀ* ᜀ(an.ᜀ* flags)
    {
        *(global::System.Int32*)flags = 0;
        return flags;
    }

    /// <summary>
    /// Copies only the leading 32-bit word; returns target for chaining.
    /// </summary>
    [global::System.Runtime.CompilerServices.SpecialName]
    internal static unsafe an.ᜀ* ᜀ(an.ᜀ* target, an.ᜀ* source)
    {
        *(global::System.Int32*)target = *(global::System.Int32*)source;
        return target;
    }

    internal static unsafe void ᜀ(an* buffer)
    {
        ᜀ(buffer, 0, 266ul);
    }

    /// <summary>
    /// Copies only the leading 32-bit word, as unsigned; returns target.
    /// </summary>
    [global::System.Runtime.CompilerServices.SpecialName]
    internal static unsafe ᝤ.ᜁ* ᜀ(ᝤ.ᜁ* target, ᝤ.ᜁ* source)
    {
        *(global::System.UInt32*)target = *(global::System.UInt32*)source;
        return target;
    }

    internal static unsafe void ᜁ(ᜂ* target, c* source, int length)
    {
        qx(target, source, length);
    }

    internal static unsafe ae* ᜀ(ae* flags, global::System.UInt32 value)
    {
        *(global::System.Int32*)flags = (global::System.Int32)value;
        return flags;
    }

    /// <summary>
    /// Returns flags AND mask; flags is not written.
    /// </summary>
    internal static unsafe global::System.UInt32 ᜀ(ae* flags, global::System.UInt32* mask)
    {
        global::System.UInt32 result = (global::System.UInt32)(*(global::System.Int32*)flags & *(global::System.Int32*)mask);
        return result;
    }

    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool qy(ae* flags, global::System.UInt32* value)
    {
        global::System.Boolean result = *(global::System.Int32*)flags == *(global::System.Int32*)value;
        return result;
    }

    /// <summary>
    /// Copies with the count 32, then zeroes only the target's leading 64-bit field; source is not
    /// written. When both point to the same record nothing happens, so that field is not zeroed on
    /// self-assignment.
    /// </summary>
    internal static unsafe void qi(ai* target, ai* source)
    {
        if (target != source)
        {
            ᜀ(target, source, 32ul);
            *(global::System.Int64*)target = 0;
        }
    }

    /// <summary>
    /// Same as qi: the target's leading 64-bit field is zeroed after the copy, and nothing happens
    /// when both are the same record.
    /// </summary>
    internal static unsafe void qk(ak* target, ak* source)
    {
        if (target != source)
        {
            ᜀ(target, source, 32ul);
            *(global::System.Int64*)target = 0;
        }
    }

    /// <summary>
    /// Same as qi but with the count 36; nothing happens when both are the same record.
    /// </summary>
    internal static unsafe void qo(am* target, am* source)
    {
        if (target != source)
        {
            ᜀ(target, source, 36ul);
            *(global::System.Int64*)target = 0;
        }
    }

    /// <summary>
    /// Reads bit 4.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool qp(an.ᜀ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 4) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 5.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜁ(an.ᜀ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 5) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    internal static unsafe void ᜀ(ᝩ* instance)
    {
        ᜁ(instance);
    }

    /// <summary>
    /// Passes the instance's leading 64-bit field, not the instance pointer, along with source and
    /// length.
    /// </summary>
    internal static unsafe void ᜀ(ᝩ* instance, c* source, int length)
    {
        ᜁ(*(global::System.Int64*)instance, source, length);
    }

    /// <summary>
    /// ᜆ(instance) always runs, and runs first. Only bit 0 of options decides whether
    /// ᜀ((void*)instance) follows; the other bits are ignored. The same pointer is returned either
    /// way.
    /// </summary>
    internal static unsafe void* ᜀ(ᝤ* instance, global::System.UInt32 options)
    {
        ᜆ(instance);
        if ((options & 1u) != 0u)
        {
            ᜀ((void*)instance);
        }

        void* result = instance;
        return result;
    }

    /// <summary>
    /// Moves source into target. The self-check matters: if target were source, ᜁ(target) would
    /// reset the record and the copy would bring nothing back. Target goes through ᜁ first, so its
    /// old leading 64-bit field is passed on before the copy overwrites it. Source is reset last,
    /// so afterwards only target holds those contents.
    /// </summary>
    internal static unsafe void ᜁ(ai* target, ai* source)
    {
        if (target != source)
        {
            ᜁ(target);
            ᜀ(target, source, 32ul);
            ᜀ(source);
        }
    }

    /// <summary>
    /// Same steps and order as the ai overload, with the same count of 32.
    /// </summary>
    internal static unsafe void ᜁ(ak* target, ak* source)
    {
        if (target != source)
        {
            ᜁ(target);
            ᜀ(target, source, 32ul);
            ᜀ(source);
        }
    }

    /// <summary>
    /// Same steps and order as the ai overload, but with the count 36 used for am.
    /// </summary>
    internal static unsafe void ᜁ(am* target, am* source)
    {
        if (target != source)
        {
            ᜁ(target);
            ᜀ(target, source, 36ul);
            ᜀ(source);
        }
    }

    /// <summary>
    /// Adds one with no bounds check. Past Int32.MaxValue the count wraps to Int32.MinValue unless
    /// the build uses checked arithmetic.
    /// </summary>
    internal static unsafe void ᜀ(ab* counter)
    {
        *(global::System.Int32*)counter = *(global::System.Int32*)counter + 1;
    }

    /// <summary>
    /// Reads bit 7.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜀ(ae* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 7) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Both parts must hold: bit 12 set, and at least one of bits 8 and 14 (16640 is 0x4100).
    /// Example: 0x1100 gives true; 0x1000 and 0x0100 each give false.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool rc(ae* flags)
    {
        global::System.Boolean isSet = (((unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 12) & 1u) != 0) && ((*(global::System.Int32*)flags & 16640u) != 0));
        global::System.Boolean result = isSet;
        return result;
    }

    internal static unsafe af* ᜀ(af* flags)
    {
        *(global::System.Int32*)flags = 0;
        return flags;
    }

    internal static unsafe af* ᜀ(af* flags, global::System.UInt32* value)
    {
        *(global::System.Int32*)flags = *(global::System.Int32*)value;
        af* result = flags;
        return result;
    }

    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool rh(af* flags, global::System.UInt32* value)
    {
        global::System.Boolean result = *(global::System.Int32*)flags == *(global::System.Int32*)value;
        return result;
    }

    /// <summary>
    /// ORs mask into flags in place and returns flags.
    /// </summary>
    internal static unsafe ag.ᜀ* ᜀ(ag.ᜀ* flags, global::System.UInt32* mask)
    {
        *(global::System.UInt32*)flags |= *(global::System.UInt32*)mask;
        ag.ᜀ* result = flags;
        return result;
    }

    /// <summary>
    /// Returns flags AND mask; flags is not written.
    /// </summary>
    internal static unsafe global::System.UInt32 rj(ag.ᜀ* flags, global::System.UInt32* mask)
    {
        global::System.UInt32 result = (global::System.UInt32)(*(global::System.Int32*)flags & *(global::System.Int32*)mask);
        return result;
    }

    /// <summary>
    /// Reads bit 1.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜂ(an.ᜀ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 1) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Reads bit 3.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ᜃ(an.ᜀ* flags)
    {
        global::System.Boolean isSet = (unchecked((global::System.UInt32)*(global::System.Int32*)flags >> 3) & 1u) != 0;
        global::System.Boolean result = isSet;
        return result;
    }

    /// <summary>
    /// Writes value into bit 1, keeping the other bits.
    /// </summary>
    internal static unsafe void ᜀ(an.ᜀ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x2u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 1));
    }

    /// <summary>
    /// Writes value into bit 3, keeping the other bits.
    /// </summary>
    internal static unsafe void ᜁ(an.ᜀ* flags, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool value)
    {
        global::System.Boolean enable = true;
        *(global::System.Int32*)flags = (global::System.Int32)(((global::System.UInt32)*(global::System.Int32*)flags & unchecked((global::System.UInt32)(~0x8u))) | (global::System.UInt32)(((value && enable) ? 1u : 0u) << 3));
    }
}
