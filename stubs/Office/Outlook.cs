// Stand-in for Microsoft Outlook, reached through its interop types (Microsoft.Office.Interop.Outlook) and
// through CreateObject("Outlook.Application"). There is no Outlook here: each folder is a directory under the
// user's application-data folder (Outlook/<folder>), each item an XML file named by its EntryID, so an item
// saved is found again by the next run. Only the members the program calls are here.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlDefaultFolders { olFolderCalendar = 9, olFolderContacts = 10, olFolderTasks = 13 }
    public enum OlItemType { olMailItem = 0, olAppointmentItem = 1, olContactItem = 2, olTaskItem = 3 }
    public enum OlUserPropertyType { olText = 1, olNumber = 3 }
    public enum OlRecurrenceType { olRecursDaily = 0, olRecursWeekly = 1, olRecursMonthly = 2, olRecursMonthNth = 3, olRecursYearly = 5, olRecursYearNth = 6 }
    public enum OlSensitivity { olNormal = 0, olPrivate = 2 }
    public enum OlImportance { olImportanceLow = 0, olImportanceNormal = 1, olImportanceHigh = 2 }
    [Flags] public enum OlDaysOfWeek { olSunday = 1, olMonday = 2, olTuesday = 4, olWednesday = 8, olThursday = 16, olFriday = 32, olSaturday = 64 }
    public enum OlInspectorClose { olSave = 0, olDiscard = 1 }
    public enum OlSaveAsType { olMSG = 3 }

    [ProgId("Outlook.Application")]
    public class Application
    {
        // The folder tree lives here; one tree per user.
        internal static string Root => Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Outlook");
        internal static string FolderDir(string name) { var d = Path.Combine(Root, name); Directory.CreateDirectory(d); return d; }

        public string Name => "Outlook";
        // No explorer window is ever open.
        public object ActiveWindow() => null;

        public NameSpace GetNamespace(string type) => new NameSpace();

        public object CreateItem(OlItemType itemType)
        {
            switch (itemType)
            {
                case OlItemType.olAppointmentItem: return new AppointmentItem();
                case OlItemType.olContactItem: return new ContactItem();
                case OlItemType.olTaskItem: return new TaskItem();
                default: return new MailItemClass();
            }
        }
    }

    public class NameSpace
    {
        public MAPIFolder GetDefaultFolder(OlDefaultFolders folder)
        {
            switch (folder)
            {
                case OlDefaultFolders.olFolderCalendar: return new MAPIFolder(Application.FolderDir("Calendar"));
                case OlDefaultFolders.olFolderTasks: return new MAPIFolder(Application.FolderDir("Tasks"));
                default: return new MAPIFolder(Application.FolderDir("Contacts"));
            }
        }

        public object GetItemFromID(string entryID, object entryIDStore = null)
        {
            // An empty ID names no item: the sync asks for one when the folder is empty and skips what is not an item.
            if (string.IsNullOrEmpty(entryID)) return null;
            if (Directory.Exists(Application.Root))
                foreach (var f in Directory.GetFiles(Application.Root, entryID + ".xml", SearchOption.AllDirectories))
                    return OutlookItem.Load(f);
            throw new COMException("The item could not be found.");
        }
    }

    public class MAPIFolder
    {
        internal readonly string Dir;
        internal MAPIFolder(string dir) { Dir = dir; Directory.CreateDirectory(dir); }
        public string Name => Path.GetFileName(Dir);
        // In the order the items were made (their own CreationTime, which a save keeps), as Outlook keeps them.
        public Items Items => new Items(this, Directory.GetFiles(Dir, "*.xml").Select(OutlookItem.Load).OrderBy(i => i.CreationTime).ThenBy(i => i.EntryID).ToList());
        public Folders Folders => new Folders(this);
    }

    public class Folders
    {
        private readonly List<MAPIFolder> list;
        internal Folders(MAPIFolder parent) { list = Directory.GetDirectories(parent.Dir).OrderBy(d => d).Select(d => new MAPIFolder(d)).ToList(); }
        public int Count => list.Count;
        // 1-based, as in Outlook.
        public MAPIFolder this[object index] => index is string s ? list.First(f => string.Equals(f.Name, s, StringComparison.OrdinalIgnoreCase)) : list[Convert.ToInt32(index) - 1];
    }

    public class Items
    {
        private readonly MAPIFolder folder;
        private List<OutlookItem> list;
        private int cursor;
        internal Items(MAPIFolder folder, List<OutlookItem> list) { this.folder = folder; this.list = list; }

        public int Count => list.Count;
        /// <summary>
        /// The flag is stored but nothing here reads it, so recurring appointments are never
        /// expanded into their occurrences, unlike Outlook, where a collection sorted by Start with
        /// this flag set yields each occurrence as its own item.
        /// </summary>
        public bool IncludeRecurrences { get; set; }
        // 1-based index, or the subject of the item.
        public object this[object index] => index is string s ? list.FirstOrDefault(i => i.Get("Subject") as string == s) : list[Convert.ToInt32(index) - 1];

        public void Sort(string property, object descending = null)
        {
            var name = property.Trim('[', ']', ' ');
            var sorted = list.OrderBy(i => i.Get(name) as IComparable).ToList();
            if (descending is bool d && d) sorted.Reverse();
            list = sorted;
        }

        public Items Restrict(string filter) => new Items(folder, list.Where(i => Matches(i, filter)).ToList());

        public object Find(string filter) { cursor = 0; return FindNext(filter); }
        private string lastFilter;
        public object FindNext(string filter = null)
        {
            lastFilter = filter ?? lastFilter;
            while (cursor < list.Count) { var i = list[cursor++]; if (Matches(i, lastFilter)) return i; }
            return null;
        }

        public object GetFirst() { cursor = 0; return GetNext(); }
        public object GetNext() => cursor < list.Count ? list[cursor++] : null;

        public void Remove(int index) { list[index - 1].Delete(); list.RemoveAt(index - 1); }

        // A filter is one or more "[Property] op value" terms joined by AND; the value in '' or "".
        private static readonly Regex Term = new Regex(@"\[(?<n>[^\]]+)\]\s*(?<op><>|<=|>=|=|<|>)\s*(?:'(?<v>[^']*)'|""(?<v>[^""]*)""|(?<v>\S+))", RegexOptions.Compiled);
        /// <summary>
        /// Only AND joins terms here, while Outlook also takes OR and NOT: in this stub a part
        /// holding OR or NOT is not rejected, the word is passed over and only the first term in
        /// that part is tested.
        /// </summary>
        internal static bool Matches(OutlookItem item, string filter)
        {
            foreach (var part in Regex.Split(filter, @"\s+AND\s+", RegexOptions.IgnoreCase))
            {
                var m = Term.Match(part);
                if (!m.Success) throw new COMException("Cannot parse condition. Error at \"" + part + "\".");
                var value = item.Get(m.Groups["n"].Value);
                if (value == null) { var p = item.UserProperties.Find(m.Groups["n"].Value); value = p?.Value; }
                int c = Compare(value, m.Groups["v"].Value);
                bool ok;
                switch (m.Groups["op"].Value)
                {
                    case "=": ok = c == 0; break;
                    case "<>": ok = c != 0; break;
                    case "<": ok = c < 0; break;
                    case ">": ok = c > 0; break;
                    case "<=": ok = c <= 0; break;
                    default: ok = c >= 0; break;
                }
                if (!ok) return false;
            }
            return true;
        }

        private static int Compare(object value, string text)
        {
            if (value == null) return text.Length == 0 ? 0 : -1;
            if (value is DateTime d && DateTime.TryParse(text, out var t)) return d.CompareTo(t);
            if (value is IConvertible && !(value is string) && double.TryParse(text, NumberStyles.Any, CultureInfo.InvariantCulture, out var n))
                return Convert.ToDouble(value, CultureInfo.InvariantCulture).CompareTo(n);
            return string.Compare(Convert.ToString(value, CultureInfo.InvariantCulture), text, StringComparison.OrdinalIgnoreCase);
        }
    }

    public class UserProperty
    {
        internal string Name;
        internal OlUserPropertyType Type;
        public object Value { get; set; }
    }

    public class UserProperties
    {
        internal readonly List<UserProperty> List = new List<UserProperty>();
        public UserProperty Find(string name, object custom = null) => List.FirstOrDefault(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase));
        public UserProperty this[object index] => index is string s ? Find(s) : List[Convert.ToInt32(index) - 1];
        public UserProperty Add(string name, OlUserPropertyType type, object addToFolderFields = null, object displayFormat = null)
        {
            var p = new UserProperty { Name = name, Type = type, Value = type == OlUserPropertyType.olNumber ? (object)0.0 : "" };
            List.Add(p);
            return p;
        }
    }

    public class Attachment
    {
        internal string PathName, DisplayName;
    }

    public class Attachments
    {
        internal readonly List<Attachment> List = new List<Attachment>();
        public Attachment Add(object source, object type = null, object position = null, object displayName = null)
        {
            var path = Convert.ToString(source);
            if (!File.Exists(path)) throw new COMException("Cannot find this file. Verify the path and file name are correct.");
            // Only the path and display name are kept, not the file's content, unlike Outlook,
            // which copies the file into the item when it is added.
            var a = new Attachment { PathName = path, DisplayName = displayName as string ?? Path.GetFileName(path) };
            List.Add(a);
            return a;
        }
    }

    public class RecurrencePattern
    {
        private readonly AppointmentItem owner;
        internal RecurrencePattern(AppointmentItem owner) { this.owner = owner; }
        private object G(string n) => owner.Get("Recurrence." + n);
        private void S(string n, object v) => owner.Set("Recurrence." + n, v);
        public OlRecurrenceType RecurrenceType { get => (OlRecurrenceType)Convert.ToInt32(G("RecurrenceType") ?? 0); set => S("RecurrenceType", (int)value); }
        public OlDaysOfWeek DayOfWeekMask { get => (OlDaysOfWeek)Convert.ToInt32(G("DayOfWeekMask") ?? 0); set => S("DayOfWeekMask", (int)value); }
        public int Interval { get => Convert.ToInt32(G("Interval") ?? 1); set => S("Interval", value); }
        public int DayOfMonth { get => Convert.ToInt32(G("DayOfMonth") ?? 0); set => S("DayOfMonth", value); }
        public int MonthOfYear { get => Convert.ToInt32(G("MonthOfYear") ?? 0); set => S("MonthOfYear", value); }
        public int Instance { get => Convert.ToInt32(G("Instance") ?? 0); set => S("Instance", value); }
        public DateTime PatternStartDate { get => (DateTime)(G("PatternStartDate") ?? owner.Start.Date); set => S("PatternStartDate", value); }
        public DateTime PatternEndDate { get => (DateTime)(G("PatternEndDate") ?? new DateTime(4501, 1, 1)); set { S("PatternEndDate", value); S("NoEndDate", false); } }
        public bool NoEndDate { get => (bool)(G("NoEndDate") ?? true); set => S("NoEndDate", value); }
        /// <summary>
        /// Setting a count does not work out PatternEndDate, nor does setting an end date work out
        /// Occurrences, whereas Outlook keeps the two in step.
        /// </summary>
        public int Occurrences { get => Convert.ToInt32(G("Occurrences") ?? 0); set { S("Occurrences", value); S("NoEndDate", false); } }
    }

    /// <summary>What every item kind shares: its properties, kept by name, and its file.</summary>
    public abstract class OutlookItem
    {
        private readonly Dictionary<string, object> props = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        private string file;
        protected abstract string DefaultFolder { get; }

        protected OutlookItem(string messageClass)
        {
            // The ID is given as soon as the item is made, so an unsaved item already has one,
            // whereas Outlook gives an item its EntryID only when it is first saved.
            Set("EntryID", Guid.NewGuid().ToString("N").ToUpperInvariant());
            Set("MessageClass", messageClass);
            Set("CreationTime", DateTime.Now);
        }

        internal object Get(string name) => props.TryGetValue(name, out var v) ? v : null;
        internal void Set(string name, object value) => props[name] = value;
        protected string S(string name) => (Get(name) as string) ?? "";

        public string EntryID => (string)Get("EntryID");
        public string MessageClass { get => S("MessageClass"); set => Set("MessageClass", value); }
        public string Subject { get => S("Subject"); set => Set("Subject", value); }
        public string Body { get => S("Body"); set => Set("Body", value); }
        public string Categories { get => S("Categories"); set => Set("Categories", value); }
        public DateTime CreationTime => (DateTime)Get("CreationTime");
        public DateTime LastModificationTime => (DateTime)(Get("LastModificationTime") ?? Get("CreationTime"));
        public UserProperties UserProperties { get; } = new UserProperties();

        /// <summary>Writes the item into its folder (the default folder of its kind when new).</summary>
        public void Save()
        {
            Set("LastModificationTime", DateTime.Now);
            if (file == null) file = Path.Combine(Application.FolderDir(DefaultFolder), EntryID + ".xml");
            Write(file);
        }

        public void Delete()
        {
            // The file is removed outright, unlike Outlook, which moves a deleted item to Deleted
            // Items.
            if (file != null && File.Exists(file)) File.Delete(file);
            file = null;
        }

        public void Close(OlInspectorClose saveMode) { if (saveMode == OlInspectorClose.olSave) Save(); }

        internal void Write(string path)
        {
            var x = new XElement("item", new XAttribute("type", GetType().Name),
                props.Where(p => p.Value != null && !(p.Value is DBNull)).Select(p => new XElement("p", new XAttribute("n", p.Key), new XAttribute("t", p.Value.GetType().FullName), ToText(p.Value))),
                UserProperties.List.Select(u => new XElement("u", new XAttribute("n", u.Name), new XAttribute("k", (int)u.Type), new XAttribute("t", OrEmpty(u.Value).GetType().FullName), ToText(OrEmpty(u.Value)))));
            WriteExtra(x);
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(path)));
            x.Save(path);
        }
        protected virtual void WriteExtra(XElement x) { }
        protected virtual void ReadExtra(XElement x) { }

        private static object OrEmpty(object v) => v == null || v is DBNull ? "" : v;
        private static string ToText(object v) => v is DateTime d ? d.ToString("o") : Convert.ToString(v, CultureInfo.InvariantCulture);
        private static object FromText(string type, string text) =>
            type == typeof(DateTime).FullName ? DateTime.Parse(text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind) : Convert.ChangeType(text, Type.GetType(type), CultureInfo.InvariantCulture);

        internal static OutlookItem Load(string path)
        {
            var x = XElement.Load(path);
            OutlookItem item;
            switch ((string)x.Attribute("type"))
            {
                case nameof(ContactItem): item = new ContactItem(); break;
                case nameof(AppointmentItem): item = new AppointmentItem(); break;
                case nameof(TaskItem): item = new TaskItem(); break;
                default: item = new MailItemClass(); break;
            }
            foreach (var p in x.Elements("p")) item.Set((string)p.Attribute("n"), FromText((string)p.Attribute("t"), p.Value));
            foreach (var u in x.Elements("u"))
                item.UserProperties.List.Add(new UserProperty { Name = (string)u.Attribute("n"), Type = (OlUserPropertyType)(int)u.Attribute("k"), Value = FromText((string)u.Attribute("t"), u.Value) });
            item.ReadExtra(x);
            item.file = path;
            return item;
        }
    }

    public class ContactItem : OutlookItem
    {
        public ContactItem() : base("IPM.Contact") { }
        protected override string DefaultFolder => "Contacts";
        public string FileAs { get => S("FileAs"); set => Set("FileAs", value); }
        public string FirstName { get => S("FirstName"); set => Set("FirstName", value); }
        public string LastName { get => S("LastName"); set => Set("LastName", value); }
        public string Title { get => S("Title"); set => Set("Title", value); }
        public string Suffix { get => S("Suffix"); set => Set("Suffix", value); }
        public string JobTitle { get => S("JobTitle"); set => Set("JobTitle", value); }
        public string CompanyName { get => S("CompanyName"); set => Set("CompanyName", value); }
        public string WebPage { get => S("WebPage"); set => Set("WebPage", value); }
        public string Email1Address { get => S("Email1Address"); set => Set("Email1Address", value); }
        public string Email2Address { get => S("Email2Address"); set => Set("Email2Address", value); }
        public string Email3Address { get => S("Email3Address"); set => Set("Email3Address", value); }
        public string AssistantTelephoneNumber { get => S("AssistantTelephoneNumber"); set => Set("AssistantTelephoneNumber", value); }
        public string BusinessTelephoneNumber { get => S("BusinessTelephoneNumber"); set => Set("BusinessTelephoneNumber", value); }
        public string Business2TelephoneNumber { get => S("Business2TelephoneNumber"); set => Set("Business2TelephoneNumber", value); }
        public string BusinessFaxNumber { get => S("BusinessFaxNumber"); set => Set("BusinessFaxNumber", value); }
        public string CallbackTelephoneNumber { get => S("CallbackTelephoneNumber"); set => Set("CallbackTelephoneNumber", value); }
        public string CarTelephoneNumber { get => S("CarTelephoneNumber"); set => Set("CarTelephoneNumber", value); }
        public string CompanyMainTelephoneNumber { get => S("CompanyMainTelephoneNumber"); set => Set("CompanyMainTelephoneNumber", value); }
        public string HomeTelephoneNumber { get => S("HomeTelephoneNumber"); set => Set("HomeTelephoneNumber", value); }
        public string Home2TelephoneNumber { get => S("Home2TelephoneNumber"); set => Set("Home2TelephoneNumber", value); }
        public string HomeFaxNumber { get => S("HomeFaxNumber"); set => Set("HomeFaxNumber", value); }
        public string ISDNNumber { get => S("ISDNNumber"); set => Set("ISDNNumber", value); }
        public string MobileTelephoneNumber { get => S("MobileTelephoneNumber"); set => Set("MobileTelephoneNumber", value); }
        public string OtherTelephoneNumber { get => S("OtherTelephoneNumber"); set => Set("OtherTelephoneNumber", value); }
        public string OtherFaxNumber { get => S("OtherFaxNumber"); set => Set("OtherFaxNumber", value); }
        public string PagerNumber { get => S("PagerNumber"); set => Set("PagerNumber", value); }
        public string PrimaryTelephoneNumber { get => S("PrimaryTelephoneNumber"); set => Set("PrimaryTelephoneNumber", value); }
        public string RadioTelephoneNumber { get => S("RadioTelephoneNumber"); set => Set("RadioTelephoneNumber", value); }
        public string TelexNumber { get => S("TelexNumber"); set => Set("TelexNumber", value); }
        public string TTYTDDTelephoneNumber { get => S("TTYTDDTelephoneNumber"); set => Set("TTYTDDTelephoneNumber", value); }
        public string BusinessAddressStreet { get => S("BusinessAddressStreet"); set => Set("BusinessAddressStreet", value); }
        public string BusinessAddressCity { get => S("BusinessAddressCity"); set => Set("BusinessAddressCity", value); }
        public string BusinessAddressState { get => S("BusinessAddressState"); set => Set("BusinessAddressState", value); }
        public string BusinessAddressPostalCode { get => S("BusinessAddressPostalCode"); set => Set("BusinessAddressPostalCode", value); }
        public string HomeAddressStreet { get => S("HomeAddressStreet"); set => Set("HomeAddressStreet", value); }
        public string HomeAddressCity { get => S("HomeAddressCity"); set => Set("HomeAddressCity", value); }
        public string HomeAddressState { get => S("HomeAddressState"); set => Set("HomeAddressState", value); }
        public string HomeAddressPostalCode { get => S("HomeAddressPostalCode"); set => Set("HomeAddressPostalCode", value); }
        public string MailingAddressStreet { get => S("MailingAddressStreet"); set => Set("MailingAddressStreet", value); }
        public string MailingAddressCity { get => S("MailingAddressCity"); set => Set("MailingAddressCity", value); }
        public string MailingAddressState { get => S("MailingAddressState"); set => Set("MailingAddressState", value); }
        public string MailingAddressPostalCode { get => S("MailingAddressPostalCode"); set => Set("MailingAddressPostalCode", value); }
        public string OtherAddressStreet { get => S("OtherAddressStreet"); set => Set("OtherAddressStreet", value); }
        public string OtherAddressCity { get => S("OtherAddressCity"); set => Set("OtherAddressCity", value); }
        public string OtherAddressState { get => S("OtherAddressState"); set => Set("OtherAddressState", value); }
        public string OtherAddressPostalCode { get => S("OtherAddressPostalCode"); set => Set("OtherAddressPostalCode", value); }
        // The whole address as Outlook shows it: street, then city, state and postal code.
        public string BusinessAddress => Address("Business");
        public string HomeAddress => Address("Home");
        public string MailingAddress => Address("Mailing");
        public string OtherAddress => Address("Other");
        private string Address(string kind) => string.Join("\r\n", new[] { S(kind + "AddressStreet"), (S(kind + "AddressCity") + " " + S(kind + "AddressState") + " " + S(kind + "AddressPostalCode")).Trim() }.Where(s => s != ""));
    }

    public class AppointmentItem : OutlookItem
    {
        public AppointmentItem() : base("IPM.Appointment") { }
        protected override string DefaultFolder => "Calendar";
        /// <summary>
        /// Setting Start leaves a stored End where it was, so the duration changes, whereas Outlook
        /// moves End along with Start and keeps the duration.
        /// </summary>
        public DateTime Start { get => (DateTime)(Get("Start") ?? DateTime.Today); set => Set("Start", value); }
        public DateTime End { get => (DateTime)(Get("End") ?? Start.AddMinutes(30)); set => Set("End", value); }
        public int Duration { get => (int)(End - Start).TotalMinutes; set => End = Start.AddMinutes(value); }
        public OlImportance Importance { get => (OlImportance)Convert.ToInt32(Get("Importance") ?? 1); set => Set("Importance", (int)value); }
        public bool ReminderSet { get => (bool)(Get("ReminderSet") ?? false); set => Set("ReminderSet", value); }
        public int ReminderMinutesBeforeStart { get => Convert.ToInt32(Get("ReminderMinutesBeforeStart") ?? 15); set => Set("ReminderMinutesBeforeStart", value); }
        public bool IsRecurring => (bool)(Get("IsRecurring") ?? false);
        public RecurrencePattern GetRecurrencePattern() { Set("IsRecurring", true); return new RecurrencePattern(this); }
    }

    public class TaskItem : OutlookItem
    {
        public TaskItem() : base("IPM.Task") { }
        protected override string DefaultFolder => "Tasks";
        public DateTime DueDate { get => (DateTime)(Get("DueDate") ?? new DateTime(4501, 1, 1)); set => Set("DueDate", value); }
        public bool Complete { get => (bool)(Get("Complete") ?? false); set => Set("Complete", value); }
        public bool ReminderSet { get => (bool)(Get("ReminderSet") ?? false); set => Set("ReminderSet", value); }
        public DateTime ReminderTime { get => (DateTime)(Get("ReminderTime") ?? new DateTime(4501, 1, 1)); set => Set("ReminderTime", value); }
        public OlImportance Importance { get => (OlImportance)Convert.ToInt32(Get("Importance") ?? 1); set => Set("Importance", (int)value); }
        public OlSensitivity Sensitivity { get => (OlSensitivity)Convert.ToInt32(Get("Sensitivity") ?? 0); set => Set("Sensitivity", (int)value); }
    }

    public delegate void ItemEvents_10_SendEventHandler(ref bool Cancel);

    // MailItem is an interface over the item's methods (_MailItem) that adds the Send event, so a WithEvents
    // MailItem handles Send; the Send method is called through _MailItem.
    public interface _MailItem
    {
        string To { get; set; }
        string CC { get; set; }
        string BCC { get; set; }
        string Subject { get; set; }
        string Body { get; set; }
        Attachments Attachments { get; }
        void Display(object Modal = null);
        void Send();
        void SaveAs(string Path, object Type = null);
    }
    public interface MailItem : _MailItem { new event ItemEvents_10_SendEventHandler Send; }

    [ClassInterface(ClassInterfaceType.None)]
    public class MailItemClass : OutlookItem, MailItem
    {
        public MailItemClass() : base("IPM.Note") { }
        protected override string DefaultFolder => "Drafts";
        public string To { get => S("To"); set => Set("To", value); }
        public string CC { get => S("CC"); set => Set("CC", value); }
        public string BCC { get => S("BCC"); set => Set("BCC", value); }
        public Attachments Attachments { get; } = new Attachments();

        private ItemEvents_10_SendEventHandler send;
        event ItemEvents_10_SendEventHandler MailItem.Send { add => send += value; remove => send -= value; }

        /// <summary>There is no window to show the message in.</summary>
        public void Display(object Modal = null) { }

        /// <summary>Raises Send; unless a handler cancels, the message is filed in Sent Items.</summary>
        public void Send()
        {
            bool cancel = false;
            send?.Invoke(ref cancel);
            if (cancel) return;
            // No recipient is checked, so a message with no To, CC or BCC is filed like any other,
            // where Outlook refuses to send it; a draft saved earlier also stays in Drafts,
            // whereas Outlook takes it out on sending.
            Set("SentOn", DateTime.Now);
            Write(Path.Combine(Application.FolderDir("Sent Items"), EntryID + ".xml"));
        }

        /// <summary>
        /// The format argument is ignored and the item is written in this stub's own XML form, not
        /// as an Outlook message file as olMSG asks.
        /// </summary>
        public void SaveAs(string Path, object Type = null) => Write(Path);

        protected override void WriteExtra(XElement x) =>
            x.Add(Attachments.List.Select(a => new XElement("a", new XAttribute("name", a.DisplayName), new XAttribute("path", a.PathName))));
        protected override void ReadExtra(XElement x)
        {
            foreach (var a in x.Elements("a")) Attachments.List.Add(new Attachment { DisplayName = (string)a.Attribute("name"), PathName = (string)a.Attribute("path") });
        }
    }
}
