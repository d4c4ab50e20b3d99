// Stands in for the RemoteRegistry helper that reads and writes the settings of another
// installation's machine, handing on to Microsoft.Win32: this machine's own registry when the
// machine named is this one, the remote registry otherwise.
using System;
using Microsoft.Win32;

namespace RemoteRegistry
{
    public enum HKEYs
    {
        HKEY_CURRENT_USER = unchecked((int)0x80000001),
        HKEY_LOCAL_MACHINE = unchecked((int)0x80000002)
    }

    public class clsRegistry
    {
        public object GetValue(HKEYs hive, string subKey, string valueName, string machine)
        {
            using (RegistryKey key = Open(hive, machine).OpenSubKey(subKey))
                return key == null ? null : key.GetValue(valueName);
        }

        public void SetValue(HKEYs hive, string subKey, string valueName, object value, string machine)
        {
            using (RegistryKey key = Open(hive, machine).CreateSubKey(subKey))
                key.SetValue(valueName, value ?? "");
        }

        public void DeleteValueReg(HKEYs hive, string subKey, string valueName, string machine)
        {
            using (RegistryKey key = Open(hive, machine).OpenSubKey(subKey, true))
                if (key != null) key.DeleteValue(valueName, false);
        }

        private static RegistryKey Open(HKEYs hive, string machine)
        {
            RegistryHive root = hive == HKEYs.HKEY_LOCAL_MACHINE ? RegistryHive.LocalMachine : RegistryHive.CurrentUser;
            if (string.IsNullOrEmpty(machine) || machine == "." || machine.Equals("localhost", StringComparison.OrdinalIgnoreCase)
                || machine.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase))
                return root == RegistryHive.LocalMachine ? Registry.LocalMachine : Registry.CurrentUser;
            return RegistryKey.OpenRemoteBaseKey(root, machine);
        }
    }
}
