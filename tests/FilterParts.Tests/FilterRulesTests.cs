/*
 * Checks the header, bit-reading, byte-order, pin and seeking rules of three filter assemblies,
 * each reached through an extern alias and its static Module class. QBoxHeader builds big-endian
 * header bytes, each header reader decodes them, and the test reads the box back at fixed offsets
 * in host order. The Exp-Golomb tests point each module's static Buffer at pinned data before
 * decoding. Filters are 512-byte arrays with int values written at chosen offsets.
 */
extern alias MP4Demux;
extern alias QBoxSplitter;
extern alias CaptureSplitter;

using Xunit;
using Mp4 = MP4Demux::Module;
using Qbx = QBoxSplitter::Module;
using Cap = CaptureSplitter::Module;

// The filters' managed rules, run through the parts' own code. Native objects are byte arrays the
// tests lay out at the offsets the rules read; only rules that follow no stored pointer are run.
public unsafe class FilterRulesTests
{
    /// <summary>
    /// Written unchecked because 0x8000FFFF does not fit in an int.
    /// </summary>
    const int E_UNEXPECTED = unchecked((int)0x8000FFFF);

    /// <summary>
    /// Writes size, type and flags most significant byte first, then tail bytes that should decode
    /// to 2, 7, 9 and 0x01020304 at box offsets 12, 14, 16 and 20: 24 bytes in all, the size of
    /// each box buffer.
    /// </summary>
    static byte[] QBoxHeader(uint size, uint type, uint flags) => new byte[]
    {
        (byte)(size >> 24), (byte)(size >> 16), (byte)(size >> 8), (byte)size,
        (byte)(type >> 24), (byte)(type >> 16), (byte)(type >> 8), (byte)type,
        (byte)(flags >> 24), (byte)(flags >> 16), (byte)(flags >> 8), (byte)flags,
        0x00, 0x02, 0x00, 0x07, 0x00, 0x00, 0x00, 0x09, 0x01, 0x02, 0x03, 0x04,
    };

    const uint QBOX = 0x71626F78;

    // Each reader runs one header through the three QBox header rules and returns their results.
    delegate int HeaderReader(byte* data, byte* box);

    /// <summary>
    /// Order matters: the small-box test treats indexes 0 and 1 as the two parsers and index 2 as
    /// the plain header reader, because their results differ.
    /// </summary>
    static readonly HeaderReader[] Readers =
    {
        (d, b) => Qbx.QBoxParser_ReadHeader(null, d, (QBoxSplitter::QBox*)b),
        (d, b) => Cap.QBoxParserParseHeader(null, d, (CaptureSplitter::QBox*)b),
        (d, b) => Cap.ReadQBoxHeader(d, (CaptureSplitter::QBox*)b),
    };

    static int Read(HeaderReader reader, byte[] header, byte[] box)
    {
        // Both arrays are pinned only for the call, so a reader must not keep either pointer.
        fixed (byte* d = header) fixed (byte* b = box) return reader(d, b);
    }

    [Fact]
    public void QBoxHeaderIsDecodedBigEndian()
    {
        foreach (var reader in Readers)
        {
            var box = new byte[24];
            Assert.Equal(0, Read(reader, QBoxHeader(0x130, QBOX, 0x00010002), box));
            fixed (byte* b = box)
            {
                // 0x130 read back as a host-order int shows that the bytes 00 00 01 30 were
                // swapped.
                Assert.Equal(0x130, *(int*)b);
                Assert.Equal((int)QBOX, *(int*)(b + 4));
                Assert.Equal(0x00010002, *(int*)(b + 8));
                Assert.Equal(2, *(short*)(b + 12));
                Assert.Equal(7, *(short*)(b + 14));
                Assert.Equal(9, *(int*)(b + 16));
                Assert.Equal(0x01020304, *(int*)(b + 20));
            }
        }
    }

    [Fact]
    public void QBoxHeaderWithWrongTypeOrNullInputIsRejected()
    {
        foreach (var reader in Readers)
        {
            Assert.Equal(E_UNEXPECTED, Read(reader, QBoxHeader(0x130, 0x6D646174, 2), new byte[24]));
            // A null header pointer must be rejected before any byte is read.
            fixed (byte* b = new byte[24]) Assert.Equal(E_UNEXPECTED, reader(null, b));
        }
    }

    [Fact]
    public void SmallQBoxIsAcceptedByTheParsersOnlyWithFlagBit2()
    {
        for (int i = 0; i < 2; i++)
        {
            // A size of 24 is the header alone. With flags 2 the parsers return -1, and with flags
            // 1 they reject the box.
            Assert.Equal(-1, Read(Readers[i], QBoxHeader(24, QBOX, 2), new byte[24]));
            Assert.Equal(E_UNEXPECTED, Read(Readers[i], QBoxHeader(24, QBOX, 1), new byte[24]));
        }
        // The plain reader rejects the same box that the parsers answer with -1.
        Assert.Equal(E_UNEXPECTED, Read(Readers[2], QBoxHeader(24, QBOX, 2), new byte[24]));
        // A zero size ends the file before the box type is looked at.
        Assert.Equal(38, Read(Readers[2], QBoxHeader(0, 0x6D646174, 0), new byte[24]));
    }

    delegate ushort ExpGolombReader(ushort* pByte, ushort* pBit);

    /// <summary>
    /// pBit starts at 7 and counts down, so bits are read most significant first. The final byte
    /// and bit are returned to show where decoding stopped.
    /// </summary>
    static ushort[] DecodeAll(ExpGolombReader read, byte[] data, int count, out ushort byteAt, out ushort bitAt)
    {
        var codes = new ushort[count];
        ushort pByte = 0, pBit = 7;
        for (int i = 0; i < count; i++) codes[i] = read(&pByte, &pBit);
        byteAt = pByte;
        bitAt = pBit;
        return codes;
    }

    [Fact]
    public void ExpGolombCodesAreDecodedAcrossBytes()
    {
        // 1 010 011 0|0100: codes 0, 1, 2 and 3, the last one crossing into the second byte.
        var data = new byte[] { 0xA6, 0x40, 0x00 };
        fixed (byte* p = data)
        {
            // The decoders read through each module's static Buffer rather than a parameter, so it
            // must be set before decoding, while the data stays fixed.
            Qbx.Buffer = p;
            Cap.Buffer = p;
            foreach (ExpGolombReader read in new ExpGolombReader[] { Qbx.decExpGol, Cap.decExpGol })
            {
                // After n leading zeros and a one, a code is 2^n - 1 plus the next n bits: 011
                // gives 1 + 1 = 2, and 00100 gives 3 + 0 = 3.
                Assert.Equal(new ushort[] { 0, 1, 2, 3 }, DecodeAll(read, data, 4, out var byteAt, out var bitAt));
                Assert.Equal(1, byteAt);
                // The decoders used 11 bits, the last being bits 7 to 4 of the second byte, so the
                // next read starts at bit 3.
                Assert.Equal(3, bitAt);
            }
        }
    }

    [Fact]
    public void ExpGolombCodeZeroOnTheLastBitMovesToTheNextByte()
    {
        // Eight codes 0 fill the first byte; the ninth code, 1, starts the second.
        var data = new byte[] { 0xFF, 0x40, 0x00 };
        fixed (byte* p = data)
        {
            Qbx.Buffer = p;
            Cap.Buffer = p;
            foreach (ExpGolombReader read in new ExpGolombReader[] { Qbx.decExpGol, Cap.decExpGol })
            {
                var codes = DecodeAll(read, data, 9, out var byteAt, out var bitAt);
                // Each 1 bit of 0xFF is a whole code 0. Then 0x40 begins 0 1 0: one zero, the one,
                // and info bit 0, giving code 1.
                Assert.Equal(new ushort[] { 0, 0, 0, 0, 0, 0, 0, 0, 1 }, codes);
                Assert.Equal(1, byteAt);
                // After eight codes pBit wraps to bit 7 of byte 1. Code 1 uses bits 7 to 5, which
                // leaves bit 4.
                Assert.Equal(4, bitAt);
            }
        }
    }

    [Fact]
    public void BigEndianReads()
    {
        fixed (byte* p = new byte[] { 0x00, 0x00, 0x01, 0x2C, 0x00, 0x00, 0x00, 0x02 })
        {
            // 00 00 01 2C read big-endian is 0x12C, or 300. The eight bytes give upper word 0x12C
            // and lower word 2.
            Assert.Equal(300u, Mp4.swapBytes(p));
            Assert.Equal(0x0000012C00000002ul, Mp4.swapI64(p));
        }
        Assert.Equal(0u, Mp4.swapBytes(null));
    }

    // Lays a filter out with its pin fields at the given offsets, 0 for a pin that is absent.
    static byte[] Filter(params (int offset, int pin)[] pins)
    {
        var filter = new byte[512];
        foreach (var (offset, pin) in pins)
            fixed (byte* f = filter) *(int*)(f + offset) = pin;
        return filter;
    }

    [Fact]
    public void PinCountsFollowThePinsPresent()
    {
        int Mp4Count(byte[] f) { fixed (byte* p = f) return Mp4.FilterGetPinCount((MP4Demux::CMP4Filter*)p); }
        int QbxCount(byte[] f) { fixed (byte* p = f) return Qbx.CSplitterFilter_GetPinCount((QBoxSplitter::CSplitterFilter*)p); }
        int CapCount(byte[] f) { fixed (byte* p = f) return Cap.SplitterFilterGetPinCount((CaptureSplitter::CSplitterFilter*)p); }

        // The demultiplexer and the file splitter count their input pin; the capture source has none.
        Assert.Equal(3, Mp4Count(Filter((128, 0x20), (132, 0x30))));
        // The count is one more than the number of nonzero fields at 128 and 132, with nothing
        // needed at 124.
        Assert.Equal(2, Mp4Count(Filter((132, 0x30))));
        Assert.Equal(1, Mp4Count(Filter()));
        Assert.Equal(3, QbxCount(Filter((116, 0x20), (120, 0x30))));
        Assert.Equal(2, QbxCount(Filter((116, 0x20))));
        Assert.Equal(1, QbxCount(Filter()));
        // The capture source counts only its fields at 256 and 260.
        Assert.Equal(2, CapCount(Filter((256, 0x20), (260, 0x30))));
        Assert.Equal(1, CapCount(Filter((260, 0x30))));
        Assert.Equal(0, CapCount(Filter()));
    }

    [Fact]
    public void PinOrderPutsTheFirstPresentOutputFirst()
    {
        int Mp4Pin(byte[] f, int n) { fixed (byte* p = f) return (int)(long)Mp4.FilterGetPin((MP4Demux::CMP4Filter*)p, n); }
        int CapPin(byte[] f, int n) { fixed (byte* p = f) return (int)(long)Cap.SplitterFilterGetPin((CaptureSplitter::CSplitterFilter*)p, n); }

        var both = Filter((124, 0x10), (128, 0x20), (132, 0x30));
        // Index 0 returns the field at 124, and indexes 1 and 2 return the outputs. Index 3, past
        // the last pin, returns null.
        Assert.Equal(new[] { 0x10, 0x20, 0x30, 0 }, new[] { Mp4Pin(both, 0), Mp4Pin(both, 1), Mp4Pin(both, 2), Mp4Pin(both, 3) });
        var audioOnly = Filter((124, 0x10), (132, 0x30));
        // With 128 empty, index 1 falls through to 132, so the pins present are numbered without
        // gaps.
        Assert.Equal(0x30, Mp4Pin(audioOnly, 1));

        var capture = Filter((256, 0x20), (260, 0x30));
        Assert.Equal(new[] { 0x20, 0x30, 0 }, new[] { CapPin(capture, 0), CapPin(capture, 1), CapPin(capture, 2) });
        Assert.Equal(0x30, CapPin(Filter((260, 0x30)), 0));
    }

    [Fact]
    public void SetPositionsWithoutAChangeOrWithANegativePositionDoesNotSeek()
    {
        long position = 5;
        // The pin is null, so each call must return before touching it. Flags 0 and 4 return 1.
        Assert.Equal(1, Mp4.OutputPinSetPositions(null, &position, 0, null, 0));
        Assert.Equal(1, Mp4.OutputPinSetPositions(null, &position, 4, null, 0));
        position = -1;
        // With flags 1 or 2, a negative position returns 0.
        Assert.Equal(0, Mp4.OutputPinSetPositions(null, &position, 1, null, 0));
        Assert.Equal(0, Mp4.OutputPinSetPositions(null, &position, 2, null, 0));
    }
}
