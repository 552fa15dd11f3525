/*
 * Holds the shared numeric values of the GALLARIA library. Constants carries public option codes
 * for backlight, LEDs, flashing, tones, log masks and barcode types, and ErrorStatus holds
 * negative result codes. The nested INTERN class holds device IDs and prebuilt command frames as
 * byte arrays and strings. No logic runs here: the arrays are built when INTERN's static fields
 * are first initialised, and at that point VERS reads eight characters from
 * GALLARIA_Class.ASSEMBLYVERSION. These classes are marked ComVisible so that COM clients can see
 * the codes as well as .NET callers.
 */
using System;
using System.Runtime.InteropServices;
using Microsoft.Win32;
using System.IO.Ports;

namespace GALLARIA
{
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public static class Constants
    {
        /// <summary>
        /// Backlight brightness runs from 0 to 5.
        /// </summary>
        public const int BACKLIGHT_LEVEL0 = 0;
        public const int BACKLIGHT_LEVEL1 = 1;
        public const int BACKLIGHT_LEVEL2 = 2;
        public const int BACKLIGHT_LEVEL3 = 3;
        public const int BACKLIGHT_LEVEL4 = 4;
        public const int BACKLIGHT_LEVEL5 = 5;

        /// <summary>
        /// The values 1 to 6 select the timeout durations in increasing order, and 7 means no
        /// timeout.
        /// </summary>
        public const int BACKLIGHT_TIMEOUT_NO = 7;
        public const int BACKLIGHT_TIMEOUT_1MIN = 1;
        public const int BACKLIGHT_TIMEOUT_5MIN = 2;
        public const int BACKLIGHT_TIMEOUT_10MIN = 3;
        public const int BACKLIGHT_TIMEOUT_30MIN = 4;
        public const int BACKLIGHT_TIMEOUT_1H = 5;
        public const int BACKLIGHT_TIMEOUT_4H = 6;

        /// <summary>
        /// In the public colour codes, 1 is green, 2 is orange and 3 is red. Each ACCEPT_ value
        /// matches its LED_ counterpart.
        /// </summary>
        public const int LED_OFF = 0;
        public const int LED_GREEN = 1;
        public const int LED_RED = 3;
        public const int LED_ORANGE = 2;
        public const int ACCEPT_OFF = 0;
        public const int ACCEPT_GREEN = 1;
        public const int ACCEPT_RED = 3;
        public const int ACCEPT_ORANGE = 2;
        /// <summary>
        /// Flashing is 0 for off and 1 to 3 for the 400, 600 and 800 ms periods. The same codes
        /// apply to ACCEPT_FLASH_.
        /// </summary>
        public const int LED_FLASH_OFF = 0;
        public const int LED_FLASH_400ms = 1;
        public const int LED_FLASH_600ms = 2;
        public const int LED_FLASH_800ms = 3;
        public const int ACCEPT_FLASH_OFF = 0;
        public const int ACCEPT_FLASH_400ms = 1;
        public const int ACCEPT_FLASH_600ms = 2;
        public const int ACCEPT_FLASH_800ms = 3;
        /// <summary>
        /// Tones are numbered 0 to 3.
        /// </summary>
        public const int TONE_ACCEPTANCE = 0;
        public const int TONE_ATTENTION = 1;
        public const int TONE_CALL = 2;
        public const int TONE_ERROR = 3;

        /// <summary>
        /// Each log level is a separate bit, so levels combine with bitwise OR into a mask.
        /// </summary>
        public const ushort LOG_ALWAYS = (1);
        public const ushort LOG_ERROR = (2);
        public const ushort LOG_WARNING = (4);
        public const ushort LOG_INFO = (8);
        public const ushort LOG_DATA = (16);
        public const ushort LOG_DEBUG = (32);
        /// <summary>
        /// Bits 64 and 128 are internal and are not part of LOG_LEVEL_ALL.
        /// </summary>
        internal const ushort LOG_LEVEL_BIT7 = (64);
        internal const ushort LOG_LEVEL_BIT8 = (128);

        /// <summary>
        /// Barcode types are ASCII letters cast to int, running in sequence from 'd' (100) for
        /// Interleaved 2 of 5 to 'n' (110) for OCR.
        /// </summary>
        public const int BARCODE_TYPE_Interleaved_2_of_5 = ((int)'d');
        public const int BARCODE_TYPE_Straight_2_of_5_Industrial = ((int)'e');
        public const int BARCODE_TYPE_2_of_5_IATA = ((int)'f');
        public const int BARCODE_TYPE_Code_39 = ((int)'g');
        public const int BARCODE_TYPE_Data_Matrix = ((int)'h');
        public const int BARCODE_TYPE_Code_128 = ((int)'i');
        public const int BARCODE_TYPE_QR_Code = ((int)'j');
        public const int BARCODE_TYPE_Aztec_Code = ((int)'k');
        public const int BARCODE_TYPE_PDF417 = ((int)'l');
        public const int BARCODE_TYPE_EAN_JAN_13 = ((int)'m');
        public const int BARCODE_TYPE_OCR = ((int)'n');

        /// <summary>
        /// Each mask adds one more bit. For example, LOG_LEVEL_ERROR_WARNING is 1|2|4 = 7, and
        /// LOG_LEVEL_ALL is 63.
        /// </summary>
        public const ushort LOG_LEVEL_ERROR = (LOG_ALWAYS | LOG_ERROR);
        public const ushort LOG_LEVEL_ERROR_WARNING = (LOG_ALWAYS | LOG_ERROR | LOG_WARNING);
        public const ushort LOG_LEVEL_ERROR_WARNING_INFO = (LOG_ALWAYS | LOG_ERROR | LOG_WARNING | LOG_INFO);
        public const ushort LOG_LEVEL_ERROR_WARNING_INFO_DATA = (LOG_ALWAYS | LOG_ERROR | LOG_WARNING | LOG_INFO | LOG_DATA);
        public const ushort LOG_LEVEL_ALL = (LOG_ALWAYS | LOG_ERROR | LOG_WARNING | LOG_INFO | LOG_DATA | LOG_DEBUG);

        // Vendor and Product ID's 
        internal static ushort PID_WELVIZO4000 = 0xB09;       // Device product ID
        /// <summary>
        /// These IDs are writable static fields rather than constants. INTERN repeats the same
        /// values as Int16, which holds them because all of them are below 0x7FFF.
        /// </summary>
        internal static ushort VID_WELVIZO = 0x53a;           // Device vendor ID
        internal static ushort VID_SCN = 0xC2E;			  // Symbol Vendor ID
        internal static ushort PID_VOYAGER_COM = 0xCAA;     // Voyager 9520 com ID
        internal static ushort PID_VOYAGER_HID = 0xCA7;     // Voyager 9520 HID ID
        internal static ushort PID_N5600_COM = 0x96A;       // Voyager 5600 com ID
        internal static ushort PID_N5600_HID = 0x967;       // Voyager 5600 HID ID

        /// <summary>
        /// Holds the raw frames and settings sent to the device. SOT/EOT and STX/ETX are declared
        /// as constants so that the byte arrays below can use them in their initialisers.
        /// </summary>
        internal static class INTERN
        {
            #region Constant values
            // Defines for protocol identifiers
            public const byte EOT = 0x04;
            public const byte SOT = 0x01;
            public const byte STX = 0x02;
            public const byte ETX = 0x03;

            // Defines for data type identication
            public const byte DT_MSR = 0x0A;
            /// <summary>
            /// These bytes tag incoming data as MSR, barcode or OCR.
            /// </summary>
            public const byte DT_BCR = 0x0B;
            public const byte DT_OCR = 0x0C;

            // Vendor and Product ID's 
            public static Int16 PID_WELVIZO4000 = 0xB09;       // Device product ID
            public static Int16 VID_WELVIZO = 0x53a;           // Device vendor ID
            public static Int16 VID_SCN = 0xC2E;			// Symbol Vendor ID
            public static Int16 PID_VOYAGER_COM = 0xCAA;     // Voyager 9520 com ID
            public static Int16 PID_VOYAGER_HID = 0xCA7;     // Voyager 9520 HID ID
            public static Int16 PID_N5600_COM = 0x96A;       // Voyager 5600 com ID
            public static Int16 PID_N5600_HID = 0x967;       // Voyager 5600 HID ID

            // Defines for start/end of data
            public static byte SOD1 = 0x0E;
            /// <summary>
            /// Each start marker is paired with an end marker one higher: 0x0E/0x0F, 0x1C/0x1D,
            /// 0x1E/0x1F and 0x1A/0x1B.
            /// </summary>
            public static byte SOD2 = 0x1C;
            public static byte SOD3 = 0x1E;
            public static byte SOD4 = 0x1A;
            public static byte EOD1 = 0x0F;
            public static byte EOD2 = 0x1D;
            public static byte EOD3 = 0x1F;
            public static byte EOD4 = 0x1B;

            // Defines for RTS/DTR control
            public static byte[] RTS_DTR_ON = { SOT, (byte)'R', (byte)'1', (byte)'1', EOT };
            /// <summary>
            /// The two ASCII digits after 'R' carry the RTS and DTR states: "11" means on and "00"
            /// means off.
            /// </summary>
            public static byte[] RTS_DTR_OFF = { SOT, (byte)'R', (byte)'0', (byte)'0', EOT };

            /// <summary>
            /// ASSEMBLYVERSION must have at least eight characters, or INTERN's static
            /// initialisation throws. Each character is cast to a byte, which keeps only its low
            /// eight bits.
            /// </summary>
            public static byte[] VERS = { SOT, (byte)'I', (byte)GALLARIA_Class.ASSEMBLYVERSION[0],
                (byte)GALLARIA_Class.ASSEMBLYVERSION[1],
                (byte)GALLARIA_Class.ASSEMBLYVERSION[2],
                (byte)GALLARIA_Class.ASSEMBLYVERSION[3],
                (byte)GALLARIA_Class.ASSEMBLYVERSION[4],
                (byte)GALLARIA_Class.ASSEMBLYVERSION[5],
                (byte)GALLARIA_Class.ASSEMBLYVERSION[6],
                (byte)GALLARIA_Class.ASSEMBLYVERSION[7], EOT };

            // Header TCO
            public static byte HeaderTCO = 0x86;
            // Terminator TCO
            public static byte TerminatorTCO = 0x96;

            // ConfigTag
            public static string WELVIZO_TAG = "ObreLioWELVIZO4000053a0b09";

            // Read Configuration Tag packet
            public static byte[] READ_TAG = { 0x16, (byte)'M', 0x0D, (byte)'R', (byte)'E', (byte)'V', (byte)'_', (byte)'C', (byte)'C', (byte)'?', (byte)'.' };


            // internal WELVIZO4000 commands
            public static byte[] ENABLE_SCANNING = { 0x16, (byte)'M', 0x0D, (byte)'!', (byte)'E', (byte)'!' };
            /// <summary>
            /// The scanner commands share the prefix 0x16, 'M', 0x0D. The ones shown here end in
            /// '!' and the others in '.'.
            /// </summary>
            public static byte[] DISABLE_SCANNING = { 0x16, (byte)'M', 0x0D, (byte)'!', (byte)'D', (byte)'!' };
            public static byte[] MANUAL_TRIGGER_MODE = { 0x16, (byte)'M', 0x0D, (byte)'P', (byte)'A', (byte)'P', (byte)'H', (byte)'H', (byte)'F', (byte)'!' };
            /// <summary>
            /// Trigger on and off use only three bytes, with 'T' and 'U' between 0x16 and 0x0D.
            /// </summary>
            public static byte[] ACTIVATE_TRIGGER = { 0x16, (byte)'T', 0x0D };
            public static byte[] DEACTIVATE_TRIGGER = { 0x16, (byte)'U', 0x0D };
            /// <summary>
            /// The two illumination frames differ only in the digit '1' or '0' before the final
            /// '.'.
            /// </summary>
            public static byte[] ILLUMINATION_ON = { 0x16, (byte)'M', 0x0D, (byte)'S', (byte)'C', (byte)'N', (byte)'L', (byte)'E', (byte)'D', (byte)'1', (byte)'.' };
            public static byte[] ILLUMINATION_OFF = { 0x16, (byte)'M', 0x0D, (byte)'S', (byte)'C', (byte)'N', (byte)'L', (byte)'E', (byte)'D', (byte)'0', (byte)'.' };

            // LED control commands
            public static byte[] LED_OFF = { STX, (byte)'P', (byte)'I', (byte)'2', ETX };
            /// <summary>
            /// The digit selects the LED mode: '0' for auto, '1' for on and '2' for off.
            /// </summary>
            public static byte[] LED_ON = { STX, (byte)'P', (byte)'I', (byte)'1', ETX };
            public static byte[] LED_AUTO = { STX, (byte)'P', (byte)'I', (byte)'0', ETX };

            // System LED control commands
            public static byte[] PowerGreen = { STX, (byte)'P', (byte)'L', (byte)0x13, ETX };
            /// <summary>
            /// In the byte after 'P','L', the high nibble selects the LED (1 power, 2 scanner, 3
            /// MSR, 4 RFID) and the low nibble the colour (3 green, 2 red, 1 orange, 0 off). These
            /// colour values differ from the public LED_ constants.
            /// </summary>
            public static byte[] PowerRed = { STX, (byte)'P', (byte)'L', (byte)0x12, ETX };
            public static byte[] PowerOrange = { STX, (byte)'P', (byte)'L', (byte)0x11, ETX };
            public static byte[] PowerOff = { STX, (byte)'P', (byte)'L', (byte)0x10, ETX };

            // Scanner LED control commands
            public static byte[] ScannerGreen = { STX, (byte)'P', (byte)'L', (byte)0x23, ETX };
            /// <summary>
            /// Scanner LED frames use high nibble 2.
            /// </summary>
            public static byte[] ScannerRed = { STX, (byte)'P', (byte)'L', (byte)0x22, ETX };
            public static byte[] ScannerOrange = { STX, (byte)'P', (byte)'L', (byte)0x21, ETX };
            public static byte[] ScannerOff = { STX, (byte)'P', (byte)'L', (byte)0x20, ETX };

            // MSR LED control commands
            public static byte[] MSRGreen = { STX, (byte)'P', (byte)'L', (byte)0x33, ETX };
            /// <summary>
            /// MSR LED frames use high nibble 3.
            /// </summary>
            public static byte[] MSRRed = { STX, (byte)'P', (byte)'L', (byte)0x32, ETX };
            public static byte[] MSROrange = { STX, (byte)'P', (byte)'L', (byte)0x31, ETX };
            public static byte[] MSROff = { STX, (byte)'P', (byte)'L', (byte)0x30, ETX };

            // RFID LED control commands
            public static byte[] RFIDGreen = { STX, (byte)'P', (byte)'L', (byte)0x43, ETX };
            /// <summary>
            /// RFID LED frames use high nibble 4.
            /// </summary>
            public static byte[] RFIDRed = { STX, (byte)'P', (byte)'L', (byte)0x42, ETX };
            public static byte[] RFIDOrange = { STX, (byte)'P', (byte)'L', (byte)0x41, ETX };
            public static byte[] RFIDOff = { STX, (byte)'P', (byte)'L', (byte)0x40, ETX };

            // Scanner output LED control commands
            public static byte[] ScannerGoodRead = { STX, (byte)'P', (byte)'E', (byte)0x24, ETX };
            /// <summary>
            /// Good-read and bad-read signalling uses 'E' instead of 'L', with 0x24 and 0x25.
            /// </summary>
            public static byte[] ScannerBadRead = { STX, (byte)'P', (byte)'E', (byte)0x25, ETX };

            // General init string for Image Reader (e.g. IT5500)
            public static string strInitString =
                "DEFALT;PAPHHF;ALLENA0;I25ENA1;R25ENA1;A25ENA1;C39ENA1;IDMENA1;128ENA1;QRCENA1;AZTENA1;PDFENA1;E13ENA1;OCRENA1" +
                ",ATS2;OCRSEC2;OCRBSY1" +
                ";DECTMN1500,TMX2500,FND1,PAS1,LAR0,LSC3" +
                ";EXPSPD3,TAR135,EMX40,GMX4,MTD0" +
                ";DLYGRD0,RRD5000;TRGPCK0;TRGPMS0;SCNAIM0;SCNLED0;IMGROT2;IMGNVX1;DECMIR1;GRDINV2;BEPINV2;ROTATN2" +
                ";PRECA2;SUFCA2" +
                ";PREBK2651E0231;SUFBK2650D031F" +
                ";PREBK2661E0232;SUFBK2660D031F" +
                ";PREBK2621E0233;SUFBK2620D031F" +
                ";PREBK2771E0234;SUFBK2770D031F" +
                ";PREBK26A1E0235;SUFBK26A0D031F" +
                ";PREBK2721E0236;SUFBK2720D031F" +
                ";PREBK2731E0237;SUFBK2730D031F" +
                ";PREBK27A1E0238;SUFBK27A0D031F" +
                ";PREBK2641E0241;SUFBK2640D031F" +
                ";PREBK24F1C02;SUFBK24F031D" +
                ";PRFENA1" +
                ";PRFCOD4FFFFF" +
                ";PRFPTO1500" +
                ";MNUENA0;METDES0.";
            #endregion
            #region picture parameters

            /// <summary>
            /// Like strInitString, this uses ';' between its parts.
            /// </summary>
            public static string strCaptureImage = "IMGSNP1P0L100J168W90%32D1B;IMGSHP2ir0P100J26U55K";
            #endregion
        }
    }

    #region ERROR Codes
    /// <summary>
    /// Success is 0 and every failure is negative, grouped by area: general -1 to -7, key table -10
    /// to -17 and bootloader -20 to -28.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public static class ErrorStatus
    {
        public static int Succeeded = 0;

        /// <summary>
        /// Unlike the key table and bootloader codes, these general codes are static fields rather
        /// than constants, so they cannot be used as switch case labels.
        /// </summary>
        public static int InvalidValue = -1; // invalid parameter
        public static int WriteFailed = -2;
        public static int ReadFailed = -3;
        public static int DLLAccessFailed = -4;
        public static int Failed = -5;
        public static int InvalidDevice = -6;
        public static int DeviceClaimed = -7;

        /// <summary>
        /// Key table errors use -10 to -17.
        /// </summary>
        public const int Keytable_InvalidFileSize = -10;
        public const int Keytable_ReadFailed = -11;
        public const int Keytable_InvalidChecksum = -12;
        public const int Keytable_Failed = -13;
        public const int Keytable_InvalidFile = -14;
        public const int Keytable_InvalidFileExtension = -15;
        public const int Keytable_ReadFileFailed = -16;
        public const int Keytable_WriteFailed = -17;

        /// <summary>
        /// Bootloader errors use -20 to -28.
        /// </summary>
        public const int Bootloader_Failed = -20;
        public const int Bootloader_InvalidFile = -21;
        public const int Bootloader_InvalidFilePID = -22;
        public const int Bootloader_ReadFileFailed = -23;
        public const int Bootloader_WriteFailed = -24;
        public const int Bootloader_BootloaderNotFound = -25;
        public const int Bootloader_InvalidFileExtension = -26;
        public const int Bootloader_ReadFailed = -27;
        public const int Bootloader_InvalidChecksum = -28;
    }
    #endregion
}
