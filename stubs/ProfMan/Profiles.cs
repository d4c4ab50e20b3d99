// Stands in for the MAPI profile enumerator (ProfMan): lists the mail profiles kept in this
// user's registry, as MAPI keeps them.
using System;
using Microsoft.Win32;

namespace ProfMan
{
    public class Profile
    {
        public Profile(string name) { Name = name; }
        public string Name { get; }
    }

    public class Profiles
    {
        private const string ProfilesKey = @"Software\Microsoft\Windows NT\CurrentVersion\Windows Messaging Subsystem\Profiles";
        private readonly string[] names;

        public Profiles()
        {
            using (RegistryKey key = Registry.CurrentUser.OpenSubKey(ProfilesKey))
                names = key == null ? new string[0] : key.GetSubKeyNames();
            Array.Sort(names, StringComparer.OrdinalIgnoreCase);
        }

        public int Count { get { return names.Length; } }

        /// <summary>Profile number index, counted from 1.</summary>
        public Profile this[int index] { get { return new Profile(names[index - 1]); } }
    }
}
