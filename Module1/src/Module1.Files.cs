/*
 * Gives bit-level and whole-word access to a set of flag, option, state and counter structures,
 * each read and written as one 32-bit integer through an int pointer, alongside thin construct,
 * destroy and allocation wrappers for resolver and file-group objects. Getters shift the word
 * right and mask the lowest bit, setters clear one bit and OR the new value back in, and the
 * assign, and, or and xor helpers combine whole words. Resolver constructors cast to ResolverBase
 * and forward a mode, which relies on the base part starting at the same address as the derived
 * object. DeleteInstance runs Destruct before an optional Free, and DuplicateChars returns newly
 * allocated memory holding a copy of the input.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Microsoft.VisualC;

internal partial class Module1
{
    /// <summary>
    /// Reads bit 3 by shifting right by 3 and keeping the lowest bit: a word of 0b1000 (8) gives
    /// true, 0b0111 (7) gives false. U1 marshalling makes the bool cross a native boundary as a
    /// single byte, and every getter here has the same shape with a different shift.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit3(ItemList.Flags* self) => (*(int*)self >> 3 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit4(ItemList.Flags* self) => (*(int*)self >> 4 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit5(ItemList.Flags* self) => (*(int*)self >> 5 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit6(ItemList.Flags* self) => (*(int*)self >> 6 & 1) != 0;

    /// <summary>
    /// Setters first clear the target bit with the inverted mask, then OR in 1 or 0 at the same
    /// position, so other bits are preserved and repeating a call with the same value changes
    /// nothing; for bit 0 no shift is needed.
    /// </summary>
    internal static unsafe void SetBit0(ItemList.Flags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~1 | (value ? 1 : 0);

    /// <summary>
    /// Worked example: a word of 0b1010 with SetBit1(false) becomes 0b1010 &amp; ~0b10 = 0b1000,
    /// and SetBit1(true) on 0b1000 restores 0b1010.
    /// </summary>
    internal static unsafe void SetBit1(ItemList.Flags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 1) | (value ? 1 : 0) << 1;

    internal static unsafe void SetBit2(ItemList.Flags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 2) | (value ? 1 : 0) << 2;

    internal static unsafe void SetBit3(ItemList.Flags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 3) | (value ? 1 : 0) << 3;

    internal static unsafe void SetBit4(ItemList.Flags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 4) | (value ? 1 : 0) << 4;

    internal static unsafe void SetBit5(ItemList.Flags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 5) | (value ? 1 : 0) << 5;

    internal static unsafe void SetBit6(ItemList.Flags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 6) | (value ? 1 : 0) << 6;

    /// <summary>
    /// ORs the other word into self, so bits can only be added, never removed, and returns self so
    /// the result can feed the next call like a compound assignment; reading other as int keeps its
    /// bit pattern unchanged.
    /// </summary>
    internal static unsafe ItemList.Flags* OrAssign(ItemList.Flags* self, uint* other)
    {
        *(int*)self |= *(int*)other;
        return self;
    }

    /// <summary>
    /// Closing an item list does nothing of its own beyond handing the pointer to Release.
    /// </summary>
    internal static unsafe void Close(ItemList* self) => Release(self);

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit7(PidlLibrary.Options* self) => (*(int*)self >> 7 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit8(PidlLibrary.Options* self) => (*(int*)self >> 8 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit11(PidlLibrary.Options* self) => (*(int*)self >> 11 & 1) != 0;

    internal static unsafe void SetBit4(PidlLibrary.Options* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 4) | (value ? 1 : 0) << 4;

    internal static unsafe void SetBit5(PidlLibrary.Options* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 5) | (value ? 1 : 0) << 5;

    /// <summary>
    /// Overwrites the whole options word with value, discarding every bit set before, unlike
    /// OrAssign which keeps them.
    /// </summary>
    internal static unsafe PidlLibrary.Options* Initialize(PidlLibrary.Options* self, uint value)
    {
        *(int*)self = (int)value;
        return self;
    }

    internal static unsafe PidlLibrary.Options* OrAssign(PidlLibrary.Options* self, PidlLibrary.Options* other)
    {
        *(int*)self |= *(int*)other;
        return self;
    }

    /// <summary>
    /// Convenience overload that forwards to the four-argument Initialize with 0 and false as the
    /// last two arguments.
    /// </summary>
    internal static unsafe void Initialize(PidlLibrary* self, ProgDynamicInfo* progDynamicInfo) => Initialize(self, progDynamicInfo, 0, false);

    /// <summary>
    /// Zeroes a fixed block of 328 bytes starting at self, regardless of which resolver type the
    /// pointer was cast from.
    /// </summary>
    internal static unsafe void Clear(ResolverBase* self) => FillMemory(self, 0, 328ul);

    /// <summary>
    /// Reset is only an alias for Clear: it zeroes the same block and does not call Construct
    /// again.
    /// </summary>
    internal static unsafe void Reset(ResolverBase* self) => Clear(self);

    /// <summary>
    /// The base destructor body is empty, so the Destruct wrappers for both derived resolvers below
    /// return without changing any memory.
    /// </summary>
    internal static unsafe void Destruct(ResolverBase* self)
    {
    }

    internal static unsafe PidlResolver* Construct(PidlResolver* self, PidlLibrary* pidlLibrary, NameBuffer* name)
    {
        // A plain resolver is the base constructed with Mode.Default and the force flag off; the
        // cast treats the start of the PidlResolver as its ResolverBase part.
        Construct((ResolverBase*)self, pidlLibrary, name, ResolverBase.Mode.Default, false);
        return self;
    }

    internal static unsafe void Destruct(PidlResolver* self) => Destruct((ResolverBase*)self);

    internal static unsafe AbsolutePidlResolver* Construct(AbsolutePidlResolver* self, PidlLibrary* pidlLibrary, NameBuffer* name,
        [MarshalAs(UnmanagedType.U1)] bool forceMakeAbsolute)
    {
        // Differs from the plain resolver only in passing Mode.Alternate and the caller's
        // forceMakeAbsolute instead of false, so both types share one base construction path.
        Construct((ResolverBase*)self, pidlLibrary, name, ResolverBase.Mode.Alternate, forceMakeAbsolute);
        return self;
    }

    internal static unsafe void Destruct(AbsolutePidlResolver* self) => Destruct((ResolverBase*)self);

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit0(AttributeFlags* self) => (*(int*)self & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit1(AttributeFlags* self) => (*(int*)self >> 1 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit2(AttributeFlags* self) => (*(int*)self >> 2 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit3(AttributeFlags* self) => (*(int*)self >> 3 & 1) != 0;

    /// <summary>
    /// Merges attribute bits in place: 0b0001 ORed with 0b0100 leaves self at 0b0101 and returns
    /// the same pointer.
    /// </summary>
    internal static unsafe AttributeFlags* OrAssign(AttributeFlags* self, AttributeFlags* other)
    {
        *(int*)self |= *(int*)other;
        return self;
    }

    /// <summary>
    /// Returns the masked bits without writing to self, so several attribute bits can be tested at
    /// once: a word of 0b1011 with mask 0b0110 yields 0b0010, which is nonzero.
    /// </summary>
    internal static unsafe uint And(AttributeFlags* self, uint* other) => (uint)(*(int*)self & *(int*)other);

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit5(PidlLibrary.Options* self) => (*(int*)self >> 5 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit10(PidlLibrary.Options* self) => (*(int*)self >> 10 & 1) != 0;

    internal static unsafe void SetBit10(PidlLibrary.Options* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 10) | (value ? 1 : 0) << 10;

    internal static unsafe void SetBit11(PidlLibrary.Options* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 11) | (value ? 1 : 0) << 11;

    /// <summary>
    /// The mask 0x1C00 is 0x400 + 0x800 + 0x1000, bits 10, 11 and 12; inverting it and ANDing
    /// clears those three in one step while keeping every other option bit.
    /// </summary>
    internal static unsafe void ClearBits10To12(PidlLibrary.Options* self) => *(int*)self = *(int*)self & ~0x1C00;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit0(ScanInfo.Flags* self) => (*(int*)self & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit2(ScanInfo.Flags* self) => (*(int*)self >> 2 & 1) != 0;

    internal static unsafe ScanInfo.Flags* Initialize(ScanInfo.Flags* self, uint value)
    {
        *(int*)self = (int)value;
        return self;
    }

    /// <summary>
    /// Copies the whole flag word from other into self and returns self so assignments can be
    /// chained; the three Assign overloads differ only in their pointer types.
    /// </summary>
    [SpecialName]
    internal static unsafe FileFlags* Assign(FileFlags* self, FileFlags* other)
    {
        *(int*)self = *(int*)other;
        return self;
    }

    [SpecialName]
    internal static unsafe FileEntry.Flags* Assign(FileEntry.Flags* self, FileEntry.Flags* other)
    {
        *(int*)self = *(int*)other;
        return self;
    }

    [SpecialName]
    internal static unsafe FileGroup.State* Assign(FileGroup.State* self, FileGroup.State* other)
    {
        *(int*)self = *(int*)other;
        return self;
    }

    /// <summary>
    /// The no-argument Initialize overloads start the word at zero, so every getter reads false
    /// until a setter or OrAssign changes it.
    /// </summary>
    internal static unsafe FileFlags* Initialize(FileFlags* self)
    {
        *(int*)self = 0;
        return self;
    }

    internal static unsafe FileFlags* Initialize(FileFlags* self, uint value)
    {
        *(int*)self = (int)value;
        return self;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit4(FileEntry.Flags* self) => (*(int*)self >> 4 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit5(FileEntry.Flags* self) => (*(int*)self >> 5 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit6(FileEntry.Flags* self) => (*(int*)self >> 6 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit7(FileEntry.Flags* self) => (*(int*)self >> 7 & 1) != 0;

    internal static unsafe void SetBit4(FileEntry.Flags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 4) | (value ? 1 : 0) << 4;

    internal static unsafe void SetBit6(FileEntry.Flags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 6) | (value ? 1 : 0) << 6;

    internal static unsafe FileEntry.Flags* Initialize(FileEntry.Flags* self)
    {
        *(int*)self = 0;
        return self;
    }

    internal static unsafe FileEntry.Flags* Initialize(FileEntry.Flags* self, uint value)
    {
        *(int*)self = (int)value;
        return self;
    }

    /// <summary>
    /// Copies the word other points to, letting a raw uint mask become the starting flag set.
    /// </summary>
    internal static unsafe FileEntry.Flags* Initialize(FileEntry.Flags* self, uint* other)
    {
        *(int*)self = *(int*)other;
        return self;
    }

    /// <summary>
    /// Keeps only bits set in both words: 0b1101 with mask 0b0110 leaves 0b0100, and a mask of zero
    /// clears every flag.
    /// </summary>
    internal static unsafe FileEntry.Flags* AndAssign(FileEntry.Flags* self, uint* other)
    {
        *(int*)self = *(int*)self & *(int*)other;
        return self;
    }

    internal static unsafe FileEntry.Flags* OrAssign(FileEntry.Flags* self, uint* other)
    {
        *(int*)self = *(int*)self | *(int*)other;
        return self;
    }

    internal static unsafe uint And(FileEntry.Flags* self, uint* other) => (uint)(*(int*)self & *(int*)other);

    /// <summary>
    /// Unlike the other Initialize overloads, the default options word is 4, which is bit 2 alone,
    /// so GetBit2 on freshly initialized options returns true and the other getters return false.
    /// </summary>
    internal static unsafe FileGroup.Options* Initialize(FileGroup.Options* self)
    {
        *(int*)self = 4;
        return self;
    }

    internal static unsafe FileGroup.Options* Initialize(FileGroup.Options* self, uint* other)
    {
        *(int*)self = *(int*)other;
        return self;
    }

    internal static unsafe FileGroup.State* Initialize(FileGroup.State* self)
    {
        *(int*)self = 0;
        return self;
    }

    internal static unsafe FileGroup.State* Initialize(FileGroup.State* self, uint* other)
    {
        *(int*)self = *(int*)other;
        return self;
    }

    /// <summary>
    /// Adds one to the counter word in place, so two calls starting from 0 leave 2.
    /// </summary>
    internal static unsafe void Increment(FileGroup.Counter* self) => *(int*)self = *(int*)self + 1;

    /// <summary>
    /// Runs Destruct on the group every time, then frees its storage only when bit 0 of flags is
    /// set, so passing 0 destroys the object without freeing its memory.
    /// </summary>
    internal static unsafe void* DeleteInstance(FileGroup* self, uint flags)
    {
        Destruct(self);
        if ((flags & 1) != 0) Free(self);
        // Returns the same address it received whether or not Free ran.
        return self;
    }

    /// <summary>
    /// Copies length characters into a new buffer sized for length plus two more characters; only
    /// the copied part is written here. Example: length 5 gives num = 10 bytes and size = 14 bytes.
    /// </summary>
    internal static unsafe char* DuplicateChars(char* source, uint length)
    {
        char* result;
        // length is widened to ulong before multiplying, so the byte count cannot overflow for any
        // uint length.
        ulong num = length * (ulong)sizeof(char);
        ulong size = num + 2 * (ulong)sizeof(char);
        result = (char*)Allocate(size, 8u);
        // If Allocate returns null no copy is attempted and null is passed back, so the result has
        // to be checked before use.
        if (result != null) CopyMemory(result, source, num);

        return result;
    }

    internal static unsafe ValueWord* Initialize(ValueWord* self, uint* other)
    {
        *(int*)self = *(int*)other;
        return self;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit0(FileFlags* self) => (*(int*)self & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit1(FileFlags* self) => (*(int*)self >> 1 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit2(FileFlags* self) => (*(int*)self >> 2 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit3(FileFlags* self) => (*(int*)self >> 3 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit4(FileFlags* self) => (*(int*)self >> 4 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit5(FileFlags* self) => (*(int*)self >> 5 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit6(FileFlags* self) => (*(int*)self >> 6 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit7(FileFlags* self) => (*(int*)self >> 7 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit8(FileFlags* self) => (*(int*)self >> 8 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit10(FileFlags* self) => (*(int*)self >> 10 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit11(FileFlags* self) => (*(int*)self >> 11 & 1) != 0;

    /// <summary>
    /// Same clear-then-OR pattern as the ItemList setters, applied to FileFlags.
    /// </summary>
    internal static unsafe void SetBit0(FileFlags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~1 | (value ? 1 : 0);

    internal static unsafe void SetBit1(FileFlags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 1) | (value ? 1 : 0) << 1;

    internal static unsafe void SetBit8(FileFlags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 8) | (value ? 1 : 0) << 8;

    internal static unsafe void SetBit9(FileFlags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 9) | (value ? 1 : 0) << 9;

    /// <summary>
    /// 1536 is 512 + 1024, the masks for bits 9 and 10, so the result is true when either or both
    /// are set: only bit 10 (1024) gives true, only bit 8 (256) gives false.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool AnyBit9Or10(FileFlags* self) => (*(int*)self & 1536) != 0;

    /// <summary>
    /// CopyFrom behaves exactly like Assign for FileFlags, overwriting the whole word.
    /// </summary>
    internal static unsafe FileFlags* CopyFrom(FileFlags* self, FileFlags* other)
    {
        *(int*)self = *(int*)other;
        return self;
    }

    internal static unsafe FileFlags* Initialize(FileFlags* self, uint* other)
    {
        *(int*)self = *(int*)other;
        return self;
    }

    internal static unsafe FileFlags* AndAssign(FileFlags* self, uint* other)
    {
        *(int*)self = *(int*)self & *(int*)other;
        return self;
    }

    internal static unsafe FileFlags* OrAssign(FileFlags* self, FileFlags* other)
    {
        *(int*)self = *(int*)self | *(int*)other;
        return self;
    }

    /// <summary>
    /// Reads without changing self; a nonzero result means at least one masked flag is set.
    /// </summary>
    internal static unsafe uint And(FileFlags* self, uint* other) => (uint)(*(int*)self & *(int*)other);

    /// <summary>
    /// XOR returns the bits that differ between the two words, so zero means identical flag sets:
    /// 0b0110 against 0b0011 gives 0b0101.
    /// </summary>
    internal static unsafe uint Xor(FileFlags* self, FileFlags* other) => (uint)(*(int*)self ^ *(int*)other);

    /// <summary>
    /// Compares the full word, so every bit must match; testing a single flag needs a getter or And
    /// instead.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsEqual(FileFlags* self, uint* other) => *(int*)self == *(int*)other;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsNotEqual(FileFlags* self, uint* other) => *(int*)self != *(int*)other;

    /// <summary>
    /// Exposes the raw word as uint; the int-to-uint cast keeps the bit pattern, so a word with bit
    /// 31 set reads as at least 2147483648.
    /// </summary>
    internal static unsafe uint GetValue(FileFlags* self) => (uint)*(int*)self;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit0(FileEntry.Flags* self) => (*(int*)self & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit1(FileEntry.Flags* self) => (*(int*)self >> 1 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit2(FileEntry.Flags* self) => (*(int*)self >> 2 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit3(FileEntry.Flags* self) => (*(int*)self >> 3 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit8(FileEntry.Flags* self) => (*(int*)self >> 8 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit9(FileEntry.Flags* self) => (*(int*)self >> 9 & 1) != 0;

    internal static unsafe void SetBit0(FileEntry.Flags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~1 | (value ? 1 : 0);

    internal static unsafe void SetBit2(FileEntry.Flags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 2) | (value ? 1 : 0) << 2;

    internal static unsafe void SetBit3(FileEntry.Flags* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~(1 << 3) | (value ? 1 : 0) << 3;

    internal static unsafe FileEntry.Flags* CopyFrom(FileEntry.Flags* self, FileEntry.Flags* other)
    {
        *(int*)self = *(int*)other;
        return self;
    }

    /// <summary>
    /// Returns the OR of both words without storing it, unlike OrAssign, which writes the result
    /// back into self.
    /// </summary>
    internal static unsafe uint Or(FileEntry.Flags* self, uint* other) => (uint)(*(int*)self | *(int*)other);

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsNotEqual(FileEntry.Flags* self, FileEntry.Flags* other) => *(int*)self != *(int*)other;

    /// <summary>
    /// Compares against a raw uint mask rather than another flag structure; both overloads compare
    /// all 32 bits.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsNotEqual(FileEntry.Flags* self, uint* other) => *(int*)self != *(int*)other;

    internal static unsafe void Increment(FileEntry.Counter* self) => *(int*)self = *(int*)self + 1;

    /// <summary>
    /// FileGroup.Options getters read bits 2 through 6; after the default Initialize only bit 2 is
    /// set.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit2(FileGroup.Options* self) => (*(int*)self >> 2 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit3(FileGroup.Options* self) => (*(int*)self >> 3 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit4(FileGroup.Options* self) => (*(int*)self >> 4 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit5(FileGroup.Options* self) => (*(int*)self >> 5 & 1) != 0;

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetBit6(FileGroup.Options* self) => (*(int*)self >> 6 & 1) != 0;

    /// <summary>
    /// Clears or sets bit 0 of the options word and leaves the default bit 2 and any others
    /// untouched; setting it on a default word turns 4 into 5.
    /// </summary>
    internal static unsafe void SetBit0(FileGroup.Options* self, [MarshalAs(UnmanagedType.U1)] bool value) => *(int*)self = *(int*)self & ~1 | (value ? 1 : 0);
}
