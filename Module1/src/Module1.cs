/*
 * Static helpers that work on raw pointers to small native records. Most of them read, write, copy
 * or test single bits of one 32-bit word at the start of a flag record such as FeatureFlags,
 * Settings.Options, Settings.Mode, Context.Options or Context.Switches. Fixed-size routines clear,
 * copy and compare 56-byte Block records and clear 64-byte Settings records. The rest forward to
 * other Module1 routines for allocation, handles, streams, resources and queries. No state is kept
 * here: callers own every pointed-to record, and each pointer must address enough writable memory
 * for the width the helper touches.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

internal partial class Module1
{
    /// <summary>
    /// Adds one to the first 32-bit word as a separate read and write, with no interlocked step. In
    /// the default unchecked context, int.MaxValue wraps to int.MinValue.
    /// </summary>
    internal static unsafe void Increment(RefCounter* counter)
    {
        *(int*)counter = *(int*)counter + 1;
    }

    /// <summary>
    /// Copies the whole 32-bit word and returns target, so calls can be nested, as in Assign(a,
    /// Assign(b, c)), which leaves a and b equal to c.
    /// </summary>
    [SpecialName]
    internal static unsafe OptionBits* Assign(OptionBits* target, OptionBits* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    /// <summary>
    /// The body is empty, so calling it frees nothing and leaves the record's bytes unchanged.
    /// </summary>
    internal static unsafe void Destroy(EmptyState* state)
    {
    }

    internal static unsafe void* Allocate(ulong size)
    {
        // Every block from this helper is requested with 8-byte alignment, whatever size is asked
        // for.
        return AllocateAligned(size, 8u);
    }

    internal static unsafe void Free(void* block)
    {
        // Hands the block to FreeAligned, the counterpart of the AllocateAligned call that
        // Allocate makes.
        FreeAligned(block);
    }

    internal static unsafe void Initialize(OutputStream* stream, StreamOptions* options)
    {
        // Only stream and options come from the caller. The other arguments are fixed as two
        // zeros, 2u, 0L, 0u and 0L.
        InitializeStream(stream, 0, 0, 2u, options, 0L, 0u, 0L);
    }

    internal static unsafe HandleTarget* GetTarget(HandleHolder* holder)
    {
        // Reads the first 8 bytes of the holder as an address and returns it unchecked. A zero
        // field yields a null pointer.
        return (HandleTarget*)*(long*)holder;
    }

    internal static unsafe void Release(HandleHolder* holder)
    {
        // A zero stored handle is skipped, so releasing an empty holder does nothing. The stored
        // value is not cleared afterwards.
        if (*(long*)holder != 0L)
        {
            ReleaseHandle(*(long*)holder);
        }
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit0(Resource.Flags* flags)
    {
        // GetBitN helpers share one pattern: shift the word right by N and keep the low bit, then
        // marshal the bool as one byte. For example, a word of 5 gives true here.
        return (*(int*)flags & 1) != 0;
    }

    internal static unsafe void Destroy(Resource* resource)
    {
        DestroyResource(resource);
    }

    internal static unsafe void Clear(Block* block)
    {
        // The byte count is fixed at 56, so block must address at least 56 writable bytes. Every
        // byte becomes zero.
        SetMemory((void*)block, 0, 56ul);
    }

    internal static unsafe void Copy(Block* target, Block* source)
    {
        // Copying a block onto itself is skipped, so CopyMemory never receives identical source
        // and target.
        if (target != source)
        {
            CopyMemory((void*)target, (void*)source, 56ul);
        }
    }

    internal static unsafe Block* Construct(Block* block)
    {
        // Construction is only zero-filling. Two freshly constructed blocks therefore compare
        // equal under AreEqual.
        Clear(block);
        return block;
    }

    /// <summary>
    /// Empty body: a Block holds nothing that needs releasing here.
    /// </summary>
    internal static unsafe void Destroy(Block* block)
    {
    }

    internal static unsafe Block* Assign(Block* target, Block* source)
    {
        // Returns target after the 56-byte copy, so assignment can be chained like the other
        // Assign overloads.
        Copy(target, source);
        return target;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AreEqual(Block* left, Block* right)
    {
        // Compares all 56 bytes. Blocks that differ in any single byte are unequal, even if the
        // differing byte belongs to no field the caller reads.
        return CompareMemory((void*)left, (void*)right, 56) == 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AreNotEqual(Block* left, Block* right)
    {
        // Always the exact negation of AreEqual, so the two can never both be true.
        return !AreEqual(left, right);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit1(HandleHolder.State* state)
    {
        return (*(int*)state >> 1 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit2(HandleHolder.State* state)
    {
        return (*(int*)state >> 2 & 1) != 0;
    }

    /// <summary>
    /// Posts only when the stored handle is nonzero. An empty holder silently drops the code. The
    /// two middle arguments are always zero.
    /// </summary>
    internal static unsafe void Notify(HandleHolder* holder, uint code)
    {
        if (*(long*)holder != 0L)
        {
            PostToHandle(*(long*)holder, 0L, 0L, code);
        }
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HasBit8OrBit10(FeatureFlags* flags)
    {
        // 1280 is 256 + 1024, so this is true when bit 8, bit 10 or both are set. A word of 1024
        // gives true and a word of 512 gives false.
        return (*(int*)flags & 1280) != 0;
    }

    [SpecialName]
    internal static unsafe FeatureFlags* Assign(FeatureFlags* target, FeatureFlags* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    [SpecialName]
    internal static unsafe MaskBits* Assign(MaskBits* target, MaskBits* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit1(Settings.Options* options)
    {
        return (*(int*)options >> 1 & 1) != 0;
    }

    [SpecialName]
    internal static unsafe Settings.Options* Assign(Settings.Options* target, Settings.Options* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    /// <summary>
    /// Overwrites all 32 bits at once. The uint is reinterpreted, so 0x80000000 is stored as
    /// int.MinValue with the same bit pattern.
    /// </summary>
    internal static unsafe Settings.Options* SetValue(Settings.Options* options, uint value)
    {
        *(int*)options = (int)value;
        return options;
    }

    internal static unsafe void SetBit2(Settings.Mode* mode, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)mode = *(int*)mode & -5 | (value ? 1 : 0) << 2;
    }

    [SpecialName]
    internal static unsafe Settings.Mode* Assign(Settings.Mode* target, Settings.Mode* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    internal static unsafe Settings.Mode* SetValue(Settings.Mode* mode, uint value)
    {
        *(int*)mode = (int)value;
        return mode;
    }

    internal static unsafe Settings.Mode* CopyFrom(Settings.Mode* target, Settings.Mode* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    internal static unsafe Settings.Mode* CopyFrom(Settings.Mode* target, uint* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool EqualsValue(Settings.Mode* mode, uint* value)
    {
        // Compares the whole 32-bit word, not a single bit, so any differing flag makes the result
        // false.
        return *(int*)mode == *(int*)value;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool NotEquals(Settings.Mode* left, Settings.Mode* right)
    {
        return *(int*)left != *(int*)right;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit2(Context.Options* options)
    {
        return (*(int*)options >> 2 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit3(Context.Options* options)
    {
        return (*(int*)options >> 3 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit8(Context.Options* options)
    {
        return (*(int*)options >> 8 & 1) != 0;
    }

    internal static unsafe void SetBit2(Context.Options* options, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)options = *(int*)options & -5 | (value ? 1 : 0) << 2;
    }

    internal static unsafe void SetBit8(Context.Options* options, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)options = *(int*)options & -257 | (value ? 1 : 0) << 8;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit6(Context.Switches* switches)
    {
        return (*(int*)switches >> 6 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit7(Context.Switches* switches)
    {
        return (*(int*)switches >> 7 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit8(Context.Switches* switches)
    {
        return (*(int*)switches >> 8 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit9(Context.Switches* switches)
    {
        return (*(int*)switches >> 9 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit12(Context.Switches* switches)
    {
        return (*(int*)switches >> 12 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HasBit6OrBit7(Context.Switches* switches)
    {
        // 192 is 64 + 128, so this is true when bit 6 or bit 7 is set.
        return (*(int*)switches & 192) != 0;
    }

    [SpecialName]
    internal static unsafe Context.Switches* Assign(Context.Switches* target, Context.Switches* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    internal static unsafe Context.Switches* CopyFrom(Context.Switches* target, uint* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool EqualsValue(Context.Switches* switches, uint* value)
    {
        return *(int*)switches == *(int*)value;
    }

    internal static unsafe uint Query(Context* context, uint kind, int value)
    {
        // Passes value twice, so Query(c, k, 3) behaves as the four-argument Query(c, k, 3, 3).
        return Query(context, kind, value, value);
    }

    internal static unsafe Settings.Mode* AssignWithBit2(Settings.Mode* target, Settings.Mode* source)
    {
        // Sets bit 2 on source itself before copying. The caller's source is therefore changed
        // too, and both records end up with bit 2 set.
        SetBit2(source, true);
        Assign(target, source);
        return target;
    }

    internal static unsafe uint MaskWith(FeatureFlags* flags, uint* mask)
    {
        // Returns the bits set in both words without changing either. Flags 6 (bits 1 and 2)
        // masked with 3 (bits 0 and 1) give 2.
        return (uint)(*(int*)flags & *(int*)mask);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit0(Settings.Options* options)
    {
        return (*(int*)options & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit5(Settings.Options* options)
    {
        return (*(int*)options >> 5 & 1) != 0;
    }

    internal static unsafe void SetBit6(Settings.Options* options, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)options = *(int*)options & -65 | (value ? 1 : 0) << 6;
    }

    /// <summary>
    /// Zeroing the word clears every flag at once, so each GetBitN on it returns false afterwards.
    /// </summary>
    internal static unsafe FeatureFlags* Reset(FeatureFlags* flags)
    {
        *(int*)flags = 0;
        return flags;
    }

    internal static unsafe FeatureFlags* SetValue(FeatureFlags* flags, uint value)
    {
        *(int*)flags = (int)value;
        return flags;
    }

    internal static unsafe MaskBits* SetValue(MaskBits* bits, uint value)
    {
        *(int*)bits = (int)value;
        return bits;
    }

    internal static unsafe MaskBits* CopyFrom(MaskBits* target, uint* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    internal static unsafe uint Difference(MaskBits* bits, uint* value)
    {
        // XOR returns the bits that differ. For 10 and 6 the result is 12, meaning bits 2 and 3
        // differ, and equal words give 0.
        return (uint)(*(int*)bits ^ *(int*)value);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool NotEqualsValue(MaskBits* bits, uint* value)
    {
        return *(int*)bits != *(int*)value;
    }

    internal static unsafe void Increment(Position.Index* index)
    {
        *(int*)index = *(int*)index + 1;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit4(Settings.Options* options)
    {
        return (*(int*)options >> 4 & 1) != 0;
    }

    internal static unsafe void SetBit0(Settings.Options* options, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)options = *(int*)options & -2 | (value ? 1 : 0);
    }

    internal static unsafe void SetBit1(Settings.Options* options, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)options = *(int*)options & -3 | (value ? 1 : 0) << 1;
    }

    internal static unsafe void SetBit3(Settings.Options* options, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)options = *(int*)options & -9 | (value ? 1 : 0) << 3;
    }

    internal static unsafe void SetBit5(Settings.Options* options, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)options = *(int*)options & -33 | (value ? 1 : 0) << 5;
    }

    internal static unsafe Settings.Options* Reset(Settings.Options* options)
    {
        *(int*)options = 0;
        return options;
    }

    internal static unsafe Settings.Options* CopyFrom(Settings.Options* target, Settings.Options* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    internal static unsafe Settings.Options* Combine(Settings.Options* options, uint* value)
    {
        *(int*)options = *(int*)options | *(int*)value;
        return options;
    }

    internal static unsafe Settings.Mode* Reset(Settings.Mode* mode)
    {
        *(int*)mode = 0;
        return mode;
    }

    internal static unsafe void Clear(Settings* settings)
    {
        // Settings records are zeroed over a fixed 64 bytes, a different width from the 56 used
        // for Block.
        SetMemory((void*)settings, 0, 64ul);
    }

    internal static unsafe void Destroy(Settings* settings)
    {
    }

    internal static unsafe Context.Options* ResetToDefault(Context.Options* options)
    {
        *(int*)options = 256;
        return options;
    }

    internal static unsafe Context.Options* CopyFrom(Context.Options* target, uint* source)
    {
        *(int*)target = *(int*)source;
        return target;
    }

    internal static unsafe void SetBit0(Context.Switches* switches, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)switches = *(int*)switches & -2 | (value ? 1 : 0);
    }

    internal static unsafe void SetBit1(Context.Switches* switches, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)switches = *(int*)switches & -3 | (value ? 1 : 0) << 1;
    }

    internal static unsafe void SetBit2(Context.Switches* switches, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)switches = *(int*)switches & -5 | (value ? 1 : 0) << 2;
    }

    internal static unsafe void SetBit3(Context.Switches* switches, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)switches = *(int*)switches & -9 | (value ? 1 : 0) << 3;
    }

    internal static unsafe void SetBit4(Context.Switches* switches, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)switches = *(int*)switches & -17 | (value ? 1 : 0) << 4;
    }

    internal static unsafe void SetBit5(Context.Switches* switches, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)switches = *(int*)switches & -33 | (value ? 1 : 0) << 5;
    }

    internal static unsafe void SetBit6(Context.Switches* switches, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)switches = *(int*)switches & -65 | (value ? 1 : 0) << 6;
    }

    internal static unsafe void SetBit7(Context.Switches* switches, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)switches = *(int*)switches & -129 | (value ? 1 : 0) << 7;
    }

    internal static unsafe void SetBit8(Context.Switches* switches, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)switches = *(int*)switches & -257 | (value ? 1 : 0) << 8;
    }

    internal static unsafe void SetBit9(Context.Switches* switches, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)switches = *(int*)switches & -513 | (value ? 1 : 0) << 9;
    }

    internal static unsafe void SetBit10(Context.Switches* switches, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)switches = *(int*)switches & -1025 | (value ? 1 : 0) << 10;
    }

    internal static unsafe void SetBit11(Context.Switches* switches, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)switches = *(int*)switches & -2049 | (value ? 1 : 0) << 11;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HasBit7OrBit8(Context.Switches* switches)
    {
        // 384 is 128 + 256, so this tests bits 7 and 8, an overlapping but different pair from
        // HasBit6OrBit7.
        return (*(int*)switches & 384) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HasAnyOfBits6To11(Context.Switches* switches)
    {
        // 4032 is 64 + 128 + 256 + 512 + 1024 + 2048, which covers bits 6 through 11. Setting any
        // one of them makes this true.
        return (*(int*)switches & 4032) != 0;
    }

    internal static unsafe Context.Switches* Reset(Context.Switches* switches)
    {
        *(int*)switches = 0;
        return switches;
    }

    internal static unsafe uint Query(Context* context, int first, int second)
    {
        // Uses kind 0. Query(c, 4, 9) becomes Query(c, 0u, 4, 9).
        return Query(context, 0u, first, second);
    }

    internal static unsafe uint Query(Context* context, int value)
    {
        // Chains through the two-value overload. Query(c, 7) becomes Query(c, 7, 7) and then
        // Query(c, 0u, 7, 7).
        return Query(context, value, value);
    }

    internal static unsafe void* DeletingDestroy(Context* context, uint flags)
    {
        // Destroy runs first so the record is torn down while its memory is still valid, before
        // any free.
        Destroy(context);
        // Only bit 0 of flags decides freeing. Flags of 1 or 3 free the memory, and 0 or 2 only
        // destroy the contents.
        if ((flags & 1u) != 0u)
        {
            Free((void*)context);
        }
        // The same address is returned in both cases. When bit 0 was set it has already been
        // passed to Free and must not be dereferenced.
        return (void*)context;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit0(OptionBits* bits)
    {
        return (*(int*)bits & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit1(OptionBits* bits)
    {
        return (*(int*)bits >> 1 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit2(OptionBits* bits)
    {
        return (*(int*)bits >> 2 & 1) != 0;
    }

    internal static unsafe void SetBit1(OptionBits* bits, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)bits = *(int*)bits & -3 | (value ? 1 : 0) << 1;
    }

    internal static unsafe OptionBits* SetValue(OptionBits* bits, uint value)
    {
        *(int*)bits = (int)value;
        return bits;
    }

    internal static unsafe void Write(OutputStream* stream, TextChunk* chunk, int count)
    {
        // Forwards stream, chunk and count unchanged. Any checking of count is left to WriteChunk.
        WriteChunk(stream, chunk, count);
    }

    internal static unsafe void* Reallocate(void* block, ulong size, uint flags)
    {
        // Always uses ProcessHeap as the heap. The caller's flags are passed through unchanged
        // along with block and size.
        return HeapReAlloc(ProcessHeap, flags, block, size);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit0(HandleHolder.State* state)
    {
        return (*(int*)state & 1) != 0;
    }

    internal static unsafe void SetBit0(HandleHolder.State* state, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)state = *(int*)state & -2 | (value ? 1 : 0);
    }

    /// <summary>
    /// -17 is ~16, which clears bit 4 before the new value is placed there.
    /// </summary>
    internal static unsafe void SetBit4(HandleHolder.State* state, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)state = *(int*)state & -17 | (value ? 1 : 0) << 4;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HasEither(Resource* resource)
    {
        // Both checks always run, with no short-circuit, so CheckSecondary is called even when
        // CheckPrimary already returned true.
        bool result = CheckPrimary(resource);
        // The secondary result can only raise the answer to true. It never turns a true primary
        // result back to false.
        if (CheckSecondary(resource))
        {
            result = true;
        }
        return result;
    }

    internal static unsafe void SetDefaultCode(Message* message)
    {
        // Always applies the fixed code 389, so every message passed here receives the same code.
        SetCode(message, 389u);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit1(FeatureFlags* flags)
    {
        return (*(int*)flags >> 1 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit2(FeatureFlags* flags)
    {
        return (*(int*)flags >> 2 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit3(FeatureFlags* flags)
    {
        return (*(int*)flags >> 3 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit5(FeatureFlags* flags)
    {
        return (*(int*)flags >> 5 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit6(FeatureFlags* flags)
    {
        return (*(int*)flags >> 6 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit7(FeatureFlags* flags)
    {
        return (*(int*)flags >> 7 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit8(FeatureFlags* flags)
    {
        return (*(int*)flags >> 8 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit9(FeatureFlags* flags)
    {
        return (*(int*)flags >> 9 & 1) != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit10(FeatureFlags* flags)
    {
        return (*(int*)flags >> 10 & 1) != 0;
    }

    internal static unsafe void SetBit0(FeatureFlags* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = *(int*)flags & -2 | (value ? 1 : 0);
    }

    internal static unsafe void SetBit1(FeatureFlags* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = *(int*)flags & -3 | (value ? 1 : 0) << 1;
    }

    internal static unsafe void SetBit2(FeatureFlags* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = *(int*)flags & -5 | (value ? 1 : 0) << 2;
    }

    internal static unsafe void SetBit3(FeatureFlags* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = *(int*)flags & -9 | (value ? 1 : 0) << 3;
    }

    internal static unsafe void SetBit4(FeatureFlags* flags, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        *(int*)flags = *(int*)flags & -17 | (value ? 1 : 0) << 4;
    }
}
