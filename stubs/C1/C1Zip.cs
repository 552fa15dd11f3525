// Stand-in for ComponentOne's C1Zip library. Archives are really written and read by
// System.IO.Compression; CheckCRC32 recomputes an entry's CRC-32 from its data and compares it
// with the CRC stored in the archive's central directory.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;

namespace C1.C1Zip
{
    public enum CompressionLevelEnum { DefaultCompression }

    public class C1ZipFile
    {
        internal ZipArchive Archive;

        public C1ZipFile() { Entries = new C1ZipEntryCollection(this); }

        public C1ZipEntryCollection Entries { get; }
        /// <summary>
        /// Stored but never read in this stub: Add always compresses at CompressionLevel.Optimal,
        /// whereas C1Zip applies this level to the entries it adds.
        /// </summary>
        public CompressionLevelEnum CompressionLevel { get; set; }

        /// <summary>Starts a new, empty archive at fileName, replacing any file there.</summary>
        public void Create(string fileName)
        {
            Close();
            Archive = new ZipArchive(File.Create(fileName), ZipArchiveMode.Create);
        }

        public void Open(string fileName)
        {
            Close();
            List<uint> crcs = ReadStoredCrcs(fileName);
            Archive = ZipFile.OpenRead(fileName);
            // The central directory lists the entries in the same order as ZipArchive.Entries.
            Entries.List.AddRange(Archive.Entries.Select((e, i) => new C1ZipEntry(e, i < crcs.Count ? crcs[i] : (uint?)null)));
        }

        public void Close()
        {
            Archive?.Dispose();
            Archive = null;
            Entries.List.Clear();
        }

        /// <summary>The CRC-32 of each central directory record, in order (Zip64 included).</summary>
        private static List<uint> ReadStoredCrcs(string fileName)
        {
            var crcs = new List<uint>();
            using (var stream = File.OpenRead(fileName))
            using (var reader = new BinaryReader(stream))
            {
                int tail = (int)Math.Min(stream.Length, 22 + 65535);
                stream.Seek(-tail, SeekOrigin.End);
                byte[] end = reader.ReadBytes(tail);
                int e = tail - 22;
                while (e >= 0 && BitConverter.ToUInt32(end, e) != 0x06054b50) e--;
                if (e < 0) throw new InvalidDataException("No zip end record: " + fileName);
                long count = BitConverter.ToUInt16(end, e + 10), start = BitConverter.ToUInt32(end, e + 16);
                if (count == 0xFFFF || start == 0xFFFFFFFF)
                {
                    stream.Seek(BitConverter.ToInt64(end, e - 20 + 8), SeekOrigin.Begin);
                    byte[] end64 = reader.ReadBytes(56);
                    count = BitConverter.ToInt64(end64, 32);
                    start = BitConverter.ToInt64(end64, 48);
                }
                stream.Seek(start, SeekOrigin.Begin);
                for (long i = 0; i < count; i++)
                {
                    byte[] record = reader.ReadBytes(46);
                    if (record.Length < 46 || BitConverter.ToUInt32(record, 0) != 0x02014b50) break;
                    crcs.Add(BitConverter.ToUInt32(record, 16));
                    stream.Seek(BitConverter.ToUInt16(record, 28) + BitConverter.ToUInt16(record, 30) + BitConverter.ToUInt16(record, 32), SeekOrigin.Current);
                }
            }
            return crcs;
        }
    }

    public class C1ZipEntryCollection : IEnumerable<C1ZipEntry>
    {
        private readonly C1ZipFile zip;
        internal readonly List<C1ZipEntry> List = new List<C1ZipEntry>();

        internal C1ZipEntryCollection(C1ZipFile zip) { this.zip = zip; }

        public int Count => List.Count;

        /// <summary>Adds the file under its name without the folder.</summary>
        public void Add(string fileName)
        {
            string name = fileName.Substring(fileName.LastIndexOfAny(new[] { '\\', '/' }) + 1);
            List.Add(new C1ZipEntry(zip.Archive.CreateEntryFromFile(fileName, name, System.IO.Compression.CompressionLevel.Optimal), null));
        }

        /// <summary>Writes the named entry to destination, replacing any file there.</summary>
        public void Extract(string entryName, string destination)
        {
            ZipArchiveEntry entry = zip.Archive.GetEntry(entryName) ?? throw new FileNotFoundException("No such entry", entryName);
            entry.ExtractToFile(destination, true);
        }

        public IEnumerator<C1ZipEntry> GetEnumerator() => List.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class C1ZipEntry
    {
        private static readonly uint[] Table = Enumerable.Range(0, 256).Select(n =>
        {
            uint c = (uint)n;
            for (int k = 0; k < 8; k++) c = (c & 1) != 0 ? 0xEDB88320 ^ (c >> 1) : c >> 1;
            return c;
        }).ToArray();

        private readonly ZipArchiveEntry entry;
        private readonly uint? storedCrc;

        internal C1ZipEntry(ZipArchiveEntry entry, uint? storedCrc)
        {
            this.entry = entry;
            this.storedCrc = storedCrc;
        }

        public string FileName => entry.FullName;

        /// <summary>True when the entry's data decompresses and its CRC-32 equals the stored one.</summary>
        public bool CheckCRC32()
        {
            if (storedCrc == null) return false;
            try
            {
                uint crc = 0xFFFFFFFF;
                byte[] buffer = new byte[81920];
                using (Stream data = entry.Open())
                    for (int n; (n = data.Read(buffer, 0, buffer.Length)) > 0;)
                        for (int i = 0; i < n; i++) crc = Table[(crc ^ buffer[i]) & 0xFF] ^ (crc >> 8);
                return ~crc == storedCrc;
            }
            catch (Exception) { return false; }
        }
    }
}
