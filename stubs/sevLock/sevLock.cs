// Stand-in for the sevLock trial and licence library (namespace sevSoft). It never grants a
// licence and makes no key: IsRegistered stays false and every key file is refused. The trial
// is kept in the data file the program names, as plain lines: first use, last use, the expired
// flag, then the user data fields.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net.NetworkInformation;

namespace sevSoft
{
    public class sevLock
    {
        public enum sevLockErrCode { ErrNone, ErrInvalidLicense, ErrNoAppId, ErrIncompleteUserData, ErrWriteUserData, ErrDeleteUserData, ErrSystemTimeChanged, ErrNoMoreTrialRestart, ErrFileNotFound, ErrNoUserDataInFile, ErrDeleteLicenseFile, ErrInvalidIndex, ErrApplicationAlreadySet, ErrRegistryError, ErrReadFromUrl, ErrMemoryData, ErrSerialNumber, ErrUnknown, ErrNoLicense }
        public enum sevLockUserMode { Daily }

        private string appId;
        private DateTime firstUse = DateTime.MinValue, lastUse;
        private bool expired;
        private readonly string[] fields = Enumerable.Repeat("", 10).ToArray();

        public sevLock(string password) { UserData = new UserDataFields(this); }

        public sevLockErrCode ErrCode { get; private set; }
        public sevLockUserMode UserMode { get; set; }
        public string DataFile { get; set; }
        public UserDataFields UserData { get; }
        public bool IsRegistered => false;

        /// <summary>Reads the trial from the data file, or records the first use there. A clock
        /// set back before the last recorded use gives ErrSystemTimeChanged.</summary>
        public string AppId
        {
            get => appId;
            set
            {
                ErrCode = sevLockErrCode.ErrNone;
                appId = value;
                if (string.IsNullOrEmpty(value)) { ErrCode = sevLockErrCode.ErrNoAppId; return; }
                DateTime now = DateTime.Now;
                try
                {
                    if (File.Exists(DataFile))
                    {
                        Load();
                        if (now < lastUse) { ErrCode = sevLockErrCode.ErrSystemTimeChanged; return; }
                    }
                    else firstUse = now;
                    lastUse = now;
                    Write();
                }
                catch (Exception) { ErrCode = sevLockErrCode.ErrRegistryError; }
            }
        }

        /// <summary>Once set, the trial stays expired in the data file.</summary>
        public bool Expired
        {
            get => expired;
            set { expired |= value; SaveUserData(); }
        }

        public int DaysUsed => (DateTime.Today - firstUse.Date).Days;

        public List<string> MacAddressList
        {
            get
            {
                try
                {
                    return NetworkInterface.GetAllNetworkInterfaces()
                        .Where(n => n.NetworkInterfaceType != NetworkInterfaceType.Loopback)
                        .Select(n => n.GetPhysicalAddress().GetAddressBytes())
                        .Where(b => b.Length > 0 && b.Any(x => x != 0))
                        .Select(b => BitConverter.ToString(b)).ToList();
                }
                catch (Exception) { return new List<string>(); }
            }
        }

        /// <summary>No key file is accepted.</summary>
        public bool ReadKeyFile(string path, bool fromUrl)
        {
            ErrCode = File.Exists(path) ? sevLockErrCode.ErrNoUserDataInFile : sevLockErrCode.ErrFileNotFound;
            return false;
        }

        public bool ReadUserData()
        {
            ErrCode = sevLockErrCode.ErrNone;
            try { Load(); return true; }
            catch (Exception) { ErrCode = sevLockErrCode.ErrRegistryError; return false; }
        }

        public void ClearUserData()
        {
            for (int i = 0; i < fields.Length; i++) fields[i] = "";
        }

        public bool SaveUserData()
        {
            ErrCode = sevLockErrCode.ErrNone;
            try { Write(); return true; }
            catch (Exception) { ErrCode = sevLockErrCode.ErrWriteUserData; return false; }
        }

        private void Load()
        {
            string[] lines = File.ReadAllLines(DataFile);
            firstUse = DateTime.Parse(lines[0], CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind);
            lastUse = DateTime.Parse(lines[1], CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind);
            expired = bool.Parse(lines[2]);
            for (int i = 0; i < fields.Length; i++) fields[i] = i + 3 < lines.Length ? lines[i + 3] : "";
        }

        private void Write()
        {
            if (appId == null) return;
            string folder = Path.GetDirectoryName(DataFile);
            if (folder != "") Directory.CreateDirectory(folder);
            File.WriteAllLines(DataFile, new[] { firstUse.ToString("o"), lastUse.ToString("o"), expired.ToString() }.Concat(fields));
        }

        /// <summary>The numbered user data fields (UserData(i)).</summary>
        public class UserDataFields
        {
            private readonly sevLock owner;
            internal UserDataFields(sevLock owner) { this.owner = owner; }

            public string this[int index]
            {
                get
                {
                    if (index >= 0 && index < owner.fields.Length) return owner.fields[index];
                    owner.ErrCode = sevLockErrCode.ErrInvalidIndex;
                    return "";
                }
                set
                {
                    if (index >= 0 && index < owner.fields.Length) owner.fields[index] = (value ?? "").Replace("\r", " ").Replace("\n", " ");
                    else owner.ErrCode = sevLockErrCode.ErrInvalidIndex;
                }
            }
        }
    }
}
