using System.IO;
using System.Linq;
using System.Text;
using GALLARIA;
using GALLARIA.EventArguments;
using GALLARIA.ParseData;
using Xunit;

namespace GALLARIA.Tests
{
    public class ParseTests
    {
        static byte[] Bytes(string s) { return Encoding.ASCII.GetBytes(s); }

        [Theory]
        [InlineData(new byte[] { 0x84, (byte)'1', 0x94 })]
        [InlineData(new byte[] { 0x81, (byte)';', (byte)'1', (byte)'?', 0x93 })]
        [InlineData(new byte[] { 0x1E, 0x02, (byte)'1', (byte)'9', 0x0D, 0x03, 0x1F })]
        [InlineData(new byte[] { 0x1C, 0x02, (byte)'P', 0x03, 0x1D })]
        public void OnlyPosKeyReportsGiveAKey(byte[] report)
        {
            Assert.Equal(0, POSKEY.GetPosKey(report).PosKey);
            Assert.Null(new OnReceivedPOSkey(report).data);
            Assert.Equal(17, POSKEY.GetPosKey(new byte[] { 0x82, 17, 0x92 }).PosKey);
        }

        // A track with its LRC (XOR of the track bytes, sentinels included) inside a 0x81 ... 0x93 frame.
        static byte[] Track(string track, int lrcDelta = 0)
        {
            byte lrc = 0;
            foreach (byte b in Bytes(track)) lrc ^= b;
            return Bytes(track).Concat(new[] { (byte)(lrc ^ lrcDelta) }).ToArray();
        }
        static OnReceivedMSR Msr(bool sentinels, bool checksum, params byte[][] tracks)
        {
            var frame = new[] { (byte)0x81 }.Concat(tracks.SelectMany(t => t)).Concat(new byte[] { 0x93 }).ToList();
            return new OnReceivedMSR(frame, msrSentinels: sentinels, msrChecksum: checksum);
        }

        [Fact]
        public void MsrTracksKeepOrDropTheirSentinels()
        {
            Assert.Equal(new[] { "%B1234^DOE/J^25?", ";1234=25?" }, Msr(true, true, Track("%B1234^DOE/J^25?"), Track(";1234=25?")).msrData);
            Assert.Equal(new[] { "B1234^DOE/J^25", "1234=25" }, Msr(false, true, Track("%B1234^DOE/J^25?"), Track(";1234=25?")).msrData);
        }

        [Fact]
        public void MsrChecksumRejectsAWrongLrcOnlyWhenChecked()
        {
            Assert.Null(Msr(true, true, Track(";1234=25?", 1)).msrData);
            Assert.Equal(new[] { ";1234=25?" }, Msr(true, false, Track(";1234=25?", 1)).msrData);
        }

        [Fact]
        public void MsrWithoutEndSentinelOrTrackIsInvalid()
        {
            Assert.Null(Msr(true, false, Bytes(";1234=25")).msrData);
            Assert.Null(Msr(true, false, Bytes("1234")).msrData);
        }

        [Fact]
        public void Crc16OfAFileIsTheCcittCrc()
        {
            Assert.Equal(new byte[] { 0x31, 0xC3 }, CRC16.buildCRC(Bytes("123456789")));
            string file = Path.GetTempFileName();
            File.WriteAllBytes(file, Bytes("123456789"));
            Assert.Equal(0x31C3, GALLARIA_Class.GetFileChecksum(file));
            File.Delete(file);
        }

        [Fact]
        public void ScannerMessagesSplitIntoBarcodeAndOcr()
        {
            ParseData.Scanner.Data barcode = ParseData.Scanner.ParseRawData(Bytes("]E4006381333931"));
            ParseData.Scanner.Data ocr = ParseData.Scanner.ParseRawData(Bytes("]oP<D<<DOE"));
            Assert.Equal("4006381333931", new OnReceivedBarcode(barcode.Barcode).barcodeData);
            Assert.Null(barcode.OCR);
            Assert.Equal("P<D<<DOE", new OnReceivedOCR(ocr.OCR).ocrData);
            Assert.Null(ocr.Barcode);
        }

        [Fact]
        public void SerialFramesGiveBarcodeAndOcrData()
        {
            var barcode = new byte[] { 0x1E, 0x02, (byte)'1' }.Concat(Bytes("12345")).Concat(new byte[] { 0x0D, 0x03, 0x1F }).ToList();
            var ocr = new byte[] { 0x1C, 0x02 }.Concat(Bytes("P<D<<DOE")).Concat(new byte[] { 0x03, 0x1D }).ToList();
            Assert.Equal("12345", new OnReceivedBarcode(barcode).barcodeData);
            Assert.Equal("P<D<<DOE", new OnReceivedOCR(ocr).ocrData);
            Assert.Null(new OnReceivedBarcode(barcode.Take(5).ToList()).barcodeData);
        }
    }
}
