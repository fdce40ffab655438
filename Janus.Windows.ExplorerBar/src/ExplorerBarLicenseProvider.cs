/*
 * Decides whether an ExplorerBar component may be created by checking, in order, a key saved in
 * the license context at runtime, then a registry value under HKEY_CLASSES_ROOT, and otherwise a
 * trial license. When GetLicense creates an ExplorerBarLicenseInfo as a trial, it builds a
 * TrialLicenseInfo, whose constructor at once reads, updates and writes back an encoded trial
 * record in the registry. That record is a string that keeps dates, a day counter and an expiry
 * flag at fixed character positions: GetNewLicenseKey writes them and GetTrialNumbers reads them
 * back. A static flag limits CheckLicense to one message per application domain.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Win32;
using Janus.Windows.ExplorerBar.Design;

namespace Janus.Windows.ExplorerBar
{
    public class ExplorerBarLicenseProvider : LicenseProvider
    {
        /// <summary>
        /// Static, so it is shared by every provider instance, and nothing ever resets it.
        /// </summary>
        private static bool licenseErrorShown = false;

        public ExplorerBarLicenseProvider()
        {
        }

        /// <summary>
        /// The first call shows the message and sets the flag, so every later call returns at once
        /// without showing anything.
        /// </summary>
        internal static void CheckLicense(Type type)
        {
            if (licenseErrorShown)
            {
                return;
            }
            new MessageForm().ShowMessage("Invalid use: please check your license agreement\n" + "Disable the message through PreferencesForm or by modifying the\n" + "setting ShowLicenseErrorMessages in the appSettings section of the\n" + "application config file (.config), setting its value to False.\n" + "Invalid use of " + type.Name);
            licenseErrorShown = true;
        }

        /// <summary>
        /// Always throws. GetLicense calls it at design time when the trial has expired and the
        /// caller allows exceptions.
        /// </summary>
        internal static void ThrowLicenseException(Type type, object instance)
        {
            throw new LicenseException(type, instance, "Invalid use: please check your license agreement." + " A valid license was required to create an instance" + " of the '" + type.FullName + "' class for designtime use.");
        }

        /// <summary>
        /// Joins the parts in the order 1, 3, 2, 4. ExplorerBarLicenseInfo.LicenseKey joins them
        /// the same way, and that is the value saved into the context at design time, so the
        /// runtime check against the saved key only matches while both joins stay identical.
        /// </summary>
        private string ClientKey
        {
            get
            {
                string s1 = ("KEY_PART1");
                string s2 = ("KEY_PART2");
                string s3 = ("KEY_PART3");
                string s4 = ("KEY_PART4");
                return s1 + s3 + s2 + s4;
            }
        }

        /// <summary>
        /// Names the CLSID subkey whose default value must equal ClientKey for a full, non-trial
        /// license.
        /// </summary>
        private string Customer
        {
            get
            {
                return ("CUSTOMER-ID-PLACEHOLDER");
            }
        }

        /// <summary>
        /// Returns null only at design time, when the trial has expired and allowExceptions is
        /// false. In every other case it returns a license info, even for an expired trial at
        /// runtime, where it only shows the one-time message.
        /// </summary>
        public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
        {
            bool designtime = (context.UsageMode == LicenseUsageMode.Designtime);

            ExplorerBarLicenseInfo licenseInfo = null;

            if (!designtime)
            {
                // A saved key that matches ClientKey gives a full license without touching the
                // registry, and it skips the whole trial block.
                string cachedKey = context.GetSavedLicenseKey(type, null);

                if (cachedKey != null && cachedKey == ClientKey)
                {
                    licenseInfo = new ExplorerBarLicenseInfo(this, type, false, designtime);
                }
            }

            // Reached at design time every time, and at runtime when no saved key matched.
            if (licenseInfo == null)
            {
                RegistryKey subKey = null;

                try
                {
                    // Any exception from opening the key is swallowed. subKey then stays null and
                    // the trial path is taken.
                    subKey = Registry.ClassesRoot.OpenSubKey("CLSID\\" + this.Customer);
                }
				catch {}

				// A full license needs the default value to be present and to compare equal to
				// ClientKey.
				if (subKey != null && subKey.GetValue("") != null && this.ClientKey.CompareTo(subKey.GetValue(""))==0)
				{
                    licenseInfo = new ExplorerBarLicenseInfo(this, type, false, designtime);
                }
                else
                {
                    // Passing true marks the info as a trial. Its constructor creates a
                    // TrialLicenseInfo, which reads and rewrites the registry trial record as a
                    // side effect.
                    licenseInfo = new ExplorerBarLicenseInfo(this, type, true, designtime);
                }

                // LicenseVersion is true only for the trial infos created just above.
                if (licenseInfo.LicenseVersion)
                {
                    if (designtime)
                    {
                        if (licenseInfo.TrialLicense.TrialExpired)
                        {
                            if (allowExceptions)
                            {
                                // The designer then refuses to create the component. With
                                // exceptions disallowed, the null result below signals the same
                                // refusal.
                                ThrowLicenseException(type, this);
                            }
                            else
                            {
                                licenseInfo = null;
                            }
                        }
                        else if (licenseInfo.TrialLicense.FirstRunningDay)
                        {
                            // The trial notice is shown at design time only on a day when the
                            // record had not yet been stamped.
                            new MessageForm().ShowMessage(licenseInfo.TrialLicense.TrialMessage);
                        }
                    }
                    else
                    {
                        // Runtime
                        if (!licenseInfo.TrialLicense.TrialUseMessageBox || licenseInfo.TrialLicense.TrialExpired)
                        {
                            // At runtime this covers both a missing trial record
                            // (TrialUseMessageBox stays false) and an expired trial. The component
                            // is still licensed, and the message appears at most once.
                            CheckLicense(type);
                        }
                    }
                }
                if (designtime && licenseInfo != null && !licenseInfo.LicenseVersion)
                {
                    context.SetSavedLicenseKey(type, licenseInfo.LicenseKey);
                }
            }
            return licenseInfo;
        }

        #region Nested Classes

        /// <summary>
        /// The License handed back by GetLicense. licenseVersion true marks a trial, and only a
        /// trial has a non-null TrialLicense.
        /// </summary>
        internal class ExplorerBarLicenseInfo : License
        {
            private ExplorerBarLicenseProvider provider;
            private Type type;
            private TrialLicenseInfo trialLicenseInfo;
            private bool designTime;
            /// <summary>
            /// Trial state is loaded from the registry record and saved back to it during
            /// construction. It starts from a 60-day allowance and today's date.
            /// </summary>
            internal class TrialLicenseInfo
            {
                private bool designTime;

                private bool showMessageBox;

                private bool expired;

                private DateTime installDate;
                private DateTime expireDate;
                private int days;
                private int numberOfTimes;

                private bool firstRunningDay = true;

                internal TrialLicenseInfo(bool designTime)
                {
                    this.designTime = designTime;
                    this.showMessageBox = false;
                    this.expired = false;

                    this.installDate = DateTime.Today;
                    this.expireDate = DateTime.Today;
                    this.days = 60;

                    // Initialize runs inside the constructor, so every trial license creation
                    // reads, and may rewrite, the registry record.
                    Initialize();
                }

                #region Private Methods

                /// <summary>
                /// Parts are joined in the same 1, 3, 2, 4 order as ClientKey. A registry value
                /// equal to this template means a record that has never been stamped.
                /// </summary>
                private string GetTrialKey()
                {
                    string v1 = ("TRIAL_K01");
                    string v2 = ("TRIAL_K02");
                    string v3 = ("TRIAL_K03");
                    string v4 = ("TRIAL_K04");
                    return v1 + v3 + v2 + v4;
                }

                internal string TrialMessage
                {
                    get
                    {
                        // Remaining counts are 60 minus days and 60 minus numberOfTimes. For
                        // example, days 5 and numberOfTimes 4 give 55 days and 56 executions.
                        string str = "For test use: this is a trial version that expires in " + (60 - days) + " days and " + (60 - numberOfTimes) + " executions." + "\r\n" + "Some features are disabled if a valid licence is not found at startup." + "\r\n" + "You can buy the components at http://www.componentvendor.example/";

                        return str;
                    }
                }

                /// <summary>
                /// Takes the characters at the given positions in order and subtracts the offset
                /// from each to get digit values. The first four form the year, the next two the
                /// month and the last two the day. With offset 99, the characters 'c' and 'l' (99
                /// and 108) give digits 0 and 9, so the month is 9. Missing parts stay 0, and an
                /// impossible date falls back to DateTime(1, 1, 1).
                /// </summary>
                private DateTime GetDateFromKey(string licenseKey, int[] indexes, int substractNumber)
                {
                    string targetString = "";
                    for (int i = 0; i < indexes.Length; i++)
                    {
                        targetString += licenseKey.Substring(indexes[i], 1);
                    }

                    char[] characters = targetString.ToCharArray();
                    for (int i = 0; i < characters.Length; i++)
                    {
                        characters[i] = (char)(characters[i] - substractNumber);
                    }

                    int y = 0;
                    try
                    {
                        int v0 = characters[0];
                        int v1 = characters[1];
                        int v2 = characters[2];
                        int v3 = characters[3];
                        y = v0 * 1000 + v1 * 100 + v2 * 10 + v3;
                    }
                    catch {}

                    int m = 0;

                    try
                    {
                        int v0 = characters[4];
                        int v1 = characters[5];
                        m = v0 * 10 + v1;
                    }
                    catch {}
                    int d = 0;
                    try
                    {
                        int v0 = characters[6];
                        int v1 = characters[7];
                        d = v0 * 10 + v1;
                    }
                    catch {}

                    try
                    {
                        return new DateTime(y, m, d);
                    }
                    catch
                    {
                        return new DateTime(1, 1, 1);
                    }
                }

                /// <summary>
                /// The inverse of GetDateFromKey. It formats the date as yyyyMMdd, adds the offset
                /// to each digit and writes the results into chars at the given positions. The same
                /// array is modified and returned. With offset 109, the digit 7 becomes char 116.
                /// </summary>
                private char[] GetDateChars(char[] chars, DateTime date, int[] indexes, int addNumber)
                {
                    string valueString = date.ToString("yyyyMMdd");
                    char[] newChars = valueString.ToCharArray();
                    int x;
                    for (x = 0; x < newChars.Length; x++)
                    {
                        int newNumber = Int32.Parse(newChars[x].ToString());
                        newChars[x] = (char)(newNumber + addNumber);
                    }
                    int q = 0;
                    for (int i = 0; i < indexes.Length; i++)
                    {
                        chars[indexes[i]] = newChars[q];
                        q++;
                    }
                    return chars;
                }

                private void Initialize()
                {
                    string trialGuid = "CLSID\\{DD75B758-7D02-11DA-A72B-0800200C9A66}";
                    RegistryKey expirationKey = null;
                    string licenseKey = GetTrialKey();

                    try
                    {
                        // Opened writable so the updated record can be stored back on the same
                        // key.
                        expirationKey = Registry.ClassesRoot.OpenSubKey(trialGuid, true);
                    }
					catch {}

                    // No record: design time starts a fresh trial with both counters at 1. Runtime
                    // only clears showMessageBox, which leaves expired false and days at the
                    // constructor's 60.
                    if (expirationKey == null)
                    {
                        if (this.designTime)
                        {
                            this.expired = false;
                            this.installDate = DateTime.Today;
                            this.expireDate = DateTime.Today;
                            this.numberOfTimes = 1;
                            this.days = 1;
                            this.firstRunningDay = true;
                            this.showMessageBox = true;
                        }
                        else
                        {
                            this.showMessageBox = false;
                        }
                    }
                    else
                    {
                        // If the default value is absent, the template is returned, so a key
                        // without a value is treated like an unstamped record.
                        licenseKey = (string)expirationKey.GetValue("", GetTrialKey());
                        if (licenseKey == null || licenseKey.Length != 36)
                        {
                            // A malformed record counts as expired. showMessageBox stays false
                            // here, so only design time rewrites it below.
                            this.expired = true;
                        }
                        else
                        {
                            // Compared case-insensitively with the template. A match means the
                            // record was never stamped, so a fresh trial starts.
                            if (String.Compare(licenseKey, GetTrialKey(), true) == 0)
                            {
                                this.expired = false;
                                this.installDate = DateTime.Today;
                                this.expireDate = DateTime.Today;
                                this.numberOfTimes = 1;
                                this.days = 1;
                                this.firstRunningDay = true;
                                this.showMessageBox = true;
                            }
                            else
                            {
                                this.GetTrialNumbers(licenseKey);
                                this.showMessageBox = true;
                            }
                        }
                    }

                    // Design time always writes. Runtime writes only when a valid record existed,
                    // because only those branches set showMessageBox. Design time also creates the
                    // key if it is missing.
                    if (this.designTime || this.showMessageBox)
                    {
                        if (expirationKey == null)
                        {
                            expirationKey = Registry.ClassesRoot.CreateSubKey(trialGuid);
                        }
                        if (expirationKey != null)
                        {
                            // A null name writes the key's default value. The new value is built
                            // from licenseKey, which is still the template when no record existed.
                            expirationKey.SetValue(null, GetNewLicenseKey(licenseKey));
                            expirationKey.Flush();
                            expirationKey.Close();
                        }
                    }
                }

                /// <summary>
                /// Stamps installDate at the first set of positions with offset 99 and today at the
                /// second set with offset 109. The tens and units of days go into positions 10 and
                /// 23 with offset 102, and 'm' or 'w' goes at position 30 for expired or not. For
                /// example, days 23 gives chars 104 and 105.
                /// </summary>
                private string GetNewLicenseKey(string licenseKey)
                {
                    char[] chars = licenseKey.ToCharArray();
                    chars = GetDateChars(chars, this.installDate, new int[] { 12, 25, 3, 8, 33, 11, 28, 5 }, 99);
                    chars = GetDateChars(chars, DateTime.Today, new int[] { 34, 22, 6, 4, 15, 29, 19, 16 }, 109);

                    int daysValues = this.days / 10;
                    int daysValue = this.days - (daysValues * 10);
                    chars[10] = (char)(daysValues + 102);
                    chars[23] = (char)(daysValue + 102);

                    if (this.expired)
                        chars[30] = 'm';
                    else
                        chars[30] = 'w';

                    return new string(chars);
                }

                /// <summary>
                /// Decodes what GetNewLicenseKey wrote. Because today is stamped at every write,
                /// expireDate here is the date of the last write, not an end date.
                /// </summary>
                private void GetTrialNumbers(string licenseKey)
                {
                    this.installDate = GetDateFromKey(licenseKey, new int[] { 12, 25, 3, 8, 33, 11, 28, 5 }, 99);
                    this.expireDate = GetDateFromKey(licenseKey, new int[] { 34, 22, 6, 4, 15, 29, 19, 16 }, 109);

                    string str = licenseKey.Substring(10, 1) + licenseKey.Substring(23, 1);
                    char[] chs = str.ToCharArray();
                    this.days = 61;
                    try
                    {
                        int m = chs[0] - 102;
                        int d = chs[1] - 102;
                        this.days = m * 10 + d;
                    }
					catch {}
                    // Any character other than 'm' at position 30 reads as not expired.
                    if (licenseKey.Substring(30, 1) == "m")
                    {
                        this.expired = true;
                    }
                    else
                    {
                        this.expired = false;
                    }

                    // True when the record was last written on an earlier day, so days grows by
                    // one per calendar day of use, not per run.
                    this.firstRunningDay = expireDate != DateTime.Today;

                    if (!this.expired)
                    {
                        TimeSpan s = DateTime.Today.Subtract(this.installDate);
                        this.numberOfTimes = 61;
                        try
                        {
                            // The result is the whole days elapsed since the install date. For
                            // example, installed 10 days ago, used on 8 earlier days, run on a new
                            // day: days becomes 9 and numberOfTimes 10, so it is not expired.
                            // Either count reaching 61 expires it.
                            this.numberOfTimes = (int)s.TotalDays;
                        }
                        catch {}

                        if (firstRunningDay)
                        {
                            this.days++;
                        }
                        if (this.days > 60 || this.numberOfTimes > 60)
                        {
                            this.expired = true;
                        }
                    }
                }

                #endregion

                #region Internal Properties

                internal bool DesignTime
                {
                    get
                    {
                        return designTime;
                    }
                }

                internal bool TrialUseMessageBox
                {
                    get
                    {
                        return showMessageBox;
                    }
                }

                internal bool TrialExpired
                {
                    get
                    {
                        return expired;
                    }
                }

                internal DateTime InstallDate
                {
                    get
                    {
                        return installDate;
                    }
                }

                internal DateTime ExpireDate
                {
                    get
                    {
                        return expireDate;
                    }
                }

                internal int AvailableDays
                {
                    get
                    {
                        return days;
                    }
                }

                internal bool FirstRunningDay
                {
                    get
                    {
                        return firstRunningDay;
                    }
                }

                /// <summary>
                /// Holds the days elapsed since installDate, as set in GetTrialNumbers, or 1 for a
                /// freshly started trial.
                /// </summary>
                internal int AvailableTimes
                {
                    get
                    {
                        return numberOfTimes;
                    }
                }

                #endregion
            }

            /// <summary>
            /// The trial argument sets licenseVersion, and a TrialLicenseInfo, with its registry
            /// side effects, is created only for trials.
            /// </summary>
            public ExplorerBarLicenseInfo(ExplorerBarLicenseProvider owner, Type type, bool trial, bool designTime)
            {
                this.provider = owner;
                this.type = type;
                this.licenseVersion = trial;
                this.designTime = designTime;
                if (trial)
                {
                    this.trialLicenseInfo = new TrialLicenseInfo(designTime);
                }
            }

            internal TrialLicenseInfo TrialLicense
            {
                get
                {
                    return trialLicenseInfo;
                }
            }

            internal bool DesignTime
            {
                get
                {
                    return designTime;
                }
            }
            /// <summary>
            /// The initializer is always overwritten by the constructor's trial argument.
            /// </summary>
            private bool licenseVersion = true;
            /// <summary>
            /// A trial returns an empty key. Otherwise it returns the same joined parts as
            /// ClientKey, which is the value GetLicense saves into a design-time context.
            /// </summary>
            public override string LicenseKey
            {
                get
                {
                    if (licenseVersion)
                    {
                        return "";
                    }
                    string s1 = ("KEY_PART1");
                    string s2 = ("KEY_PART2");
                    string s3 = ("KEY_PART3");
                    string s4 = ("KEY_PART4");
                    return s1 + s3 + s2 + s4;
                }
            }

            public override void Dispose()
            {
            }

            internal bool LicenseVersion
            {
                get
                {
                    return licenseVersion;
                }
            }
        }

        #endregion
    }
}
