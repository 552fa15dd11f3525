// EventArguments.cs

using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using GALLARIA.ParseData;
using static GALLARIA.GALLARIA_Class;

namespace GALLARIA.EventArguments
{
    /// <summary>
    /// Cuts the payload out of a device frame: the bytes from index start up to the first end
    /// byte. A frame without that end byte gives null.
    /// </summary>
    internal static class Frame
    {
        internal static byte[] Payload(IList<byte> frame, int start, byte end)
        {
            if (frame == null) return null;
            for (int i = start; i < frame.Count; i++)
            {
                if (frame[i] == end) return frame.Skip(start).Take(i - start).ToArray();
            }
            return null;
        }
        internal static string Text(byte[] data)
        {
            return data == null ? null : Encoding.ASCII.GetString(data);
        }
    }

    public class OnDeviceStatusChanged : EventArgs
    {
        public List<DeviceInfo> DeviceList { get; }
        public DeviceInfo ChangedDevice { get; }
        public bool ConnectedStatusChanged { get; }
        public bool OpenedStatusChanged { get; }
        public OnDeviceStatusChanged(List<DeviceInfo> deviceList, DeviceInfo changedDevice, bool connectedStatusChanged, bool openedStatusChanged)
        {
            DeviceList = deviceList;
            ChangedDevice = changedDevice;
            ConnectedStatusChanged = connectedStatusChanged;
            OpenedStatusChanged = openedStatusChanged;
        }
    }

    /// <summary>
    /// A POS key press or release. data is null when the report is no key report.
    /// </summary>
    public class OnReceivedPOSkey : EventArgs
    {
        public byte[] data;
        public int Key { get; }
        public bool Pressed { get; }
        public OnReceivedPOSkey(byte[] report)
        {
            POSKEY.KEY k = POSKEY.GetPosKey(report);
            Key = k.PosKey;
            Pressed = k.Pressed;
            data = k.PosKey > 0 ? report : null;
        }
    }

    /// <summary>
    /// Key lock report 0x84, the position as an ASCII digit, 0x94. Any other report gives
    /// position -1.
    /// </summary>
    public class OnKeyLockChanged : EventArgs
    {
        public int Position { get; }
        public OnKeyLockChanged(byte[] report)
        {
            Position = (report != null && report.Length == 3 && report[0] == 0x84 && report[2] == 0x94) ? report[1] - '0' : -1;
        }
    }

    /// <summary>
    /// Card tracks found in an MSR frame. Each track runs from its start sentinel ('%' for track 1,
    /// ';' or '+' for tracks 2 and 3) to the end sentinel '?', and the reader sends an LRC byte after
    /// it: the XOR of all track bytes, sentinels included. Bytes outside the tracks (frame header,
    /// card type, terminator) are skipped. With msrSentinels the tracks keep their sentinels; with
    /// msrChecksum every LRC must match. msrData is null when no track is found, a track has no end
    /// sentinel, or a checked LRC is wrong or missing.
    /// </summary>
    public class OnReceivedMSR : EventArgs
    {
        public string[] msrData;
        public OnReceivedMSR(List<byte> data, bool msrSentinels, bool msrChecksum)
        {
            List<string> tracks = new List<string>();
            for (int i = 0; data != null && i < data.Count; i++)
            {
                if (data[i] != '%' && data[i] != ';' && data[i] != '+') continue;
                int end = data.IndexOf((byte)'?', i);
                if (end < 0) return;
                byte lrc = 0;
                for (int j = i; j <= end; j++) lrc ^= data[j];
                if (msrChecksum && (end + 1 >= data.Count || data[end + 1] != lrc)) return;
                byte[] track = msrSentinels ? data.Skip(i).Take(end - i + 1).ToArray() : data.Skip(i + 1).Take(end - i - 1).ToArray();
                tracks.Add(Frame.Text(track));
                i = end + 1;
            }
            if (tracks.Count > 0) msrData = tracks.ToArray();
        }
    }

    /// <summary>
    /// Data from the keyboard's auxiliary port: 0x1E ... 0x1F, 0x85 ... 0x95, or an ARINC frame
    /// 0x02, type, data, 0x03.
    /// </summary>
    public class OnReceivedAUX : EventArgs
    {
        public string auxData;
        public OnReceivedAUX(List<byte> data)
        {
            if (data == null || data.Count == 0) return;
            switch (data[0])
            {
                case 0x1E: auxData = Frame.Text(Frame.Payload(data, 1, 0x1F)); break;
                case 0x85: auxData = Frame.Text(Frame.Payload(data, 1, 0x95)); break;
                case Constants.INTERN.STX: auxData = Frame.Text(Frame.Payload(data, 2, Constants.INTERN.ETX)); break;
            }
        }
    }

    /// <summary>
    /// OCR text: 0x1C, 0x02, text, 0x03, 0x1D as the scanner's prefix and suffix settings frame it
    /// (0x1C ... 0x1D without STX/ETX from the keyboard), an ARINC frame 0x02, type, text, 0x03, or
    /// the OCR part of a scanner message.
    /// </summary>
    public class OnReceivedOCR : EventArgs
    {
        public string ocrData;
        public byte[] RawData { get; }
        public OnReceivedOCR(List<byte> data)
        {
            if (data != null && data.Count > 1 && data[0] == Constants.INTERN.SOD2)
                RawData = data[1] == Constants.INTERN.STX ? Frame.Payload(data, 2, Constants.INTERN.ETX) : Frame.Payload(data, 1, Constants.INTERN.EOD2);
            else if (data != null && data.Count > 1 && data[0] == Constants.INTERN.STX)
                RawData = Frame.Payload(data, 2, Constants.INTERN.ETX);
            ocrData = Frame.Text(RawData);
        }
        public OnReceivedOCR(byte[] ocr)
        {
            RawData = ocr;
            ocrData = Frame.Text(ocr);
        }
    }

    /// <summary>
    /// Barcode: 0x1E, 0x02, the type digit, data, 0x0D, 0x03, 0x1F as the scanner's prefix and
    /// suffix settings frame it, an ARINC frame 0x02, type, data, 0x03, or the barcode part of a
    /// scanner message.
    /// </summary>
    public class OnReceivedBarcode : EventArgs
    {
        public string barcodeData;
        public byte[] BarcodeData { get; }
        public OnReceivedBarcode(List<byte> data)
        {
            if (data != null && data.Count > 2 && data[0] == Constants.INTERN.SOD3 && data[1] == Constants.INTERN.STX)
                BarcodeData = Frame.Payload(data, 3, 0x0D);
            else if (data != null && data.Count > 1 && data[0] == Constants.INTERN.STX)
                BarcodeData = Frame.Payload(data, 2, Constants.INTERN.ETX);
            barcodeData = Frame.Text(BarcodeData);
        }
        public OnReceivedBarcode(byte[] barcode)
        {
            BarcodeData = barcode;
            barcodeData = Frame.Text(barcode);
        }
    }

    /// <summary>
    /// The JPEG file bytes of a scanner snapshot; null when they do not start with the JPEG marker.
    /// </summary>
    public class OnReceivedPicture : EventArgs
    {
        public byte[] pictureData;
        public OnReceivedPicture(List<byte> jpegBytes)
        {
            if (jpegBytes != null && jpegBytes.Count > 2 && jpegBytes[0] == 0xFF && jpegBytes[1] == 0xD8) pictureData = jpegBytes.ToArray();
        }
    }

    /// <summary>
    /// A TCO reply 0x86, text, 0x96; Data is the text between them.
    /// </summary>
    public class OnReceivedTCO : EventArgs
    {
        public string Data { get; }
        public OnReceivedTCO(byte[] data)
        {
            Data = Frame.Text(Frame.Payload(data, 1, Constants.INTERN.TerminatorTCO)) ?? "";
        }
    }

    public class OnProgressChanged : EventArgs
    {
        public int Percent { get; }
        public string Message { get; }
        public OnProgressChanged(int percent, string message) { Percent = percent; Message = message; }
    }

    public class OnScanProgressChanged : EventArgs
    {
        public bool Active { get; }
        public string Message { get; }
        public OnScanProgressChanged(bool active, string message) { Active = active; Message = message; }
    }

    /// <summary>
    /// A device's event as the concentrator raises it: the device it came from and the event.
    /// </summary>
    public class OnCommonEvent<T> : EventArgs where T : EventArgs
    {
        public DeviceInfo Device { get; }
        public T Data { get; }
        public OnCommonEvent(DeviceInfo device, T data) { Device = device; Data = data; }
    }
    public class OnCommonKeyLockChanged : OnCommonEvent<OnKeyLockChanged> { public OnCommonKeyLockChanged(DeviceInfo device, OnKeyLockChanged data) : base(device, data) { } }
    public class OnReceivedCommonMSR : OnCommonEvent<OnReceivedMSR> { public OnReceivedCommonMSR(DeviceInfo device, OnReceivedMSR data) : base(device, data) { } }
    public class OnReceivedCommonAUX : OnCommonEvent<OnReceivedAUX> { public OnReceivedCommonAUX(DeviceInfo device, OnReceivedAUX data) : base(device, data) { } }
    public class OnReceivedCommonOCR : OnCommonEvent<OnReceivedOCR> { public OnReceivedCommonOCR(DeviceInfo device, OnReceivedOCR data) : base(device, data) { } }
    public class OnReceivedCommonBarcode : OnCommonEvent<OnReceivedBarcode> { public OnReceivedCommonBarcode(DeviceInfo device, OnReceivedBarcode data) : base(device, data) { } }
    public class OnCommonScanProgressChanged : OnCommonEvent<OnScanProgressChanged> { public OnCommonScanProgressChanged(DeviceInfo device, OnScanProgressChanged data) : base(device, data) { } }
    public class OnReceivedCommonPicture : OnCommonEvent<OnReceivedPicture> { public OnReceivedCommonPicture(DeviceInfo device, OnReceivedPicture data) : base(device, data) { } }
    public class OnReceivedCommonPOSkey : OnCommonEvent<OnReceivedPOSkey> { public OnReceivedCommonPOSkey(DeviceInfo device, OnReceivedPOSkey data) : base(device, data) { } }
}
