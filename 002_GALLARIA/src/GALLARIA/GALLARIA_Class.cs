// GALLARIA_Class.cs

using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Threading;
using System.ComponentModel;
using System.Linq;     
using System.IO;     


namespace GALLARIA
{
    using EventArguments;
    
    [Serializable]
        [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual), 
        System.Runtime.InteropServices.ComVisible(true)]
    public class GALLARIA_Class
    {
        #region constants & variables
        internal const string ASSEMBLYVERSION = "5.1.0.13";

        /// <summary>
        /// Path of the shared device INI file under the user's roaming application-data folder.
        /// Each instance wraps it in DeviceINI. The cleanup worker and the finalizer delete keys
        /// from it based on process stamps built in the same format as AppID.
        /// </summary>
        internal static string deviceIniFile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), @"ObreLio\PKTUSB\Devices.ini");
        /// <summary>
        /// Stamp of the current process: its start time to microseconds, a fixed literal suffix,
        /// two spaces, then the process id. It is static, so every instance in the process shares
        /// it and each Initialize rewrites it with the same text. CleanUpThread_DoWork builds
        /// stamps for all processes with the identical format string, so both places must stay in
        /// step or every key would be deleted as stale.
        /// </summary>
        internal static string AppID;
        /// <summary>
        /// Data buffer size reported by USB_HID after a successful InitPKTUSB. It stays 0 when init
        /// fails or Initialize throws before reaching that call.
        /// </summary>
        internal static int bufferSize = 0;

        /// <summary>
        /// Held in a field so the delegate handed to USB_HID.SetDeviceEventCallback stays
        /// referenced by this object for as long as the object lives.
        /// </summary>
        private USB_HID.DeviceEventCallback deviceEventCallback;
        private INI DeviceINI;

        /// <summary>
        /// Static, so the filter constructors and SetUsagePageFilter change it for every instance
        /// in the process. The parameterless and bool constructors leave whatever value is current
        /// in place.
        /// </summary>
        internal static ushort[] UsagePageFilter = { 65530 };
        /// <summary>
        /// When true, this instance opens every listed device itself, forwards their events to the
        /// Common events, and opens or closes devices as their connection status changes.
        /// </summary>
        private bool Concentrator = false;
        /// <summary>
        /// Worker that runs CleanUpThread_DoWork until the finalizer requests cancellation.
        /// </summary>
        private BackgroundWorker CleanUpThread;
        /// <summary>
        /// Static and replaced by every Initialize, so all instances see the values loaded or set
        /// most recently. The Settings* properties write through to both this object and IniFile.
        /// </summary>
        internal static SETTINGS settings;
        #endregion

        #region public structures
        #region DeviceInfo
        /// <summary>
        /// Description of one device as returned by the USB_HID device-list call. HandleDeviceEvent
        /// overwrites IsConnected and IsOpened in place on the instance it reports, and that
        /// instance may be the same object held in connectedDeviceList.
        /// </summary>
        [Serializable] [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual), System.Runtime.InteropServices.ComVisible(true)]
        public class DeviceInfo
        {
            public string DevicePath;
            public ushort VendorID;
            public ushort ProductID;
            public ushort UsagePage;
            public bool IsConnected;
            public bool IsOpened;

            public string VersionString;
            public string Copyright;
            public string FirmwareVersion;
            public string FirmwareDate;
            public string BootloaderVersion;
            public string ProductCode;
            public string SerialNumber;
            public string ProductNumber;
        }
        #endregion
        #region SETTINGS
        /// <summary>
        /// Each field mirrors one IniFile key read in Initialize. StoreRFID, StoreFace, StorePass,
        /// TriggerInterval, ReReadDelay, InitString and ImageString have no property in this class,
        /// so they are only loaded, never written back here.
        /// </summary>
        public class SETTINGS
        {
            public string COMPort;
            public bool ReadRFID;
            public bool CaptureImage;
            public bool FaceDetection;
            public bool StoreRFID;
            public bool StoreFace;
            public bool StorePass;
            public bool MSRSentinels;
            public bool MSRChecksum;
            /// <summary>
            /// Comma-separated codes such as "I25, c39,QRC". Entries are trimmed and upper-cased
            /// before matching, and unknown entries are ignored. An empty string makes device setup
            /// enable all barcode types.
            /// </summary>
            public string EnabledBarcodes;
            /// <summary>
            /// Falls back to 7000 when the key is missing or not a valid integer.
            /// </summary>
            public int TriggerInterval;
            /// <summary>
            /// Falls back to 5000 when the key is missing or not a valid integer.
            /// </summary>
            public int ReReadDelay;
            public string InitString;
            public string ImageString;
        }
        #endregion
        #endregion

        #region private structures
        #region ALIAS_ATTRIBUTES
        /// <summary>
        /// Match criteria read from one "Device&lt;n&gt;" IniFile section by GetIniAlias. In
        /// OpenDeviceAlias an empty string or a zero ID means "any value".
        /// </summary>
        [Serializable] [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual), System.Runtime.InteropServices.ComVisible(true)]
        private class ALIAS_ATTRIBUTES
        {
            public string SearchText, DevicePath;
            public ushort UsagePage, ProductID, VendorID;
        };
        #endregion
        #endregion

        #region settings
        public string SettingsCOMPort
        {
            get { return settings.COMPort; }
            // Every setter updates the shared static settings first and then persists the value,
            // so a later instance's Initialize reads it back.
            set { settings.COMPort = value; IniFile.Write("WELVIZO4000", "COMPort", value); }
        }
        public bool SettingsReadRFID
        {
            get { return settings.ReadRFID; }
            // Booleans are stored as lowercase "true"/"false", which matches the exact-string
            // comparison Initialize uses when reading them.
            set { settings.ReadRFID = value; IniFile.Write("Common", "ReadRFID", (value ? "true" : "false")); }
        }
        public bool SettingsCaptureImage
        {
            get { return settings.CaptureImage; }
            set { settings.CaptureImage = value; IniFile.Write("WELVIZO4000", "CaptureImage", (value ? "true" : "false")); }
        }
        public bool SettingsFaceDetection
        {
            get { return settings.FaceDetection; }
            set { settings.FaceDetection = value; IniFile.Write("WELVIZO4000", "FaceDetection", (value ? "true" : "false")); }
        }
        /// <summary>
        /// Changing the MSR flags affects only devices opened afterwards. Devices already in
        /// openedDevices keep the values copied onto them when they were opened.
        /// </summary>
        public bool SettingsConcentratorMSRSentinels
        {
            get { return settings.MSRSentinels; }
            set { settings.MSRSentinels = value; IniFile.Write("Common", "MSRSentinels", (value ? "true" : "false")); }
        }
        public bool SettingsConcentratorMSRChecksum
        {
            get { return settings.MSRChecksum; }
            set { settings.MSRChecksum = value; IniFile.Write("Common", "MSRChecksum", (value ? "true" : "false")); }
        }
        /// <summary>
        /// Like the MSR flags, this applies only to devices set up after the change. Already opened
        /// devices keep their barcode configuration.
        /// </summary>
        public string SettingsConcentratorEnabledBarcodes
        {
            get { return settings.EnabledBarcodes; }
            set { settings.EnabledBarcodes = value; IniFile.Write("Common", "EnabledBarcodes", value); }
        }
        #endregion

        #region events
        /// <summary>
        /// Raised from HandleDeviceEvent. The Common events below fire only for devices this
        /// instance opened in concentrator mode; each wraps the device's own event together with
        /// that device's Information.
        /// </summary>
        public event EventHandler<OnDeviceStatusChanged> OnDeviceStatusChanged;
        public event EventHandler<OnCommonKeyLockChanged> OnCommonKeyLockChanged;
        public event EventHandler<OnReceivedCommonMSR> OnReceivedCommonMSR;
        public event EventHandler<OnReceivedCommonBarcode> OnReceivedCommonBarcode;
        public event EventHandler<OnReceivedCommonPicture> OnReceivedCommonPicture;
        public event EventHandler<OnCommonScanProgressChanged> OnCommonScanProgressChanged;
        public event EventHandler<OnReceivedCommonAUX> OnReceivedCommonAUX;
        public event EventHandler<OnReceivedCommonOCR> OnReceivedCommonOCR;
        public event EventHandler<OnReceivedCommonPOSkey> OnReceivedCommonPOSkey;
        #endregion

        /// <summary>
        /// Driver version cached after a successful InitPKTUSB. It stays empty otherwise.
        /// </summary>
        string version = "";

        /// <summary>
        /// Devices opened by concentrator mode, owned by this instance and closed by
        /// CloseConcentratorDevices. Devices returned by the public OpenDevice overloads are not
        /// added here, so the caller owns those.
        /// </summary>
        List<USB_Device> openedDevices = new List<USB_Device>();
        /// <summary>
        /// Snapshot of the device list. It is replaced as a whole by Initialize, by
        /// SetUsagePageFilter(ushort) and on every HandleDeviceEvent, never edited in place.
        /// </summary>
        List<DeviceInfo> connectedDeviceList = new List<DeviceInfo>();


        #region Constructor
        /// <summary>
        /// Constructors that take a filter overwrite the static UsagePageFilter before anything
        /// else runs.
        /// </summary>
        public GALLARIA_Class(ushort[] usagePageFilter)
        {
            Initialize(usagePageFilter, false, true);
        }
        public GALLARIA_Class(ushort[] usagePageFilter, bool concentrate)
        {
            Initialize(usagePageFilter, concentrate, true);
        }
        /// <summary>
        /// A call written as new GALLARIA_Class() binds here rather than to the bool overload,
        /// because C# prefers the candidate that needs no default argument filled in.
        /// </summary>
        public GALLARIA_Class()
        {
            Initialize(null, false, false);
        }
        public GALLARIA_Class(bool concentrate = false)
        {
            Initialize(null, concentrate, false);
        }
        #endregion
        #region event handlers
        #region OnDeviceStatusChanged
        /// <summary>
        /// Subscribed in Initialize before any outside code can subscribe, so in concentrator mode
        /// devices are opened or closed before external handlers see the event.
        /// </summary>
        void GALLARIA_Class_OnDeviceStatusChanged(object sender, OnDeviceStatusChanged e)
        {
            deviceHasChanged(ref e);
        }
        #endregion
        #endregion

        /// <summary>
        /// Opens every device in the current snapshot and wires each of its eight device events to
        /// the matching Common trigger, tagged with that device's Information. It also copies the
        /// MSR settings and adds the device to openedDevices. Needs settings loaded first, which
        /// Initialize ensures by calling this last.
        /// </summary>
        void openConcentratedDevices()
        {
            foreach (DeviceInfo di in connectedDeviceList)
            {
                // d is declared inside the loop body, so each lambda below captures its own device
                // rather than the last one opened.
                USB_Device d = this.OpenDevice(di);
                if (d != null)
                {
                    d.OnKeyLockChanged += new System.EventHandler<OnKeyLockChanged>((object ob, OnKeyLockChanged ev) => 
                    {
                        TriggerOnKeyLockChangedEvent(new OnCommonKeyLockChanged(d.Information, ev));
                    });
                    d.OnReceivedAUX += new System.EventHandler<OnReceivedAUX>((object ob, OnReceivedAUX ev) =>
                    {
                        TriggerOnReceivedAUXEvent(new OnReceivedCommonAUX(d.Information, ev));
                    });
                    d.OnReceivedMSR += new System.EventHandler<OnReceivedMSR>((object ob, OnReceivedMSR ev) =>
                    {
                        TriggerOnReceivedMSREvent(new OnReceivedCommonMSR(d.Information, ev));
                    });
                    d.OnReceivedOCR += new System.EventHandler<OnReceivedOCR>((object ob, OnReceivedOCR ev) =>
                    {
                        TriggerOnReceivedOCREvent(new OnReceivedCommonOCR(d.Information, ev));
                    });
                    d.OnReceivedBarcode += new System.EventHandler<OnReceivedBarcode>((object ob, OnReceivedBarcode ev) =>
                    {
                        TriggerOnReceivedBarcodeEvent(new OnReceivedCommonBarcode(d.Information, ev));
                    });
                    d.OnScanProgressChanged += new System.EventHandler<OnScanProgressChanged>((object ob, OnScanProgressChanged ev) =>
                    {
                        TriggerOnScanProgressChangedEvent(new OnCommonScanProgressChanged(d.Information, ev));
                    });
                    d.OnReceivedPicture += new System.EventHandler<OnReceivedPicture>((object ob, OnReceivedPicture ev) =>
                    {
                        TriggerOnReceivedPictureEvent(new OnReceivedCommonPicture(d.Information, ev));
                    });
                    d.OnReceivedPOSkey += new System.EventHandler<OnReceivedPOSkey>((object ob, OnReceivedPOSkey ev) =>
                    {
                        TriggerOnReceivedPOSkeyEvent(new OnReceivedCommonPOSkey(d.Information, ev));
                    });

                    d.MSRChecksum = settings.MSRChecksum;
                    d.MSRSentinels = settings.MSRSentinels;

                    // Scanner and barcode setup run only for devices reporting this usage page.
                    // Other devices are opened and forwarded without it.
                    if (d.UsagePage == 65529)
                    {
                        d.SetScannerEnabled(true);
                        // Passes true only when the setting is empty, so an empty setting enables
                        // everything. Split on an empty string yields one empty entry, which falls
                        // through to default and changes nothing.
                        d.EnableAllBarcodeTypes(settings.EnabledBarcodes.Equals(""));

                        // Example: "C39, qrc" splits into "C39" and " qrc", which become C39 and
                        // QRC after trimming and upper-casing, enabling Code 39 and QR Code.
                        string[] arrayBarcodes = settings.EnabledBarcodes.Split(',');
                        foreach (string barcode in arrayBarcodes)
                        {
                            switch (barcode.ToUpper().Trim())
                            {
                                case "I25":
                                    d.EnableBarcodeType(Constants.BARCODE_TYPE_Interleaved_2_of_5, true);
                                    break;
                                case "R25":
                                    d.EnableBarcodeType(Constants.BARCODE_TYPE_Straight_2_of_5_Industrial, true);
                                    break;
                                case "A25":
                                    d.EnableBarcodeType(Constants.BARCODE_TYPE_2_of_5_IATA, true);
                                    break;
                                case "C39":
                                    d.EnableBarcodeType(Constants.BARCODE_TYPE_Code_39, true);
                                    break;
                                case "IDM":
                                    d.EnableBarcodeType(Constants.BARCODE_TYPE_Data_Matrix, true);
                                    break;
                                case "128":
                                    d.EnableBarcodeType(Constants.BARCODE_TYPE_Code_128, true);
                                    break;
                                case "QRC":
                                    d.EnableBarcodeType(Constants.BARCODE_TYPE_QR_Code, true);
                                    break;
                                case "AZT":
                                    d.EnableBarcodeType(Constants.BARCODE_TYPE_Aztec_Code, true);
                                    break;
                                case "PDF":
                                    d.EnableBarcodeType(Constants.BARCODE_TYPE_PDF417, true);
                                    break;
                                case "E13":
                                    d.EnableBarcodeType(Constants.BARCODE_TYPE_EAN_JAN_13, true);
                                    break;
                                case "OCR":
                                    d.EnableBarcodeType(Constants.BARCODE_TYPE_OCR, true);
                                    break;
                                default:
                                    break;
                            }
                        }
                    }

                    // The device is tracked only after its whole setup succeeded. An exception in
                    // a setup call goes up to Initialize's catch, which ends this loop.
                    this.openedDevices.Add(d);
                }
            }
        }

        /// <summary>
        /// Order matters here: the filter is set before the device list is read, the
        /// self-subscription exists before the callback is registered, and settings are loaded
        /// before openConcentratedDevices reads them. Any exception is swallowed, so a failure
        /// leaves whatever state was reached at that point, for example settings still from an
        /// earlier instance or null.
        /// </summary>
        void Initialize(ushort[] usagePageFilter, bool concentrate, bool filter)
        {
            this.Concentrator = concentrate;
            if(filter)
            {                    
                UsagePageFilter = usagePageFilter;
            }

            if (concentrate)
            {
                // Attached before USB_HID.SetDeviceEventCallback so the very first device event
                // already reaches deviceHasChanged.
                this.OnDeviceStatusChanged += this.GALLARIA_Class_OnDeviceStatusChanged;
            }

            try
            {
                Process cp = Process.GetCurrentProcess();
                // Text is the start time as year-month-day-hour-minute-second digits, a dot, six
                // fractional digits, the fixed suffix, two spaces, then the decimal process id.
                AppID = cp.StartTime.ToString("yyyyMMddHHmmss.ffffff") + "+060  " + cp.Id.ToString();
                DeviceINI = new INI(deviceIniFile);
                settings = new SETTINGS();
                // Each read supplies its own default, used when the key is absent.
                settings.COMPort = IniFile.Read("WELVIZO4000", "COMPort", "COM12");                

                // Only the exact lowercase string "true" counts as true. "True" or "1" read as
                // false, even for keys whose default is true.
                settings.FaceDetection = (IniFile.Read("WELVIZO4000", "FaceDetection", "true").Equals("true")) ? true : false;
                settings.CaptureImage = (IniFile.Read("WELVIZO4000", "CaptureImage", "true").Equals("true")) ? true : false;
                settings.StoreFace = (IniFile.Read("WELVIZO4000", "StoreFace", "false").Equals("true")) ? true : false;
                settings.StorePass = (IniFile.Read("WELVIZO4000", "StorePass", "false").Equals("true")) ? true : false;
                settings.StoreRFID = (IniFile.Read("Common", "StoreRFID", "false").Equals("true")) ? true : false;
                settings.ReadRFID = (IniFile.Read("Common", "ReadRFID", "true").Equals("true")) ? true : false;
                settings.MSRSentinels = (IniFile.Read("Common", "MSRSentinels", "true").Equals("true")) ? true : false;
                settings.MSRChecksum = (IniFile.Read("Common", "MSRChecksum", "true").Equals("true")) ? true : false;

                settings.InitString = IniFile.Read("WELVIZO4000", "InitString", Constants.INTERN.strInitString);
                settings.ImageString = IniFile.Read("WELVIZO4000", "ImageString", Constants.INTERN.strCaptureImage);

                settings.EnabledBarcodes = IniFile.Read("Common", "EnabledBarcodes", "");

                try
                {
                    // int.Parse throws on non-numeric or out-of-range text, and the catch then
                    // applies the same default the read uses for a missing key.
                    settings.TriggerInterval = int.Parse(IniFile.Read("WELVIZO4000", "TriggerInterval", "7000"));
                }
                catch (Exception)
                {
                    settings.TriggerInterval = 7000;
                }

                try
                {
                    settings.ReReadDelay = int.Parse(IniFile.Read("WELVIZO4000", "ReReadDelay", "5000"));
                }
                catch (Exception)
                {
                    settings.ReReadDelay = 5000;
                }

                // The worker starts before native init, so INI cleanup runs even when InitPKTUSB
                // fails. RunWorkerAsync executes DoWork on a thread-pool thread.
                CleanUpThread = new BackgroundWorker();
                CleanUpThread.DoWork += CleanUpThread_DoWork;
                CleanUpThread.WorkerSupportsCancellation = true;
                CleanUpThread.RunWorkerAsync();               
                // All device state depends on this succeeding. On failure the device list stays
                // empty, version stays "", bufferSize stays 0, and no device callback is
                // registered.
                if (USB_HID.InitPKTUSB() == ErrorStatus.Succeeded)
                {
                    connectedDeviceList = USB_HID.GetWELVIZODeviceList();
                    bufferSize = USB_HID.DataBufferSize();
                    version = USB_HID.GetVersion();
                    // Stored in the field before registration so the delegate stays referenced by
                    // this object.
                    deviceEventCallback = new USB_HID.DeviceEventCallback(this.HandleDeviceEvent);
                    USB_HID.SetDeviceEventCallback("", deviceEventCallback);                    
                    // Runs last, after the list, settings and callback are in place.
                    if (Concentrator)
                    {
                        openConcentratedDevices();
                    }
                }
            }
            catch (Exception)
            {

            }
        }
        /// <summary>
        /// Every 60 seconds, builds the stamp of each running process whose start time can be read,
        /// in the same format as AppID. It then deletes from the device INI every key whose value
        /// matches none of them, so entries left by processes that have ended disappear.
        /// Cancellation is checked only once per pass, so CancelAsync can take up to a full sleep
        /// to end the loop.
        /// </summary>
        void CleanUpThread_DoWork(object sender, DoWorkEventArgs e)
        {
            while (!CleanUpThread.CancellationPending)
            {
                Process[] processes = System.Diagnostics.Process.GetProcesses();
                List<string> processStartTimes = new List<string>();
                foreach (Process p in processes)
                {
                    // StartTime throws for processes whose start time can't be read or that exited
                    // meanwhile. Those are skipped and produce no stamp.
                    try
                    {
                        processStartTimes.Add(p.StartTime.ToString("yyyyMMddHHmmss.ffffff") + "+060  " + p.Id.ToString());
                    }
                    catch(Exception)
                    {
                    }
                }
                foreach (INI.iSection section in DeviceINI.GetAllSections())
                {
                    foreach (INI.iKey key in section.Keys)
                    {
                        // Exact string comparison. A key survives only if its value equals a
                        // current process stamp character for character.
                        if(!processStartTimes.Contains(key.Value))
                        {
                            DeviceINI.DeleteKey(section.Name, key.Name);
                        }
                    }
                }
                System.Threading.Thread.Sleep(60000);
            }
        }

        /// <summary>
        /// Closes each tracked device, swallowing per-device failures so one failing Close does not
        /// stop the rest, then empties the list. A second call finds an empty list and does
        /// nothing.
        /// </summary>
        public void CloseConcentratorDevices()
        {
            try
            {
                foreach (USB_Device d in openedDevices)
                {
                    try { d.Close(); }
                    catch { }
                }
                try
                {
                    openedDevices.Clear();
                }
                catch { }
            }
            catch (Exception)
            {

            }
        }
        /// <summary>
        /// Closes all objects used by the API
        /// </summary>
        ~GALLARIA_Class()
        {
            // Runs on the finalizer thread. The catch keeps any exception from leaving the
            // finalizer.
            try
            {
                CloseConcentratorDevices();
                if (CleanUpThread != null)
                {
                    // Only requests cancellation. The worker stops at its next CancellationPending
                    // check.
                    CleanUpThread.CancelAsync();
                }
                foreach (INI.iSection section in DeviceINI.GetAllSections())
                {
                    foreach (INI.iKey key in section.Keys)
                    {
                        // AppID is static and per process, so this removes the keys of every
                        // instance in the process, not just this one.
                        if (key.Value.Equals(AppID))
                        {
                            DeviceINI.DeleteKey(section.Name, key.Name);
                        }
                    }
                }
            }
            catch (Exception)
            {

            }
        }
        #region public properties
        /// <summary>
        /// Version String of the USB Driver
        /// </summary>
        public string VersionDLL
        {
            // Value cached by Initialize, not re-queried.
            get { return version; }
        }

        /// <summary>
        /// Version String of the API
        /// </summary>
        public string VersionAPI
        {
            // Queried from USB_HID on every read, using the assembly's file name.
            get { return GetApplicationVersion("GALLARIA.dll"); }
        }
        /// <summary>
        /// List of all connected WELVIZO USB devices
        /// </summary>
        public List<DeviceInfo> ConnectedDevices
        {
            // Returns a new list holding the same DeviceInfo objects. Adding or removing entries
            // doesn't touch the internal snapshot, but changes to an object's fields are shared
            // with it.
            get
            {
                List<DeviceInfo> l = new List<DeviceInfo>();
                foreach (DeviceInfo di in connectedDeviceList)
                {
                    l.Add(di);
                }
                return l;
            }
        }
        /// <summary>
        /// Amount of connected WELVIZO USB devices
        /// </summary>
        public int NumberOfConnectedDevices
        {
            // Reflects the latest snapshot, which each device event replaces.
            get { return connectedDeviceList.Count; }
        }
        #endregion
        #region open funtions
        /// <summary>
        /// Calculates the checksum of a given file (byte sum for .mwx files, CRC16 otherwise)
        /// </summary>
        /// <param name="FileName">the full path to the file</param>
        /// <returns>the checksum of the file</returns>
        public static int GetFileChecksum(string FileName)
        {
            // A file that doesn't exist returns ErrorStatus.Failed instead of a checksum.
            if (File.Exists(FileName))
            {
                byte[] data = File.ReadAllBytes(FileName);
                if (data != null)
                {
                    // The extension test is case-insensitive, so ".MWX" takes this branch too.
                    // This branch skips the first 4 bytes and sums every following byte.
                    if(Path.GetExtension(FileName).ToLower().Equals(".mwx"))
                    {                        
                        int checksum = 0;
                        int maxBytes = 8;
                        // Splits the bytes after the 4-byte header into 8-byte chunks plus a short
                        // last chunk. Example: a 23-byte file has 19 bytes after the header, so
                        // numberBytes is 2, restBytes is 3, and there are 3 chunks. Chunks 0 and 1
                        // read bytes 4 through 19, and the last reads bytes 20 through 22. Files
                        // of 4 bytes or fewer give 0 chunks and a checksum of 0.
                        int numberBytes = (data.Length - 4) / maxBytes;
                        int restBytes = (data.Length - 4) % maxBytes;
                        if(restBytes > 0)
                        {
                            numberBytes++;
                        }
                        byte[] tmp = new byte[maxBytes];                        
                        for (int i = 0; i < numberBytes; i++)
                        {
                            // Shrinks the read length only for the final chunk, and only when the
                            // data doesn't divide evenly by 8.
                            if (i == numberBytes-1 && restBytes > 0)
                            {
                                maxBytes = restBytes;
                            }
                            for (int j = 0; j < maxBytes; j++)
                            {
                                // The index uses a literal 8 rather than maxBytes, so the last
                                // chunk still starts at its 8-byte offset after maxBytes shrinks.
                                // tmp is only scratch space.
                                tmp[j] = data[i * 8 + j + 4];
                                checksum += tmp[j];                                
                            }
                        }                        

                        // Keeps the low 16 bits. Example: a byte sum of 70000 returns 70000 &
                        // 0xFFFF = 4464.
                        return checksum & 0xFFFF;
                    }
                    else
                    {
                        // Non-.mwx files use the ParseData.CRC16 result over the whole file,
                        // masked to 16 bits.
                        return ParseData.CRC16.buildCRCint(data, 0, 0) & 0xFFFF;
                    }
                }
            }
            return (ErrorStatus.Failed);
        }

        /// <summary>
        /// Method to get the lengh of a file in bytes
        /// </summary>
        /// <param name="FileName">the full path of the file</param>
        /// <returns>amount of bytes the file has</returns>
        public static int GetFileLength(string FileName)
        {
            // Reads the whole file to get its length. A missing file returns ErrorStatus.Failed.
            if (File.Exists(FileName))
            {
                byte[] data = File.ReadAllBytes(FileName);
                if (data != null)
                {
                    return (data.Length);
                }
            }
            return (ErrorStatus.Failed);
        }

        /// <summary>
        /// Method to get the version string of this Application. Either the assembly version or the version of a device
        /// </summary>
        /// <param name="AppName">Name of the file or the name of an usb device</param>        
        /// <returns>the version string</returns>
        public static string GetApplicationVersion(string AppName)
        {
            return USB_HID.GetVersionString(AppName);
        }

        /// <summary>
        /// Method to translate a byte array into a hex-string
        /// </summary>
        /// <param name="Data">data byte array</param>
        /// <returns>hex-string of the byte array</returns>
        public static string ByteArrayToHexString(byte[] Data)
        {
            return USB_HID.ByteToHexString(Data);
        }

        /// <summary>
        /// Underlying method for openAlias
        /// gets data of a device stored in the ini file
        /// </summary>
        /// <param name="Index">index of the alias</param>
        /// <returns>the data of the alias</returns>
        static ALIAS_ATTRIBUTES GetIniAlias(int Index)
        {
            // Index 3 reads section "Device3". Missing keys fall back to an empty path or text and
            // to "0x0000" for the IDs.
            string section = "Device" + Index.ToString();
            string devicePath = IniFile.Read(section, "DevicePath", "");
            string vendorID = IniFile.Read(section, "VendorID", "0x0000");
            string productID = IniFile.Read(section, "ProductID", "0x0000");
            string usagePage = IniFile.Read(section, "UsagePage", "0x0000");
            string searchText = IniFile.Read(section, "SearchText", "");

            // A section whose five values all equal their defaults, which includes a missing
            // section, counts as no alias.
            if (devicePath.Equals("") && vendorID.Equals("0x0000") && productID.Equals("0x0000") && usagePage.Equals("0x0000") && searchText.Equals(""))
            {
                return (null);
            }
            else
            {
                // Convert.ToUInt16 with base 16 accepts the value with or without a "0x" prefix,
                // for example "0x0C2E" becomes 3118. Invalid hex or a value above 0xFFFF throws,
                // and the exception reaches the OpenDeviceAlias caller.
                return (new ALIAS_ATTRIBUTES
                {
                    DevicePath = devicePath,
                    SearchText = searchText,
                    ProductID = Convert.ToUInt16(productID, 16),
                    VendorID = Convert.ToUInt16(vendorID, 16),
                    UsagePage = Convert.ToUInt16(usagePage, 16)
                });
            }
        }
        #region OpenDevice

        /// <summary>
        /// Open the first connected device
        /// </summary>
        /// <returns>The opened device</returns>
        public USB_Device OpenDevice()
        {
            // Builds a device from the first entry in the snapshot. Returns null only when the
            // snapshot is empty.
            foreach (DeviceInfo di in connectedDeviceList)
            {
                USB_Device d = new USB_Device(di);
                if (d != null)
                {
                    return (d);
                }
            }
            return (null);
        }

        /// <summary>
        /// Open a device given a specific device info (device path)
        /// </summary>
        /// <param name="Info">DeviceInfo object</param>
        /// <returns>The Opened device</returns>
        public USB_Device OpenDevice(DeviceInfo Info)
        {
            // Constructs straight from the given info, without checking that it appears in the
            // current snapshot.
            return (new USB_Device(Info));
        }
        /// <summary>
        /// Open a device given a specific Usag Page. Only the first device with the matching Usage Page is returned
        /// </summary>
        /// <param name="UsagePage">Usage Page of the device</param>
        /// <returns>The Opened device</returns>
        public USB_Device OpenDevice(ushort UsagePage)
        {
            // The first entry in snapshot order whose usage page matches wins.
            foreach (DeviceInfo di in connectedDeviceList)
            {
                if (di.UsagePage == UsagePage)
                {
                    USB_Device d = new USB_Device(di);
                    if (d != null)
                    {
                        return (d);
                    }
                }
            }
            return (null);
        }

        /// <summary>
        /// Opens a device given a specific portion of the Device Name (version String property)
        /// </summary>
        /// <param name="SearchText">Substring of the device name</param>
        /// <returns>The Opened device</returns>
        public USB_Device OpenDevice(string SearchText)
        {
            foreach (DeviceInfo di in connectedDeviceList)
            {
                // Case-insensitive substring match on VersionString. An empty SearchText matches
                // the first device.
                if (di.VersionString.ToLower().Contains(SearchText.ToLower()))
                {
                    USB_Device d = new USB_Device(di);
                    if (d != null)
                    {
                        return (d);
                    }
                }
            }
            return (null);
        }

        /// <summary>
        /// Open device given a specific device name and a specific Usage Page
        /// </summary>
        /// <param name="UsagePage">Usage Page of the device</param>
        /// <param name="SearchText">Substring of the device name</param>
        /// <returns>The Opened device</returns>
        public USB_Device OpenDevice(ushort UsagePage, string SearchText)
        {
            foreach (DeviceInfo di in connectedDeviceList)
            {
                // Both the usage page and the version-string substring must match on the same
                // entry.
                if (di.UsagePage == UsagePage && di.VersionString.ToLower().Contains(SearchText.ToLower()))
                {
                    USB_Device d = new USB_Device(di);
                    if (d != null)
                    {
                        return (d);
                    }
                }
            }
            return (null);
        }
        /// <summary>
        /// Open a device given a specific alias (from the ini file)
        /// </summary>
        /// <param name="Index">Index of the alias</param>
        /// <returns>The Opened device</returns>
        public USB_Device OpenDeviceAlias(int Index)
        {
            // Each criterion that is empty or zero acts as a wildcard, and every other criterion
            // must match. Example: an alias with only SearchText "abc" set opens the first device
            // whose version string contains "abc", whatever its IDs and path.
            ALIAS_ATTRIBUTES a = GetIniAlias(Index);
            if (a != null)
            {
                foreach (DeviceInfo di in connectedDeviceList)
                {
                    if ((a.DevicePath.Equals("") || di.DevicePath.ToLower().Contains(a.DevicePath.ToLower()))
                        && (a.SearchText.Equals("") || di.VersionString.ToLower().Contains(a.SearchText.ToLower()))
                        && (a.ProductID <= 0 || di.ProductID == a.ProductID)
                        && (a.VendorID <= 0 || di.VendorID == a.VendorID)
                        && (a.UsagePage <= 0 || di.UsagePage == a.UsagePage))
                    {
                        USB_Device d = new USB_Device(di);
                        if (d != null)
                        {
                            return (d);
                        }
                    }
                }
            }
            return (null);
        }
        #endregion
        #endregion
        #region filter
        /// <summary>
        /// Returns the current filter
        /// </summary>
        /// <returns></returns>
        public ushort[] GetUsagePageFilter()
        {
            // Returns the static array itself, not a copy, so changing its elements changes the
            // filter for all instances.
            return (UsagePageFilter);
        }
        /// <summary>
        /// Set a filter. NOT CONCENTRATOR, if concentrator is set when opening this object. All devices will still be opened
        /// </summary>
        /// <param name="filter">usage page to filter the devices</param>
        public void SetUsagePageFilter(ushort filter)
        {
            // Replaces the filter and re-reads the device snapshot. openedDevices is left
            // untouched, so devices already opened in concentrator mode stay open.
            UsagePageFilter = new ushort[] { filter };
            connectedDeviceList = USB_HID.GetWELVIZODeviceList();
        }
        /// <summary>
        /// Set a filter. NOT CONCENTRATOR, if concentrator is set when opening this object. All devices will still be opened
        /// </summary>
        /// <param name="filter">list of usage pages to fitler the devices</param>
        public void SetUsagePageFilter(ushort[] filter)
        {
            // Stores the caller's array by reference. connectedDeviceList is not re-read here; it
            // changes at the next device event or SetUsagePageFilter(ushort) call.
            UsagePageFilter = filter;            
        }
        #endregion
        #region log
        /// <summary>
        /// Starts the logging
        /// </summary>
        /// <param name="LogFile">The full path and file name of the log file</param>
        /// <param name="Append">Flag to append to the file instead of overwriting existing logfiles</param>
        /// <param name="LogLevel">The level of logging format is 0xLoggingDLL.0xDLL.0xUSBHID.0xPKTUSB</param>
        /// <returns>if something is wrong in invalid value error code is returned</returns>
        public int StartLog(string LogFile, bool Append, int LogLevel)       
        {
            // An empty path clears the stored logging settings and returns InvalidValue without
            // starting the log.
            if (LogFile.Equals(""))
            {
                IniFile.DeleteSection("Logging");
                return (ErrorStatus.InvalidValue);
            }
            // Settings are persisted before logging starts, so GetLogFile, GetLogLevel and
            // GetLogFileAppend report what was requested.
            IniFile.Write("Logging", "File", LogFile);
            IniFile.Write("Logging", "Level", LogLevel.ToString());
            IniFile.Write("Logging", "FileAppend", (Append ? "On" : "Off"));
            // The cast keeps the low 16 bits in C#'s default unchecked context, so 0x12345 becomes
            // 0x2345.
            USB_HID.StartLog(LogFile, Append, (UInt16)LogLevel);
            USB_HID.WriteLog(Constants.LOG_ALWAYS, "Logging PKTUSB API started");
            return (ErrorStatus.Succeeded);
        }
        /// <summary>
        /// Stop the logging
        /// </summary>
        /// <returns>No Error (always succeeds)</returns>
        public int StopLog()
        {
            // Clearing the Logging section makes GetLogFile return "", GetLogLevel return 0 and
            // GetLogFileAppend return false afterwards.
            USB_HID.StopLog();
            USB_HID.WriteLog(Constants.LOG_ALWAYS, "Logging PKTUSB API stopped");
            IniFile.DeleteSection("Logging");
            return (ErrorStatus.Succeeded);
        }
        /// <summary>
        /// Write log messages with log level into the log file opened via StartLog
        /// </summary>        
        /// <param name="Message">Message to write into the log file</param>
        /// <param name="LogLevel">Level of the log message</param>
        /// <returns>Errorcode</returns>
        public int WriteLog(string Message, ushort LogLevel)
        {
            // Maps the bool result from USB_HID onto this class's status codes.
            if (USB_HID.WriteLogExtern(LogLevel, Message))
            {
                return (ErrorStatus.Succeeded);
            }
            else
            {
                return (ErrorStatus.Failed);
            }
        }
        /// <summary>
        /// Get the current file the log writes in
        /// </summary>
        /// <returns>File path</returns>
        public string GetLogFile()
        {
            return(IniFile.Read("Logging", "File", ""));
        }
        /// <summary>
        /// Get the current log level
        /// </summary>
        /// <returns>Level of logging</returns>
        public int GetLogLevel()
        {
            // int.Parse throws if the stored Level isn't a decimal integer. StartLog writes
            // LogLevel.ToString(), so values written by StartLog always parse.
            return (int.Parse(IniFile.Read("Logging", "Level", "0")));
        }
        /// <summary>
        /// Get the current log file setting. Set at StartLog
        /// </summary>
        /// <returns>true for appendingm false for overwriting</returns>
        public bool GetLogFileAppend()
        {
            // Case-insensitive, so "On" or "ON" both mean append.
            return (IniFile.Read("Logging", "FileAppend", "Off").ToLower().Equals("on"));
        }
        #endregion
        #region device event
        /// <summary>
        /// Eventhandler to generate the OnDeviceEvent event out of the PKTUSB library device event
        /// </summary>
        /// <param name="device">Device path of the device</param>
        void HandleDeviceEvent(string device)
        {
            // Called through the registered callback with a device path. It compares that device's
            // entry before and after re-reading the list to decide whether its connection state or
            // open state changed. It then combines this with the status bits from
            // USB_HID.DeviceChanged and raises OnDeviceStatusChanged only when exactly one of the
            // two flags ends up true.
            bool changed = false;
            bool openStatusChanged = false;
            DeviceInfo newDevice = null;
            DeviceInfo oldDevice = null;
            DeviceInfo changedDevice = null;
            int numberOfConnectedDevices = connectedDeviceList.Count;
            ushort status;
            bool stat;
            bool openStatus;

            // The old entry must be found before the snapshot is replaced below. Path matching is
            // exact and case-sensitive.
            foreach (DeviceInfo di in connectedDeviceList)
            {
                if (di.DevicePath.Equals(device))
                {
                    oldDevice = di;
                    break;
                }
            }
            connectedDeviceList = USB_HID.GetWELVIZODeviceList();
            int numberOfChangedDevices = connectedDeviceList.Count;
            foreach (DeviceInfo di in connectedDeviceList)
            {
                if (di.DevicePath.Equals(device))
                {
                    newDevice = di;
                    break;
                }
            }
            // A device absent from a list counts as not connected and not opened. Example:
            // plugging in a new device gives old absent (false) and new IsConnected true (true),
            // so changed is true.
            changed = !((oldDevice != null && oldDevice.IsConnected) == (newDevice != null && newDevice.IsConnected));
            openStatusChanged = !((oldDevice != null && oldDevice.IsOpened) == (newDevice != null && newDevice.IsOpened));
            status = USB_HID.DeviceChanged(device);
            // Bit 0 becomes the reported connection state and bit 1 the reported open state.
            // Example: status 3 means connected and opened.
            stat = (status & 1) != 0;
            openStatus = (status & 2) != 0;
            // When the count is unchanged, both flags are equal, and bit 0 is set, the event is
            // forced to count as a connection change. Example: 2 devices before and after, no flag
            // changed, status 1, so changed becomes true, openStatusChanged stays false, and a
            // connect is reported.
            if (numberOfConnectedDevices == numberOfChangedDevices && changed == openStatusChanged && stat)
            {
                //when closing a device subscribed to eh device event, the counts do not differ. always && status == true it means connect event happend, but was not detected...
                changed = true;
            }
            // Prefers the fresh entry and falls back to the old one when the device left the list,
            // so a removal still reports which device it was.
            changedDevice = newDevice;
            if (changedDevice == null)
            {
                changedDevice = oldDevice;
            }
            // Both flags true or both false raise nothing. The status bits are written onto the
            // reported DeviceInfo, which is visible through ConnectedDevices when it came from the
            // new snapshot.
            if (changed != openStatusChanged && changedDevice != null)
            {
                changedDevice.IsOpened = openStatus;
                changedDevice.IsConnected = stat;
                TriggerOnDeviceStatusChangedEvent(new OnDeviceStatusChanged(connectedDeviceList, changedDevice, changed, openStatusChanged));
                USB_HID.WriteLog(Constants.LOG_INFO, "OnDeviceStatusChanged event triggered");
            }
        }

        /// <summary>
        /// Opens or closes a device after its connection status changed
        /// </summary>
        /// <param name="e">On device status changed.</param>
        private void deviceHasChanged(ref OnDeviceStatusChanged e)
        {
            // Acts only on connection changes; events that change only the open state do nothing
            // here. On connect it opens and wires the device like openConcentratedDevices, but
            // runs scanner and barcode setup for every device regardless of usage page. On
            // disconnect it closes the tracked device with the same path and drops it from
            // openedDevices.
            USB_Device device;
            if (e.ConnectedStatusChanged)
            {
                if (e.ChangedDevice.IsConnected)
                {
                    device = OpenDevice(e.ChangedDevice);
                    if (device != null)
                    {
                        // device is assigned once per call, so the lambdas from one call all
                        // capture that call's device.
                        device.OnKeyLockChanged += new System.EventHandler<OnKeyLockChanged>((object ob, OnKeyLockChanged ev) =>
                        {
                            TriggerOnKeyLockChangedEvent(new OnCommonKeyLockChanged(device.Information, ev));
                        });
                        device.OnReceivedAUX += new System.EventHandler<OnReceivedAUX>((object ob, OnReceivedAUX ev) =>
                        {
                            TriggerOnReceivedAUXEvent(new OnReceivedCommonAUX(device.Information, ev));
                        });
                        device.OnReceivedMSR += new System.EventHandler<OnReceivedMSR>((object ob, OnReceivedMSR ev) =>
                        {
                            TriggerOnReceivedMSREvent(new OnReceivedCommonMSR(device.Information, ev));
                        });
                        device.OnReceivedOCR += new System.EventHandler<OnReceivedOCR>((object ob, OnReceivedOCR ev) =>
                        {
                            TriggerOnReceivedOCREvent(new OnReceivedCommonOCR(device.Information, ev));
                        });
                        device.OnReceivedBarcode += new System.EventHandler<OnReceivedBarcode>((object ob, OnReceivedBarcode ev) =>
                        {
                            TriggerOnReceivedBarcodeEvent(new OnReceivedCommonBarcode(device.Information, ev));
                        });
                        device.OnScanProgressChanged += new System.EventHandler<OnScanProgressChanged>((object ob, OnScanProgressChanged ev) =>
                        {
                            TriggerOnScanProgressChangedEvent(new OnCommonScanProgressChanged(device.Information, ev));
                        });
                        device.OnReceivedPicture += new System.EventHandler<OnReceivedPicture>((object ob, OnReceivedPicture ev) =>
                        {
                            TriggerOnReceivedPictureEvent(new OnReceivedCommonPicture(device.Information, ev));
                        });
                        device.OnReceivedPOSkey += new System.EventHandler<OnReceivedPOSkey>((object ob, OnReceivedPOSkey ev) =>
                        {
                            TriggerOnReceivedPOSkeyEvent(new OnReceivedCommonPOSkey(device.Information, ev));
                        });
                        device.MSRChecksum = settings.MSRChecksum;
                        device.MSRSentinels = settings.MSRSentinels;

                        device.SetScannerEnabled(true);
                        // Same rule as concentrator startup: an empty setting enables all barcode
                        // types, otherwise only the listed codes.
                        device.EnableAllBarcodeTypes(settings.EnabledBarcodes.Equals(""));
                        string[] arrayBarcodes = settings.EnabledBarcodes.Split(',');
                        foreach (string barcode in arrayBarcodes)
                        {
                            switch (barcode.ToUpper().Trim())
                            {
                                case "I25":
                                    device.EnableBarcodeType(Constants.BARCODE_TYPE_Interleaved_2_of_5, true);
                                    break;
                                case "R25":
                                    device.EnableBarcodeType(Constants.BARCODE_TYPE_Straight_2_of_5_Industrial, true);
                                    break;
                                case "A25":
                                    device.EnableBarcodeType(Constants.BARCODE_TYPE_2_of_5_IATA, true);
                                    break;
                                case "C39":
                                    device.EnableBarcodeType(Constants.BARCODE_TYPE_Code_39, true);
                                    break;
                                case "IDM":
                                    device.EnableBarcodeType(Constants.BARCODE_TYPE_Data_Matrix, true);
                                    break;
                                case "128":
                                    device.EnableBarcodeType(Constants.BARCODE_TYPE_Code_128, true);
                                    break;
                                case "QRC":
                                    device.EnableBarcodeType(Constants.BARCODE_TYPE_QR_Code, true);
                                    break;
                                case "AZT":
                                    device.EnableBarcodeType(Constants.BARCODE_TYPE_Aztec_Code, true);
                                    break;
                                case "PDF":
                                    device.EnableBarcodeType(Constants.BARCODE_TYPE_PDF417, true);
                                    break;
                                case "E13":
                                    device.EnableBarcodeType(Constants.BARCODE_TYPE_EAN_JAN_13, true);
                                    break;
                                case "OCR":
                                    device.EnableBarcodeType(Constants.BARCODE_TYPE_OCR, true);
                                    break;
                                default:
                                    break;
                            }
                        }
                        // Tracked so a later disconnect or CloseConcentratorDevices can close it.
                        this.openedDevices.Add(device);
                    }
                }
                else
                {
                    // Path copied into a local for the Find predicate below.
                    string tmp = e.ChangedDevice.DevicePath;
                    // Finds the first tracked device with an exactly equal path, or null when this
                    // instance never opened it.
                    USB_Device d = this.openedDevices.Find(i => i.DevicePath.Equals(tmp));
                    if (d != null)
                    {
                        // Close and Remove each swallow their own failure, so a failing Close
                        // still lets the device be removed.
                        try
                        {
                            d.Close();
                        }
                        catch { }
                        try
                        {
                            this.openedDevices.Remove(d);
                        }
                        catch { }
                    }
                }
            }
        }
        #endregion

        #region trigger functions

        /// <summary>
        /// Copying the delegate to a local before the null check means a handler that unsubscribes
        /// between check and call cannot cause a null invocation. All triggers follow this pattern.
        /// </summary>
        protected virtual void TriggerOnDeviceStatusChangedEvent(OnDeviceStatusChanged e)
        {
            EventHandler<OnDeviceStatusChanged> handler = OnDeviceStatusChanged;
            if (handler != null)
            {
                handler(this, e);
            }
        }
        protected virtual void TriggerOnReceivedBarcodeEvent(OnReceivedCommonBarcode e)
        {
            // Barcode events without payload are dropped before reaching subscribers.
            if (e.Data.barcodeData == null)
            {
                return;
            }
            EventHandler<OnReceivedCommonBarcode> handler = OnReceivedCommonBarcode;
            if (handler != null)
            {
                handler(this, e);
            }
        }
        protected virtual void TriggerOnReceivedPictureEvent(OnReceivedCommonPicture e)
        {
            // Picture events without picture data are dropped.
            if (e.Data.pictureData == null)
            {
                return;
            }
            EventHandler<OnReceivedCommonPicture> handler = OnReceivedCommonPicture;
            if (handler != null)
            {
                handler(this, e);
            }
        }
        /// <summary>
        /// Scan progress events are forwarded unfiltered, as are key lock events below.
        /// </summary>
        protected virtual void TriggerOnScanProgressChangedEvent(OnCommonScanProgressChanged e)
        {
            EventHandler<OnCommonScanProgressChanged> handler = OnCommonScanProgressChanged;
            if (handler != null)
            {
                handler(this, e);
            }
        }
        protected virtual void TriggerOnReceivedMSREvent(OnReceivedCommonMSR e)
        {
            // MSR events without MSR data are dropped.
            if (e.Data.msrData == null)
            {
                return;
            }
            EventHandler<OnReceivedCommonMSR> handler = OnReceivedCommonMSR;
            if (handler != null)
            {
                handler(this, e);
            }
        }
        protected virtual void TriggerOnReceivedAUXEvent(OnReceivedCommonAUX e)
        {
            // AUX events without payload are dropped.
            if (e.Data.auxData == null)
            {
                return;
            }
            EventHandler<OnReceivedCommonAUX> handler = OnReceivedCommonAUX;
            if (handler != null)
            {
                handler(this, e);
            }
        }
        protected virtual void TriggerOnReceivedOCREvent(OnReceivedCommonOCR e)
        {
            // OCR events without OCR data are dropped.
            if (e.Data.ocrData == null)
            {
                return;
            }
            EventHandler<OnReceivedCommonOCR> handler = OnReceivedCommonOCR;
            if (handler != null)
            {
                handler(this, e);
            }
        }
        protected virtual void TriggerOnReceivedPOSkeyEvent(OnReceivedCommonPOSkey e)
        {
            // POS key events are filtered on their generic data field being null.
            if (e.Data.data == null)
            {
                return;
            }
            EventHandler<OnReceivedCommonPOSkey> handler = OnReceivedCommonPOSkey;
            if (handler != null)
            {
                handler(this, e);
            }
        }
        protected virtual void TriggerOnKeyLockChangedEvent(OnCommonKeyLockChanged e)
        {
            EventHandler<OnCommonKeyLockChanged> handler = OnCommonKeyLockChanged;
            if (handler != null)
            {
                handler(this, e);
            }
        }

        #endregion

    }
}
