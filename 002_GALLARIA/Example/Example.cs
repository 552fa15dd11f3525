// GALLARIA example: Teatro's TR-4 keyboard path on the USB_HID stand-in: a key press, then the unplug.
using System;
using GALLARIA;

class Example
{
    static void Main()
    {
        GALLARIA_Class api = new GALLARIA_Class(null, true);
        USB_HID.AddDevice("TR-4", 0x53A, 0xB0A, 65530);
        USB_Device device = api.OpenDevice(65530);
        device.OnReceivedPOSkey += (s, e) => Console.WriteLine("Key " + e.Key + (e.Pressed ? " pressed" : " released"));
        api.OnDeviceStatusChanged += (s, e) => { if (e.ConnectedStatusChanged) Console.WriteLine(e.ChangedDevice.DevicePath + " connected: " + e.ChangedDevice.IsConnected); };
        device.SetFATFingerAlarm(false);
        USB_HID.QueueReport("TR-4", new byte[] { 0x82, 5, 0x92 });
        USB_HID.Unplug("TR-4");
        device.Close();
    }
}
