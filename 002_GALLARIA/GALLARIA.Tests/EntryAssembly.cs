using System;
using System.Reflection;

namespace GALLARIA.Tests
{
    // The test runner starts no exe in the tests' domain, so Assembly.GetEntryAssembly() is null
    // there, while IniFile names its settings folder after the entry assembly as in every program.
    // Running this assembly's empty Main once makes it the entry assembly, as a program start does.
    public static class EntryAssembly
    {
        public static int Main() { return 0; }

        public static void Set()
        {
            if (Assembly.GetEntryAssembly() == null) AppDomain.CurrentDomain.ExecuteAssembly(typeof(EntryAssembly).Assembly.Location);
        }
    }
}
