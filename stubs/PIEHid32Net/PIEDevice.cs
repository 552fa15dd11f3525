// Stand-in for the PIEHid32Net library that talks to X-keys USB pads. There is no USB access:
// EnumeratePIE lists only the devices put in Connected (by a test's own call), what is written
// is kept in Written, and ReadData hands back the reports queued in Reports.
using System;
using System.Collections.Generic;
using System.Linq;

namespace PIEHid32Net
{
    public class PIEDevice
    {
        /// <summary>Reply of ReadData when no new report is waiting.</summary>
        private const int NoNewData = 304;
        /// <summary>Reply of ReadData and WriteData when the interface is not open.</summary>
        private const int NotOpen = 307;

        public static readonly List<PIEDevice> Connected = new List<PIEDevice>();
        public static PIEDevice[] EnumeratePIE() { return Connected.ToArray(); }

        public PIEDevice(int pid, int readLength, int writeLength)
        {
            Pid = pid;
            ReadLength = readLength;
            WriteLength = writeLength;
        }

        public int Pid { get; }
        public int ReadLength { get; }
        public int WriteLength { get; }
        public bool suppressDuplicateReports { get; set; }
        private bool open;
        public readonly List<byte[]> Written = new List<byte[]>();
        public readonly Queue<byte[]> Reports = new Queue<byte[]>();
        private byte[] lastReport;

        public int SetupInterface() { open = true; return 0; }
        public void CloseInterface() { open = false; }

        public int WriteData(byte[] data)
        {
            if (!open) return NotOpen;
            Written.Add((byte[])data.Clone());
            return 0;
        }

        public int ReadData(byte[] data)
        {
            if (!open) return NotOpen;
            while (Reports.Count > 0)
            {
                byte[] report = Reports.Dequeue();
                if (suppressDuplicateReports && lastReport != null && report.SequenceEqual(lastReport)) continue;
                lastReport = report;
                Array.Copy(report, data, Math.Min(report.Length, data.Length));
                return 0;
            }
            return NoNewData;
        }
    }
}
