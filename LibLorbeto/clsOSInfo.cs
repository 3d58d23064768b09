using System;

namespace LibLorbeto
{
    /// <summary>Facts about the running operating system.</summary>
    public class clsOSInfo
    {
        private static bool RunningOnWindows
        {
            get
            {
                PlatformID p = Environment.OSVersion.Platform;
                return p == PlatformID.Win32NT || p == PlatformID.Win32Windows || p == PlatformID.Win32S || p == PlatformID.WinCE;
            }
        }

        /// <summary>True on Windows XP (NT 5.1) or later; False on any other system.</summary>
        public bool IsXPorGreater()
        {
            if (Environment.OSVersion.Platform != PlatformID.Win32NT) return false;
            return Environment.OSVersion.Version >= new Version(5, 1);
        }

        /// <summary>The Windows version's name, or NotWindowsOSString on any other system.</summary>
        public string fOSName()
        {
            if (!RunningOnWindows) return NotWindowsOSString;
            Version v = Environment.OSVersion.Version;
            if (v.Major == 5 && v.Minor == 0) return "Windows 2000";
            if (v.Major == 5) return "Windows XP";
            if (v.Major == 6 && v.Minor == 0) return "Windows Vista";
            if (v.Major == 6 && v.Minor == 1) return "Windows 7";
            if (v.Major == 6 && v.Minor == 2) return "Windows 8";
            if (v.Major == 6 && v.Minor == 3) return "Windows 8.1";
            if (v.Major >= 10) return "Windows 10";
            return Environment.OSVersion.VersionString;
        }

        /// <summary>True when this Windows is Wine, which keeps its own key in the registry.</summary>
        public bool IsWine
        {
            get
            {
                if (!RunningOnWindows) return false;
                try
                {
                    using (Microsoft.Win32.RegistryKey k = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Wine"))
                    {
                        return k != null;
                    }
                }
                catch
                {
                    return false;
                }
            }
        }

        public string NotWindowsOSString
        {
            get { return "Not Windows"; }
        }
    }
}
