/*
 * Reads, writes and deletes values in INI files through the Windows profile-string API, using by
 * default a per-executable file under the user's roaming application data folder. Every method
 * replaces an empty path with that default file. Writes and both delete helpers go through
 * CheckFile, which creates the default folder and the target file before the API call. Reads skip
 * that step, so reading a missing file just returns the supplied default.
 */
using System;
using System.IO;
using System.Text;
using GALLARIA;
using System.Drawing;
using System.Reflection;
using System.Runtime.InteropServices;

namespace GALLARIA
{
    [Serializable, ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
    class IniFile
    {

        public static string APP_DIRECTORY = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ObreLio\\DALLATOR");
        // Get Executable filename without .exe
        public static string FileDIR = Path.GetFileNameWithoutExtension(Assembly.GetEntryAssembly().Location);

        [DllImport("kernel32", CharSet = CharSet.Unicode)]
        static extern long WritePrivateProfileString(string Section, string Key, string Value, string FilePath);
        [DllImport("kernel32", CharSet = CharSet.Unicode)]
        static extern int GetPrivateProfileString(string Section, string Key, string Default, StringBuilder RetVal, int Size, string FilePath);
        /// <summary>
        /// For an entry assembly named App.exe this resolves to APP_DIRECTORY\App\DALLATOR.ini.
        /// </summary>
        static string stdFile = System.IO.Path.Combine(Path.Combine(APP_DIRECTORY, FileDIR), "DALLATOR.ini");

        internal static string Read(string Section, string Key, string Default, string mIniFile = "")
        {
            if (mIniFile.Equals(""))
            {
                mIniFile = stdFile;
            }
            // The API fills at most 28000 characters, terminator included, so longer values come
            // back truncated.
            StringBuilder Ret = new StringBuilder(28000);
            int ok = GetPrivateProfileString(Section, Key, Default, Ret, 28000, new FileInfo(mIniFile).FullName);
            return Ret.ToString().Replace("\0", "");
        }

        internal static int Write(string Section, string Key, string Value, string mIniFile = "")
        {
            if (mIniFile.Equals(""))
            {
                mIniFile = stdFile;
            }
            // Makes sure the folder and file exist first; if that fails, nothing is written.
            if (!CheckFile(mIniFile))
            {
                return ErrorStatus.InvalidValue;
            }
            long check = WritePrivateProfileString(Section, Key, Value, new FileInfo(mIniFile).FullName);
            return ErrorStatus.Succeeded;
        }

        internal static void DeleteKey(string Section, string Key, string mIniFile = "")
        {
            if (mIniFile.Equals(""))
            {
                mIniFile = stdFile;
            }
            // A null value makes the API remove just this key.
            Write(Section, Key, null, mIniFile);
        }

        internal static void DeleteSection(string Section, string mIniFile = "")
        {
            if (mIniFile.Equals(""))
            {
                mIniFile = stdFile;
            }
            // A null key makes the API remove the whole section.
            Write(Section, null, null, mIniFile);
        }

        internal static bool KeyExists(string Section, string Key, string mIniFile = "")
        {
            if (mIniFile.Equals(""))
            {
                mIniFile = stdFile;
            }
            // A key that is present with an empty value also reports false, because it reads the
            // same as the empty default.
            return Read(Section, Key, "", mIniFile).Length > 0;
        }

        internal static bool CheckFile(string mIniFile = "")
        {
            if (mIniFile.Equals(""))
            {
                mIniFile = stdFile;
            }
            try
            {
                // Only the default folder is created, even when mIniFile points elsewhere. If a
                // custom directory is missing, creating the file throws and the method returns
                // false.
                string NewFilePath = System.IO.Path.Combine(APP_DIRECTORY, FileDIR);
                if (!System.IO.Directory.Exists(NewFilePath))
                {
                    System.IO.Directory.CreateDirectory(NewFilePath);
                }
                if (!File.Exists(new FileInfo(mIniFile).FullName))
                {
                    using (StreamWriter m_streamWriter = new StreamWriter(new FileInfo(mIniFile).FullName, true))
                    {
                        // Writes a one-line header so the file exists for the API to update.
                        m_streamWriter.WriteLine("Auto created ObreLio " + mIniFile + " file");
                        m_streamWriter.Close();
                    }
                }
                return true;
            }
            catch { return false; }
        }
    }
}
