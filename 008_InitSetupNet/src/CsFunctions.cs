/*
 * Static helpers that take and return strings marshalled as BSTR, with int 1 for success and 0 for
 * failure. The date helpers turn dates into Windows file-time tick strings and read them back.
 * Each install check goes through GetInstallDate, which scans the 64-bit machine Uninstall
 * registry key for an entry whose display name matches and parses its InstallDate value. A result
 * of DateTime.MinValue means no entry matched, and the boolean checks turn that into false.
 */
namespace InitSetupNet
{
    
    using System.Runtime.InteropServices;
    using Microsoft.Win32;
    
    public class CsFunctions
    {
        
        /// <summary>
        /// CharSet.Auto selects the Unicode entry point. The options value 0 shows a single OK
        /// button.
        /// </summary>
        [DllImport("user32.dll", EntryPoint="MessageBox", CharSet = CharSet.Auto)]
        private static extern int MessageBox(nint hWnd, string text, string caption, int options);
        
        /// <summary>
        /// Pattern comes first here but second in Regex.Match. The result is true when any
        /// substring of input matches, so an unanchored pattern need not cover the whole input. An
        /// invalid pattern throws to the caller.
        /// </summary>
        public static bool RegexMatch([MarshalAs(UnmanagedType.BStr)] string pattern, [MarshalAs(UnmanagedType.BStr)] string input)
        {
            return System.Text.RegularExpressions.Regex.Match(input, pattern).Success;
        }

        public static int GetTimeString([MarshalAs(UnmanagedType.BStr)] out string OutPut)
        {
            // ToFileTime converts local time to UTC and counts 100-nanosecond ticks since 1601, so
            // the output is a long decimal string that GetDateTime can read back.
            OutPut = System.DateTime.Now.ToFileTime().ToString();
            return 1;
        }
        public static int SetDateTime([MarshalAs(UnmanagedType.BStr)] string DateString, [MarshalAs(UnmanagedType.BStr)] out string OutPut)
        {
            int functionReturnValue = 0;
            OutPut = null;
            try
            {
                //Format date
                if (DateString.Length == 8)
                {
                    // Non-numeric text throws here, and an out-of-range month or day throws in the
                    // DateTime constructor. Either way the catch leaves OutPut null and the return
                    // value 0.
                    int year = Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(DateString.Substring(0, 4));
                    int month = Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(DateString.Substring(4, 2));
                    int day = Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(DateString.Substring(6, 2));
                    System.DateTime datetime = new System.DateTime(year, month, day);
                    OutPut = datetime.ToFileTime().ToString();
                }
                else
                {
                    //Default value
                    OutPut = new System.DateTime(2020, 1, 1).ToFileTime().ToString();
                }
                functionReturnValue = 1;
            }
            catch (System.Exception exception) {
                System.Exception ex = exception;
            }
            return functionReturnValue;
        }

        public static int GetDateTime(long InTime, [MarshalAs(UnmanagedType.BStr)] out string OutPut)
        {
            MessageBox(System.IntPtr.Zero, "DateTime: " + InTime.ToString(), "Info", 0);
            // FromFileTime treats the ticks as UTC and returns local time, formatted with the
            // current culture's short date pattern.
            OutPut = System.DateTime.FromFileTime(InTime).ToShortDateString();
            return 1;
        }

        public static int GetInstalledAppDate([MarshalAs(UnmanagedType.BStr)] string ProgramName, bool ShowMessageBox, [MarshalAs(UnmanagedType.BStr)] out string OutPut)
        {
            int functionReturnValue = 0;
            try
            {
                // If nothing matched, OutPut is the short form of DateTime.MinValue and the return
                // value is still 1. Only a registry error gives 0, with the exception message in
                // OutPut.
                OutPut = GetInstallDate(ProgramName, ShowMessageBox).ToShortDateString();
                functionReturnValue = 1;
            }
            catch (System.Exception exception) {
                System.Exception ex = exception;
                OutPut = ex.Message;
            }
            return functionReturnValue;
        }

        public static bool GetInstalledRevit([MarshalAs(UnmanagedType.BStr)] string RevitAppName)
        {
            bool functionReturnValue = false;
            try
            {
                // True only when an entry matched and its InstallDate parsed. Both "not found" and
                // any registry error give false.
                functionReturnValue = GetInstallDate(RevitAppName, false).CompareTo(System.DateTime.MinValue) != 0;
            }
            catch (System.Exception exception) {
                System.Exception ex = exception;
                functionReturnValue = false;
            }
            return functionReturnValue;
        }


        public static bool GetInstalledAutocad([MarshalAs(UnmanagedType.BStr)] string AutocadAppName)
        {
            bool functionReturnValue = false;
            try
            {
                functionReturnValue = GetInstallDate(AutocadAppName, false).CompareTo(System.DateTime.MinValue) != 0;
            }
            catch (System.Exception exception) {
                System.Exception ex = exception;
                functionReturnValue = false;
            }
            return functionReturnValue;
        }

        private static System.DateTime GetInstallDate(string ProgramName, bool ShowMessageBox)
        {
            System.DateTime functionReturnValue = System.DateTime.MinValue;

            try
            {
                object obj;
                // The Registry64 view is read even from a 32-bit process, so the 32-bit redirected
                // Uninstall entries are not searched.
                RegistryKey key = RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry64);
                RegistryKey UninstallKey = key.OpenSubKey(@"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall");
                string[] subKeyNames = UninstallKey.GetSubKeyNames();
                // The loop does not stop at a match. When several entries share the name, the last
                // one enumerated sets the date.
                for (int i = 0; i < subKeyNames.Length; i++)
                {
                    RegistryKey regSubkey = UninstallKey.OpenSubKey(subKeyNames[i]);
                    if (regSubkey.GetValue("DisplayName") != null)
                    {
                        obj = regSubkey.GetValue("DisplayName").ToString();
                        // Whole-string comparison under the current culture that ignores case,
                        // kana type and width, so a partial name does not match.
                        if (string.Compare(obj.ToString(), ProgramName, System.Globalization.CultureInfo.CurrentCulture, System.Globalization.CompareOptions.IgnoreCase | System.Globalization.CompareOptions.IgnoreKanaType | System.Globalization.CompareOptions.IgnoreWidth) == 0)
                        {
                            // InstallDate must be exactly yyyyMMdd. A missing value or another
                            // format throws and ends the whole scan.
                            functionReturnValue = System.DateTime.ParseExact(regSubkey.GetValue("InstallDate").ToString(), "yyyyMMdd", null);
                            if (ShowMessageBox)
                            {
                                MessageBox(System.IntPtr.Zero, string.Format("{0} installé le : {1}", ProgramName, functionReturnValue.ToShortDateString()), "Info", 0);
                            }
                        }
                    }
                }
            }
            catch (System.Exception exception) {
                System.Exception ex = exception;
                // Every failure reaches callers as a plain Exception whose message is a fixed
                // prefix followed by the original message.
                throw new System.Exception("Erreur lors de la lecture du registre: \r\n\r\n" + ex.Message);
            }
            return functionReturnValue;
        }
    }
}
