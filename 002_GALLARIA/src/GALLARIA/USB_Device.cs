/*
 * Drives one USB HID input device and, for one vendor/product pairing on usage page 0xFFF9, a
 * serial scanner attached to it. Outgoing commands are fixed report bytes sent through USB_HID.
 * Incoming HID reports and serial chunks are sorted into multi-part frames and raised as typed
 * events. HandleDataEvent and the serial data handler each keep, for every frame kind, an
 * in-progress flag, a byte list and a one-shot timer that discards a frame whose end never
 * arrives. Request/reply commands go through ReadLocked, which waits for BufferEmpty, sets
 * LockReadThread so the callback stops consuming reports, and picks the reply out by its header
 * and terminator bytes. Keytable transfers run block by block under the same lock and a device
 * claim, reporting through OnProgressChanged, while the LCD setters cache both lines so either
 * line can be redrawn after a clear.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Timers;
using System.Threading;
using System.Globalization;
using System.IO;
using System.IO.Ports;
using System.Text.RegularExpressions;
using static GALLARIA.GALLARIA_Class;
using GALLARIA.EventArguments;
using GALLARIA.ParseData;
using System.Drawing;
using System.Drawing.Imaging;
namespace GALLARIA
{
    [Serializable]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class USB_Device
    {
        /// <summary>
        /// Usage page required by the TCO, sound, key lock, MSR, layer, keytable, backlight, LED
        /// and LCD commands. On any other page those methods return InvalidDevice, an empty string
        /// or null without writing anything.
        /// </summary>
        private const ushort UsagePageTCO = 0xFFFA;

        private DeviceInfo Info;
        /// <summary>
        /// Transport for every report in and out, addressed by DevicePath. The same instance serves
        /// the callback reader, ReadLocked and the keytable block loops, which is why
        /// LockReadThread has to keep them apart.
        /// </summary>
        private USB_HID HID;

        /// <summary>
        /// Periodic re-trigger timer. It is created only after the serial scanner passes the tag
        /// check and stays null otherwise.
        /// </summary>
        private System.Timers.Timer TriggerThread;
        /// <summary>
        /// One-shot timer that clears LockTrigger after settings.ReReadDelay. StartReReadDelay
        /// disposes any previous instance before it creates a new one.
        /// </summary>
        private System.Timers.Timer ReReadDelayThread;

        /// <summary>
        /// First and last byte of a TCO reply. ReadLocked keys its reply search on them, and
        /// HandleDataEvent opens and closes its TCO frame on them.
        /// </summary>
        private static byte HeaderTCO = 0x86;
        /// <summary>
        /// Frame bookkeeping comes in triads of flag, byte list and timer for each kind. The TCO
        /// timer gives a frame 3 s to reach its terminator and the other kinds get 1 s; after that
        /// the partial bytes are discarded.
        /// </summary>
        private System.Timers.Timer timerTCO = new System.Timers.Timer(3000);
        private static byte TerminatorTCO = 0x96;
        /// <summary>
        /// Bytes of a TCO frame gathered outside ReadLocked. HandleDataEvent raises no event for
        /// them; the frame only keeps BufferEmpty false until its terminator arrives.
        /// </summary>
        private List<byte> dataTCO;
        private bool readTCO = false;

        private System.Timers.Timer timerMSR = new System.Timers.Timer(1000);
        private List<byte> dataMSR;
        private bool readMSR = false;

        private System.Timers.Timer timerAUX = new System.Timers.Timer(1000);
        private List<byte> dataAUX;
        private bool readAUX = false;

        private System.Timers.Timer timerOCR = new System.Timers.Timer(1000);
        private List<byte> dataOCR;
        private bool readOCR = false;

        private System.Timers.Timer timerARINC = new System.Timers.Timer(1000);
        private List<byte> dataARINC;
        private bool readARINC = false;

        /// <summary>
        /// The five scanner-side triads below are fed only by the serial data handler. Their
        /// Elapsed handlers are attached only after the tag check succeeds, and unlike the HID ones
        /// they never touch BufferEmpty.
        /// </summary>
        private System.Timers.Timer timerScanner = new System.Timers.Timer(1000);
        private List<byte> dataScanner;
        private bool readScanner = false;

        private System.Timers.Timer timerScannerOCR = new System.Timers.Timer(1000);
        private List<byte> dataScannerOCR;
        private bool readScannerOCR = false;

        private System.Timers.Timer timerScannerARINC = new System.Timers.Timer(1000);
        private List<byte> dataScannerARINC;
        private bool readScannerARINC = false;

        private System.Timers.Timer timerScannerBarcode = new System.Timers.Timer(1000);
        private List<byte> dataScannerBarcode;
        private bool readScannerBarcode = false;

        private System.Timers.Timer timerScannerPicture = new System.Timers.Timer(1000);
        private List<byte> dataScannerPicture;
        private bool readScannerPicture = false;

        /// <summary>
        /// True while a caller reads HID reports itself, as ReadLocked and the keytable transfers
        /// do. HandleDataEvent then reads nothing, so the reply stays queued for that caller.
        /// </summary>
        private bool LockReadThread = false;
        /// <summary>
        /// Block sequence counter for sendBlockMWX. It is incremented before each block and reset
        /// to -1 after reaching 3, so blocks carry 1, 2, 3, 0, 1 and so on, and each
        /// acknowledgement must equal 0x20 plus the current value.
        /// </summary>
        private int ucID_Byte = 0;
        /// <summary>
        /// Outcome of the last keytable write or read: the 16-bit checksum, which is never
        /// negative, on success, or a negative status otherwise. -7 is the value before any
        /// transfer has run. The finally blocks of StartKeytableWrite and StartKeytableRead choose
        /// their progress message from these fields.
        /// </summary>
        private int ReturnDownload = -7;
        private int ReturnUpload = -7;
        private bool BootloaderActive = false;
        /// <summary>
        /// False while HandleDataEvent is in the middle of a multi-report HID frame. ReadLocked
        /// polls it for up to 5 s before taking over the report stream, so a command reply cannot
        /// get mixed into a half-read frame.
        /// </summary>
        private bool BufferEmpty = true;

        private byte[] BootloaderOld = new byte[] { 0xEF, 0x45, 0xCB };
        private byte[] BootloaderNew = new byte[] { 0xEF, 0x45, 0xBA };

        // Bootloader memory addresses
        private const int AddressStart = 0x08000;
        private const int AddressFirmware = 0x08000;
        private const int AddressConfiguration = 0x05000;
        private const int AddressManufacturing = 0x06000;
        private const int AddressKeytable = 0x03000;

        private string HoneywellVersion = "";
        /// <summary>
        /// True only after the scanner answered the tag query. HandleDataEvent reacts to the
        /// document scan start and end reports only while it is set.
        /// </summary>
        private bool HoneywellConnected = false;
        /// <summary>
        /// The serial scanner, or null when the probe was skipped, the port did not open or the tag
        /// did not match.
        /// </summary>
        private Serial_Device Scanner;
        /// <summary>
        /// True for settings.ReReadDelay after a good OCR or barcode read. While it is set, a read
        /// whose raw bytes equal the previous one is dropped instead of being raised again.
        /// </summary>
        private bool LockTrigger = false;
        /// <summary>
        /// Set by StartReReadDelay and cleared only by the document start and end reports in
        /// HandleDataEvent. While it is set, the periodic trigger is not sent.
        /// </summary>
        private bool LockTriggerDoc = false;
        /// <summary>
        /// While true, the serial handler leaves incoming bytes in the port buffer, so the
        /// constructor can read the tag reply itself with ReadExisting.
        /// </summary>
        private bool GetHoneywellVersion = false;

        /// <summary>
        /// Passed into every OnReceivedMSR built here, so a change takes effect from the next MSR
        /// frame on.
        /// </summary>
        private bool msrSentinels = false;
        private bool msrChecksum = false;

        /// <summary>
        /// Set first in Close, so a callback that arrives during shutdown returns before touching
        /// the closed device.
        /// </summary>
        private bool closing = false;
        /// <summary>
        /// Set once the image capture command has been written. It blocks another capture and the
        /// periodic trigger until the picture arrives or the document is removed.
        /// </summary>
        private bool takeSnapshot = false;

        /// <summary>
        /// Cached text of the two LCD lines. ClearLCDText empties both, so the one-line setters
        /// copy the other line before clearing and then redraw both lines.
        /// </summary>
        private char[] tmpLCDline1 = "".ToArray();
        private char[] tmpLCDline2 = "".ToArray();

        /// <summary>
        /// Held in a field so the delegate handed to USB_HID stays reachable for as long as this
        /// object is.
        /// </summary>
        private USB_HID.DataEventCallback dataEventCallback;

        #region MAIN EVENTS

        /// <summary>
        /// Subscribers can be called from three places: the HID callback, the serial port's
        /// DataReceived handler (which .NET raises on a secondary thread), or, for progress during
        /// keytable transfers, the caller's own thread.
        /// </summary>
        public event EventHandler<OnKeyLockChanged> OnKeyLockChanged;
        public event EventHandler<OnReceivedMSR> OnReceivedMSR;
        public event EventHandler<OnReceivedAUX> OnReceivedAUX;
        public event EventHandler<OnReceivedOCR> OnReceivedOCR;
        public event EventHandler<OnReceivedBarcode> OnReceivedBarcode;
        public event EventHandler<OnReceivedPicture> OnReceivedPicture;
        public event EventHandler<OnReceivedPOSkey> OnReceivedPOSkey;
        public event EventHandler<OnProgressChanged> OnProgressChanged;
        public event EventHandler<OnScanProgressChanged> OnScanProgressChanged;
        #endregion

        /// <summary>
        /// Opens the HID device, registers the report callback and, only for the WELVIZO 4000 on
        /// usage page 0xFFF9, probes a serial scanner on the configured COM port. That scanner is kept only if it
        /// answers the tag query with the expected tag.
        /// </summary>
        internal USB_Device(DeviceInfo Info)
        {
            this.Info = Info;

            //initialize timers, which will clear pending data on timeout
            //  to avoid reading old data, when reader does not provide new data...
            timerTCO.Enabled = true; timerTCO.Elapsed += (o, e) => { if (readTCO) BufferEmpty = true; readTCO = false; dataTCO = new List<byte>(); timerTCO.Stop(); };
            // Setting Enabled starts each timer at once, so each one fires once shortly after
            // construction, resets its empty state and stops; HandleDataEvent starts it again for
            // each frame. BufferEmpty is set back only when a frame was still open, because a
            // completed frame has already set it.
            timerMSR.Enabled = true; timerMSR.Elapsed += (o, e) => { if (readMSR) BufferEmpty = true; readMSR = false; dataMSR = new List<byte>(); timerMSR.Stop(); };
            timerAUX.Enabled = true; timerAUX.Elapsed += (o, e) => { if (readAUX) BufferEmpty = true; readAUX = false; dataAUX = new List<byte>(); timerAUX.Stop(); };
            timerOCR.Enabled = true; timerOCR.Elapsed += (o, e) => { if (readOCR) BufferEmpty = true; readOCR = false; dataOCR = new List<byte>(); timerOCR.Stop(); };
            timerARINC.Enabled = true; timerARINC.Elapsed += (o, e) => { if (readARINC) BufferEmpty = true; readARINC = false; dataARINC = new List<byte>(); timerARINC.Stop(); };

            // Init Device Structure
            HID = new USB_HID(this);
            // The device is opened before the callback is registered, and the callback is
            // registered before any LED or scanner command is sent.
            HID.OpenDevice(this.DevicePath);
            USB_HID.WriteLog(8, "ReadThread started", "");

            dataEventCallback = new USB_HID.DataEventCallback(HandleDataEvent);
            // USB_HID calls HandleDataEvent with the device path whenever input arrives for that
            // path.
            USB_HID.SetDataEventCallback(DevicePath, dataEventCallback);

            // Only this vendor ID and product ID together with usage page 0xFFF9 lead to a scanner
            // probe. Every other device ends with Scanner null and the connected flag false.
            if (VendorID == Constants.VID_WELVIZO && ProductID == Constants.PID_WELVIZO4000 && UsagePage == 0xFFF9)
            {
                WriteData(Constants.INTERN.LED_AUTO);

                // The port name comes from settings. If Open fails, the HID device still works,
                // only without scanner features.
                Scanner = new Serial_Device(settings.COMPort);
                if (Scanner.Open())
                {
                    // Raised before the query is written, so the DataReceived handler consumes no
                    // tag byte before ReadExisting gets it.
                    GetHoneywellVersion = true;
                    bool tagVerified = false;

                    Scanner.Write(Constants.INTERN.READ_TAG);
                    try
                    {
                        string answer = "";
                        // Up to five polls 50 ms apart, about a quarter of a second, stopping at
                        // the first non-empty read; only that chunk is checked for the tag.
                        for (int i = 0; i < 5; i++)
                        {
                            answer = Scanner.COM.ReadExisting();
                            if (answer != null && answer.Length > 0)
                            {
                                break;
                            }
                            Thread.Sleep(50);
                        }
                        // With no answer the string stays empty and the check fails; any exception
                        // while reading also counts as not verified.
                        tagVerified = answer.Contains(Constants.INTERN.WELVIZO_TAG);
                    }
                    catch (Exception) { tagVerified = false; }

                    GetHoneywellVersion = false;

                    if (tagVerified)
                    {
                        // The data listener is attached only after verification, so probe replies
                        // never reach the frame parser.
                        Scanner.SetDataListener(HoneywellReceived);

                        // The init string from settings goes first, then scanning on, manual
                        // trigger mode and beep off, each as a separate write.
                        Scanner.Write(System.Text.Encoding.ASCII.GetBytes(settings.InitString));
                        Scanner.Write(Serial_Device.ENABLE_SCANNING);
                        Scanner.Write(Serial_Device.MANUAL_TRIGGER_MODE);
                        Scanner.Write(Serial_Device.BEEP_OFF);

                        HoneywellConnected = true;

                        // Initialize Honeywell Timers
                        timerScanner.Enabled = true; timerScanner.Elapsed += (o, e) => { readScanner = false; dataScanner = new List<byte>(); timerScanner.Stop(); };
                        timerScannerOCR.Enabled = true; timerScannerOCR.Elapsed += (o, e) => { readScannerOCR = false; dataScannerOCR = new List<byte>(); timerScannerOCR.Stop(); };
                        timerScannerARINC.Enabled = true; timerScannerARINC.Elapsed += (o, e) => { readScannerARINC = false; dataScannerARINC = new List<byte>(); timerScannerARINC.Stop(); };
                        timerScannerBarcode.Enabled = true; timerScannerBarcode.Elapsed += (o, e) => { readScannerBarcode = false; dataScannerBarcode = new List<byte>(); timerScannerBarcode.Stop(); };
                        timerScannerPicture.Enabled = true; timerScannerPicture.Elapsed += (o, e) => { readScannerPicture = false; dataScannerPicture = new List<byte>(); timerScannerPicture.Stop(); };

                        // One trigger is sent right away, before the periodic timer below takes
                        // over.
                        Scanner.Write(Constants.INTERN.ACTIVATE_TRIGGER);

                        //initialize trigger thread
                        TriggerThread = new System.Timers.Timer(settings.TriggerInterval);
                        // Each tick sends the trigger unless a read has just locked it
                        // (LockTriggerDoc) or an image capture is pending. A failed write is
                        // swallowed, so the thread-pool callback never throws.
                        TriggerThread.Elapsed += (o, e) => { try { if (!LockTriggerDoc && !takeSnapshot) Scanner.Write(Constants.INTERN.ACTIVATE_TRIGGER); } catch { } };
                        TriggerThread.AutoReset = true;
                        TriggerThread.Enabled = true;
                    }
                    else
                    {
                        // The unverified port is closed and the reference dropped, so the port is
                        // not held open.
                        HoneywellConnected = false;
                        Scanner.Close();
                        Scanner = null;
                        USB_HID.WriteLog(2, "Scanner Tag not verified", "");
                    }
                }
                else
                {
                    HoneywellConnected = false;
                    Scanner = null;
                }
            }
            else
            {
                HoneywellConnected = false;
                Scanner = null;
            }
        }

        #region HELPERS

        /// <summary>
        /// Starts the duplicate-read window after a good read. LockTrigger is held for
        /// settings.ReReadDelay milliseconds and then released by a one-shot timer, while
        /// LockTriggerDoc stays set until the next document start or end report.
        /// </summary>
        private void StartReReadDelay()
        {
            // Dropping the old timer first means only one pending timer can clear LockTrigger.
            CancelReReadDelay();
            LockTriggerDoc = true;
            try
            {
                LockTrigger = true;
                // The Timer constructor throws ArgumentException for an interval of zero or less.
                // The catch then releases LockTrigger at once, so reads are not locked with no
                // timer to unlock them.
                ReReadDelayThread = new System.Timers.Timer(settings.ReReadDelay);
                ReReadDelayThread.Elapsed += (o, e) =>
                {
                    LockTrigger = false;
                };
                // AutoReset false makes the timer fire once.
                ReReadDelayThread.AutoReset = false;
                ReReadDelayThread.Enabled = true;
            }
            catch { LockTrigger = false; }
        }

        /// <summary>
        /// Close and Dispose stop the timer so it does not fire later; setting the field to null
        /// lets the next call see that none is pending.
        /// </summary>
        private void CancelReReadDelay()
        {
            if (ReReadDelayThread != null)
            {
                ReReadDelayThread.Close();
                ReReadDelayThread.Dispose();
                ReReadDelayThread = null;
            }
        }

        /// <summary>
        /// Serial DataReceived handler. It reads whatever bytes are buffered, opens a frame from
        /// the leading bytes when none is open, and feeds the chunk to the open collector, which
        /// raises a picture, barcode, OCR or MSR event at that frame's end marker. A chunk may hold
        /// only part of a frame, so the collectors keep their state across calls and their timers
        /// discard leftovers after 1 s.
        /// </summary>
        private void HoneywellReceived(object sender, SerialDataReceivedEventArgs e)
        {
            // The local shadows the Scanner field and is the SerialPort that raised the event.
            var Scanner = sender as SerialPort;
            if (!GetHoneywellVersion)
            {
                // Reads exactly the bytes available at this moment; a single frame may arrive over
                // several events.
                int nChars = Scanner.BytesToRead;
                byte[] dataReceived = new byte[nChars];
                Scanner.Read(dataReceived, 0, nChars);

                if (dataReceived != null && dataReceived.Length != 0)
                {
                    // Start markers are tested only when no scanner frame is open, so continuation
                    // chunks go straight to the open collector below.
                    if (!readScanner && !readScannerBarcode && !readScannerOCR && !readScannerARINC && !readScannerPicture)
                    {
                        // A picture frame is recognised by 0xFF 0xD8 in the first two bytes.
                        if (dataReceived.Length > 1 && dataReceived[0] == 0xFF && dataReceived[1] == 0xD8)
                        {
                            readScannerPicture = true;
                            dataScannerPicture = new List<byte>();
                            timerScannerPicture.Start();
                        }
                        else if (dataReceived.Length > 2 && dataReceived[0] == 0x02 && dataReceived[2] == 0x5D && dataReceived.Length >= (5 + dataReceived[1]))
                        {
                            // Length-prefixed packet: 0x02, the payload length, then 0x5D, with at
                            // least 5 + length bytes present. It must be tested before the plain
                            // 0x02 case further down, which would also match. Example: the chunk
                            // 02 03 5D x y a b c passes because 8 ≥ 5 + 3.
                            readScanner = true;
                            dataScanner = new List<byte>();
                            timerScanner.Start();
                        }
                        else if (dataReceived.Length > 2 && dataReceived[0] == Constants.INTERN.SOD3)
                        {
                            // SOD3 opens a barcode frame that ends at EOD3; SOD2 below opens an
                            // OCR frame that ends at EOD2.
                            readScannerBarcode = true;
                            dataScannerBarcode = new List<byte>();
                            timerScannerBarcode.Start();
                        }
                        else if (dataReceived.Length > 2 && dataReceived[0] == Constants.INTERN.SOD2)
                        {
                            readScannerOCR = true;
                            dataScannerOCR = new List<byte>();
                            timerScannerOCR.Start();
                        }
                        else if (dataReceived.Length > 2 && dataReceived[0] == 0x02)
                        {
                            // Any other chunk longer than 2 bytes that starts with 0x02 opens an
                            // ARINC frame ending at 0x03.
                            readScannerARINC = true;
                            dataScannerARINC = new List<byte>();
                            timerScannerARINC.Start();
                        }
                    }
                    if (readScannerPicture)
                    {
                        // Bytes are collected until the six-byte strCaptureImage sequence starts
                        // inside this chunk. Neither the sequence itself nor anything after it in
                        // the chunk is kept.
                        for (int i = 0; i < dataReceived.Length; i++)
                        {
                            // The test i ≤ Length − 6 keeps i + 5 inside the array.
                            if (i <= dataReceived.Length - 6 && dataReceived[i] == Constants.INTERN.strCaptureImage[0] &&
                              dataReceived[i + 1] == Constants.INTERN.strCaptureImage[1] && dataReceived[i + 2] == Constants.INTERN.strCaptureImage[2] &&
                              dataReceived[i + 3] == Constants.INTERN.strCaptureImage[3] && dataReceived[i + 4] == Constants.INTERN.strCaptureImage[4] &&
                              dataReceived[i + 5] == Constants.INTERN.strCaptureImage[5])
                            {
                                // A marker that arrives with nothing collected yet is skipped. The
                                // frame stays open and its timer closes it.
                                if (dataScannerPicture.Count <= 0) break;
                                TriggerOnScanProgressChangedEvent(new OnScanProgressChanged(false, ""));
                                TriggerOnReceivedPictureEvent(new OnReceivedPicture(dataScannerPicture));
                                USB_HID.WriteLog(8, "OnReceivedPicture event triggered", "");
                                // Clearing takeSnapshot allows the next CaptureImage and resumes
                                // the periodic trigger.
                                takeSnapshot = false;
                                readScannerPicture = false;
                                break;
                            }
                            else
                            {
                                dataScannerPicture.Add(dataReceived[i]);
                            }
                        }
                    }
                    if (readScanner)
                    {
                        // On a frame's first chunk, bytes 2 and 3 go in first; later chunks add
                        // payload only.
                        if (dataScanner.Count == 0)
                        {
                            dataScanner.Add(dataReceived[2]);
                            dataScanner.Add(dataReceived[3]);
                        }
                        // Payload starts at index 5, and byte 1 gives its length. Example: 02 03
                        // 5D x y a b c gives dataScanner = 5D x a b c, with byte 4 skipped.
                        for (int i = 5; i < 5 + dataReceived[1]; i++)
                        {
                            dataScanner.Add(dataReceived[i]);
                        }

                        if (dataScanner.Count > 0)
                        {
                            // A full 63-byte chunk whose last byte is 0x01 means more chunks
                            // follow. A shorter chunk, or a 63-byte chunk ending in any other
                            // byte, completes the frame.
                            if ((dataReceived.Length == 63 && dataReceived[62] != 0x01) || dataReceived.Length < 63)
                            {
                                // The parsed data may carry a barcode, OCR text or both. Each is
                                // raised with ReRead true, so good/bad-read feedback and duplicate
                                // filtering apply.
                                ParseData.Scanner.Data data = ParseData.Scanner.ParseRawData(dataScanner.ToArray());
                                if (data != null)
                                {
                                    if (data.Barcode != null)
                                    {
                                        TriggerOnReceivedBarcodeEvent(new OnReceivedBarcode(data.Barcode), true);
                                        USB_HID.WriteLog(8, "OnReceivedBarcode event triggered", "");
                                    }
                                    if (data.OCR != null)
                                    {
                                        TriggerOnReceivedOCREvent(new OnReceivedOCR(data.OCR), true);
                                        USB_HID.WriteLog(8, "OnReceivedOCR event triggered", "");
                                    }
                                    TriggerOnScanProgressChangedEvent(new OnScanProgressChanged(false, ""));
                                }
                                // Cleared even when parsing returns null, so a bad packet does not
                                // block the next one.
                                readScanner = false;
                            }
                        }
                    }
                    if (readScannerBarcode)
                    {
                        foreach (byte dataByte in dataReceived)
                        {
                            dataScannerBarcode.Add(dataByte);
                            // The frame must begin with SOD3. At EOD3 it is raised, and the rest
                            // of the chunk is dropped.
                            if (dataScannerBarcode.Count > 0 && dataScannerBarcode[0] == Constants.INTERN.SOD3 && dataByte == Constants.INTERN.EOD3)
                            {
                                TriggerOnScanProgressChangedEvent(new OnScanProgressChanged(false, ""));
                                TriggerOnReceivedBarcodeEvent(new OnReceivedBarcode(dataScannerBarcode), true);
                                USB_HID.WriteLog(8, "OnReceivedBarcode event triggered", "");
                                readScannerBarcode = false;
                                break;
                            }
                        }
                    }
                    if (readScannerOCR)
                    {
                        foreach (byte dataByte in dataReceived)
                        {
                            dataScannerOCR.Add(dataByte);
                            // Works like the barcode collector, using SOD2 and EOD2; the event
                            // args are built before the scan progress is cleared.
                            if (dataScannerOCR.Count > 0 && dataScannerOCR[0] == Constants.INTERN.SOD2 && dataByte == Constants.INTERN.EOD2)
                            {
                                OnReceivedOCR ocr = new OnReceivedOCR(dataScannerOCR);
                                TriggerOnScanProgressChangedEvent(new OnScanProgressChanged(false, ""));
                                TriggerOnReceivedOCREvent(ocr, true);
                                USB_HID.WriteLog(8, "OnReceivedOCR event triggered", "");
                                readScannerOCR = false;
                                break;
                            }
                        }
                    }
                    if (readScannerARINC)
                    {
                        for (int i = 0; i < dataReceived.Length; i++)
                        {
                            dataScannerARINC.Add(dataReceived[i]);
                            if (dataScannerARINC.Count > 0 && dataScannerARINC[0] == 0x02 && dataReceived[i] == 0x03)
                            {
                                // The two bytes after 0x03 are kept only when they arrive in the
                                // same chunk; otherwise the frame closes without them.
                                if (i + 2 < dataReceived.Length)
                                {
                                    dataScannerARINC.Add(dataReceived[i + 1]);
                                    dataScannerARINC.Add(dataReceived[i + 2]);
                                }
                                // The high nibble of the second frame byte selects the kind.
                                // Example: 0xB4 gives 0xB, which is a barcode here (the HID path
                                // maps 0xB to AUX instead). Any other nibble raises no data event,
                                // but the scan progress is still cleared.
                                int id = (dataScannerARINC[1] >> 4) & 0x0F;
                                switch (id)
                                {
                                    case 0xA:
                                        TriggerOnReceivedMSREvent(new OnReceivedMSR(dataScannerARINC, msrSentinels: msrSentinels, msrChecksum: msrChecksum));
                                        USB_HID.WriteLog(8, "OnReceivedMSR event triggered", "");
                                        break;
                                    case 0xC:
                                        TriggerOnReceivedOCREvent(new OnReceivedOCR(dataScannerARINC), true);
                                        USB_HID.WriteLog(8, "OnReceivedOCR event triggered", "");
                                        break;
                                    case 0xB:
                                        TriggerOnReceivedBarcodeEvent(new OnReceivedBarcode(dataScannerARINC), true);
                                        USB_HID.WriteLog(8, "OnReceivedBarcode event triggered", "");
                                        break;
                                }
                                TriggerOnScanProgressChangedEvent(new OnScanProgressChanged(false, ""));
                                readScannerARINC = false;
                                break;
                            }
                        }
                    }
                }
            }
        }


        #endregion

        #region PROPERTIES

        /// <summary>
        /// Identity values come from the DeviceInfo given to the constructor and are not read from
        /// the device again.
        /// </summary>
        public string DevicePath { get { return Info.DevicePath; } }
        public UInt16 VendorID { get { return Info.VendorID; } }
        public UInt16 ProductID { get { return Info.ProductID; } }
        public UInt16 UsagePage { get { return Info.UsagePage; } }
        public DeviceInfo Information { get { return Info; } }
        public string VersionString { get { return Info.VersionString; } }
        public string Copyright { get { return Info.Copyright; } }
        public string FirmwareVersion { get { return Info.FirmwareVersion; } }
        public string FirmwareDate { get { return Info.FirmwareDate; } }
        public string BootloaderVersion { get { return Info.BootloaderVersion; } }
        public string ProductCode { get { return Info.ProductCode; } }
        public string ProductNumber { get { return Info.ProductNumber; } }
        public string SerialNumber { get { return Info.SerialNumber; } }
        public bool IsBootloaderActive { get { return BootloaderActive; } }
        /// <summary>
        /// Read whenever an OnReceivedMSR is built, both in the frame collectors and in ReadMSR.
        /// </summary>
        public bool MSRSentinels { get { return msrSentinels; } set { msrSentinels = value; } }
        public bool MSRChecksum { get { return msrChecksum; } set { msrChecksum = value; } }

        public string ScannerVersion { get { return HoneywellVersion; } }

        /// <summary>
        /// Enabling turns scanning on before setting the LEDs to automatic; disabling turns the
        /// LEDs off before stopping the scanner. Returns InvalidDevice when no scanner is attached,
        /// and exceptions from the serial write propagate to the caller.
        /// </summary>
        public int SetScannerEnabled(bool enable)
        {
            if (Scanner == null) return ErrorStatus.InvalidDevice;
            if (enable)
            {
                Scanner.Write(Constants.INTERN.ENABLE_SCANNING);
                WriteData(Constants.INTERN.LED_AUTO);
            }
            else
            {
                WriteData(Constants.INTERN.LED_OFF);
                Scanner.Write(Constants.INTERN.DISABLE_SCANNING);
            }
            return ErrorStatus.Succeeded;
        }
        /// <summary>
        /// Maps Type 100 to 110 to a scanner setting name; any other Type returns InvalidValue
        /// without writing. Example: Type 103 with Enable true builds "C39ENA1.", which is sent as
        /// 16 4D 0D followed by those 8 characters, 11 bytes in all.
        /// </summary>
        public int EnableBarcodeType(int Type, bool Enable)
        {
            if (Scanner == null) return ErrorStatus.InvalidDevice;
            string cmd = "";
            switch (Type)
            {

                case 100:
                    cmd = "I25ENA";
                    break;
                case 101:
                    cmd = "R25ENA";
                    break;
                case 102:
                    cmd = "A25ENA";
                    break;
                case 103:
                    cmd = "C39ENA";
                    break;
                case 104:
                    cmd = "IDMENA";
                    break;
                case 105:
                    cmd = "128ENA";
                    break;
                case 106:
                    cmd = "QRCENA";
                    break;
                case 107:
                    cmd = "AZTENA";
                    break;
                case 108:
                    cmd = "PDFENA";
                    break;
                case 109:
                    cmd = "E13ENA";
                    break;
                case 110:
                    cmd = "OCRENA";
                    break;
            }
            if (!cmd.Equals(""))
            {
                if (Enable) cmd += "1.";
                else cmd += "0.";
                try
                {
                    // Each character is cast directly to a byte, which is exact for the ASCII
                    // command names above.
                    byte[] data = new byte[cmd.Length + 3];
                    data[0] = 0x16;
                    data[1] = 0x4D;
                    data[2] = 0x0D;
                    for (int i = 3; i < cmd.Length + 3; i++) { data[i] = (byte)cmd[i - 3]; }
                    Scanner.Write(data);
                    return ErrorStatus.Succeeded;
                }
                catch { return ErrorStatus.WriteFailed; }
            }
            else return ErrorStatus.InvalidValue;
        }
        /// <summary>
        /// Uses the same command form as EnableBarcodeType but puts all eleven settings in one
        /// packet, separated by ';' and ended with '.'. That is 11 × 8 = 88 characters plus the
        /// 3-byte prefix, 91 bytes.
        /// </summary>
        public int EnableAllBarcodeTypes(bool Enable)
        {
            if (Scanner == null) return ErrorStatus.InvalidDevice;
            string cmd = "";
            cmd += "I25ENA" + (Enable ? "1;" : "0;");
            cmd += "R25ENA" + (Enable ? "1;" : "0;");
            cmd += "A25ENA" + (Enable ? "1;" : "0;");
            cmd += "C39ENA" + (Enable ? "1;" : "0;");
            cmd += "IDMENA" + (Enable ? "1;" : "0;");
            cmd += "128ENA" + (Enable ? "1;" : "0;");
            cmd += "QRCENA" + (Enable ? "1;" : "0;");
            cmd += "AZTENA" + (Enable ? "1;" : "0;");
            cmd += "PDFENA" + (Enable ? "1;" : "0;");
            cmd += "E13ENA" + (Enable ? "1;" : "0;");
            cmd += "OCRENA" + (Enable ? "1." : "0.");
            try
            {
                byte[] data = new byte[cmd.Length + 3];
                data[0] = 0x16;
                data[1] = 0x4D;
                data[2] = 0x0D;
                for (int i = 3; i < cmd.Length + 3; i++) { data[i] = (byte)cmd[i - 3]; }
                Scanner.Write(data);
                return ErrorStatus.Succeeded;
            }
            catch { return ErrorStatus.WriteFailed; }
        }
        #endregion

        #region INTERFACE METHODS

        /// <summary>
        /// The closing flag goes first so callbacks stop reading. Then the LEDs are switched off
        /// and the HID handle is closed, and finally the scanner gets scanning off and beep on
        /// before its port closes.
        /// </summary>
        public void Close()
        {
            closing = true;
            WriteData(Constants.INTERN.LED_OFF);
            HID.CloseDevice(DevicePath);
            if (Scanner != null)
            {
                Scanner.Write(Serial_Device.DISABLE_SCANNING);
                Scanner.Write(Serial_Device.BEEP_ON);
                Scanner.Close();
            }
        }
        /// <summary>
        /// A positive byte count from USB_HID.WriteData is passed through; zero or a negative
        /// result becomes ErrorStatus.WriteFailed. Most callers here treat only a positive result
        /// as success.
        /// </summary>
        public int WriteData(byte[] data)
        {
            int result = HID.WriteData(DevicePath, data, true);
            if (result > 0) return result;
            else return ErrorStatus.WriteFailed;
        }


        //  ******** KEYTABLE
        public int KeytableWrite(string FileName)
        {
            // Both public keytable entry points go straight to the FFFA variants, which carry all
            // the checks.
            return KeytableWriteFFFA(FileName);
        }
        public int KeytableRead(string FileName)
        {
            return KeytableReadFFFA(FileName);
        }
        /// <summary>
        /// Validates the device and the .mwx file, then hands the file to StartKeytableWrite under
        /// LockReadThread. Returns the verified checksum (0 or more) or a negative code: -14 for a
        /// missing file or wrong signature, -15 for a wrong extension, or a code from the transfer.
        /// Device-level refusals return DeviceClaimed or InvalidDevice, and every outcome is also
        /// reported through OnProgressChanged at 100 %.
        /// </summary>
        private int KeytableWriteFFFA(string FileName)
        {
            if (USB_HID.IsDeviceClaimed(DevicePath))
            {
                string msgDevClaimed = "Writing keytable failed! The device is already claimed by another process.";
                USB_HID.WriteLog(2, msgDevClaimed, "");
                TriggerOnProgressChangedEvent(new OnProgressChanged(100, msgDevClaimed));
                return ErrorStatus.DeviceClaimed;
            }
            if (!IsKeytableAllowed())
            {
                string msgKeytableFailed = "Writing keytable failed! The device does not support keytable up-/downloads.";
                USB_HID.WriteLog(2, msgKeytableFailed, "");
                TriggerOnProgressChangedEvent(new OnProgressChanged(100, msgKeytableFailed));
                return ErrorStatus.InvalidDevice;
            }

            // Preset, so a path that sets no other code still reports as an unknown error.
            ReturnDownload = -13;                       // Unknown Error
            TriggerOnProgressChangedEvent(new OnProgressChanged(0, "Start writing keytable..."));

            USB_HID.WriteLog(8, "Writing keytable started", "");
            if (File.Exists(FileName))
            {
                // The extension compare is case-insensitive, so ".MWX" passes.
                if (Path.GetExtension(FileName).ToLower().Equals(".mwx"))
                {
                    byte[] file = File.ReadAllBytes(FileName);
                    if (file != null)
                    {
                        // Check file signature
                        if (file.Length >= 4 && file[0] == 0x50 && file[1] == 0x72 && file[2] == 0x65 && file[3] == 0x68)
                        {
                            // The first four bytes are never sent, because StartKeytableWrite
                            // begins at file offset 4. LockReadThread is set here and cleared in
                            // that method's finally block.
                            LockReadThread = true;
                            ReturnDownload = StartKeytableWrite(file);
                        }
                        else ReturnDownload = -14;              // Invalid MWX File
                    }
                    else ReturnDownload = -16;                  // Empty MWX File
                }
                else ReturnDownload = -15;                      // No MWX File
            }
            else ReturnDownload = -14;                          // File not found

            string msg;
            // Gives messages for the codes set in this method; StartKeytableWrite reports its own
            // outcomes from its finally block.
            switch (ReturnDownload)
            {
                case -15:
                    msg = "Writing keytable failed! File is not a *.mwx file.";
                    USB_HID.WriteLog(2, msg, "");
                    TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                    break;
                case -16:
                    msg = "Writing keytable failed! Unable to load file data.";
                    USB_HID.WriteLog(2, msg, "");
                    TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                    break;
                case -14:
                    msg = "Writing keytable failed! File is an invalid *.mwx file.";
                    USB_HID.WriteLog(2, msg, "");
                    TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                    break;
                case -13:
                    msg = "Writing keytable failed! Unknown error.";
                    USB_HID.WriteLog(2, msg, "");
                    TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                    break;
            }
            return ReturnDownload;
        }
        /// <summary>
        /// Checks the device and the file name, prepares the target file and lets StartKeytableRead
        /// fill it. Returns the verified 16-bit checksum or a negative code: -14 when the file
        /// cannot be created, -15 when it is not .mwx, -13 for an unexpected error, or a code from
        /// StartKeytableRead. Each outcome is also reported through OnProgressChanged.
        /// </summary>
        private int KeytableReadFFFA(string FileName)
        {
            if (USB_HID.IsDeviceClaimed(DevicePath))
            {
                string msgDevClaimed = "Reading keytable failed! The device is already claimed by another process.";
                USB_HID.WriteLog(2, msgDevClaimed, "");
                TriggerOnProgressChangedEvent(new OnProgressChanged(100, msgDevClaimed));
                return ErrorStatus.DeviceClaimed;
            }
            if (!IsKeytableAllowed())
            {
                string msgKeytableFailed = "Reading keytable failed! The device does not support keytable up-/downloads.";
                USB_HID.WriteLog(2, msgKeytableFailed, "");
                TriggerOnProgressChangedEvent(new OnProgressChanged(100, msgKeytableFailed));
                return ErrorStatus.InvalidDevice;
            }

            ReturnUpload = -13;                       // Unknown Error
            TriggerOnProgressChangedEvent(new OnProgressChanged(0, "Start reading keytable..."));

            USB_HID.WriteLog(8, "Reading keytable started", "");
            try
            {
                // The target file is created or emptied before the read starts, so a failed read
                // leaves an empty file behind. An existing file that is no .mwx file is left as it is.
                if (!File.Exists(FileName) || Path.GetExtension(FileName).ToLower().Equals(".mwx")) File.Create(FileName).Dispose();
                // A name without .mwx always ends in -15; if no such file existed, an empty one
                // has just been created.
                if (File.Exists(FileName))
                {
                    if (Path.GetExtension(FileName).ToLower().Equals(".mwx"))
                    {
                        LockReadThread = true;
                        ReturnUpload = StartKeytableRead(FileName);
                    }
                    else ReturnUpload = -15;              // No MWX File
                }
                else ReturnUpload = -14;                  // File not found
            }
            catch
            {
                // Any file exception lands here, and LockReadThread is released because
                // StartKeytableRead may not have run.
                ReturnUpload = -13;                // Unknown Error
                LockReadThread = false;
            }
            string msg;
            switch (ReturnUpload)
            {
                case -14:
                    msg = "Reading keytable failed! Unable to create file.";
                    USB_HID.WriteLog(2, msg, "");
                    TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                    break;
                case -15:
                    msg = "Reading keytable failed! File is not a *.mwx file.";
                    USB_HID.WriteLog(2, msg, "");
                    TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                    break;
                case -13:
                    msg = "Reading keytable failed! Unknown error.";
                    USB_HID.WriteLog(2, msg, "");
                    TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                    break;
            }
            return ReturnUpload;
        }
        /// <summary>
        /// Reads the first eight bytes of the keytable area, with up to three attempts. The reply
        /// is unstuffed by encodeReadData; when it is 9 bytes long, its last byte must equal the
        /// 8-bit sum of the first eight. Returns that array, checksum byte included, or null.
        /// </summary>
        public byte[] KeytableReadStart()
        {
            if (!IsKeytableAllowed()) return null;
            byte[] ret = null;
            for (int i = 0; i < 3; i++)
            {
                ret = null;
                // After EF 0E come the ASCII hex digits that readBlockMWX would build for address
                // 0 and length 8: "0000", "08", and the nibble sum 8 as "08".
                if ((ret = ReadLocked(new byte[] { 0xEF, 0x0E, 0x30, 0x30, 0x30, 0x30, 0x30, 0x38, 0x30, 0x38 })) != null)
                {
                    encodeReadData(ref ret);
                    if (ret.Length == 9)
                    {
                        byte read_checksum = ret[ret.Length - 1];
                        byte calc_checksum = 0;
                        for (int j = 0; j < ret.Length - 1; j++)
                        {
                            calc_checksum += ret[j];
                        }
                        if (read_checksum != calc_checksum) ret = null;
                    }
                }
                if (ret != null) break;
            }
            if (ret != null)
            {
                USB_HID.WriteLog(8, "First 8 bytes of Keytable received", "");
                return ret;
            }
            USB_HID.WriteLog(2, "Reading first 8 bytes of Keytable failed", "");
            return null;
        }
        /// <summary>
        /// Device-side keytable checksum, taken from bytes 2 and 3 of the keytable start,
        /// big-endian. Example: 0x12 and 0x34 give 0x1234 = 4660. Failure returns
        /// ErrorStatus.Failed.
        /// </summary>
        public int KeytableReadChecksum()
        {
            if (!IsKeytableAllowed()) return ErrorStatus.InvalidDevice;
            int checksum = ErrorStatus.Failed;
            byte[] keytablestart = KeytableReadStart();
            if (keytablestart == null || keytablestart.Length < 4) return checksum;
            checksum = ((keytablestart[2] & 0xFF) << 8) + (keytablestart[3] & 0xFF);
            return (checksum & 0xffff);
        }
        /// <summary>
        /// Keytable length from bytes 6 and 7, big-endian; StartKeytableRead reads the same field
        /// from its first block.
        /// </summary>
        public int KeytableReadLength()
        {
            if (!IsKeytableAllowed()) return ErrorStatus.InvalidDevice;
            int length = ErrorStatus.Failed;
            byte[] keytablestart = KeytableReadStart();
            if (keytablestart == null || keytablestart.Length < 8) return length;
            length = ((keytablestart[6] & 0xFF) << 8) + (keytablestart[7] & 0xFF);
            return (length & 0xffff);
        }
        //  ********

        //  ******** TCO
        public int ReadTCOCounter(int CounterNumber)
        {
            // Counter replies are TCO frames; the counter number goes into the query as its low
            // byte.
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            byte[] data = null;
            if ((data = ReadLocked(new byte[] { 0xEF, 0x50, 0xEF, 0x49, 0x31, (byte)CounterNumber }, HeaderTCO, TerminatorTCO)) != null)
            {
                OnReceivedTCO receivedTCO = new OnReceivedTCO(data);

                USB_HID.WriteLog(8, "Get TCO information: Counter Number " + CounterNumber.ToString(), "");
                int counter = 0;
                try
                {
                    int index = 0;
                    string s = receivedTCO.Data;
                    // Leading '0' characters are stripped before the hex parse. Example:
                    // "000001A4" leaves "1A4", which parses to 420. "0000" leaves an empty string
                    // and returns 0, while an empty reply or a non-hex remainder returns
                    // InvalidValue.
                    for (int i = 0; i < s.Length; i++)
                    {
                        if (s[i] != '0') break;
                        index++;
                    }
                    string CounterReceived = receivedTCO.Data.Substring(index);
                    if (CounterReceived.Length > 0)
                    {
                        counter = int.Parse(CounterReceived, NumberStyles.HexNumber);
                    }
                    else if (receivedTCO.Data.Length > 0) counter = 0;
                    else counter = ErrorStatus.InvalidValue;
                }
                catch { counter = ErrorStatus.InvalidValue; }
                return counter;
            }
            USB_HID.WriteLog(2, "Get TCO information(Counter Number " + CounterNumber.ToString() + ") failed", "");
            return ErrorStatus.Failed;
        }
        /// <summary>
        /// Pattern shared by the TCO string getters: send a fixed query through ReadLocked, take
        /// the frame between HeaderTCO and TerminatorTCO, and return OnReceivedTCO.Data. A wrong
        /// usage page or no reply gives "". The getters below differ only in the last query byte.
        /// </summary>
        public string ReadTCOVersionString()
        {
            if (UsagePage != UsagePageTCO) return "";
            byte[] data = null;
            if ((data = ReadLocked(new byte[] { 0xEF, 0x50, 0xEF, 0x10 }, HeaderTCO, TerminatorTCO)) != null)
            {
                OnReceivedTCO receivedTCO = new OnReceivedTCO(data);

                USB_HID.WriteLog(8, "Get the TCO information: VersionString", "");
                return receivedTCO.Data;
            }
            USB_HID.WriteLog(2, "Get the TCO information(VersionString) failed", "");
            return "";
        }
        public string ReadTCOFirmwareLevel()
        {
            if (UsagePage != UsagePageTCO) return "";
            byte[] data = null;
            if ((data = ReadLocked(new byte[] { 0xEF, 0x50, 0xEF, 0x49, 0x31, 0x9A }, HeaderTCO, TerminatorTCO)) != null)
            {
                OnReceivedTCO receivedTCO = new OnReceivedTCO(data);

                USB_HID.WriteLog(8, "Get the TCO information: FirmwareLevel", "");
                return receivedTCO.Data;
            }
            USB_HID.WriteLog(2, "Get the TCO information(FirmwareLevel) failed", "");
            return "";
        }
        public string ReadTCOSerialNumber()
        {
            if (UsagePage != UsagePageTCO) return "";
            byte[] data = null;
            if ((data = ReadLocked(new byte[] { 0xEF, 0x50, 0xEF, 0x49, 0x31, 0x9B }, HeaderTCO, TerminatorTCO)) != null)
            {
                OnReceivedTCO receivedTCO = new OnReceivedTCO(data);

                USB_HID.WriteLog(8, "Get the TCO information: SerialNumber", "");
                return receivedTCO.Data;
            }
            USB_HID.WriteLog(2, "Get the TCO information(SerialNumber) failed", "");
            return "";
        }
        public string ReadTCOManufactureDate()
        {
            if (UsagePage != UsagePageTCO) return "";
            byte[] data = null;
            if ((data = ReadLocked(new byte[] { 0xEF, 0x50, 0xEF, 0x49, 0x31, 0x9C }, HeaderTCO, TerminatorTCO)) != null)
            {
                OnReceivedTCO receivedTCO = new OnReceivedTCO(data);

                USB_HID.WriteLog(8, "Get the TCO information: ManufactureDate", "");
                return receivedTCO.Data;
            }
            USB_HID.WriteLog(2, "Get the TCO information(ManufactureDate) failed", "");
            return "";
        }
        public string ReadTCOProductCode()
        {
            if (UsagePage != UsagePageTCO) return "";
            byte[] data = null;
            if ((data = ReadLocked(new byte[] { 0xEF, 0x50, 0xEF, 0x49, 0x31, 0xA0 }, HeaderTCO, TerminatorTCO)) != null)
            {
                OnReceivedTCO receivedTCO = new OnReceivedTCO(data);

                USB_HID.WriteLog(8, "Get the TCO information: ProductCode", "");
                return receivedTCO.Data;
            }
            USB_HID.WriteLog(2, "Get the TCO information(ProductCode) failed", "");
            return "";
        }
        public string ReadTCOProductNumber()
        {
            if (UsagePage != UsagePageTCO) return "";
            byte[] data = null;
            if ((data = ReadLocked(new byte[] { 0xEF, 0x50, 0xEF, 0x49, 0x31, 0xA1 }, HeaderTCO, TerminatorTCO)) != null)
            {
                OnReceivedTCO receivedTCO = new OnReceivedTCO(data);

                USB_HID.WriteLog(8, "Get the TCO information: ProductNumber", "");
                return receivedTCO.Data;
            }
            USB_HID.WriteLog(2, "Get the TCO information(ProductNumber) failed", "");
            return "";
        }
        //  ********

        #region sound functions
        public int InitSound(int Tone1_Frequency, int Tone2_Frequency, int Tone3_Frequency, int Tone1_Volume, int Tone2_Volume, int Tone3_Volume)
        {
            // Each frequency must be 265 to 5000 Hz and each volume 0 to 100, or nothing is sent.
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            if (Tone1_Frequency < 265 || Tone1_Frequency > 5000 ||
               Tone2_Frequency < 265 || Tone2_Frequency > 5000 ||
               Tone3_Frequency < 265 || Tone3_Frequency > 5000 ||
               Tone1_Volume < 0 || Tone1_Volume > 100 ||
               Tone2_Volume < 0 || Tone2_Volume > 100 ||
               Tone3_Volume < 0 || Tone3_Volume > 100) return ErrorStatus.InvalidValue;

            // 1000000 / (16 × f) is integer division, done before the result is assigned to the
            // double. Example: 1000 Hz gives 62, 265 Hz gives 235 and 5000 Hz gives 12, so every
            // accepted frequency fits in one byte.
            double t1 = 1000000 / (16 * Tone1_Frequency);
            double t2 = 1000000 / (16 * Tone2_Frequency);
            double t3 = 1000000 / (16 * Tone3_Frequency);

            // The second byte for each tone scales that value by the volume percentage. Example:
            // 62 at volume 50 gives 31.
            byte p1 = (byte)((((double)Tone1_Volume) / 100.0) * t1);
            byte p2 = (byte)((((double)Tone2_Volume) / 100.0) * t2);
            byte p3 = (byte)((((double)Tone3_Volume) / 100.0) * t3);

            // The packet is EF 47 30, then the three period bytes, then the three volume bytes.
            if (WriteData(new byte[] { 0xEF, 0x47, 0x30, (byte)t1, (byte)t2, (byte)t3, p1, p2, p3 }) > 0)
            {
                USB_HID.WriteLog(8, "Sound initialized", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Initializing sound failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// The fixed tone commands below differ only in their last byte. Each returns Succeeded
        /// when the write reports bytes sent, and WriteFailed otherwise.
        /// </summary>
        public int StopTone()
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            //EF477F2F
            if (WriteData(new byte[] { 0xEF, 0x47, 0x7F, 0x2F }) > 0)
            {
                USB_HID.WriteLog(8, "Tone stopped", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Stopping tone failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int PlayTone1_Endless()
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            //EF477F22
            if (WriteData(new byte[] { 0xEF, 0x47, 0x7F, 0x22 }) > 0)
            {
                USB_HID.WriteLog(8, "Play tone 1 endless", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Playing tone 1 endless failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// The duration in milliseconds is divided by 8.3 and truncated to one byte. Example: 100
        /// ms sends 12 and 50 ms sends 6.
        /// </summary>
        public int PlayTone1_Duration(int Duration)
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            if (WriteData(new byte[] { 0xEF, 0x47, 0x31, 0x31, (byte)(Duration / (8.3)) }) > 0)
            {
                USB_HID.WriteLog(8, "Play tone 1 for " + Duration.ToString() + "ms", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Playing tone 1 for " + Duration.ToString() + "ms failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int PlayTone1_OnOffEndless()
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            //EF477F21
            if (WriteData(new byte[] { 0xEF, 0x47, 0x7F, 0x21 }) > 0)
            {
                USB_HID.WriteLog(8, "Play tone 1 endless with 100ms on off", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Playing tone 1 endless with 100ms on off failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int PlayTone2_Endless()
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            //EF477F26
            if (WriteData(new byte[] { 0xEF, 0x47, 0x7F, 0x26 }) > 0)
            {
                USB_HID.WriteLog(8, "Play tone 2 endless", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Play tone 2 endless failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int PlayTone2_Duration(int Duration)
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            if (WriteData(new byte[] { 0xEF, 0x47, 0x31, 0x32, (byte)(Duration / (8.3)) }) > 0)
            {
                USB_HID.WriteLog(8, "Play tone 2 for " + Duration.ToString() + "ms", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Playing tone 2 for " + Duration.ToString() + "ms failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int PlayTone2_OnOffEndless()
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            //EF477F25
            if (WriteData(new byte[] { 0xEF, 0x47, 0x7F, 0x25 }) > 0)
            {
                USB_HID.WriteLog(8, "Play tone 2 endless with 100ms on off", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Playing tone 2 endless with 100ms on off failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int PlayTone3_Endless()
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            //EF477F2A
            if (WriteData(new byte[] { 0xEF, 0x47, 0x7F, 0x2A }) > 0)
            {
                USB_HID.WriteLog(8, "Play tone 3 endless", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Playing tone 3 endless failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int PlayTone3_Duration(int Duration)
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            if (WriteData(new byte[] { 0xEF, 0x47, 0x31, 0x33, (byte)(Duration / (8.3)) }) > 0)
            {
                USB_HID.WriteLog(8, "Play tone 3 for " + Duration.ToString() + "ms", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Playing tone 3 for " + Duration.ToString() + "ms failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int PlayTone3_OnOffEndless()
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            //EF477F29
            if (WriteData(new byte[] { 0xEF, 0x47, 0x7F, 0x29 }) > 0)
            {
                USB_HID.WriteLog(8, "Play tone 3 endless with 100ms on off", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Playing tone 3 endless with 100ms on off failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int PlayBeep()
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            if (WriteData(new byte[] { 0xEF, 0x2B }) > 0)
            {
                USB_HID.WriteLog(8, "Play 'Beep' tone", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Playing 'Beep' tone failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// Plays a named pattern: InitSound loads the three tone frequencies, then timed plays are
        /// sent with the calling thread sleeping between them. The first failing step's status is
        /// returned. A volume outside 0 to 100 or an unknown Tone returns InvalidValue.
        /// </summary>
        public int PlayTone(int Tone, int Volume)
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            if (Volume < 0 || Volume > 100)
            {
                USB_HID.WriteLog(2, "Invalid Volume: " + Volume.ToString(), "");
                return ErrorStatus.InvalidValue;
            }
            int ret;
            switch (Tone)
            {
                // One 100 ms tone at 1000 Hz, followed by a 100 ms wait.
                case Constants.TONE_ACCEPTANCE:
                    if ((ret = InitSound(1000, 1000, 1000, Volume, Volume, Volume)) != ErrorStatus.Succeeded) return ret;
                    if ((ret = PlayTone1_Duration(100)) != ErrorStatus.Succeeded) return ret;
                    System.Threading.Thread.Sleep(100);
                    USB_HID.WriteLog(8, "Played tone acceptance", "");
                    return ErrorStatus.Succeeded;
                // Two rounds of 50, 75 and 50 ms tones at 1000 Hz, each followed by 100 ms, so the
                // call sleeps 600 ms in total.
                case Constants.TONE_ATTENTION:
                    if ((ret = InitSound(1000, 1000, 1000, Volume, Volume, Volume)) != ErrorStatus.Succeeded) return ret;
                    for (int i = 0; i < 2; i++)
                    {
                        if ((ret = PlayTone1_Duration(50)) != ErrorStatus.Succeeded) return ret;
                        System.Threading.Thread.Sleep(100);
                        if ((ret = PlayTone1_Duration(75)) != ErrorStatus.Succeeded) return ret;
                        System.Threading.Thread.Sleep(100);
                        if ((ret = PlayTone1_Duration(50)) != ErrorStatus.Succeeded) return ret;
                        System.Threading.Thread.Sleep(100);
                    }
                    USB_HID.WriteLog(8, "Played tone attention", "");
                    return ErrorStatus.Succeeded;
                // Four 200 ms tones at 2000 Hz, with 200 ms waits.
                case Constants.TONE_CALL:
                    if ((ret = InitSound(2000, 2000, 2000, Volume, Volume, Volume)) != ErrorStatus.Succeeded) return ret;
                    for (int i = 0; i < 4; i++)
                    {
                        if ((ret = PlayTone1_Duration(200)) != ErrorStatus.Succeeded) return ret;
                        Thread.Sleep(200);
                    }
                    USB_HID.WriteLog(8, "Played tone call", "");
                    return ErrorStatus.Succeeded;
                // Tone 1 at 2000 Hz and tone 2 at 1000 Hz alternate four times, 50 ms each with 50
                // ms waits.
                case Constants.TONE_ERROR:
                    if ((ret = InitSound(2000, 1000, 2000, Volume, Volume, Volume)) != ErrorStatus.Succeeded) return ret;
                    for (int i = 0; i < 4; i++)
                    {
                        if ((ret = PlayTone1_Duration(50)) != ErrorStatus.Succeeded) return ret;
                        Thread.Sleep(50);
                        if ((ret = PlayTone2_Duration(50)) != ErrorStatus.Succeeded) return ret;
                        Thread.Sleep(50);
                    }
                    USB_HID.WriteLog(8, "Played tone error", "");
                    return ErrorStatus.Succeeded;
                default:
                    USB_HID.WriteLog(2, "Invalid Tone: " + Tone.ToString(), "");
                    return ErrorStatus.InvalidValue;
            }
        }
        #endregion

        #region LED functions
        /// <summary>
        /// Needs IsLedAllowed. Builds the LED byte with the lock-LED bits clear and bit 7 set.
        /// AcceptColor sets bit 3 for red, bit 4 for green and both for orange; AcceptFlash 1, 2
        /// and 3 set bit 5, bit 6 or both. Example: orange with flash 3 gives 0xF8, and red without
        /// flash gives 0x88. Unknown values set no bits.
        /// </summary>
        public int SetLEDAcceptOnly(int AcceptColor, int AcceptFlash)
        {
            if (!IsLedAllowed()) return ErrorStatus.InvalidDevice;
            bool ledR = AcceptColor == Constants.ACCEPT_RED;
            bool ledG = AcceptColor == Constants.ACCEPT_GREEN;
            bool ledO = AcceptColor == Constants.ACCEPT_ORANGE;

            bool flashR = AcceptFlash == 1;
            bool flashG = AcceptFlash == 2;
            bool flashRG = AcceptFlash == 3;

            BitArray bits = new BitArray(new bool[] { false, false, false, (ledR || ledO), (ledG || ledO), (flashR || flashRG), (flashG || flashRG), true });
            // BitArray.CopyTo puts element 0 into the least significant bit of the byte.
            byte[] sendkeytimes = new byte[1]; bits.CopyTo(sendkeytimes, 0);

            if (WriteData(new byte[] { 0xEF, 0x49, 0x7F, 0x20, sendkeytimes[0] }) > 0)
            {
                USB_HID.WriteLog(8, "Set device accept LED", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Setting device accept LED failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// Same layout as SetLEDAcceptOnly, except that bits 0 to 2 carry NumLock, CapsLock and
        /// ScrollLock and bit 7 stays clear. Example: NumLock with green gives 0x11.
        /// </summary>
        public int SetLEDs(bool NumLock, bool CapsLock, bool ScrollLock, int AcceptColor, int AcceptFlash)
        {
            if (!IsLedAllowed()) return ErrorStatus.InvalidDevice;
            bool ledR = AcceptColor == Constants.ACCEPT_RED;
            bool ledG = AcceptColor == Constants.ACCEPT_GREEN;
            bool ledO = AcceptColor == Constants.ACCEPT_ORANGE;

            bool flashR = AcceptFlash == 1;
            bool flashG = AcceptFlash == 2;
            bool flashRG = AcceptFlash == 3;

            BitArray bits = new BitArray(new bool[] { NumLock, CapsLock, ScrollLock, (ledR || ledO), (ledG || ledO), (flashR || flashRG), (flashG || flashRG), (false) });
            byte[] sendkeytimes = new byte[1]; bits.CopyTo(sendkeytimes, 0);

            if (WriteData(new byte[] { 0xEF, 0x49, 0x7F, 0x20, sendkeytimes[0] }) > 0)
            {
                USB_HID.WriteLog(8, "Set device LEDs", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Setting device LEDs failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// Sets four LED groups in the order power, scanner, MSR, RFID, each through its own
        /// predefined report. A value that matches no LED constant leaves that group unchanged. The
        /// first failed write returns WriteFailed, and the later groups are not sent. There is no
        /// usage page check.
        /// </summary>
        public int SetLEDsWELVIZO4000(int powerLED, int scannerLED, int msrLED, int rfidLED)
        {
            switch (powerLED)
            {
                case Constants.LED_OFF: if (WriteData(Constants.INTERN.PowerOff) <= 0) { return ErrorStatus.WriteFailed; } break;
                case Constants.LED_GREEN: if (WriteData(Constants.INTERN.PowerGreen) <= 0) { return ErrorStatus.WriteFailed; } break;
                case Constants.LED_ORANGE: if (WriteData(Constants.INTERN.PowerOrange) <= 0) { return ErrorStatus.WriteFailed; } break;
                case Constants.LED_RED: if (WriteData(Constants.INTERN.PowerRed) <= 0) { return ErrorStatus.WriteFailed; } break;
            }
            switch (scannerLED)
            {
                case Constants.LED_OFF: if (WriteData(Constants.INTERN.ScannerOff) <= 0) { return ErrorStatus.WriteFailed; } break;
                case Constants.LED_GREEN: if (WriteData(Constants.INTERN.ScannerGreen) <= 0) { return ErrorStatus.WriteFailed; } break;
                case Constants.LED_ORANGE: if (WriteData(Constants.INTERN.ScannerOrange) <= 0) { return ErrorStatus.WriteFailed; } break;
                case Constants.LED_RED: if (WriteData(Constants.INTERN.ScannerRed) <= 0) { return ErrorStatus.WriteFailed; } break;
            }
            switch (msrLED)
            {
                case Constants.LED_OFF: if (WriteData(Constants.INTERN.MSROff) <= 0) { return ErrorStatus.WriteFailed; } break;
                case Constants.LED_GREEN: if (WriteData(Constants.INTERN.MSRGreen) <= 0) { return ErrorStatus.WriteFailed; } break;
                case Constants.LED_ORANGE: if (WriteData(Constants.INTERN.MSROrange) <= 0) { return ErrorStatus.WriteFailed; } break;
                case Constants.LED_RED: if (WriteData(Constants.INTERN.MSRRed) <= 0) { return ErrorStatus.WriteFailed; } break;
            }
            switch (rfidLED)
            {
                case Constants.LED_OFF: if (WriteData(Constants.INTERN.RFIDOff) <= 0) { return ErrorStatus.WriteFailed; } break;
                case Constants.LED_GREEN: if (WriteData(Constants.INTERN.RFIDGreen) <= 0) { return ErrorStatus.WriteFailed; } break;
                case Constants.LED_ORANGE: if (WriteData(Constants.INTERN.RFIDOrange) <= 0) { return ErrorStatus.WriteFailed; } break;
                case Constants.LED_RED: if (WriteData(Constants.INTERN.RFIDRed) <= 0) { return ErrorStatus.WriteFailed; } break;
            }
            return ErrorStatus.Succeeded;
        }
        /// <summary>
        /// Sends 0x80, with only bit 7 set, which is the byte SetLEDAcceptOnly builds for no colour
        /// and no flash.
        /// </summary>
        public int ResetLEDs()
        {
            if (!IsLedAllowed()) return ErrorStatus.InvalidDevice;
            if (WriteData(new byte[] { 0xEF, 0x49, 0x7F, 0x20, 0x80 }) > 0)
            {
                USB_HID.WriteLog(8, "Resetted device LEDs", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Resetting device LEDs failed", "");
            return ErrorStatus.WriteFailed;
        }
        #endregion

        /// <summary>
        /// Parses the digit four characters after "LED" in the TCO version string. Example: the
        /// version "ABCDEFGH LED:52" gives 5. A version of 11 characters or fewer, or one without
        /// "LED", returns Failed. A non-digit at that position, or a string that ends too soon,
        /// throws from int.Parse or Substring.
        /// </summary>
        public int GetBacklightLevel()
        {
            if (!IsBacklightAllowed()) return ErrorStatus.InvalidDevice;
            string version = this.ReadTCOVersionString();
            if (version.Length > 11 && version.Contains("LED"))
            {
                int pos = version.IndexOf("LED");
                return int.Parse(version.Substring(pos + 4, 1));
            }
            else return ErrorStatus.Failed;
        }
        /// <summary>
        /// Uses the next digit, at pos + 5, plus one; the example string above gives 3.
        /// </summary>
        public int GetBacklightTimeout()
        {
            if (!IsBacklightAllowed()) return ErrorStatus.InvalidDevice;
            string version = this.ReadTCOVersionString();
            if (version.Length > 11 && version.Contains("LED"))
            {
                int pos = version.IndexOf("LED");
                return int.Parse(version.Substring(pos + 5, 1)) + 1;
            }
            else return ErrorStatus.Failed;
        }
        /// <summary>
        /// Relative step with one command each for level up and level down; the two timeout step
        /// methods further down use the same form.
        /// </summary>
        public int SetBacklightLevelHigher()
        {
            if (!IsBacklightAllowed()) return ErrorStatus.InvalidDevice;
            //EF5B03
            if (WriteData(new byte[] { 0xEF, 0x5B, 0x03 }) > 0)
            {
                USB_HID.WriteLog(8, "Backlight level increased", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Increasing backlight level failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int SetBacklightLevelLower()
        {
            if (!IsBacklightAllowed()) return ErrorStatus.InvalidDevice;
            //EF5B02
            if (WriteData(new byte[] { 0xEF, 0x5B, 0x02 }) > 0)
            {
                USB_HID.WriteLog(8, "Backlight level decreased", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Decreasing backlight level failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// Level is cast to a byte, so only its low 8 bits are sent, and no range is checked.
        /// </summary>
        public int SetBacklightLevel(int Level)
        {
            if (!IsBacklightAllowed()) return ErrorStatus.InvalidDevice;
            //EF5B4000
            if (WriteData(new byte[] { 0xEF, 0x5B, 0x40, (byte)Level }) > 0)
            {
                USB_HID.WriteLog(8, "Set device backlight level", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Setting device backlight level failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int SetBacklightLevelTemporary(int Level)
        {
            if (!IsBacklightAllowed()) return ErrorStatus.InvalidDevice;
            //EF5B4400
            if (WriteData(new byte[] { 0xEF, 0x5B, 0x44, (byte)Level }) > 0)
            {
                USB_HID.WriteLog(8, "Set device temporary backlight level", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Setting device temporary backlight level failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int SetBacklightTimeoutHigher()
        {
            if (!IsBacklightAllowed()) return ErrorStatus.InvalidDevice;
            //EF5B05
            if (WriteData(new byte[] { 0xEF, 0x5B, 0x05 }) > 0)
            {
                USB_HID.WriteLog(8, "Backlight timeout increased", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Increasing backlight timeout failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int SetBacklightTimeoutLower()
        {
            if (!IsBacklightAllowed()) return ErrorStatus.InvalidDevice;
            //EF5B04
            if (WriteData(new byte[] { 0xEF, 0x5B, 0x04 }) > 0)
            {
                USB_HID.WriteLog(8, "Backlight timeout decreased", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Decreasing backlight timeout failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int SetBacklightTimeout(int Timeout)
        {
            if (!IsBacklightAllowed()) return ErrorStatus.InvalidDevice;
            //EF5B42
            if (WriteData(new byte[] { 0xEF, 0x5B, 0x42, (byte)Timeout }) > 0)
            {
                USB_HID.WriteLog(8, "Set device backlight timeout", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Setting device backlight timeout failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// Only layers 0 to 127 are accepted; the number is sent as the third byte.
        /// </summary>
        public int SetEasyLayer(int LayerNumber)
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            //EF5A00-EF5A7F
            if (LayerNumber >= 0 && LayerNumber < 128)
            {
                if (WriteData(new byte[] { 0xEF, 0x5A, (byte)LayerNumber }) > 0)
                {
                    USB_HID.WriteLog(8, "Set easy layer " + LayerNumber.ToString(), "");
                    return ErrorStatus.Succeeded;
                }
                USB_HID.WriteLog(2, "Setting easy layer failed", "");
                return ErrorStatus.WriteFailed;
            }
            USB_HID.WriteLog(2, "Invalid layer " + LayerNumber.ToString(), "");
            return ErrorStatus.InvalidValue;
        }
        /// <summary>
        /// 0x0B activates and 0x0C deactivates, followed by 0xF4 in both cases.
        /// </summary>
        public int SetFNLayer(bool Active)
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;

            byte cmd = (byte)(Active ? 0x0B : 0x0C);
            if (WriteData(new byte[] { 0xEF, cmd, 0xF4 }) > 0)
            {
                USB_HID.WriteLog(8, "FN Layer " + (Active ? "activated" : "deactivated"), "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, (Active ? "Activating" : "Deactivating") + " FN layer failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int EnableKeyLock(bool Enabled)
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            //EF08 Enable / Disable

            byte cmd = (byte)(Enabled ? 0x08 : 0x09);
            if (WriteData(new byte[] { 0xEF, cmd }) > 0)
            {
                USB_HID.WriteLog(8, "Key lock " + (Enabled ? "enabled" : "disabled"), "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, (Enabled ? "Enable" : "Disable") + " key lock failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// Not offered for product IDs of 2824 and up. The reply must be the three-byte frame 0x84,
        /// digit, 0x94. The ASCII digit minus 48 is returned, so '2' gives 2. Failure returns
        /// WriteFailed.
        /// </summary>
        public int GetKeyLockPosition()
        {
            if (UsagePage != UsagePageTCO || ProductID >= 2824) return ErrorStatus.InvalidDevice;
            byte[] ret = ReadLocked(new byte[] { 0xEF, 0x07 }, 0x84, 0x94);
            if (ret != null && ret.Length == 3)
            {
                USB_HID.WriteLog(8, "Got key lock position", "");
                return ret[1] - 48;
            }
            USB_HID.WriteLog(2, "Getting key lock position failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// 0x18 enables and 0x19 disables.
        /// </summary>
        public int EnableMSR(bool Enabled)
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            //EF18 Enable / Disable

            byte cmd = (byte)(Enabled ? 0x18 : 0x19);
            if (WriteData(new byte[] { 0xEF, cmd }) > 0)
            {
                USB_HID.WriteLog(8, "MSR " + (Enabled ? "enabled" : "disabled"), "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, (Enabled ? "Enable" : "Disable") + " MSR failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// Polls MSR data as a frame between 0x81 and 0x93, the same delimiters HandleDataEvent
        /// uses for unsolicited MSR frames. When the parsed msrData is null, the object is still
        /// returned and only logged as failed. Null means no reply or a wrong usage page.
        /// </summary>
        public OnReceivedMSR ReadMSR()
        {
            if (UsagePage != UsagePageTCO) return null;
            byte[] ret = null;
            if ((ret = ReadLocked(new byte[] { 0xEF, 0x1A }, 0x81, 0x93)) != null)
            {
                List<byte> data = new List<byte>();
                foreach (var i in ret)
                {
                    data.Add(i);
                }
                OnReceivedMSR receivedMSR = new OnReceivedMSR(data, msrSentinels, msrChecksum);
                if (receivedMSR.msrData == null)
                    USB_HID.WriteLog(2, "Getting MSR data failed", "");
                else
                    USB_HID.WriteLog(8, "Got MSR data", "");

                return receivedMSR;
            }
            USB_HID.WriteLog(2, "Getting MSR data failed", "");
            return null;
        }
        public int ResetMSR()
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            //EF31

            if (WriteData(new byte[] { 0xEF, 0x31 }) > 0)
            {
                USB_HID.WriteLog(8, "MSR resetted", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Resetting MSR failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// Active sends 0x33 and inactive sends 0x32.
        /// </summary>
        public int SetFATFingerAlarm(bool Active)
        {
            if (UsagePage != UsagePageTCO) return ErrorStatus.InvalidDevice;
            //EF32 Enable / Disable

            byte cmd = (byte)(Active ? 0x33 : 0x32);
            if (WriteData(new byte[] { 0xEF, cmd }) > 0)
            {
                USB_HID.WriteLog(8, "FAT finger alarm " + (Active ? "activated" : "deactivated"), "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, (Active ? "Activating" : "Deactivating") + " FAT finger alarm failed", "");
            return ErrorStatus.WriteFailed;
        }

        //	  ******* LCD
        #region LCD functions
        public int ClearLCDText()
        {
            // Clearing also empties both cached lines, which is why the line setters save them
            // first.
            if (!IsLCDAllowed()) return ErrorStatus.InvalidDevice;

            tmpLCDline1 = "".ToArray();
            tmpLCDline2 = "".ToArray();
            if (WriteDataToLCD(new byte[] { 0xEF, 0x49, 0x7F, 0x4E, 0x51, 0x00 }) > 0)
            {
                USB_HID.WriteLog(8, "LCD display cleared", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Clearing LCD display failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// Text packet: EF 49 7F 4F, then the characters as encoded by AddToList (at most 31
        /// bytes), then 0x00.
        /// </summary>
        private byte[] GetLCDText(char[] s)
        {
            List<byte> data = new List<byte>();
            data.Add(0xEF); data.Add(0x49); data.Add(0x7F); data.Add(0x4F);
            AddToList(ref data, s);

            data.Add(0x00);
            return data.ToArray();
        }
        /// <summary>
        /// Each byte becomes one char; values above 127 are later sent in AddToList's two-byte
        /// form.
        /// </summary>
        public int SetLCDTextLine1(byte[] data)
        {
            char[] text = new char[data.Length];
            for (int i = 0; i < data.Length; i++) text[i] = (char)data[i];
            return setLCDTextLine1(text);
        }
        public int SetLCDTextLine1(string text)
        {
            char[] ctext = new char[text.Length];
            for (int i = 0; i < text.Length; i++) ctext[i] = text[i];
            return setLCDTextLine1(ctext);
        }
        private int setLCDTextLine1(char[] text)
        {
            if (!IsLCDAllowed()) return ErrorStatus.InvalidDevice;

            char[] correcttmpline1 = tmpLCDline1;
            char[] correcttmpline2 = tmpLCDline2;
            ClearLCDText();

            tmpLCDline1 = text;
            tmpLCDline2 = correcttmpline2;

            WriteDataToLCD(GetLCDText(tmpLCDline1));
            WriteDataToLCD(new byte[] { 0xEF, 0x49, 0x7F, 0x4E, 0x45, 0x40, 0x00 });
            if (WriteDataToLCD(GetLCDText(tmpLCDline2)) > 0)
            {
                USB_HID.WriteLog(8, "LCD text line 1 displayed.", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Displaying LCD text line 1 failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int SetLCDTextLine2(byte[] data)
        {
            char[] text = new char[data.Length];
            for (int i = 0; i < data.Length; i++) text[i] = (char)data[i];
            return setLCDTextLine2(text);
        }
        public int SetLCDTextLine2(string text)
        {
            char[] ctext = new char[text.Length];
            for (int i = 0; i < text.Length; i++) ctext[i] = text[i];
            return setLCDTextLine2(ctext);
        }
        private int setLCDTextLine2(char[] text)
        {
            if (!IsLCDAllowed()) return ErrorStatus.InvalidDevice;

            char[] correcttmpline1 = tmpLCDline1;
            char[] correcttmpline2 = tmpLCDline2;
            ClearLCDText();

            tmpLCDline1 = correcttmpline1;
            tmpLCDline2 = text;

            WriteDataToLCD(GetLCDText(tmpLCDline1));
            WriteDataToLCD(new byte[] { 0xEF, 0x49, 0x7F, 0x4E, 0x45, 0x40, 0x00 });
            if (WriteDataToLCD(GetLCDText(tmpLCDline2)) > 0)
            {
                USB_HID.WriteLog(8, "LCD text line 2 displayed.", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Displaying LCD text line 2 failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int SetLCDText(byte[] line1, byte[] line2)
        {
            char[] cline1 = new char[line1.Length];
            for (int i = 0; i < line1.Length; i++) cline1[i] = (char)line1[i];
            char[] cline2 = new char[line2.Length];
            for (int i = 0; i < line2.Length; i++) cline2[i] = (char)line2[i];
            return setLCDText(cline1, cline2);
        }
        public int SetLCDText(string line1, string line2)
        {
            char[] cline1 = new char[line1.Length];
            for (int i = 0; i < line1.Length; i++) cline1[i] = line1[i];
            char[] cline2 = new char[line2.Length];
            for (int i = 0; i < line2.Length; i++) cline2[i] = line2[i];
            return setLCDText(cline1, cline2);
        }
        /// <summary>
        /// Replaces both cached lines and redraws them the same way the single-line setters do.
        /// </summary>
        private int setLCDText(char[] line1, char[] line2)
        {
            if (!IsLCDAllowed()) return ErrorStatus.InvalidDevice;

            ClearLCDText();
            tmpLCDline1 = line1;
            tmpLCDline2 = line2;

            WriteDataToLCD(GetLCDText(tmpLCDline1));
            WriteDataToLCD(new byte[] { 0xEF, 0x49, 0x7F, 0x4E, 0x45, 0x40, 0x00 });
            if (WriteDataToLCD(GetLCDText(tmpLCDline2)) > 0)
            {
                USB_HID.WriteLog(8, "LCD text displayed.", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Displaying LCD text failed", "");
            return ErrorStatus.WriteFailed;
        }

        public int SetLCDTextAt(string text, int position)
        {
            char[] ctext = new char[text.Length];
            for (int i = 0; i < text.Length; i++) ctext[i] = text[i];
            return setLCDTextAt(ctext, position);
        }
        public int SetLCDTextAt(byte[] text, int position)
        {
            char[] ctext = new char[text.Length];
            for (int i = 0; i < text.Length; i++) ctext[i] = (char)text[i];
            return setLCDTextAt(ctext, position);
        }
        public int setLCDTextAt(char[] text, int position)
        {
            if (!IsLCDAllowed()) return ErrorStatus.InvalidDevice;
            if (position < 0 || position > 0x67) return ErrorStatus.InvalidValue;

            if (position < 0x40)
            {
                if ((text.Length + position) > 0x40) { return ErrorStatus.InvalidValue; }
                StringBuilder sbtmpLCDline1 = new StringBuilder(new string(tmpLCDline1).PadRight(0x40, ' '));
                sbtmpLCDline1.Remove(position, text.Length);
                sbtmpLCDline1.Insert(position, text);
                tmpLCDline1 = sbtmpLCDline1.ToString().ToArray();
            }
            else
            {
                if ((text.Length + position) >= 0x67) { return ErrorStatus.InvalidValue; }
                StringBuilder sbtmpLCDline2 = new StringBuilder(new string(tmpLCDline2).PadRight(0x40, ' '));
                sbtmpLCDline2.Remove(position - 0x40, text.Length);
                sbtmpLCDline2.Insert(position - 0x40, text);
                tmpLCDline2 = sbtmpLCDline2.ToString().ToArray();
            }
            List<byte> data = new List<byte>();
            data.Add(0xEF); data.Add(0x49); data.Add(0x7F); data.Add(0x4E); data.Add(0x45);
            // Position 0 goes out as the pair 0x90 0x90, in AddToList's nibble form, so no 0x00
            // byte appears before the closing one.
            if (position == 0) { data.Add(0x90); data.Add(0x90); }
            else data.Add((byte)position);
            AddToList(ref data, text);
            data.Add(0x00);

            if (WriteDataToLCD(data.ToArray()) > 0)
            {
                USB_HID.WriteLog(8, "LCD text at position displayed.", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Displaying LCD text at position failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// Null or empty packets are refused before writing.
        /// </summary>
        private int WriteDataToLCD(byte[] data)
        {
            if (data == null || data.Length == 0) return ErrorStatus.WriteFailed;
            int result = WriteData(data);
            // Waits 1 ms per packet byte after each write, for example 7 ms for a 7-byte command,
            // so LCD packets are spaced by their length.
            System.Threading.Thread.Sleep(data.Length);
            return result;
        }
        /// <summary>
        /// Appends each char as one byte if it is 127 or less, otherwise as two bytes: 0x90 plus
        /// its high nibble and 0x90 plus its low nibble. Example: character 0xE9 becomes 0x9E 0x99.
        /// Output stops after 31 bytes, which can cut a two-byte char after its first half.
        /// </summary>
        private void AddToList(ref List<byte> ba, char[] s)
        {
            int loopcount = 0;
            foreach (char c in s)
            {
                if (c > 127)
                {
                    ba.Add((byte)(0x90 + (c >> 4)));
                    loopcount++;
                    if (loopcount >= 0x1F) { return; }
                    ba.Add((byte)(0x90 + (c & 0xF)));
                    loopcount++;
                    if (loopcount >= 0x1F) { return; }
                }
                else
                {
                    ba.Add((byte)c);
                    loopcount++;
                    if (loopcount >= 0x1F) { return; }
                }
            }
        }
        /// <summary>
        /// Contrast and brightness each take one value byte, cast from int without a range check.
        /// </summary>
        public int SetLCDContrast(int value)
        {
            if (!IsLCDAllowed()) return ErrorStatus.InvalidDevice;
            if (WriteDataToLCD(new byte[] { 0xEF, 0x49, 0x7F, 0x4E, 0x52, (byte)value, 0x00 }) > 0)
            {
                USB_HID.WriteLog(8, "LCD Display contrast changed.", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Changing LCD Display contrast failed", "");
            return ErrorStatus.WriteFailed;
        }
        public int SetLCDBrightness(int value)
        {
            if (!IsLCDAllowed()) return ErrorStatus.InvalidDevice;
            if (WriteDataToLCD(new byte[] { 0xEF, 0x49, 0x7F, 0x4E, 0x53, (byte)value, 0x00 }) > 0)
            {
                USB_HID.WriteLog(8, "LCD Display brightness changed.", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Changing LCD Display brightness failed", "");
            return ErrorStatus.WriteFailed;
        }
        /// <summary>
        /// Wraps the caller's bytes between EF 49 7F 4E and a closing 0x00, with no check on their
        /// content.
        /// </summary>
        public int SendLCDCommand(byte[] cmd)
        {
            if (!IsLCDAllowed()) return ErrorStatus.InvalidDevice;
            List<byte> data = new List<byte>();
            data.Add(0xEF); data.Add(0x49); data.Add(0x7F); data.Add(0x4E);
            foreach (byte b in cmd)
            {
                data.Add(b);
            }
            data.Add(0x00);
            if (WriteDataToLCD(data.ToArray()) > 0)
            {
                USB_HID.WriteLog(8, "LCD Display command sent.", "");
                return ErrorStatus.Succeeded;
            }
            USB_HID.WriteLog(2, "Sending LCD Display command failed", "");
            return ErrorStatus.WriteFailed;
        }
        #endregion
        //	  *******

        #endregion

        #region PRIVATE METHODS

        private void HandleDataEvent(string device)
        {
            // HID input callback. Unless closing or locked out by LockReadThread, it reads one
            // report, opens a frame when none is open by testing the leading bytes in a fixed
            // order, and then feeds the report to every open collector, which raises its event at
            // the terminator. POS key and key lock reports are complete in one report and are
            // raised at once. Exceptions are logged and swallowed.
            try
            {
                if (closing) { return; }
                if (!LockReadThread)
                {
                    Thread.Sleep(15);
                    byte[] ret = HID.ReadData(device, false);
                    if (ret != null && ret.Length != 0)
                    {
                        USB_HID.WriteLog(8, "OnReceivedData event triggered", "");

                        // Start tests run only when no HID frame is open; while a frame is open,
                        // every report is taken as a continuation.
                        if (!readTCO && !readMSR && !readOCR && !readARINC && !readAUX)
                        {
                            // The TCO header is tested before the POS key result, so a TCO reply
                            // is never raised as a key.
                            POSKEY.KEY k = POSKEY.GetPosKey(ret);
                            if (ret[0] == HeaderTCO)
                            {
                                BufferEmpty = false;
                                readTCO = true;
                                dataTCO = new List<byte>();
                                timerTCO.Start();
                            }
                            else if (k.PosKey > 0)
                            {
                                TriggerOnReceivedPOSkeyEvent(new OnReceivedPOSkey(ret));
                                USB_HID.WriteLog(8, "OnReceivedPOSkey event triggered", "");
                            }
                            else if (ret.Length == 3 && ret[0] == 0x84 && ret[2] == 0x94)
                            {
                                // A key lock change is a complete three-byte report: 0x84, value,
                                // 0x94.
                                TriggerOnKeyLockChangedEvent(new OnKeyLockChanged(ret));
                                USB_HID.WriteLog(8, "OnKeyLockChanged event triggered", "");
                            }
                            else if (ret[0] == 0x81)    // MSR Plus ARINC Data Available
                            {
                                // 0x81 frames end at 0x93; see the MSR collector below.
                                BufferEmpty = false;
                                readMSR = true;
                                dataMSR = new List<byte>();
                                timerMSR.Start();
                            }
                            else if (ret[0] == 0x85 || ret[0] == 0x1E)// ARINC/AUX Data Available
                            {
                                // 0x85 frames end at 0x95 and 0x1E frames end at 0x1F.
                                BufferEmpty = false;
                                readAUX = true;
                                dataAUX = new List<byte>();
                                timerAUX.Start();
                            }
                            else if (ret.Length > 2 && ret[0] == 0x0E && (ret[2] == 'A' || ret[2] == 'C')) // AMEX or CUP Card
                            {
                                // A report that starts with 0x0E and has 'A' or 'C' as its third
                                // byte opens an MSR frame ending at 0x0F.
                                BufferEmpty = false;
                                readMSR = true;
                                dataMSR = new List<byte>();
                                timerMSR.Start();
                            }
                            else if (HoneywellConnected && ret[1] == 0x02 && ret[2] == 'P' && ret[3] == 'I' && ret[4] == '1' && ret[5] == 0x03) // PI1 Doc Scan Start
                            {
                                // Document start report 02 'P' 'I' '1' 03 in bytes 1 to 5. The
                                // trigger is deactivated and activated again, and LockTriggerDoc
                                // is cleared so periodic triggering resumes.
                                TriggerOnScanProgressChangedEvent(new OnScanProgressChanged(true, "Scanning Document..."));
                                Scanner.Write(Serial_Device.DEACTIVATE_TRIGGER);
                                Scanner.Write(Serial_Device.ACTIVATE_TRIGGER);
                                LockTriggerDoc = false;
                            }
                            else if (HoneywellConnected && ret[1] == 0x02 && ret[2] == 'P' && ret[3] == 'I' && ret[4] == '0' && ret[5] == 0x03) // PI0 Doc Scan End
                            {
                                // Document end report, with '0' in place of '1'. The LEDs go back
                                // to automatic, the trigger is switched off, and any pending
                                // picture or capture request is dropped.
                                TriggerOnScanProgressChangedEvent(new OnScanProgressChanged(false, "Document removed"));
                                WriteData(Constants.INTERN.LED_AUTO);
                                Scanner.Write(Serial_Device.DEACTIVATE_TRIGGER);
                                LockTriggerDoc = false;
                                readScannerPicture = false;
                                takeSnapshot = false;
                            }
                            else if (ret.Length > 2 && ret[0] == 0x1C)// OCR Data Available
                            {
                                // 0x1C opens an OCR frame ending at 0x1D.
                                BufferEmpty = false;
                                readOCR = true;
                                dataOCR = new List<byte>();
                                timerOCR.Start();
                            }
                            else if (ret.Length > 2 && ret[0] == 0x02) // ARINC from Scanner Data Available
                            {
                                // Tested last: an ARINC frame starts with 0x02 and ends at 0x03.
                                BufferEmpty = false;
                                readARINC = true;
                                dataARINC = new List<byte>();
                                timerARINC.Start();
                            }
                        }

                        // The report that opened a frame also falls through to these collectors,
                        // so the header byte is the first byte of the buffer.
                        if (readTCO)
                        {
                            foreach (byte data in ret)
                            {
                                dataTCO.Add(data);
                                // No TCO event is raised here. Reaching the terminator only frees
                                // BufferEmpty, and any bytes after it in the report are ignored.
                                if (dataTCO.Count > 0 && dataTCO[0] == HeaderTCO)
                                {
                                    if (data == TerminatorTCO)
                                    {
                                        readTCO = false;
                                        BufferEmpty = true;
                                        break;
                                    }
                                }
                            }

                        }
                        // MSR frames end at 0x0F when started by 0x0E and at 0x93 when started by
                        // 0x81; the event then carries the whole buffer.
                        if (readMSR)
                        {
                            foreach (byte data in ret)
                            {
                                dataMSR.Add(data);
                                if (dataMSR.Count > 0)
                                {
                                    if ((dataMSR[0] == 0x0E && data == 0x0F)    // AMEX Data Received
                                        || (dataMSR[0] == 0x81 && data == 0x93) // MSR Plus ARINC Data Received
                                        )
                                    {
                                        TriggerOnReceivedMSREvent(new OnReceivedMSR(dataMSR, msrSentinels: msrSentinels, msrChecksum: msrChecksum));
                                        USB_HID.WriteLog(8, "OnReceivedMSR event triggered", "");
                                        readMSR = false;
                                        BufferEmpty = true;
                                        break;
                                    }
                                }
                            }
                        }
                        if (readAUX)
                        {
                            foreach (byte data in ret)
                            {
                                dataAUX.Add(data);
                                if (dataAUX.Count > 0)
                                {
                                    if ((dataAUX[0] == 0x1E && data == 0x1F)    // AUX Data Received
                                        || (dataAUX[0] == 0x85 && data == 0x95) // ARINC Data Received
                                        )
                                    {
                                        TriggerOnReceivedAUXEvent(new OnReceivedAUX(dataAUX));
                                        USB_HID.WriteLog(8, "OnReceivedAUX event triggered", "");
                                        readAUX = false;
                                        BufferEmpty = true;
                                        break;
                                    }
                                }
                            }
                        }
                        // OCR from the HID path is raised with ReRead false, so neither
                        // good/bad-read feedback nor the duplicate filter applies.
                        if (readOCR)
                        {
                            foreach (byte data in ret)
                            {
                                dataOCR.Add(data);
                                if (dataOCR.Count > 0 && dataOCR[0] == 0x1C)
                                {
                                    if (data == 0x1D)
                                    {
                                        TriggerOnReceivedOCREvent(new OnReceivedOCR(dataOCR), false);
                                        USB_HID.WriteLog(8, "OnReceivedOCR event triggered", "");
                                        readOCR = false;
                                        BufferEmpty = true;
                                        break;
                                    }
                                }
                            }

                        }
                        // Same framing as the serial ARINC collector, except that nibble 0xB means
                        // AUX here rather than barcode. Example: a second byte of 0xA7 gives an
                        // MSR event.
                        if (readARINC)
                        {
                            for (int i = 0; i < ret.Length; i++)
                            {
                                dataARINC.Add(ret[i]);
                                if (dataARINC.Count > 0 && dataARINC[0] == 0x02)
                                {
                                    if (ret[i] == 0x03)
                                    {
                                        if (i + 2 < ret.Length)
                                        {
                                            dataARINC.Add(ret[i + 1]);
                                            dataARINC.Add(ret[i + 2]);
                                        }
                                        int id = (dataARINC[1] >> 4) & 0x0F;
                                        switch (id)
                                        {
                                            case 0xA:
                                                TriggerOnReceivedMSREvent(new OnReceivedMSR(dataARINC, msrSentinels: msrSentinels, msrChecksum: msrChecksum));
                                                USB_HID.WriteLog(8, "OnReceivedMSR event triggered", "");
                                                break;
                                            case 0xB:
                                                TriggerOnReceivedAUXEvent(new OnReceivedAUX(dataARINC));
                                                USB_HID.WriteLog(8, "OnReceivedAUX event triggered", "");
                                                break;
                                            case 0xC:
                                                TriggerOnReceivedOCREvent(new OnReceivedOCR(dataARINC), false);
                                                USB_HID.WriteLog(8, "OnReceivedOCR event triggered", "");
                                                break;
                                        }
                                        readARINC = false;
                                        BufferEmpty = true;
                                        break;
                                    }
                                }
                            }
                        }
                    }
                    else
                    {
                        // An empty read marks the buffer empty, which releases a waiting
                        // ReadLocked.
                        BufferEmpty = true;
                    }
                }
            }
            catch (Exception e)
            {
                // Any exception is only logged. Frame flags stay as they were until their timers
                // clear them.
                USB_HID.WriteLog(8, "ERROR HANDLEDATAEVENT!!!! " + e.ToString(), "");
            }
        }
        /// <summary>
        /// Reads the four digits after "605/" in FirmwareVersion. Example: "V605/3120" gives 3120.
        /// Any parse failure gives 0, which the checks below treat as allowed.
        /// </summary>
        private int FirmwareToInt()
        {
            int ret = 0;
            try
            {
                ret = int.Parse(FirmwareVersion.Substring(FirmwareVersion.IndexOf("605/") + 4, 4));
            }
            catch { ret = 0; }
            return ret;
        }

        /// <summary>
        /// Allows product IDs 2312 to 2559 on the TCO usage page.
        /// </summary>
        private bool IsBacklightAllowed()
        {
            if (UsagePage != UsagePageTCO) return false;
            if (ProductID > 2311 && ProductID < 2560) return true;
            return false;
        }
        /// <summary>
        /// Refused for firmware 1 to 3116; unknown firmware (0) is allowed.
        /// </summary>
        private bool IsLedAllowed()
        {
            if (UsagePage != UsagePageTCO) return false;
            int firmware = FirmwareToInt();
            if (firmware > 0 && firmware < 3117) return false;
            return true;
        }
        /// <summary>
        /// Needs "lcd", in any case, in the bootloader version.
        /// </summary>
        private bool IsLCDAllowed()
        {
            if (UsagePage != UsagePageTCO) return false;
            if (!Information.BootloaderVersion.ToLower().Contains("lcd")) return false;
            return true;
        }
        /// <summary>
        /// Refused for firmware 1 to 3079; 0 is allowed.
        /// </summary>
        private bool IsKeytableAllowed()
        {
            if (UsagePage != UsagePageTCO) return false;
            int firmware = FirmwareToInt();
            if (firmware > 0 && firmware < 3080) return false;
            return true;
        }
        /// <summary>
        /// Product ID 2311 passes on any usage page. Otherwise the device must be on the TCO page
        /// with ID 2312, 2313, 2314, or 2822 and above.
        /// </summary>
        private bool IsBootloaderAllowed()
        {
            if (ProductID == 2311) return true;
            if (UsagePage != UsagePageTCO) return false;

            if (ProductID >= 2822 ||
               ProductID == 2312 ||
               ProductID == 2313 ||
               ProductID == 2314) return true;
            return false;
        }

        /// <summary>
        /// Sends a query and returns the reply bytes, or null. It waits up to 5 s for BufferEmpty,
        /// blocks the callback reader with LockReadThread, drains stale reports, writes the query,
        /// then polls every 15 ms for up to 5 s. With a header set, collection starts only at a
        /// report whose first byte matches. With a terminator set, it returns at that byte;
        /// otherwise it returns at the first empty read after data. Zero for either value disables
        /// that test.
        /// </summary>
        private byte[] ReadLocked(byte[] query, byte header = 0, byte terminator = 0)
        {
            try
            {
                DateTime start = DateTime.Now;
                TimeSpan diff = (DateTime.Now - start);
                // Returns null when a HID frame stays open for longer than 5 s.
                while (!BufferEmpty)
                {
                    Thread.Sleep(25);
                    diff = (DateTime.Now - start);
                    if (diff.TotalSeconds > 5) { return null; }
                }

                // From here on, HandleDataEvent reads nothing until the finally block clears the
                // flag.
                LockReadThread = true;
                System.Threading.Thread.Sleep(100);
                // Reports queued before the query are read and dropped, so none can be taken for
                // the reply.
                while (HID.ReadData(DevicePath, false) != null) { }
                List<byte> ret = new List<byte>();
                WriteData(query);
                System.Threading.Thread.Sleep(150);
                start = DateTime.Now;
                diff = (DateTime.Now - start);
                while (diff.TotalSeconds <= 5)
                {
                    Thread.Sleep(15);
                    byte[] tmp = HID.ReadData(DevicePath, false);
                    if ((tmp != null && tmp.Length > 0))
                    {
                        // Once collection has started, every report is taken whole; a header of 0
                        // accepts the first non-empty report.
                        if (ret.Count > 0 || tmp[0] == header || (header == 0))
                        {
                            foreach (byte t in tmp)
                            {
                                ret.Add(t);
                                // Bytes after the terminator in the same report are not returned.
                                if ((terminator != 0) && (t == terminator))
                                {
                                    return ret.ToArray();
                                }
                            }
                        }
                    }
                    else
                    {
                        // Without a terminator, the first empty read after some data ends the
                        // reply.
                        if (ret.Count > 0)
                            return ret.ToArray();
                    }
                    diff = (DateTime.Now - start);
                }
                return null;
            }
            catch (NullReferenceException e)
            {
                // Only NullReferenceException is caught here; other exceptions propagate. The
                // finally block clears LockReadThread in every case.
                USB_HID.WriteLog(2, "LockedRead ERROR: " + e.ToString(), "");
                return null;
            }
            finally
            {
                LockReadThread = false;
            }
        }
        /// <summary>
        /// Sends the file from offset 4 in 8-byte blocks, each addressed by its file offset and
        /// retried up to 50 times. It then asks the device to finish and compares the 16-bit byte
        /// sum with the checksum the device reports. The device is claimed for the whole run and
        /// released in finally, which also resets LockReadThread and emits the final progress
        /// message. Returns the checksum, or -17 when a write failed, -12 when the checksum is not
        /// verified, or -13 for an unexpected error.
        /// </summary>
        private int StartKeytableWrite(byte[] file)
        {
            int checksum = 0;
            try
            {
                USB_HID.ClaimDevice(DevicePath, true);
                ReturnDownload = -13;                           // Unknown Error
                int chunk = 8;
                // The block count rounds up. Example: a 24-byte file has 20 payload bytes, giving
                // numblocks 3 with mod 4, and the last block copies 4 bytes.
                int numblocks = ((file.Length - 4) / chunk);
                int mod = ((file.Length - 4) % chunk);
                if (mod > 0) numblocks++;
                int read_file_index = 4;
                int steps = 0;
                int written = 0;

                byte[] block = new byte[chunk];
                for (int cblock = 0; cblock < numblocks; cblock++)
                {
                    // Only the last block can be short, and only when the payload length is not a
                    // multiple of 8.
                    if (cblock == (numblocks - 1) && mod != 0) chunk = mod;
                    written += chunk;
                    // Progress is the share of blocks before this one: 0, 33 and 66 % for three
                    // blocks. The 100 % step comes from the finally block.
                    steps = ((cblock * 100) / (numblocks));
                    if (steps > 100) steps = 100;
                    for (int i = 0; i < chunk; i++)
                    {
                        // The source index uses a fixed stride of 8, matching read_file_index.
                        // checksum sums every payload byte as an int; only its low 16 bits are
                        // compared later.
                        block[i] = file[((cblock * 8) + i + 4)];
                        checksum += block[i];
                    }

                    int sendResult = -1;
                    for (int j = 0; j < 50; j++)
                    {
                        // Up to 50 attempts; sendBlockMWX returns 0 only for a matching
                        // acknowledgement.
                        sendResult = sendBlockMWX(steps, file.Length, written, read_file_index, block);
                        if (sendResult == ErrorStatus.Succeeded) break;
                        USB_HID.WriteLog(2, ("sendBlockMWX failed (result=" + sendResult.ToString() + ")! Try again ") + j.ToString(), "");
                    }
                    if (sendResult != ErrorStatus.Succeeded)
                    {
                        // After the last failed attempt, a single 0xF4 is sent before returning
                        // -17.
                        WriteData(new byte[] { 0xF4 });
                        ReturnDownload = -17;                   // Write Data Failed
                        return ReturnDownload;
                    }

                    read_file_index += chunk;
                }
                // After the last block, EF 12 is sent. After 2 s, the first report read must start
                // with 0x02, or the result is -12.
                WriteData(new byte[] { 0xEF, 0x12 });
                System.Threading.Thread.Sleep(2000);
                byte[] paket = HID.ReadData(DevicePath, false);
                if (paket != null && paket.Length > 0 && paket[0] == 0x02)
                {
                    bool verifychecksum = false;
                    for (int i = 0; i < 50; i++)
                    {
                        // KeytableReadChecksum is asked up to 50 times. It goes through
                        // ReadLocked, which clears LockReadThread when it returns.
                        verifychecksum = ((checksum & 0xffff) == (KeytableReadChecksum() & 0xffff));
                        if (verifychecksum) break;
                        else USB_HID.WriteLog(2, ("sendBlockMWX checksum not verified! Try again " + i.ToString()), "");
                    }
                    // Success returns the checksum itself, so callers recognise success by a
                    // result of 0 or more.
                    if (verifychecksum) ReturnDownload = (checksum & 0xffff);
                    else ReturnDownload = -12;                  // Checksum not verified
                    return ReturnDownload;
                }
                else
                {
                    ReturnDownload = -12;                       // Checksum not verified
                    return ReturnDownload;
                }

            }
            catch
            {
                ReturnDownload = -13;                           // Unknown Error
                return ReturnDownload;
            }
            finally
            {
                // The lock and the claim are released before the final progress event is raised.
                LockReadThread = false;
                USB_HID.ClaimDevice(DevicePath, false);

                string msg = "";
                switch (ReturnDownload)
                {
                    case -17:
                        msg = "Writing keytable failed! Write data failed.";
                        USB_HID.WriteLog(2, msg, "");
                        TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                        break;
                    case -12:
                        msg = "Writing keytable failed! Checksum not verified.";
                        USB_HID.WriteLog(2, msg, "");
                        TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                        break;
                    case -13:
                        msg = "Writing keytable failed! Unknown error";
                        USB_HID.WriteLog(2, msg, "");
                        TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                        break;
                    default:
                        if (ReturnDownload >= 0)
                        {
                            msg = string.Format("Writing keytable finished successful. Checksum 0x{0:X4} verified.", checksum & 0xffff);
                            USB_HID.WriteLog(8, msg, "");
                            TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                        }
                        else
                        {
                            msg = "Writing keytable failed! Unknown error";
                            USB_HID.WriteLog(2, msg, "");
                            TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                        }
                        break;
                }
            }
        }
        /// <summary>
        /// Sends one 8-byte block as an 18-byte report and waits for the acknowledgement. After EF
        /// 0F come three address bytes, then twelve 6-bit groups holding the eight data bytes and
        /// their XOR, then a final byte with the low 6 bits of the XOR of bytes 2 to 16. The top
        /// two bits of bytes 2 to 16 cycle 0x80, 0x40, 0x00. Returns 0 on success, -1 if the write
        /// failed, -2 for reply 0x10, -3 for a wrong sequence and -4 for no reply.
        /// </summary>
        private int sendBlockMWX(int step, int length, int written, int address, byte[] block)
        {
            byte Checksum = 0;
            byte Shift = 0;
            byte[] write = new byte[18];
            int bytecount = 0;
            // Incremented before the report is built, so a new object's first block carries 1.
            ucID_Byte++;

            write[0] = 0xEF; write[1] = 0x0F;

            // Address bits 15–10, 9–4 and 3–0 go into write[2] to write[4], with the 2-bit
            // sequence counter in bits 4 and 5 of write[4]. Example: address 4 with counter 1
            // gives 0x80, 0x40, 0x14.
            Shift = (byte)((address >> 10) & 0x3F | 0x80);
            byte check2 = Shift;
            write[2] = Shift;
            Shift = (byte)((address >> 4) & 0x3F | 0x40);
            byte check3 = (byte)(check2 ^ Shift);
            write[3] = Shift;
            Shift = (byte)((address & 0x0F) | ((ucID_Byte << 4) & 0x30));
            byte check4 = (byte)(check3 ^ Shift);
            write[4] = Shift;

            // Each run of three input bytes yields four 6-bit groups: the high 6 bits of the first
            // byte; its low 2 bits with the high 4 of the second; the second's low 4 with the high
            // 2 of the third; then the third's low 6. Checksum accumulates the XOR of all eight
            // bytes.
            Checksum = block[bytecount];
            Shift = (byte)((block[bytecount] >> 2) & 0x3F | 0x80);
            byte check5 = (byte)(check4 ^ Shift);
            write[5] = Shift;
            Shift = (byte)((block[bytecount] << 4) & 0x30 | 0x40);
            bytecount++;
            Checksum ^= block[bytecount];
            Shift = (byte)(((block[bytecount] >> 4) & 0x0F) | Shift);
            byte check6 = (byte)(check5 ^ Shift);
            write[6] = Shift;
            Shift = (byte)((block[bytecount] << 2) & 0x3C);
            bytecount++;
            Checksum ^= block[bytecount];
            Shift = (byte)(((block[bytecount] >> 6) & 0x03) | Shift);
            byte check7 = (byte)(check6 ^ Shift);
            write[7] = Shift;
            Shift = (byte)((block[bytecount] & 0x3F) | 0x80);
            byte check8 = (byte)(check7 ^ Shift);
            write[8] = Shift;
            bytecount++;

            Shift = (byte)((block[bytecount] >> 2) & 0x3F | 0x40);
            Checksum ^= block[bytecount];
            byte check9 = (byte)(check8 ^ Shift);
            write[9] = Shift;
            Shift = (byte)((block[bytecount] << 4) & 0x30);
            bytecount++;
            Checksum ^= block[bytecount];
            Shift = (byte)(((block[bytecount] >> 4) & 0x0F) | Shift);
            byte check10 = (byte)(check9 ^ Shift);
            write[10] = Shift;
            Shift = (byte)(((block[bytecount] << 2) & 0x3C) | 0x80);
            bytecount++;
            Checksum ^= block[bytecount];
            Shift = (byte)(((block[bytecount] >> 6) & 0x03) | Shift);
            byte check11 = (byte)(check10 ^ Shift);
            write[11] = Shift;
            Shift = (byte)((block[bytecount] & 0x3F) | 0x40);
            byte check12 = (byte)(check11 ^ Shift);
            write[12] = Shift;
            bytecount++;

            Shift = (byte)((block[bytecount] >> 2) & 0x3F);
            Checksum ^= block[bytecount];
            byte check13 = (byte)(check12 ^ Shift);
            write[13] = Shift;
            Shift = (byte)((block[bytecount] << 4) & 0x30 | 0x80);
            bytecount++;
            Checksum ^= block[bytecount];
            Shift = (byte)(((block[bytecount] >> 4) & 0x0F) | Shift);
            byte check14 = (byte)(check13 ^ Shift);
            write[14] = Shift;
            Shift = (byte)(((block[bytecount] << 2) & 0x3C) | 0x40);
            // This group is shared: the low 4 bits of byte 7 plus the top 2 bits of the XOR
            // checksum. write[16] holds the checksum's low 6 bits.
            Shift = (byte)(((Checksum >> 6) & 0x03) | Shift);
            byte check15 = (byte)(check14 ^ Shift);
            write[15] = Shift;

            Shift = (byte)(Checksum & 0x3F);
            byte check16 = (byte)(check15 ^ Shift);
            write[16] = Shift;
            // The low 6 bits of the XOR of write[2] through write[16].
            Shift = (byte)(check16 & 0x3F);
            write[17] = Shift;

            if (WriteData(write) <= 0)
            {
                // Every exit resets the counter after 3, so it always stays within 0 to 3.
                if (this.ucID_Byte == 3) this.ucID_Byte = -1;
                return -1;
            }

            // The first block, at address 4, gets 200 ms before polling; the other blocks get 20
            // ms.
            if (address == 4) System.Threading.Thread.Sleep(0xc8);
            else System.Threading.Thread.Sleep(0x14);

            byte[] r = null;
            // Up to 500 polls, with a 1 ms sleep before each.
            for (int i = 0; i < 500; i++)
            {
                System.Threading.Thread.Sleep(1);
                r = HID.ReadData(DevicePath, false);
                if (r != null && r.Length > 0)
                {
                    if (r[0] == 0x10)
                    {
                        if (this.ucID_Byte == 3) this.ucID_Byte = -1;
                        return -2;
                    }
                    else if (r[0] != (this.ucID_Byte + 0x20))
                    {
                        // The acknowledgement must be 0x20 plus the counter value sent in this
                        // report.
                        if (this.ucID_Byte == 3) this.ucID_Byte = -1;
                        return -3;
                    }
                    else
                    {
                        if (this.ucID_Byte == 3) this.ucID_Byte = -1;
                        TriggerOnProgressChangedEvent(new OnProgressChanged(step, ((written + 4) + " of " + length + " bytes written to keyboard (") + step + "%)"));
                        return 0;
                    }
                }
            }
            if (this.ucID_Byte == 3) this.ucID_Byte = -1;
            return -4;
        }
        /// <summary>
        /// Reads the device keytable into FileName. A first 8-byte block gives the length in bytes
        /// 6 and 7; then the whole table is read from address 0 in 128-byte blocks, each tried up
        /// to three times. The byte sum from offset 4 must equal bytes 2 and 3; the first four
        /// bytes are then replaced by the file signature and the file is written. Returns the
        /// checksum, or -10 for a length under 256, -11 when a block read failed, -12 for a
        /// checksum mismatch, or -13 for an unexpected error.
        /// </summary>
        private int StartKeytableRead(string FileName)
        {
            int checksum = 0;
            try
            {
                USB_HID.ClaimDevice(DevicePath, true);
                ReturnUpload = -13;                     // Unknown Error

                List<byte> data = new List<byte>();
                int step = 0;
                int read = 0;
                byte[] ret = readBlockMWX(0, 8);

                // A missing or short first block ends with -10.
                if (ret != null && ret.Length >= 8)
                {
                    int l = (((ret[6] & 0xFF) << 8) + (ret[7] & 0xFF));
                    if (l < 256)
                    {
                        ReturnUpload = -10;             // wrong file size
                        return ReturnUpload;
                    }

                    for (int i = 0x00; i < l; i += 0x80)
                    {
                        int blocksize = 128;
                        // The last block is shortened to what remains. Example: a length of 300
                        // reads 128, 128 and 44 bytes.
                        if (i + blocksize > l) blocksize = l - i;
                        for (int j = 0; j < 3; j++)
                        {
                            if ((ret = readBlockMWX(i, blocksize)) != null)
                            {
                                foreach (byte s in ret)
                                {
                                    data.Add(s);
                                }
                                read += blocksize;
                                // Progress is block index × 100 / number of whole blocks. A step
                                // that does not exceed the previous one is not reported, but its
                                // data is kept. Example: a length of 300 reports nothing for block
                                // 0, 50 % at "256 of 300" and 100 % at "300 of 300".
                                if (((i / 0x80) * 100 / (l / 0x80)) <= step) break;
                                step = ((i / 128) * 100 / (l / 128));
                                if (step > 100) step = 100;
                                TriggerOnProgressChangedEvent(new OnProgressChanged(step, read + " of " + l + " bytes read from keyboard (" + step + "%)"));
                                break;
                            }
                        }
                        // ret is null here only when all three attempts failed, and the read is
                        // then abandoned with -11.
                        if (ret == null)
                        {
                            ReturnUpload = -11;         // Read Data Failed
                            return ReturnUpload;
                        }
                    }
                    // The sum starts at offset 4, which skips the stored checksum in bytes 2 and 3
                    // and the two bytes before it.
                    for (int k = 4; k < data.Count; k++)
                    {
                        checksum += data[k];
                    }
                    if ((checksum & 0xffff) == ((data[2] << 8) + data[3]))
                    {
                        // The first four bytes are overwritten with the same signature
                        // KeytableWriteFFFA requires, so a file read here can be written back.
                        // That write starts at offset 4 and never sends these bytes.
                        data[0] = 0x50; data[1] = 0x72; data[2] = 0x65; data[3] = 0x68;
                        File.WriteAllBytes(FileName, data.ToArray());
                        ReturnUpload = (checksum & 0xffff);      // OK
                        return ReturnUpload;
                    }
                    else
                    {
                        ReturnUpload = -12;         // checksum not verified
                        return ReturnUpload;
                    }
                }
                ReturnUpload = -10;             // wrong file size
                return ReturnUpload;
            }
            catch
            {
                ReturnUpload = -13;             // Unknown Error
                return ReturnUpload;
            }
            finally
            {
                // The claim and the lock are released before the final progress event is raised.
                USB_HID.ClaimDevice(DevicePath, false);
                LockReadThread = false;

                string msg = "";
                switch (ReturnUpload)
                {
                    case -10:
                        msg = "Reading keytable failed! Wrong file size.";
                        USB_HID.WriteLog(2, msg, "");
                        TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                        break;
                    case -11:
                        msg = "Reading keytable failed! Read data failed.";
                        USB_HID.WriteLog(2, msg, "");
                        TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                        break;
                    case -12:
                        msg = "Reading keytable failed! Checksum not verified.";
                        USB_HID.WriteLog(2, msg, "");
                        TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                        break;
                    case -13:
                        msg = "Reading keytable failed! Unknown error";
                        USB_HID.WriteLog(2, msg, "");
                        TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                        break;
                    default:
                        if (ReturnUpload >= 0)
                        {
                            msg = string.Format("Reading keytable finished successful. Checksum 0x{0:X4} verified.", (checksum & 0xffff));
                            USB_HID.WriteLog(8, msg, "");
                            TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                        }
                        else
                        {
                            msg = "Reading keytable failed! Unknown error";
                            USB_HID.WriteLog(2, msg, "");
                            TriggerOnProgressChangedEvent(new OnProgressChanged(100, msg));
                        }
                        break;
                }
            }
        }
        /// <summary>
        /// Requests len bytes at address and returns them, or null. The request is EF 0E followed
        /// by the address as four ASCII hex digits, len as two and a checksum as two. The reply is
        /// unstuffed by encodeReadData and must be exactly len + 1 bytes long, the last byte being
        /// the 8-bit sum of the others.
        /// </summary>
        private byte[] readBlockMWX(int address, int len)
        {
            byte checksum = 0;
            // The checksum is the sum of the four address nibbles and the two len nibbles.
            // Example: address 0x0080 with len 0x80 gives 8 + 8 = 16, sent as "0080", "80", "10".
            checksum = (byte)((address >> 12) & 0xf); //as ( unsigned int )Address >> 12
            checksum += (byte)((address >> 8) & 0xf);
            checksum += (byte)((address >> 4) & 0xf);
            checksum += (byte)(address & 0xf);

            checksum += (byte)((len >> 4) & 0xf);
            checksum += (byte)(len & 0xf);

            byte[] addressresult = Encoding.ASCII.GetBytes(address.ToString("X4")).ToArray();

            byte[] lenresult = Encoding.ASCII.GetBytes(len.ToString("X2")).ToArray();

            byte[] checksumresult = Encoding.ASCII.GetBytes(checksum.ToString("X2")).ToArray();

            if (WriteData(new byte[] { 0xEF, 0x0E, addressresult[0], addressresult[1], addressresult[2], addressresult[3], lenresult[0], lenresult[1], checksumresult[0], checksumresult[1] }) <= 0)
                return null;

            // A fixed one-second wait before the first read.
            System.Threading.Thread.Sleep(1000);
            List<byte> nline = new List<byte>();
            byte[] tmp = null;
            int count = 0;
            // Reads until len + 1 bytes have been gathered or 100 empty reads in a row, 25 ms
            // apart, have passed; any data resets that count.
            do
            {
                tmp = HID.ReadData(DevicePath, false);
                if (tmp != null)
                {
                    count = 0;
                    encodeReadData(ref tmp);
                    foreach (byte b in tmp)
                    {
                        nline.Add(b);
                    }
                }
                else
                {
                    count++;
                    System.Threading.Thread.Sleep(25);
                }
            }
            while (count < 100 && nline.Count < len + 1);

            // A shorter reply, or one with surplus bytes, returns null.
            if (nline.Count == len + 1)
            {
                byte read_checksum = nline[nline.Count - 1];
                byte calc_checksum = 0;
                for (int i = 0; i < nline.Count - 1; i++)
                {
                    calc_checksum += nline[i];
                }
                if (read_checksum != calc_checksum) { return null; }
                nline.RemoveAt(nline.Count - 1);
                return nline.ToArray();
            }
            return null;
        }
        /// <summary>
        /// Undoes the byte stuffing of device replies in place. Zero bytes are dropped, 252 gives
        /// 0x00, 253 gives 0x80, and 254 sets the top bit of the next byte. Example: 41 FE 05 FC 00
        /// becomes 41 85 00. Because writing happens at i ≤ s, no unread input is overwritten; the
        /// array is then replaced by its first i bytes.
        /// </summary>
        private void encodeReadData(ref byte[] data)
        {
            int i = 0;
            bool control = false;
            for (int s = 0; s < data.Length; s++)
            {
                switch (data[s])
                {
                    case 0:
                        continue;
                    case 252:
                        data[i++] = 0x0;
                        continue;
                    case 253:
                        data[i++] = 0x80;
                        continue;
                    case 254:
                        control = true;
                        continue;
                    default:
                        if (control)
                        {
                            data[i++] = (byte)(data[s] | 0x80);
                            control = false;
                        }
                        else data[i++] = data[s];
                        break;
                }
            }
            List<byte> list = new List<byte>();
            for (int s = 0; s < i; s++)
            {
                list.Add(data[s]);
            }
            data = list.ToArray();
        }

        private bool CheckBootloaderPID(UInt16 PID)
        {
            return PID == 2311;
        }
        /// <summary>
        /// Product ID 2311 accepts any data. Otherwise the little-endian 16-bit value at offsets
        /// 0x3FC and 0x3FD must equal ProductID. Example: 0x08 at 0x3FC and 0x0B at 0x3FD give
        /// 0x0B08 = 2824.
        /// </summary>
        private bool CheckFirmwarePID(byte[] FWdata)
        {
            if (ProductID == 2311) return true;
            if (FWdata == null) return false;
            if (FWdata.Length < 0x3FD) return false;
            if ((FWdata[0x3FC] + (FWdata[0x3FD] << 8)) != ProductID) return false;
            return true;
        }

        /// <summary>
        /// Builds a 64-byte command packet: 0x01, a 60-byte body, the two CRC16 bytes over that
        /// body at 0x3D and 0x3E, and 0x05 last. The body holds "STUP:", then fileLength and
        /// address as 4 big-endian bytes each, then zeros. Example: fileLength 0x00012345 fills
        /// body bytes 5 to 8 with 00 01 23 45.
        /// </summary>
        private byte[] BootloaderCmdSTUP(int fileLength, int address)
        {
            byte[] data = new byte[0x40];
            byte[] config = new byte[0x3C];
            for (int i = 0; i < 0x40; i++) { data[i] = 0x00; }
            for (int c = 0; c < 0x3C; c++) { config[c] = 0x00; }

            config[0] = (byte)'S';
            config[1] = (byte)'T';
            config[2] = (byte)'U';
            config[3] = (byte)'P';
            config[4] = (byte)':';
            config[5] = (byte)((fileLength >> 24) & 0xFF);
            config[6] = (byte)((fileLength >> 16) & 0xFF);
            config[7] = (byte)((fileLength >> 8) & 0xFF);
            config[8] = (byte)(fileLength & 0xFF);
            config[9] = (byte)((address >> 24) & 0xFF);
            config[10] = (byte)((address >> 16) & 0xFF);
            config[11] = (byte)((address >> 8) & 0xFF);
            config[12] = (byte)(address & 0xFF);
            byte[] checksum = ParseData.CRC16.buildCRC(config);

            data[0x00] = 0x01;
            for (int i = 0; i < 0x3C; i++) { data[i + 0x01] = config[i]; }
            data[0x3D] = checksum[0];
            data[0x3E] = checksum[1];
            data[0x3F] = 0x05;
            return data;
        }
        /// <summary>
        /// Same frame as the setup packet but without a CRC: 0x01, the ASCII tag, a big-endian
        /// address, zeros, and 0x05 at the end. READ and RD below differ only in the tag, and so in
        /// where the address starts.
        /// </summary>
        private byte[] BootloaderCmdSTART(int address)
        {
            byte[] data = new byte[0x40];
            for (int i = 0; i < 0x40; i++) { data[i] = 0x00; }
            data[0x00] = 0x01;
            data[0x01] = (byte)'S';
            data[0x02] = (byte)'T';
            data[0x03] = (byte)'A';
            data[0x04] = (byte)'R';
            data[0x05] = (byte)'T';
            data[0x06] = (byte)':';
            data[0x07] = (byte)((address >> 24) & 0xFF);
            data[0x08] = (byte)((address >> 16) & 0xFF);
            data[0x09] = (byte)((address >> 8) & 0xFF);
            data[0x0A] = (byte)(address & 0xFF);
            data[0x3F] = 0x05;
            return data;
        }
        private byte[] BootloaderCmdREAD(int address)
        {
            byte[] data = new byte[0x40];
            for (int i = 0; i < 0x40; i++) { data[i] = 0x00; }
            data[0x00] = 0x01;
            data[0x01] = (byte)'R';
            data[0x02] = (byte)'E';
            data[0x03] = (byte)'A';
            data[0x04] = (byte)'D';
            data[0x05] = (byte)':';
            data[0x06] = (byte)((address >> 24) & 0xFF);
            data[0x07] = (byte)((address >> 16) & 0xFF);
            data[0x08] = (byte)((address >> 8) & 0xFF);
            data[0x09] = (byte)(address & 0xFF);
            data[0x3F] = 0x05;
            return data;
        }
        private byte[] BootloaderCmdRD(int address)
        {
            byte[] data = new byte[0x40];
            for (int i = 0; i < 0x40; i++) { data[i] = 0x00; }
            data[0x00] = 0x01;
            data[0x01] = (byte)'R';
            data[0x02] = (byte)'D';
            data[0x03] = (byte)':';
            data[0x04] = (byte)((address >> 24) & 0xFF);
            data[0x05] = (byte)((address >> 16) & 0xFF);
            data[0x06] = (byte)((address >> 8) & 0xFF);
            data[0x07] = (byte)(address & 0xFF);
            data[0x3F] = 0x05;
            return data;
        }
        /// <summary>
        /// Data packet: 0x02, exactly 60 bytes of data, their CRC16, and 0x03 last. Any other
        /// length, or null, returns null.
        /// </summary>
        private byte[] BootloaderCmdDATA(byte[] dataBlock)
        {
            if (dataBlock != null)
            {
                if (dataBlock.Length == 0x3C)
                {
                    byte[] data = new byte[0x40];
                    for (int i = 0; i < 0x40; i++) { data[i] = 0x00; }
                    byte[] checksum = ParseData.CRC16.buildCRC(dataBlock);
                    data[0x00] = 0x02;
                    for (int i = 0; i < 0x3C; i++) { data[i + 0x01] = dataBlock[i]; }
                    data[0x3D] = checksum[0];
                    data[0x3E] = checksum[1];
                    data[0x3F] = 0x03;
                    return data;
                }
            }
            return null;
        }
        #endregion

        /// <summary>
        /// Asks the scanner for a picture with the packet 16 4D 0D, the strCaptureImage characters
        /// and a closing 0x21. Returns WriteFailed while a capture is pending. The serial handler
        /// ends picture collection when the same character sequence shows up in the incoming data.
        /// Without a scanner the write throws, and the catch resets the scan progress and returns
        /// WriteFailed.
        /// </summary>
        public int CaptureImage()
        {
            if (takeSnapshot) return ErrorStatus.WriteFailed;
            try
            {
                TriggerOnScanProgressChangedEvent(new OnScanProgressChanged(true, "Capture Passport Image..."));
                WriteData(Constants.INTERN.LED_AUTO);
                Thread.Sleep(50);
                byte[] snap = new byte[Constants.INTERN.strCaptureImage.Length + 4];
                snap[0] = 0x16; snap[1] = 0x4D; snap[2] = 0x0D;
                snap[snap.Length - 1] = 0x21;
                for (int i = 3; i < Constants.INTERN.strCaptureImage.Length + 3; i++) { snap[i] = (byte)Constants.INTERN.strCaptureImage[i - 3]; }
                Scanner.Write(snap);
                // Set only after the write succeeds, so a failed capture does not block the next
                // one.
                takeSnapshot = true;
                return ErrorStatus.Succeeded;
            }
            catch
            {
                TriggerOnScanProgressChangedEvent(new OnScanProgressChanged(false, ""));
                return ErrorStatus.WriteFailed;
            }
        }

        /// <summary>
        /// Data events are raised only when parsing produced data. The handler is copied to a local
        /// first, so an unsubscribe between the check and the call cannot null it.
        /// </summary>
        protected virtual void TriggerOnReceivedMSREvent(OnReceivedMSR e)
        {
            if (e.msrData == null) return;
            EventHandler<OnReceivedMSR> handler = OnReceivedMSR;
            if (handler != null) handler(this, e);
        }
        protected virtual void TriggerOnReceivedAUXEvent(OnReceivedAUX e)
        {
            if (e.auxData == null) return;
            EventHandler<OnReceivedAUX> handler = OnReceivedAUX;
            if (handler != null) handler(this, e);
        }
        /// <summary>
        /// Raw bytes of the last OCR accepted with ReRead, compared against new reads during the
        /// re-read window.
        /// </summary>
        byte[] LastOCR;
        /// <summary>
        /// With ReRead set (the scanner path), a failed parse gets the bad-read report, a repeat of
        /// the last raw OCR inside the re-read window is dropped, and a delivered read gets the
        /// good-read report, is remembered and starts the window. Feedback, the re-read window and
        /// image capture happen only when there is a subscriber.
        /// </summary>
        protected virtual void TriggerOnReceivedOCREvent(OnReceivedOCR e, bool ReRead)
        {
            if ((e.ocrData == null || e.RawData == null))
            {
                if (ReRead) WriteData(Constants.INTERN.ScannerBadRead);
                return;
            }
            if (ReRead && LockTrigger && LastOCR != null && (e.RawData.SequenceEqual(LastOCR))) return;
            EventHandler<OnReceivedOCR> handler = OnReceivedOCR;
            if (handler != null)
            {
                handler(this, e);
                if (ReRead)
                {
                    WriteData(Constants.INTERN.ScannerGoodRead);
                    LastOCR = e.RawData;
                    StartReReadDelay();
                }
                // With settings.CaptureImage set, every delivered OCR, from either path, also
                // requests a picture.
                if (settings.CaptureImage) { CaptureImage(); }
            }
        }
        byte[] LastBarcode;
        /// <summary>
        /// Same rules as the OCR trigger, without image capture; both data members must be
        /// non-null.
        /// </summary>
        protected virtual void TriggerOnReceivedBarcodeEvent(OnReceivedBarcode e, bool ReRead)
        {
            if ((e.barcodeData == null || e.BarcodeData == null))
            {
                if (ReRead) WriteData(Constants.INTERN.ScannerBadRead);
                return;
            }
            if (ReRead && LockTrigger && LastBarcode != null && (e.BarcodeData.SequenceEqual(LastBarcode))) return;
            EventHandler<OnReceivedBarcode> handler = OnReceivedBarcode;
            if (handler != null)
            {
                handler(this, e);
                if (ReRead)
                {
                    WriteData(Constants.INTERN.ScannerGoodRead);
                    LastBarcode = e.BarcodeData;
                    StartReReadDelay();
                }
            }
        }
        protected virtual void TriggerOnReceivedPictureEvent(OnReceivedPicture e)
        {
            if (e.pictureData == null) return;
            EventHandler<OnReceivedPicture> handler = OnReceivedPicture;
            if (handler != null) handler(this, e);
        }
        protected virtual void TriggerOnReceivedPOSkeyEvent(OnReceivedPOSkey e)
        {
            if (e.data == null) return;
            EventHandler<OnReceivedPOSkey> handler = OnReceivedPOSkey;
            if (handler != null) handler(this, e);
        }
        protected virtual void TriggerOnKeyLockChangedEvent(OnKeyLockChanged e)
        {
            EventHandler<OnKeyLockChanged> handler = OnKeyLockChanged;
            if (handler != null) handler(this, e);
        }
        /// <summary>
        /// Progress and scan-progress events have no data check and are raised for every call.
        /// </summary>
        protected virtual void TriggerOnProgressChangedEvent(OnProgressChanged e)
        {
            EventHandler<OnProgressChanged> handler = OnProgressChanged;
            if (handler != null) handler(this, e);
        }
        protected virtual void TriggerOnScanProgressChangedEvent(OnScanProgressChanged e)
        {
            EventHandler<OnScanProgressChanged> handler = OnScanProgressChanged;
            if (handler != null) handler(this, e);
        }
    }
}
