/*
 * Helpers that report facts about the machine and the running process. IsWindows asks clsOSInfo
 * whether the OS is XP or later. ComputerName, Path and PathWithSlash read the Environment, and
 * Version, Title and ExeName read the current process or app domain. Version catches its own
 * errors, logs them through the global log and returns "" rather than throwing. cSubs holds three
 * parameterless mouse methods whose bodies are empty.
 */
using System;

namespace LibLorbeto.Compat
{
        [Microsoft.VisualBasic.CompilerServices.StandardModule]
        public static class App
        {

            /// <summary>
            /// True only when clsOSInfo reports XP or later; if creating or querying it throws, the
            /// exception is swallowed and the answer is false.
            /// </summary>
            public static bool IsWindows()
            {
                bool result;

                try
                {
                    clsOSInfo clsOS = new clsOSInfo();
                    result = clsOS.IsXPorGreater();
                    clsOS = null;
                }
                catch
                {
                    result = false;
                }
                return result;
            }

            public static bool IsMac()
            {
                bool result;
                try
                {
                    result = false;
                }
                catch
                {
                    result = false;
                }
                return result;
            }


            public static bool IsLinux()
            {
                bool result;
                try
                {
                    result = false;
                }
                catch
                {
                    result = false;
                }
                return result;
            }

            public static string ComputerName()
            {
                return Environment.MachineName;
            }

            public static string Path()
            {
                // This is the process working directory, which can change at run time, not
                // necessarily the folder holding the executable.
                return Environment.CurrentDirectory;
            }

            public static string PathWithSlash()
            {
                string result;
                // Appends the separator constant to the current directory so the result ends in
                // a path separator.
                result = Environment.CurrentDirectory;
                // The check keeps a directory that already ends in the separator, such as a drive
                // root, from getting a second one.
                if (!result.EndsWith(LibLorbeto.SJFile.modSubs.SEPCHAR))
                    result += LibLorbeto.SJFile.modSubs.SEPCHAR;

                return result;
            }

            public static string Version()
            {
                string result = "";

                try
                {
                    var app = System.Diagnostics.Process.GetCurrentProcess().MainModule.FileVersionInfo;
                    // Joins four product version parts in the order major, minor, private, build,
                    // each as a decimal number.
                    result = app.ProductMajorPart + "." + app.ProductMinorPart + "." + app.ProductPrivatePart + "." + app.ProductBuildPart;
                    app = null;
                }
                catch (Exception ex)
                {
                    // Any failure, such as MainModule being unreadable, is logged with the method
                    // name, and the caller gets an empty string.
                    Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
                    result = "";
                }
                return result;
            }

            public static string Title()
            {
                // ProcessName is the executable name without its extension, not a window caption.
                return System.Diagnostics.Process.GetCurrentProcess().ProcessName;
            }

            public static string ExeName()
            {
                return AppDomain.CurrentDomain.FriendlyName;
            }

        }

        [Microsoft.VisualBasic.CompilerServices.StandardModule]
        public static class cSubs
        {
            public static void BusyMouse()
            {
            }
            public static void BusyBGMouse()
            {
            }
            public static void NormalMouse()
            {
            }
        }

}
