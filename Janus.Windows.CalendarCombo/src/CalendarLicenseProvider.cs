/*
 * Decides whether the calendar control type is granted a License, and of what kind. At runtime a
 * key saved in the license context that equals LicenseString gives a full license at once.
 * Otherwise the default value of a ClassesRoot registry key is compared with the same string, and
 * a mismatch yields a trial license whose CalendarTrial reads, updates and writes back a trial
 * record in a second registry key while it is being constructed. Design-time full licenses have
 * their key saved into the context. encodeValue and decodeValue must share their character
 * positions and offsets, because each reads what the other writes.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using Microsoft.Win32;

namespace Janus.Windows.CalendarCombo
{
    /// <summary>
    /// Validates licenses on a per-assembly basis instead of per-component basis.
    /// </summary>
    public class CalendarLicenseProvider : LicenseProvider
    {
        #region Private Members

        /// <summary>
        /// Static, so one flag covers every provider instance. Once ThrowLicenseException(Type)
        /// sets it, later calls to that overload return at once, and its message is passed on at
        /// most once while the static field lives.
        /// </summary>
        private static bool m_displayedLicenseMissingMessage = false;

        #endregion

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="CalendarLicenseProvider"/> class.
        /// </summary>
        public CalendarLicenseProvider()
        {
        }

        #endregion

        #region LicenseProvider Members

        /// <summary>
        /// Provides a custom <see cref="License" /> object that indicates whether the specified component has a valid license.
        /// </summary>
        /// <param name="context">A <see cref="LicenseContext" /> that specifies where you can use the licensed object.</param>
        /// <param name="type">The <see cref="Type" /> of the object that is requesting the license.</param>
        /// <param name="instance">An instance of the object that is requesting the license. This parameter may be null.</param>
        /// <param name="allowExceptions">true if a <see cref="LicenseException" /> should be thrown when the component cannot be granted a license; otherwise, false.</param>
        /// <returns>
        /// A <see cref="License" />, or null when no license can be granted.
        /// </returns>
        public override System.ComponentModel.License GetLicense(System.ComponentModel.LicenseContext context, System.Type type, object instance, bool allowExceptions)
        {
            // The mode picks the path. The saved-key check runs only at runtime, design time can
            // reject or display trial text, and only design time saves a key back into the
            // context.
            bool isDesignTime = context.UsageMode == LicenseUsageMode.Designtime;

            License lic = null;

            if (isDesignTime == false) //runtime
            {
                // A null key, or one that differs from LicenseString, leaves lic null, so the
                // registry check below still runs.
                string licenseKey = context.GetSavedLicenseKey(type, null);

                if (licenseKey != null)
                {
                    if (licenseKey == LicenseString)
                    {
                        lic = new CalendarLicenseClass(this, type, false, isDesignTime);
                    }
                }
            }

            // Always reached at design time; at runtime only when no matching saved key was found.
            if (lic == null) //no saved license found
            {
                Microsoft.Win32.RegistryKey rKey1 = null;
                try
                {
                    // If the open throws, the empty catch leaves rKey1 null, which is handled like
                    // a missing key and ends in a trial license.
                    rKey1 = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(b.a(@"ᒵᓒᓌᓎᓗᓜᓎᓜᓅ") + GUID);
                }
                catch { }
                // GetValue("") reads the key's default value. The license is non-trial only when
                // that value exists and compares equal to LicenseString.
                if (rKey1 != null &&
                    rKey1.GetValue("") != null &&
                    LicenseString.CompareTo(rKey1.GetValue("")) == 0)
                {
                    lic = new CalendarLicenseClass(this, type, false, isDesignTime);
                }
                else
                {
                    // Passing trial = true makes the constructor create a CalendarTrial, which
                    // reads and may write the trial registry record right away.
                    lic = new CalendarLicenseClass(this, type, true, isDesignTime);
                }

                if (((CalendarLicenseClass)lic).Trial)
                {
                    if (isDesignTime)
                    {
                        // At design time an unlimited trial is refused. With allowExceptions the
                        // two-argument overload throws; without it the caller gets null instead of
                        // a license.
                        if (((CalendarLicenseClass)lic).TrialData.Unlimited)
                        {
                            if (allowExceptions)
                            {
                                ThrowLicenseException(type, this);
                            }
                            else
                            {
                                lic = null;
                            }
                        }
                        else if (((CalendarLicenseClass)lic).TrialData.DisplayDaysLeft)
                        {
                            //display text [days left]
                            new JNSA().a(((CalendarLicenseClass)lic).TrialData.TrialInfoStr);
                        }
                    }
                    else // runtime
                    {
                        // ProcessReg sets Expired whenever it found a trial record (or created one
                        // at design time). At runtime this branch therefore runs when no record
                        // exists or the record is marked unlimited. The one-argument overload
                        // called here does not throw; it only passes on a message once.
                        if (!((CalendarLicenseClass)lic).TrialData.Expired || ((CalendarLicenseClass)lic).TrialData.Unlimited)
                        {
                            ThrowLicenseException(type);
                        }
                    }
                }
                // Trial licenses are never saved, so a later context lookup cannot turn a trial
                // into a full license.
                if (isDesignTime && lic != null && !((CalendarLicenseClass)lic).Trial)
                {
                    //save key
                    context.SetSavedLicenseKey(type, lic.LicenseKey);
                }
            }

            return lic;
        }

        #endregion

        #region helper methods
        
        /// <summary>
        /// Always throws a LicenseException whose message includes type.FullName; used only for
        /// design-time rejection when allowExceptions is true.
        /// </summary>
        private void ThrowLicenseException(Type type, object instance)
        {
            throw new LicenseException(type, instance, b.a(@"ᒬᓘᓞᓕᓍᓗᒐᓝᒉᓐᓎᓝᒉᓍᓎᓜᓒᓐᓗᒖᓝᓒᓖᓎᒉᓕᓒᓌᓎᓗᓜᓎᒉᓏᓘᓛᒉᒐ")
                + type.FullName
                + b.a(@"ᒐᑳᑶᒽᓛᓒᓊᓕᒉᓙᓎᓛᓒᓘᓍᒉᓑᓊᓜᒉᓎᓡᓙᓒᓛᓎᓍᒗ"));
        }

        /// <summary>
        /// Builds a message around type.Name and hands it to a new JNSA through its a method, then
        /// sets the static flag so that later calls skip this step.
        /// </summary>
        internal static void ThrowLicenseException(Type type)
        {
            if (m_displayedLicenseMissingMessage)
            {
                return;
            }

            JNSA notifier = new JNSA();
            notifier.a(b.a(@"ᒽᓑᓒᓜᒉᓊᓙᓙᓕᓒᓌᓊᓝᓒᓘᓗᒉᓒᓜᒉᓞᓜᓒᓗᓐᒉᓊᓗᒉᓞᓗᓊᓞᓝᓑᓘᓛᓒᓣᓎᓍᒉᓌᓘᓙᓢᒉᓘᓏᒉᒳᓊᓗᓞᓜᒉ")
                + type.Name
                + b.a(@"ᒉᓌᓘᓗᓝᓛᓘᓕᒗ"));

            m_displayedLicenseMissingMessage = true;
        }

        /// <summary>
        /// The four pieces are joined in B, D, E, G order, not in the order they are declared.
        /// CalendarLicenseClass.LicenseKey joins the same pieces in the same order, so the key
        /// saved at design time equals this value at runtime; the two must change together.
        /// </summary>
        private string LicenseString
        {
            get
            {
                string StrB = b.a(@"ᓠᓖᓕᓔᓓᓜᓡᓏᓐ");
                string StrE = b.a(@"ᓒᓢᓝᓛᓠᓎᓍᓏᓗ");
                string StrD = b.a(@"ᓓᓑᓍᓣᓊᓋᓠᓚᓙ");
                string StrG = b.a(@"ᓔᓓᓍᓚᓕᓔᓣᓡᓗ");
                return StrB + StrD + StrE + StrG;
            }
        }

        /// <summary>
        /// Appended to a fixed prefix to form the ClassesRoot subkey whose default value GetLicense
        /// compares with LicenseString.
        /// </summary>
        private string GUID
        {
            get
            {
                return b.a(@"ᒟᒫᒛᒙᒬᒢᒞᒯᒖᒮᒙᒙᒠᒖᒝᒙᒠᒢᒖᒫᒝᒟᒢᒖᒠᒪᒞᒡᒛᒞᒫᒜᒚᒮᒞᒟ");
            }
        }

        #endregion


        /// <summary>
        /// The License object handed back to callers. m_trialData is created only for trials, so
        /// TrialData and GetDetails return null for a full license; GetLicense reads TrialData only
        /// after checking Trial.
        /// </summary>
        internal class CalendarLicenseClass : License
        {
            #region Private Members

            CalendarLicenseProvider m_owner;
            Type m_type;
            CalendarTrial m_trialData;
            bool m_trial = true;
            bool m_designTime;
            #endregion

            #region Constructor

            public CalendarLicenseClass(CalendarLicenseProvider owner, Type type, bool trial, bool designTime)
            {
                this.m_owner = owner;
                this.m_type = type;
                this.m_trial = trial;
                this.m_designTime = designTime;

                //deal with the trial
                if (trial)
                {
                    // Creating the trial object reads the registry record and may write it back,
                    // so each trial license that is built counts as a use.
                    m_trialData = new CalendarTrial(designTime);
                }
            }

            #endregion

            #region Public & Overridden License Members

            /// <summary>
            /// Gets the license key.
            /// </summary>
            public override string LicenseKey
            {
                get
                {
                    // A trial never reports the real key; together with the check in GetLicense,
                    // this keeps trial keys out of the saved context.
                    if (m_trial)
                    {
                        return b.a(@"");
                    }

                    string StrB = b.a(@"ᓠᓖᓕᓔᓓᓜᓡᓏᓐ");
                    string StrE = b.a(@"ᓒᓢᓝᓛᓠᓎᓍᓏᓗ");
                    string StrD = b.a(@"ᓓᓑᓍᓣᓊᓋᓠᓚᓙ");
                    string StrG = b.a(@"ᓔᓓᓍᓚᓕᓔᓣᓡᓗ");
                    return StrB + StrD + StrE + StrG;
                }
            }

            /// <summary>
            /// Frees up managed resources
            /// </summary>
            public override void Dispose()
            {
                //we have no managed resources to dispose.
            }

            internal bool Trial
            {
                get { return m_trial; }
            }

            internal bool DesignTime
            {
                get { return m_designTime; }
            }

            internal CalendarTrial TrialData
            {
                get { return m_trialData;}
            }

            /// <summary>
            /// Wraps the trial flag and the same CalendarTrial reference; TrialData is null when
            /// the license is not a trial.
            /// </summary>
            internal LicenseDetails GetDetails()
            {
                return new LicenseDetails(m_trial, m_trialData);
            }

            #endregion
        }


        /// <summary>
        /// What a granted licence says of itself: whether it is a trial, and the trial's state.
        /// </summary>
        internal class LicenseDetails
        {
            internal readonly bool Trial;
            internal readonly CalendarTrial TrialData;

            internal LicenseDetails(bool trial, CalendarTrial trialData)
            {
                Trial = trial;
                TrialData = trialData;
            }
        }

        /// <summary>
        /// Holds trial usage state loaded from a registry record. ProcessReg runs inside the
        /// constructor, so every property is final once construction returns. The record is a
        /// string in which positions 10 and 23 hold the run-count digits, position 30 holds the
        /// unlimited flag, and two sets of eight positions hold the digits of the first and last
        /// dates.
        /// </summary>
        internal class CalendarTrial
        {
            private bool m_trialExpired;
            private bool m_showTrialMessage;
            private bool m_unlimited;
            private DateTime m_firstTime;
            private DateTime m_lastTime;
            /// <summary>
            /// m_numTimesRun counts runs, starting at 60 until a record is read. m_numTimesDays is
            /// the whole number of days since m_firstTime. TrialInfoStr shows both as 60 minus the
            /// stored value.
            /// </summary>
            private int m_numTimesRun;
            private int m_numTimesDays;
            /// <summary>
            /// decodeValue sets this false when the stored last date is today. That suppresses both
            /// the design-time text and the run-count increment, so the count rises at most once
            /// per calendar day.
            /// </summary>
            private bool m_displayDaysLeft = true;
            internal CalendarTrial(bool designTime)
            {
                m_showTrialMessage = designTime;
                m_trialExpired = false;
                m_unlimited = false;
                m_firstTime = DateTime.Today;
                m_lastTime = DateTime.Today;
                // Stays 60 only on the runtime path with no registry key, where nothing is read or
                // written.
                m_numTimesRun = 60; //timesLeft

                ProcessReg();
            }


            /// <summary>
            /// Joined in C, B, D, E order. ProcessReg uses this value as the default when the
            /// registry value is absent, treats a stored value equal to it (ignoring case) as a
            /// fresh record, and encodeValue overwrites positions within it.
            /// </summary>
            private string RegSubKeyString()
            {
                string StrC = b.a(@"ᓠᓚᓓᓔᓝᓛᓢᓞᓗ");
                string StrD = b.a(@"ᓔᓓᓍᓡᓗᓑᓚᓓᓔ");
                string StrB = b.a(@"ᓜᓣᓊᓎᓍᓔᓕᓙᓠ");
                string StrE = b.a(@"ᓝᓣᓊᓟᓝᓙᓕᓔᓑ");
                return StrC + StrB + StrD + StrE;
            }

            internal string TrialInfoStr
            {
                get
                {
                    // Counts shown are 60 minus the stored values. For example, 5 runs and 3 days
                    // give 55 and 57.
                    return b.a(@"ᓂᓘᓞᒉᓑᓊᓟᓎᒉ") + (60 - m_numTimesRun)
                         + b.a(@"ᒉᓞᓜᓊᓐᓎᒉᓍᓊᓢᓜᒉᓘᓛᒉ") + (60 - m_numTimesDays)
                         + b.a(@"ᒉᓌᓊᓕᓎᓗᓍᓊᓛᒉᓍᓊᓢᓜᒉᓕᓎᓏᓝᒉᓝᓘᒉᓝᓎᓜᓝᒉᓝᓑᓎᒉᓌᓘᓗᓝᓛᓘᓕᒗ");
                }
            }

            /// <summary>
            /// Gets a value indicating whether this <see cref="CalendarTrial"/> is unlimited.
            /// </summary>
            /// <value><c>true</c> if unlimited; otherwise, <c>false</c>.</value>
            internal bool Unlimited
            {
                get { return m_unlimited; }
            }
            /// <summary>
            /// Gets a value indicating whether this <see cref="CalendarTrial"/> is expired.
            /// </summary>
            /// <value><c>true</c> if expired; otherwise, <c>false</c>.</value>
            internal bool Expired
            {
                get { return m_trialExpired; }
            }
            /// <summary>
            /// Gets a value indicating whether [display days left].
            /// </summary>
            /// <value><c>true</c> if [display days left]; otherwise, <c>false</c>.</value>
            internal bool DisplayDaysLeft
            {
                get { return m_displayDaysLeft; }
            }
            /// <summary>
            /// Gets the first time.
            /// </summary>
            /// <value>The first time.</value>
            internal DateTime FirstTime
            {
                get { return m_firstTime; }
            }
            /// <summary>
            /// Gets the last TIME.
            /// </summary>
            /// <value>The last TIME.</value>
            internal DateTime LastTime
            {
                get { return m_lastTime; }
            }
            /// <summary>
            /// Gets the times left.
            /// </summary>
            /// <value>The times left.</value>
            internal int TimesLeft
            {
                get { return m_numTimesRun; }
            }
            internal bool ShowTrialMessage
            {
                get { return m_showTrialMessage; }
            }
            /// <summary>
            /// Gets the days left.
            /// </summary>
            /// <value>The days left.</value>
            internal int DaysLeft
            {
                get { return m_numTimesDays; }
            }

            private void decodeValue(string nbr)
            {
                // Both dates use the same position tables and offsets as encodeValue, so changing
                // one side alone corrupts every stored record. The run count is the character at
                // 10 as the tens digit and the character at 23 as the units digit, each minus 102.
                // For example, characters with codes 102 and 109 give 0 and 7, so the count is 7.
                m_firstTime = DecodeDate(nbr, new int[] { 12, 25, 3, 8, 33, 11, 28, 5 }, 99);
                m_lastTime = DecodeDate(nbr, new int[] { 34, 22, 6, 4, 15, 29, 19, 16 }, 109);
                string number = nbr.Substring(10, 1) + nbr.Substring(23, 1);
                char[] RealVal = number.ToCharArray();

                // 61 is kept if the two digits cannot be read. Being above 60, it makes the check
                // below mark the trial unlimited.
                m_numTimesRun = 61;
                try
                {
                    int first = RealVal[0] - 102;
                    int last = RealVal[1] - 102;
                    m_numTimesRun = ((first * 10) + last);
                }
                catch
                { }


                // Any character at position 30 other than this marker makes the trial unlimited.
                // Once unlimited, the counters below are not recomputed.
                if (nbr.Substring(30, 1) == b.a(@"ᓠ"))
                {
                    m_unlimited = false;
                }
                else
                {
                    m_unlimited = true;
                }


                // A record last written today counts as the same day.
                m_displayDaysLeft = (m_lastTime != DateTime.Today);

                // Both dates are at midnight, so TotalDays is a whole number. Example: a first
                // date 10 days ago gives 10. A run count of 60 becomes 61 on a new day and then
                // exceeds 60, so the trial becomes unlimited.
                if (!m_unlimited)
                {
                    //calc times left
                    TimeSpan ts = DateTime.Today.Subtract(m_firstTime);
                    // Kept only if the cast below fails; 61 is over the limit, so the trial would
                    // then be marked unlimited.
                    m_numTimesDays = 61;
                    try
                    {
                        m_numTimesDays = (int)ts.TotalDays;
                    }
                    catch
                    { }

                    //adjust m_numTimesRun to account for the fact that today is a day
                    if (m_displayDaysLeft)
                    {
                        m_numTimesRun++;
                    }

                    //did the time elapse?
                    if (m_numTimesRun > 60 || m_numTimesDays > 60)
                    {
                        m_unlimited = true;
                    }
                }

            }


            /// <summary>
            /// Writes into a copy of nbr: the first date, today's date as the last date, the run
            /// count and the flag. Stamping today as the last date is what makes a second read on
            /// the same day see m_lastTime == Today. The tens digit of the count goes to position
            /// 10 and the units digit to 23, each plus 102. For example, 17 gives characters with
            /// codes 103 and 109. Only counts from 0 to 99 survive the round trip, and nbr must
            /// reach index 34.
            /// </summary>
            private string encodeValue(string nbr)
            {
                char[] RealVal = nbr.ToCharArray();
                RealVal = FillTheNbr(RealVal, m_firstTime, new int[] { 12, 25, 3, 8, 33, 11, 28, 5 }, 99);
                RealVal = FillTheNbr(RealVal, DateTime.Today, new int[] { 34, 22, 6, 4, 15, 29, 19, 16 }, 109);

                int hundreds = m_numTimesRun / 10;
                int dozens = m_numTimesRun - (hundreds * 10);
                RealVal[10] = (char)(hundreds + 102);
                RealVal[23] = (char)(dozens + 102);

                if (m_unlimited)
                {
                    RealVal[30] = 'm';
                }
                else
                {
                    RealVal[30] = 'w';
                }

                return (new string(RealVal));
            }

            /// <summary>
            /// Takes the eight characters at the given positions and subtracts add from each to get
            /// digit values d0 to d7. These give year d0*1000+d1*100+d2*10+d3, month d4*10+d5 and
            /// day d6*10+d7.
            /// </summary>
            private DateTime DecodeDate(string source, int[] possitions, int add)
            {
                string date = b.a(@"");
                int i;
                for (i = 0; i < possitions.Length; i++)
                {
                    date += (source.Substring(possitions[i], 1));
                }

                char[] chArray = date.ToCharArray();
                for (i = 0; i < chArray.Length; i++)
                {
                    chArray[i] = (char)(chArray[i] - add);
                }

                int year = 0;
                try
                {
                    int C1 = chArray[0];
                    int C2 = chArray[1];
                    int C3 = chArray[2];
                    int C4 = chArray[3];
                    year = (C1 * 1000) + (C2 * 100) + (C3 * 10) + C4;
                }
                catch
                { }

                int Month = 0;
                try
                {
                    int C5 = chArray[4];
                    int C6 = chArray[5];
                    Month = (C5 * 10) + C6;
                }
                catch
                { }

                int Day = 0;
                try
                {
                    int C7 = chArray[6];
                    int C8 = chArray[7];
                    Day = (C7 * 10) + C8;
                }
                catch
                { }

                try
                {
                    return new DateTime(year, Month, Day);
                }
                catch
                {
                    // If the digits do not form a valid date, the result is year 1, month 1, day
                    // 1. Counting days from that date gives far more than 60, so decodeValue then
                    // marks a limited trial unlimited.
                    return new DateTime(1, 1, 1);
                }

                
            }

            /// <summary>
            /// The inverse of DecodeDate. It formats the date as yyyyMMdd, adds add to each digit,
            /// and stores the eight characters at the given positions in order. It changes
            /// destination in place and also returns it.
            /// </summary>
            private char[] FillTheNbr(char[] destination, DateTime date, int[] possitions, int add)
            {
                string day = date.ToString("yyyyMMdd");
                char[] chArray = day.ToCharArray();
                int i;
                int txtNbr;
                for (i = 0; i < chArray.Length; i++)
                {
                    txtNbr = int.Parse(chArray[i].ToString());
                    chArray[i] = (char)(txtNbr + add);
                }
                int cont = 0;
                for (int a = 0; a < possitions.Length; a++)
                {
                    destination[possitions[a]] = chArray[cont];
                    cont++;
                }

                return destination;
            }

            /// <summary>
            /// The key is opened for writing. If it is missing at design time, a fresh trial starts
            /// with counts of 1; if it is missing at runtime, nothing is read or written and
            /// Expired stays false. If the key exists, a value of the wrong length is unlimited, a
            /// value equal to the template starts fresh, and anything else is decoded.
            /// </summary>
            private void ProcessReg()
            {
                string StrA = b.a(@"ᒢᒚᒮᒬᒙᒛᒫᒟᒖᒡᒬᒪᒯᒖᒝᒟᓎᒛᒖᒡᒪᒞᒚᒖᒯᒞᒠᒭᒠᒮᒟᒜᒭᒮᒟᒫ");
                Microsoft.Win32.RegistryKey rKey1 = null;
                string enteredKey = RegSubKeyString();
                try
                {
                    rKey1 = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(b.a(@"ᒵᓒᓌᓎᓗᓜᓎᓜᓅ") + StrA, true);
                }
                catch { }

                if (rKey1 == null)
                {
                    if (m_showTrialMessage)
                    {
                        m_unlimited = false;
                        m_firstTime = DateTime.Today;
                        m_lastTime = DateTime.Today;
                        m_numTimesRun = 1;
                        m_numTimesDays = 1;
                        m_displayDaysLeft = true;
                        //Elapse time is still valid
                        m_trialExpired = true;
                    }
                    else
                    {
                        m_trialExpired = false;
                    }
                }
                else
                {
                    // A key with no default value returns the template, so it is handled like an
                    // unused record.
                    enteredKey = (string)rKey1.GetValue("", RegSubKeyString());

                    if (enteredKey == null || enteredKey.Length != 36)
                    {
                        m_unlimited = true;
                    }
                    else
                    {
                        if (String.Compare(enteredKey, RegSubKeyString(), true) == 0)
                        {
                            m_unlimited = false;
                            m_firstTime = DateTime.Today;
                            m_lastTime = DateTime.Today;
                            m_numTimesRun = 1;
                            m_numTimesDays = 1;
                            m_displayDaysLeft = true;
                            //Elapse time is still valid
                            m_trialExpired = true;
                        }
                        else
                        {
                            decodeValue(enteredKey);
                            m_trialExpired = true;
                        }
                    }
                }

                //save the switch and values (if needed)
                if (m_showTrialMessage || m_trialExpired)
                {
                    // Reached at design time, or whenever a record was found. When the key was
                    // missing, enteredKey still holds the template assigned before the open, and
                    // encodeValue fills that template.
                    if (rKey1 == null)
                    {
                        rKey1 = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(b.a(@"ᒵᓒᓌᓎᓗᓜᓎᓜᓅ") + StrA);
                    }

                    if (rKey1 != null)
                    {
                        // Writing null sets the key's default value, the same value read above
                        // through GetValue.
                        rKey1.SetValue(null, encodeValue(enteredKey));
                        rKey1.Flush();
                        rKey1.Close();
                    }
                }
            }
        }
    }
}
