using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using GALLARIA;
using GALLARIA.EventArguments;
using Xunit;

namespace GALLARIA.Tests
{
    // The jobs Teatro's PrehKey module runs: GALLARIA_Class in concentrator mode without filter,
    // the keyboard opened by usage page 65530, its keys, and its loss; and a keytable read.
    public class DeviceTests
    {
        // Starts GALLARIA_Class as PrehKey.vb does. Its BackgroundWorker runs for the life of the
        // program, so it is started outside the runner's synchronization context, which would wait
        // for it to end.
        static GALLARIA_Class Start()
        {
            EntryAssembly.Set();
            SynchronizationContext.SetSynchronizationContext(null);
            return new GALLARIA_Class(null, true);
        }
        // Unplugging and closing take the keyboard out of the list again for the next test.
        static void Remove(string path, USB_Device device)
        {
            USB_HID.Unplug(path);
            device.Close();
        }

        [Fact]
        public void PosKeysOfTheOpenedKeyboardArriveAsPressAndRelease()
        {
            GALLARIA_Class api = Start();
            USB_HID.AddDevice("keys", 0x53A, 0xB0A, 65530);
            USB_Device device = api.OpenDevice(65530);
            List<string> keys = new List<string>();
            device.OnReceivedPOSkey += (s, e) => keys.Add(e.Key + (e.Pressed ? " down" : " up"));

            Assert.Equal(ErrorStatus.Succeeded, device.SetFATFingerAlarm(false));
            USB_HID.QueueReport("keys", new byte[] { 0x82, 5, 0x92 });
            USB_HID.QueueReport("keys", new byte[] { 0x82, 0x80 | 62, 0x92 });

            Assert.Equal(new[] { 0xEF, 0x32 }, USB_HID.Written("keys").Last().Select(b => (int)b));
            Assert.Equal(new[] { "5 down", "62 up" }, keys);
            Remove("keys", device);
        }

        [Fact]
        public void KeyLockReportRaisesKeyLockEventAndNoKey()
        {
            GALLARIA_Class api = Start();
            USB_HID.AddDevice("lock", 0x53A, 0xB0A, 65530);
            USB_Device device = api.OpenDevice(65530);
            int position = -1, keys = 0;
            device.OnKeyLockChanged += (s, e) => position = e.Position;
            device.OnReceivedPOSkey += (s, e) => keys++;

            USB_HID.QueueReport("lock", new byte[] { 0x84, (byte)'2', 0x94 });

            Assert.Equal(2, position);
            Assert.Equal(0, keys);
            Remove("lock", device);
        }

        // An MSR frame that never ends is dropped by its timer, and a query asked after it still
        // gets its reply.
        [Fact]
        public void QueryAfterAnUnfinishedFrameGetsItsReply()
        {
            GALLARIA_Class api = Start();
            USB_HID.AddDevice("frame", 0x53A, 0xB00, 65530);
            USB_Device device = api.OpenDevice(65530);
            USB_HID.QueueReport("frame", new byte[] { 0x81, (byte)'1' });
            new Thread(() =>
            {
                if (SpinWait.SpinUntil(() => USB_HID.Written("frame").Any(w => w.SequenceEqual(new byte[] { 0xEF, 0x07 })), 10000))
                    USB_HID.QueueReport("frame", new byte[] { 0x84, (byte)'2', 0x94 });
            }).Start();

            Assert.Equal(2, device.GetKeyLockPosition());
            Remove("frame", device);
        }

        [Fact]
        public void UnpluggedKeyboardIsReportedAsDisconnected()
        {
            GALLARIA_Class api = Start();
            USB_HID.AddDevice("lost", 0x53A, 0xB0A, 65530);
            USB_Device device = api.OpenDevice(65530);
            List<OnDeviceStatusChanged> events = new List<OnDeviceStatusChanged>();
            api.OnDeviceStatusChanged += (s, e) => events.Add(e);

            Remove("lost", device);

            OnDeviceStatusChanged changed = Assert.Single(events, e => e.ConnectedStatusChanged);
            Assert.Equal("lost", changed.ChangedDevice.DevicePath);
            Assert.False(changed.ChangedDevice.IsConnected);
        }

        [Fact]
        public void KeytableReadIntoAFileThatIsNoMwxFileLeavesItAsItWas()
        {
            GALLARIA_Class api = Start();
            USB_HID.AddDevice("table", 0x53A, 0xB0A, 65530);
            USB_Device device = api.OpenDevice(65530);
            string file = Path.Combine(Path.GetTempPath(), "gallaria-keytable.txt");
            File.WriteAllText(file, "F1 = Play");

            Assert.Equal(-15, device.KeytableRead(file));
            Assert.Equal("F1 = Play", File.ReadAllText(file));
            Remove("table", device);
        }

        [Fact]
        public void SettingsAreKeptForTheNextStart()
        {
            GALLARIA_Class api = Start();
            string port = api.SettingsCOMPort;
            try
            {
                api.SettingsCOMPort = "COM7";
                Assert.Equal("COM7", Start().SettingsCOMPort);
            }
            finally { api.SettingsCOMPort = port; }
        }
    }
}
