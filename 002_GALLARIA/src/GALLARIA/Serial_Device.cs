// Serial_Device.cs

using System;
using System.IO.Ports;

namespace GALLARIA
{
    /// <summary>
    /// The serial port of the WELVIZO 4000's document scanner. Scanner commands are menu frames:
    /// 0x16 'M' 0x0D, the command, and '.' or '!' at the end.
    /// </summary>
    internal class Serial_Device
    {
        internal static byte[] ENABLE_SCANNING = Constants.INTERN.ENABLE_SCANNING;
        internal static byte[] DISABLE_SCANNING = Constants.INTERN.DISABLE_SCANNING;
        internal static byte[] MANUAL_TRIGGER_MODE = Constants.INTERN.MANUAL_TRIGGER_MODE;
        internal static byte[] ACTIVATE_TRIGGER = Constants.INTERN.ACTIVATE_TRIGGER;
        internal static byte[] DEACTIVATE_TRIGGER = Constants.INTERN.DEACTIVATE_TRIGGER;
        internal static byte[] BEEP_ON = { 0x16, (byte)'M', 0x0D, (byte)'B', (byte)'E', (byte)'P', (byte)'B', (byte)'E', (byte)'P', (byte)'1', (byte)'.' };
        internal static byte[] BEEP_OFF = { 0x16, (byte)'M', 0x0D, (byte)'B', (byte)'E', (byte)'P', (byte)'B', (byte)'E', (byte)'P', (byte)'0', (byte)'.' };

        internal SerialPort COM;
        private System.Timers.Timer Poll;

        internal Serial_Device(string portName)
        {
            COM = new SerialPort(portName);
        }
        /// <summary>
        /// A port that is missing or in use gives false instead of an exception.
        /// </summary>
        internal bool Open()
        {
            try
            {
                COM.Open();
                return true;
            }
            catch (Exception) { return false; }
        }
        internal void Write(byte[] data)
        {
            COM.Write(data, 0, data.Length);
        }
        internal void Close()
        {
            if (Poll != null) Poll.Dispose();
            COM.Close();
        }
        /// <summary>
        /// Mono never raises DataReceived, so there a timer hands the waiting bytes to the listener
        /// every 10 ms, one call at a time. Where the event is raised, only it reads.
        /// </summary>
        internal void SetDataListener(SerialDataReceivedEventHandler listener)
        {
            COM.DataReceived += listener;
            if (Type.GetType("Mono.Runtime") == null) return;
            Poll = new System.Timers.Timer(10);
            Poll.Elapsed += (o, e) => { lock (Poll) if (COM.IsOpen && COM.BytesToRead > 0) listener(COM, null); };
            Poll.Enabled = true;
        }
    }
}
