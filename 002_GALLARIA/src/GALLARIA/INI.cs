// INI.cs

using System;
using System.Collections.Generic;
using System.IO;

namespace GALLARIA
{
    /// <summary>
    /// The sections and keys of one INI file, such as the device list file. Every call reads the
    /// file afresh, so keys may be deleted while a returned list is looped over. A missing file has
    /// no sections; names compare without case.
    /// </summary>
    internal class INI
    {
        internal class iKey
        {
            public string Name, Value;
        }
        internal class iSection
        {
            public string Name;
            public List<iKey> Keys = new List<iKey>();
        }

        private readonly string file;

        internal INI(string file)
        {
            this.file = file;
        }

        private static string SectionName(string line)
        {
            line = line.Trim();
            return (line.StartsWith("[") && line.EndsWith("]")) ? line.Substring(1, line.Length - 2).Trim() : null;
        }

        internal List<iSection> GetAllSections()
        {
            List<iSection> sections = new List<iSection>();
            if (!File.Exists(file)) return sections;
            foreach (string line in File.ReadAllLines(file))
            {
                int eq = line.IndexOf('=');
                if (SectionName(line) != null) sections.Add(new iSection { Name = SectionName(line) });
                else if (sections.Count > 0 && eq > 0 && !line.TrimStart().StartsWith(";"))
                    sections[sections.Count - 1].Keys.Add(new iKey { Name = line.Substring(0, eq).Trim(), Value = line.Substring(eq + 1).Trim() });
            }
            return sections;
        }

        internal void DeleteKey(string section, string key)
        {
            if (!File.Exists(file)) return;
            List<string> kept = new List<string>();
            string current = null;
            foreach (string line in File.ReadAllLines(file))
            {
                int eq = line.IndexOf('=');
                current = SectionName(line) ?? current;
                if (eq > 0 && string.Equals(current, section, StringComparison.OrdinalIgnoreCase)
                    && string.Equals(line.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase)) continue;
                kept.Add(line);
            }
            File.WriteAllLines(file, kept);
        }
    }
}
