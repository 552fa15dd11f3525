// Stand-in for USB_HID, GALLARIA's layer over the native PKTUSB USB driver, which can't be had
// here. It is compiled into GALLARIA. It lists no device and delivers no report unless a caller
// adds a device (AddDevice) or queues a report (QueueReport); every open handle of a device gets
// each report and its data callback fires once per report. An unplugged device (Unplug) stays
// listed with IsConnected = false while a handle holds it open. Plugging, unplugging, the first
// open and the last close fire the device callback. Writes are kept per device (Written).
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using static GALLARIA.GALLARIA_Class;

namespace GALLARIA
{
    public class USB_HID
    {
        public delegate void DeviceEventCallback(string path);
        public delegate void DataEventCallback(string path);

        private class Device
        {
            public DeviceInfo Info;
            public bool Connected = true;
            public List<byte[]> Written = new List<byte[]>();
        }
        private static readonly Dictionary<string, Device> devices = new Dictionary<string, Device>();
        private static readonly List<USB_HID> handles = new List<USB_HID>();
        private static readonly HashSet<string> claimed = new HashSet<string>();
        private static DeviceEventCallback deviceCallback;
        private static string logFile;
        private static ushort logLevel;

        private readonly USB_Device owner;
        private readonly Queue<byte[]> reports = new Queue<byte[]>();
        private string path;
        private DataEventCallback dataCallback;

        public USB_HID(USB_Device owner)
        {
            this.owner = owner;
        }

        #region test and example hooks
        public static void AddDevice(string path, ushort vendorID, ushort productID, ushort usagePage)
        {
            lock (devices)
            {
                if (devices.ContainsKey(path)) devices[path].Connected = true;
                else devices[path] = new Device { Info = new DeviceInfo { DevicePath = path, VendorID = vendorID, ProductID = productID, UsagePage = usagePage, VersionString = "", BootloaderVersion = "" } };
            }
            FireDeviceEvent(path);
        }
        public static void Unplug(string path)
        {
            lock (devices) { devices[path].Connected = false; }
            FireDeviceEvent(path);
        }
        public static void QueueReport(string path, byte[] report)
        {
            List<USB_HID> open;
            lock (devices)
            {
                open = handles.Where(h => h.path == path).ToList();
                foreach (USB_HID h in open) h.reports.Enqueue(report);
            }
            foreach (USB_HID h in open) h.dataCallback?.Invoke(path);
        }
        public static List<byte[]> Written(string path)
        {
            lock (devices) { return devices[path].Written.ToList(); }
        }
        #endregion

        private static bool IsOpen(string path)
        {
            return handles.Any(h => h.path == path);
        }
        private static void FireDeviceEvent(string path)
        {
            deviceCallback?.Invoke(path);
        }

        public static int InitPKTUSB() { return ErrorStatus.Succeeded; }
        public static int DataBufferSize() { return 64; }
        public static string GetVersion() { return ""; }
        /// <summary>
        /// The file version of the named file beside this library, or "".
        /// </summary>
        public static string GetVersionString(string name)
        {
            try { return FileVersionInfo.GetVersionInfo(Path.Combine(Path.GetDirectoryName(typeof(USB_HID).Assembly.Location), name)).FileVersion ?? ""; }
            catch (Exception) { return ""; }
        }
        public static string ByteToHexString(byte[] data)
        {
            return data == null ? "" : BitConverter.ToString(data).Replace("-", " ");
        }

        /// <summary>
        /// Devices that are plugged in or still held open, as fresh copies, of the usage pages in
        /// GALLARIA_Class.UsagePageFilter (null lists all).
        /// </summary>
        public static List<DeviceInfo> GetWELVIZODeviceList()
        {
            lock (devices)
            {
                List<DeviceInfo> list = new List<DeviceInfo>();
                foreach (Device d in devices.Values)
                {
                    if (!(d.Connected || IsOpen(d.Info.DevicePath))) continue;
                    if (UsagePageFilter != null && !UsagePageFilter.Contains(d.Info.UsagePage)) continue;
                    list.Add(new DeviceInfo { DevicePath = d.Info.DevicePath, VendorID = d.Info.VendorID, ProductID = d.Info.ProductID, UsagePage = d.Info.UsagePage,
                        VersionString = d.Info.VersionString, BootloaderVersion = d.Info.BootloaderVersion, IsConnected = d.Connected, IsOpened = IsOpen(d.Info.DevicePath) });
                }
                return list;
            }
        }
        /// <summary>
        /// Bit 0: connected; bit 1: opened.
        /// </summary>
        public static ushort DeviceChanged(string path)
        {
            lock (devices)
            {
                Device d;
                bool connected = devices.TryGetValue(path, out d) && d.Connected;
                return (ushort)((connected ? 1 : 0) | (IsOpen(path) ? 2 : 0));
            }
        }
        public static void SetDeviceEventCallback(string path, DeviceEventCallback callback)
        {
            deviceCallback = callback;
        }
        /// <summary>
        /// The callback belongs to the handle that its USB_Device opened on this path.
        /// </summary>
        public static void SetDataEventCallback(string path, DataEventCallback callback)
        {
            lock (devices)
            {
                foreach (USB_HID h in handles.Where(h => h.path == path && h.owner == callback.Target)) h.dataCallback = callback;
            }
        }

        public static bool IsDeviceClaimed(string path)
        {
            lock (claimed) { return claimed.Contains(path); }
        }
        public static void ClaimDevice(string path, bool claim)
        {
            lock (claimed) { if (claim) claimed.Add(path); else claimed.Remove(path); }
        }

        public static void StartLog(string file, bool append, ushort level)
        {
            if (!append && File.Exists(file)) File.Delete(file);
            logFile = file;
            logLevel = level;
        }
        public static void StopLog()
        {
            logFile = null;
        }
        public static void WriteLog(int level, string message, string detail = "")
        {
            WriteLogExtern((ushort)level, message + (string.IsNullOrEmpty(detail) ? "" : " " + detail));
        }
        public static bool WriteLogExtern(ushort level, string message)
        {
            string file = logFile;
            if (file == null) return false;
            try
            {
                if ((level & logLevel) != 0) File.AppendAllText(file, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff ") + message + Environment.NewLine);
                return true;
            }
            catch (Exception) { return false; }
        }

        public void OpenDevice(string path)
        {
            bool first;
            lock (devices)
            {
                if (this.path != null || !devices.ContainsKey(path) || !devices[path].Connected) return;
                first = !IsOpen(path);
                this.path = path;
                handles.Add(this);
            }
            if (first) FireDeviceEvent(path);
        }
        public void CloseDevice(string path)
        {
            bool last;
            lock (devices)
            {
                if (!handles.Remove(this)) return;
                this.path = null;
                reports.Clear();
                last = !IsOpen(path);
            }
            if (last) FireDeviceEvent(path);
        }
        /// <summary>
        /// The number of bytes written, or 0 when this handle is closed or the device unplugged.
        /// </summary>
        public int WriteData(string path, byte[] data, bool wait)
        {
            lock (devices)
            {
                if (this.path != path || !devices[path].Connected || data == null) return 0;
                devices[path].Written.Add(data);
                return data.Length;
            }
        }
        /// <summary>
        /// The next queued report of this handle, or null when none is queued.
        /// </summary>
        public byte[] ReadData(string path, bool wait)
        {
            lock (devices)
            {
                return (this.path == path && reports.Count > 0) ? reports.Dequeue() : null;
            }
        }
    }
}
