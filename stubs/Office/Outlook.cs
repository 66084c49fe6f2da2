// Stand-in for Office (not Office itself): Outlook's object model, with an in-memory
// application: a store of folders holding mail, contact, task and appointment items, an
// explorer over a folder and an inspector per open item.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;

namespace Microsoft.Office.Interop.Outlook
{
    /// <summary>
    /// An in-memory imitation of Outlook's interop object model. The first ApplicationClass builds
    /// one root folder holding the default folders, plus one main window, and every later instance
    /// shares that tree, its window lists and its default-folder map. New items start with a home
    /// folder but join that folder's Contents only when Save runs, which also raises ItemAdd on the
    /// folder's cached Items. Opening or activating an item goes through ApplicationClass.Open,
    /// which keeps the inspector list in activation order and records the active window. Every
    /// event here is raised through Events.Fire, which writes a handler's exception to standard
    /// error and calls the remaining handlers.
    /// </summary>
    public enum OlItemType { olMailItem = 0, olAppointmentItem = 1, olContactItem = 2, olTaskItem = 3, olJournalItem = 4, olNoteItem = 5, olPostItem = 6, olDistributionListItem = 7 }
    public enum OlObjectClass { olApplication = 0, olNamespace = 1, olFolder = 2, olRecipient = 4, olAttachment = 5, olAppointment = 26, olContact = 40, olMail = 43, olTask = 48, olExplorer = 34, olInspector = 35, olMeetingRequest = 53, olPost = 45 }
    public enum OlBodyFormat { olFormatUnspecified = 0, olFormatPlain = 1, olFormatHTML = 2, olFormatRichText = 3 }
    public enum OlImportance { olImportanceLow = 0, olImportanceNormal = 1, olImportanceHigh = 2 }
    public enum OlFlagIcon { olNoFlagIcon = 0, olPurpleFlagIcon = 1, olOrangeFlagIcon = 2, olGreenFlagIcon = 3, olYellowFlagIcon = 4, olBlueFlagIcon = 5, olRedFlagIcon = 6 }
    public enum OlPane { olOutlookBar = 1, olFolderList = 2, olPreview = 3, olNavigationPane = 4 }
    public enum OlGender { olUnspecified = 0, olFemale = 1, olMale = 2 }
    public enum OlDefaultFolders { olFolderDeletedItems = 3, olFolderOutbox = 4, olFolderSentMail = 5, olFolderInbox = 6, olFolderCalendar = 9, olFolderContacts = 10, olFolderJournal = 11, olFolderNotes = 12, olFolderTasks = 13, olFolderDrafts = 16, olFolderJunk = 23 }
    public enum OlTaskStatus { olTaskNotStarted = 0, olTaskInProgress = 1, olTaskComplete = 2, olTaskWaiting = 3, olTaskDeferred = 4 }
    public enum OlMailRecipientType { olOriginator = 0, olTo = 1, olCC = 2, olBCC = 3 }
    public enum OlMeetingRecipientType { olOrganizer = 0, olRequired = 1, olOptional = 2, olResource = 3 }
    public enum OlUserPropertyType { olOutlookInternal = 0, olText = 1, olNumber = 3, olDateTime = 5, olYesNo = 6, olDuration = 7, olKeywords = 11, olPercent = 12, olCurrency = 14, olFormula = 18, olCombination = 19, olInteger = 20 }
    public enum OlDisplayType { olUser = 0, olDistList = 1, olForum = 2, olAgent = 3, olOrganization = 4, olPrivateDistList = 5, olRemoteUser = 6 }
    public enum OlSaveAsType { olTXT = 0, olRTF = 1, olTemplate = 2, olMSG = 3, olDoc = 4, olHTML = 5, olVCard = 6, olVCal = 7, olICal = 8, olMSGUnicode = 9 }
    public enum OlViewType { olTableView = 0, olCardView = 1, olCalendarView = 2, olIconView = 3, olTimelineView = 4 }
    public enum OlAlign { olAlignLeft = 0, olAlignCenter = 1, olAlignRight = 2 }
    public enum OlAttachmentType { olByValue = 1, olByReference = 4, olEmbeddeditem = 5, olOLE = 6 }

    [ComImport, Guid("00063001-0000-0000-C000-000000000046"), CoClass(typeof(ApplicationClass))]
    public interface Application
    {
        NameSpace Session { get; }
        string Version { get; }
        NameSpace GetNamespace(string Type);
        Inspector ActiveInspector();
        Explorer ActiveExplorer();
        object ActiveWindow();
        dynamic CreateItem(OlItemType ItemType);
        void Quit();
        Explorers Explorers { get; }
        Inspectors Inspectors { get; }
    }

    public delegate void ExplorersEvents_NewExplorerEventHandler(Explorer Explorer);
    public delegate void InspectorsEvents_NewInspectorEventHandler(Inspector Inspector);

    public interface Explorers : IEnumerable
    {
        int Count { get; }
        event ExplorersEvents_NewExplorerEventHandler NewExplorer;
    }

    public interface Inspectors : IEnumerable
    {
        int Count { get; }
        event InspectorsEvents_NewInspectorEventHandler NewInspector;
    }

    public interface NameSpace
    {
        Recipient CurrentUser { get; }
        AddressList GetGlobalAddressList();
        Recipient GetRecipientFromID(string EntryID);
        Folders Folders { get; }
        MAPIFolder GetDefaultFolder(OlDefaultFolders FolderType);
        dynamic GetItemFromID(string EntryIDItem, [Optional] object EntryIDStore);
        MAPIFolder GetFolderFromID(string EntryIDFolder, [Optional] object EntryIDStore);
    }

    public interface MAPIFolder
    {
        string Name { get; }
        string EntryID { get; }
        string FolderPath { get; }
        Items Items { get; }
        Folders Folders { get; }
        OlItemType DefaultItemType { get; }
        object Parent { get; }
        string StoreID { get; }
        Store Store { get; }
        /// <summary>Whether the folder shows the page at WebViewURL instead of its items.</summary>
        bool WebViewOn { get; set; }
        string WebViewURL { get; set; }
        Views Views { get; }
        View CurrentView { get; }
        UserProperties UserDefinedProperties { get; }
        PropertyAccessor PropertyAccessor { get; }
    }

    public interface Folder : MAPIFolder { }

    public interface Store
    {
        string StoreID { get; }
        string DisplayName { get; }
    }

    public interface Views : IEnumerable
    {
        int Count { get; }
        View this[object Index] { get; }
    }

    public interface View
    {
        string Name { get; }
        OlViewType ViewType { get; }
        void Apply();
        void Save();
    }

    public interface TableView : View
    {
        ViewFields ViewFields { get; }
    }

    public interface ViewFields : IEnumerable
    {
        int Count { get; }
        ViewField this[object Index] { get; }
        ViewField Insert(string PropertyName, [Optional] object Index);
    }

    public interface ViewField
    {
        string ViewXMLSchemaName { get; }
        ColumnFormat ColumnFormat { get; }
    }

    public interface ColumnFormat
    {
        string Label { get; set; }
        int FieldFormat { get; set; }
        OlAlign Align { get; set; }
    }

    public interface Folders : IEnumerable
    {
        int Count { get; }
        Folder this[object Index] { get; }
        Folder Add(string Name, [Optional] object Type);
    }

    public delegate void ItemsEvents_ItemAddEventHandler(object Item);

    public interface Items : IEnumerable
    {
        event ItemsEvents_ItemAddEventHandler ItemAdd;
        int Count { get; }
        dynamic this[object Index] { get; }
        Items Restrict(string Filter);
        dynamic Find(string Filter);
        dynamic FindNext();
        dynamic Add([Optional] object Type);
    }

    public delegate void ExplorerEvents_10_SelectionChangeEventHandler();
    public delegate void ExplorerEvents_10_FolderSwitchEventHandler();
    public delegate void ExplorerEvents_10_ActivateEventHandler();
    public delegate void ExplorerEvents_10_CloseEventHandler();
    public delegate void InspectorEvents_10_ActivateEventHandler();
    public delegate void InspectorEvents_10_CloseEventHandler();

    /// <summary>A window's events, apart from its methods as the interop keeps them (Activate is both).</summary>
    public interface ExplorerEvents_10_Event
    {
        event ExplorerEvents_10_SelectionChangeEventHandler SelectionChange;
        event ExplorerEvents_10_FolderSwitchEventHandler FolderSwitch;
        event ExplorerEvents_10_ActivateEventHandler Activate;
        event ExplorerEvents_10_CloseEventHandler Close;
    }

    public interface InspectorEvents_10_Event
    {
        event InspectorEvents_10_ActivateEventHandler Activate;
        event InspectorEvents_10_CloseEventHandler Close;
    }

    public interface Explorer : _Explorer, ExplorerEvents_10_Event { }

    public interface _Explorer
    {
        Microsoft.Office.Core.CommandBars CommandBars { get; }
        View CurrentView { get; }
        NameSpace Session { get; }
        Selection Selection { get; }
        MAPIFolder CurrentFolder { get; set; }
        bool IsPaneVisible(OlPane Pane);
        void Activate();
    }

    public interface Inspector : _Inspector, InspectorEvents_10_Event { }

    public interface _Inspector
    {
        object CurrentItem { get; }
        object WordEditor { get; }
        void Activate();
        void Close(object SaveMode);
    }

    public interface Selection : IEnumerable
    {
        int Count { get; }
        dynamic this[object Index] { get; }
    }

    public interface Attachments : IEnumerable
    {
        int Count { get; }
        Attachment this[object Index] { get; }
        Attachment Add(object Source, [Optional] object Type, [Optional] object Position, [Optional] object DisplayName);
    }

    /// <summary>MAPI properties by schema name ("http://schemas.microsoft.com/mapi/proptag/0x3704001F", ...).</summary>
    public interface PropertyAccessor
    {
        object GetProperty(string SchemaName);
        void SetProperty(string SchemaName, object Value);
        void DeleteProperty(string SchemaName);
    }

    public interface AddressList
    {
        string Name { get; }
        AddressEntries AddressEntries { get; }
    }

    public interface AddressEntries : IEnumerable
    {
        int Count { get; }
        AddressEntry this[object Index] { get; }
    }

    public interface AddressEntry
    {
        string Name { get; }
        string Address { get; }
        string ID { get; }
        string Type { get; }
        OlDisplayType DisplayType { get; }
        AddressEntries Members { get; }
        PropertyAccessor PropertyAccessor { get; }
    }

    public interface ItemProperty
    {
        string Name { get; }
        object Value { get; set; }
    }

    public interface UserProperty : ItemProperty
    {
        OlUserPropertyType Type { get; }
        void Delete();
    }

    public interface UserProperties : IEnumerable
    {
        int Count { get; }
        UserProperty this[object Index] { get; }
        UserProperty Add(string Name, OlUserPropertyType Type, [Optional] object AddToFolderFields, [Optional] object DisplayFormat);
        UserProperty Find(string Name, [Optional] object Custom);
        void Remove(int Index);
    }

    public interface Attachment
    {
        PropertyAccessor PropertyAccessor { get; }
        int Size { get; }
        string FileName { get; }
        string DisplayName { get; set; }
        void SaveAsFile(string Path);
        void Delete();
    }

    public interface Recipients : IEnumerable
    {
        int Count { get; }
        Recipient this[object Index] { get; }
        Recipient Add(string Name);
    }

    public interface Recipient
    {
        AddressEntry AddressEntry { get; }
        string Name { get; }
        string Address { get; }
        int Type { get; set; }
        bool Resolved { get; }
        bool Resolve();
    }

    /// <summary>What every kind of item has.</summary>
    public interface OutlookItemBase
    {
        OlObjectClass Class { get; }
        string EntryID { get; }
        string MessageClass { get; set; }
        string Subject { get; set; }
        string Body { get; set; }
        string Categories { get; set; }
        bool Saved { get; }
        Attachments Attachments { get; }
        UserProperties UserProperties { get; }
        PropertyAccessor PropertyAccessor { get; }
        Inspector GetInspector { get; }
        object Parent { get; }
        void Save();
        void Display([Optional] object Modal);
        void Delete();
        object Move(MAPIFolder DestFldr);
    }

    public interface Account
    {
        string DisplayName { get; }
        string SmtpAddress { get; }
    }

    public delegate void ItemEvents_10_SendEventHandler(ref bool Cancel);
    public delegate void ItemEvents_10_WriteEventHandler(ref bool Cancel);

    /// <summary>An item's events, apart from its methods as the interop keeps them (Send is both).</summary>
    public interface ItemEvents_10_Event
    {
        event ItemEvents_10_SendEventHandler Send;
        event ItemEvents_10_WriteEventHandler Write;
    }

    public interface MailItem : _MailItem, ItemEvents_10_Event { }

    public interface _MailItem : OutlookItemBase
    {
        NameSpace Session { get; }
        Account SendUsingAccount { get; set; }
        string SentOnBehalfOfName { get; set; }
        void SaveAs(string Path, [Optional] object Type);
        string To { get; set; }
        string CC { get; set; }
        string BCC { get; set; }
        string HTMLBody { get; set; }
        OlBodyFormat BodyFormat { get; set; }
        OlImportance Importance { get; set; }
        OlFlagIcon FlagIcon { get; set; }
        bool UnRead { get; set; }
        bool Sent { get; }
        string SenderName { get; }
        string SenderEmailAddress { get; }
        DateTime ReceivedTime { get; }
        DateTime SentOn { get; }
        string ConversationIndex { get; }
        Recipients Recipients { get; }
        MailItem Reply();
        void Send();
    }

    public interface ContactItem : OutlookItemBase
    {
        string FirstName { get; set; }
        string LastName { get; set; }
        string FullName { get; }
        string CompanyName { get; set; }
        string JobTitle { get; set; }
        string Email1Address { get; set; }
        string Email2Address { get; set; }
        string Email3Address { get; set; }
        string CustomerID { get; set; }
        string PrimaryTelephoneNumber { get; set; }
        string BusinessTelephoneNumber { get; set; }
        string MobileTelephoneNumber { get; set; }
        string MailingAddressStreet { get; set; }
        string MailingAddressCity { get; set; }
        string MailingAddressState { get; set; }
        string MailingAddressPostalCode { get; set; }
        string MailingAddressCountry { get; set; }
        string MiddleName { get; set; }
        string Profession { get; set; }
        string Title { get; set; }
        string Suffix { get; set; }
        string WebPage { get; set; }
        string BusinessAddressPostOfficeBox { get; set; }
        string BusinessAddressStreet { get; set; }
        string BusinessAddressPostalCode { get; set; }
        string BusinessAddressCity { get; set; }
        string BusinessAddressState { get; set; }
        string BusinessAddressCountry { get; set; }
        string HomeAddressPostOfficeBox { get; set; }
        string HomeAddressStreet { get; set; }
        string HomeAddressPostalCode { get; set; }
        string HomeAddressCity { get; set; }
        string HomeAddressState { get; set; }
        string HomeAddressCountry { get; set; }
        string OtherAddressPostOfficeBox { get; set; }
        string OtherAddressStreet { get; set; }
        string OtherAddressPostalCode { get; set; }
        string OtherAddressCity { get; set; }
        string OtherAddressState { get; set; }
        string OtherAddressCountry { get; set; }
        string CarTelephoneNumber { get; set; }
        string ISDNNumber { get; set; }
        string Business2TelephoneNumber { get; set; }
        string BusinessFaxNumber { get; set; }
        string HomeTelephoneNumber { get; set; }
        string Home2TelephoneNumber { get; set; }
        string HomeFaxNumber { get; set; }
        string Department { get; set; }
        string OfficeLocation { get; set; }
        string ManagerName { get; set; }
        string AssistantName { get; set; }
        string AssistantTelephoneNumber { get; set; }
        DateTime Birthday { get; set; }
        OlGender Gender { get; set; }
    }

    public interface TaskItem : OutlookItemBase
    {
        string Owner { get; set; }
        int PercentComplete { get; set; }
        OlTaskStatus Status { get; set; }
        DateTime DueDate { get; set; }
    }

    public interface MeetingItem : OutlookItemBase
    {
        Recipients Recipients { get; }
        AppointmentItem GetAssociatedAppointment(bool AddToCalendar);
    }

    public interface PostItem : OutlookItemBase
    {
        string HTMLBody { get; set; }
        bool UnRead { get; set; }
        void Post();
    }

    public interface AppointmentItem : OutlookItemBase, ItemEvents_10_Event
    {
        DateTime Start { get; set; }
        DateTime End { get; set; }
        string Location { get; set; }
        Recipients Recipients { get; }
    }
}

namespace Microsoft.Office.Interop.Outlook
{
    /// <summary>
    /// The in-memory Outlook; "Outlook.Application" for CreateObject and New Application. As
    /// Outlook runs once, every application made in a process shares the first one's mailbox.
    /// </summary>
    [ProgId("Outlook.Application")]
    public class ApplicationClass : Application, NameSpace
    {
        private static ApplicationClass _running;
        internal readonly FolderClass Root;
        internal readonly StandIn.Explorer Explorer;
        internal readonly List<InspectorClass> Inspectors = new List<InspectorClass>();
        private readonly Dictionary<OlDefaultFolders, FolderClass> _defaults = new Dictionary<OlDefaultFolders, FolderClass>();

        public ApplicationClass()
        {
            if (_running != null)
            {
                Root = _running.Root; Explorer = _running.Explorer; Inspectors = _running.Inspectors; _defaults = _running._defaults;
                _explorers = _running._explorers; _inspectors = _running._inspectors;
                return;
            }
            _running = this;
            Root = new FolderClass(this, null, "Personal Folders", OlItemType.olMailItem);
            AddDefault(OlDefaultFolders.olFolderInbox, "Inbox", OlItemType.olMailItem);
            AddDefault(OlDefaultFolders.olFolderOutbox, "Outbox", OlItemType.olMailItem);
            AddDefault(OlDefaultFolders.olFolderSentMail, "Sent Items", OlItemType.olMailItem);
            AddDefault(OlDefaultFolders.olFolderDeletedItems, "Deleted Items", OlItemType.olMailItem);
            AddDefault(OlDefaultFolders.olFolderDrafts, "Drafts", OlItemType.olMailItem);
            AddDefault(OlDefaultFolders.olFolderJunk, "Junk E-mail", OlItemType.olMailItem);
            AddDefault(OlDefaultFolders.olFolderCalendar, "Calendar", OlItemType.olAppointmentItem);
            AddDefault(OlDefaultFolders.olFolderContacts, "Contacts", OlItemType.olContactItem);
            AddDefault(OlDefaultFolders.olFolderTasks, "Tasks", OlItemType.olTaskItem);
            AddDefault(OlDefaultFolders.olFolderNotes, "Notes", OlItemType.olNoteItem);
            AddDefault(OlDefaultFolders.olFolderJournal, "Journal", OlItemType.olJournalItem);
            Explorer = new StandIn.Explorer(this) { CurrentFolder = _defaults[OlDefaultFolders.olFolderInbox] };
            _explorers.Open = () => Explorer.Closed ? new Outlook.Explorer[0] : new Outlook.Explorer[] { Explorer };
            _inspectors.Open = () => Inspectors.ToArray();
        }

        private void AddDefault(OlDefaultFolders kind, string name, OlItemType itemType)
        {
            var folder = new FolderClass(this, Root, name, itemType);
            Root.Children.Add(folder);
            _defaults[kind] = folder;
        }

        /// <summary>The signed-in user of the stand-in's mailbox.</summary>
        public Recipient CurrentUser { get; set; } = new RecipientClass("Stand-in User", "user@localhost");

        /// <summary>The organisation's addresses: the current user and the Contacts folder's first e-mail addresses.</summary>
        public Recipient GetRecipientFromID(string EntryID) => new RecipientClass(EntryID, EntryID);

        /// <summary>
        /// A fresh list is built on each call from the current user and every contact whose
        /// Email1Address is set, unlike Outlook, which reads the Exchange address book.
        /// </summary>
        public AddressList GetGlobalAddressList() => new AddressListClass("Global Address List",
            new[] { CurrentUser.AddressEntry }.Concat(_defaults[OlDefaultFolders.olFolderContacts].Contents.OfType<ContactItemClass>()
                .Where(c => !string.IsNullOrEmpty(c.Email1Address)).Select(c => (AddressEntry)new AddressEntryClass(c.FullName, c.Email1Address))));
        public NameSpace Session => this;
        /// <summary>Outlook 2016 unless the host sets an earlier one ("12.0" for Outlook 2007, whose main window has no ribbon).</summary>
        public string Version { get; set; } = "16.0";
        public Folders Folders => Root;
        /// <summary>
        /// Type is ignored, so any string yields the one namespace, while Outlook supports only
        /// "MAPI".
        /// </summary>
        public NameSpace GetNamespace(string Type) => this;
        public MAPIFolder GetDefaultFolder(OlDefaultFolders FolderType) => _defaults[FolderType];
        public Inspector ActiveInspector() => ActiveWindow() as Inspector;
        private WindowsClass<Outlook.Explorer, ExplorersEvents_NewExplorerEventHandler> _explorers = new WindowsClass<Outlook.Explorer, ExplorersEvents_NewExplorerEventHandler>();
        private WindowsClass<Inspector, InspectorsEvents_NewInspectorEventHandler> _inspectors = new WindowsClass<Inspector, InspectorsEvents_NewInspectorEventHandler>();
        Explorers Application.Explorers => _explorers;
        Inspectors Application.Inspectors => _inspectors;

        public MAPIFolder GetFolderFromID(string EntryIDFolder, [Optional] object EntryIDStore)
        {
            var all = new[] { Root }.Concat(Root.AllFolders());
            return all.FirstOrDefault(f => f.EntryID == EntryIDFolder) ?? throw new COMException("The folder does not exist.");
        }
        public Explorer ActiveExplorer() => Explorer;
        /// <summary>The window activated last, as in Outlook: the main window unless an open item window was activated after it.</summary>
        public object ActiveWindow() => _active is InspectorClass inspector && Inspectors.Contains(inspector) ? inspector : (object)Explorer;
        internal object _active;
        /// <summary>
        /// This only empties the inspector list, without raising any Close event or closing the
        /// main window, and the shared application keeps running, unlike Outlook, which closes its
        /// windows and exits.
        /// </summary>
        public void Quit() => Inspectors.Clear();

        public dynamic GetItemFromID(string EntryIDItem, [Optional] object EntryIDStore)
        {
            var item = Root.AllItems().FirstOrDefault(i => i.EntryID == EntryIDItem);
            if (item == null) throw new COMException("The item does not exist.");
            return item;
        }

        /// <summary>A new unsaved item; saving puts it in the default folder of its kind.</summary>
        public dynamic CreateItem(OlItemType ItemType)
        {
            switch (ItemType)
            {
                case OlItemType.olMailItem: return new MailItemClass(this, _defaults[OlDefaultFolders.olFolderDrafts]);
                case OlItemType.olContactItem: return new ContactItemClass(this, _defaults[OlDefaultFolders.olFolderContacts]);
                case OlItemType.olTaskItem: return new TaskItemClass(this, _defaults[OlDefaultFolders.olFolderTasks]);
                case OlItemType.olAppointmentItem: return new AppointmentItemClass(this, _defaults[OlDefaultFolders.olFolderCalendar]);
                case OlItemType.olPostItem: return new PostItemClass(this, _defaults[OlDefaultFolders.olFolderInbox]);
                // Note, journal and distribution-list items throw here, though Outlook's
                // CreateItem makes them.
                default: throw new NotSupportedException("The stand-in makes mail, contact, task and appointment items.");
            }
        }

        /// <summary>A mail that arrives in the Inbox from the sender, as the mail server would deliver it.</summary>
        public MailItem Receive(string from, string subject, string body)
        {
            var inbox = _defaults[OlDefaultFolders.olFolderInbox];
            var mail = new MailItemClass(this, inbox) { Subject = subject, Body = body, SenderName = from, SenderEmailAddress = from, ReceivedTime = DateTime.Now, UnRead = true };
            mail.To = CurrentUser.Address;
            mail.Delivered();
            return mail;
        }

        /// <summary>Opens an inspector on the item, which becomes the active window.</summary>
        internal InspectorClass Open(ItemClass item)
        {
            var inspector = Inspectors.FirstOrDefault(i => i.CurrentItem == item);
            bool opened = inspector == null;
            if (opened) inspector = new InspectorClass(this, item);
            Inspectors.Remove(inspector);
            Inspectors.Add(inspector);
            if (opened) Events.Fire(_inspectors.Raise, inspector);
            _active = inspector;
            inspector.OnActivate();
            return inspector;
        }
    }

    /// <summary>
    /// Raises an event to each handler: as Office does, a handler's error is reported and goes no
    /// further, so the other handlers and Outlook go on.
    /// </summary>
    internal static class Events
    {
        internal static void Fire(Delegate handler, params object[] args)
        {
            if (handler == null) return;
            foreach (var each in handler.GetInvocationList())
            {
                // A ByRef argument (Cancel) comes back in args.
                try { each.Method.Invoke(each.Target, args); }
                catch (TargetInvocationException ex) { Console.Error.WriteLine(ex.InnerException); }
            }
        }
    }

    /// <summary>The open explorers or inspectors, and the event of a new one.</summary>
    public class WindowsClass<TWindow, THandler> : Explorers, Inspectors where THandler : Delegate
    {
        internal Func<TWindow[]> Open;
        internal THandler Raise;
        public int Count => Open().Length;
        public IEnumerator GetEnumerator() => Open().GetEnumerator();
        event ExplorersEvents_NewExplorerEventHandler Explorers.NewExplorer { add => Raise = (THandler)Delegate.Combine(Raise, value); remove => Raise = (THandler)Delegate.Remove(Raise, value); }
        event InspectorsEvents_NewInspectorEventHandler Inspectors.NewInspector { add => Raise = (THandler)Delegate.Combine(Raise, value); remove => Raise = (THandler)Delegate.Remove(Raise, value); }
    }

    /// <summary>The stand-in's one mailbox.</summary>
    public class StoreClass : Store
    {
        internal static readonly StoreClass Mailbox = new StoreClass();
        /// <summary>
        /// This is new in each process, unlike Outlook, whose StoreID stays the same for a store
        /// across sessions.
        /// </summary>
        public string StoreID { get; } = Guid.NewGuid().ToString("N");
        public string DisplayName => "Personal Folders";
    }

    /// <summary>A folder's views: a table view of its items to begin with.</summary>
    public class ViewClass : TableView, Views
    {
        public string Name => "Compact";
        public OlViewType ViewType => OlViewType.olTableView;
        /// <summary>
        /// Apply and Save do nothing here, and there is only ever the one "Compact" table view,
        /// unlike Outlook's views.
        /// </summary>
        public void Apply() { }
        public void Save() { }
        public ViewFields ViewFields { get; } = new ViewFieldsClass();
        public int Count => 1;
        public View this[object Index] => this;
        public IEnumerator GetEnumerator() => new object[] { this }.GetEnumerator();
    }

    /// <summary>A table view's columns.</summary>
    public class ViewFieldsClass : ViewFields
    {
        private readonly List<ViewFieldClass> _fields = new List<ViewFieldClass> { new ViewFieldClass("From"), new ViewFieldClass("Subject"), new ViewFieldClass("Received") };
        public int Count => _fields.Count;
        public ViewField this[object Index] => _fields[(int)Index - 1];
        public IEnumerator GetEnumerator() => _fields.ToList().GetEnumerator();

        public ViewField Insert(string PropertyName, [Optional] object Index)
        {
            // As in Outlook, a field is in a view once.
            if (_fields.Any(f => f.ViewXMLSchemaName == PropertyName)) throw new COMException("The field is already in the view.");
            var field = new ViewFieldClass(PropertyName);
            _fields.Insert(Index is int i ? i - 1 : _fields.Count, field);
            return field;
        }
    }

    public class ViewFieldClass : ViewField, ColumnFormat
    {
        internal ViewFieldClass(string name) { ViewXMLSchemaName = name; Label = name; }
        public string ViewXMLSchemaName { get; }
        public ColumnFormat ColumnFormat => this;
        public string Label { get; set; }
        public int FieldFormat { get; set; }
        public OlAlign Align { get; set; }
    }

    public class FolderClass : Folder, Folders
    {
        private readonly ApplicationClass _application;
        private readonly FolderClass _parent;
        internal readonly List<FolderClass> Children = new List<FolderClass>();
        internal readonly List<ItemClass> Contents = new List<ItemClass>();

        internal FolderClass(ApplicationClass application, FolderClass parent, string name, OlItemType itemType)
        {
            _application = application;
            _parent = parent;
            Name = name;
            DefaultItemType = itemType;
        }

        public string Name { get; }
        /// <summary>As Outlook's, the same from one start to the next: made of the folder's path.</summary>
        public string EntryID => BitConverter.ToString(System.Text.Encoding.UTF8.GetBytes(FolderPath)).Replace("-", "");
        public string FolderPath => (_parent == null ? "\\" : _parent.FolderPath + "\\") + Name;
        public OlItemType DefaultItemType { get; }
        private ItemsClass _items;
        public Items Items => _items ?? (_items = new ItemsClass(this, null));
        internal void Added(ItemClass item) => _items?.OnItemAdd(item);
        public Folders Folders => this;

        internal IEnumerable<ItemClass> AllItems() => Contents.Concat(Children.SelectMany(c => c.AllItems()));
        internal IEnumerable<FolderClass> AllFolders() => Children.Concat(Children.SelectMany(c => c.AllFolders()));
        public object Parent => (object)_parent ?? _application;
        public Store Store => StoreClass.Mailbox;
        public string StoreID => Store.StoreID;
        public bool WebViewOn { get; set; }
        public string WebViewURL { get; set; }
        private readonly ViewClass _view = new ViewClass();
        public Views Views => _view;
        public View CurrentView => _view;
        public UserProperties UserDefinedProperties { get; } = new UserPropertiesClass();
        /// <summary>
        /// Every MAPI tag not set through SetProperty fails on a folder here, unlike Outlook, which
        /// reads the folder's stored properties.
        /// </summary>
        public PropertyAccessor PropertyAccessor { get; } = new PropertyAccessorClass(tag => null);

        public int Count => Children.Count;
        /// <summary>
        /// A name that matches no child throws InvalidOperationException here, where Outlook raises
        /// a COM error that the object could not be found.
        /// </summary>
        public Folder this[object Index] => Index is int i ? Children[i - 1] : Children.First(c => string.Equals(c.Name, (string)Index, StringComparison.OrdinalIgnoreCase));
        public IEnumerator GetEnumerator() => Children.ToList().GetEnumerator();

        public Folder Add(string Name, [Optional] object Type)
        {
            // Outlook takes an OlDefaultFolders value such as olFolderCalendar for Type, but this
            // stub reads only an OlItemType, so such a value is ignored and the new folder copies
            // the parent's item type. A second folder with the same name is also added, where
            // Outlook refuses.
            var folder = new FolderClass(_application, this, Name, Type is OlItemType t ? t : DefaultItemType);
            Children.Add(folder);
            return folder;
        }

        internal object NewItem() => _application.CreateItem(DefaultItemType);
    }

    /// <summary>A folder's items, or a filtered view of them ("[Name] = 'value' AND [Other] = \"text\" AND [Flag] = true").</summary>
    public class ItemsClass : Items
    {
        private readonly FolderClass _folder;
        private readonly List<ItemClass> _filtered;
        private int _found = -1;
        private string _filter;

        /// <summary>A view of the folder's items; filtered is Nothing for all of them, as they change.</summary>
        internal ItemsClass(FolderClass folder, IEnumerable<ItemClass> filtered)
        {
            _folder = folder;
            _filtered = filtered?.ToList();
        }

        private List<ItemClass> _items => _filtered ?? _folder.Contents;
        public event ItemsEvents_ItemAddEventHandler ItemAdd;
        internal void OnItemAdd(ItemClass item) => Events.Fire(ItemAdd, item);

        public int Count => _items.Count;
        /// <summary>
        /// Only a 1-based number works here, unlike Outlook, which also matches a string against
        /// the items' default property.
        /// </summary>
        public dynamic this[object Index] => _items[(int)Index - 1];
        public IEnumerator GetEnumerator() => _items.ToList().GetEnumerator();
        public Items Restrict(string Filter) => new ItemsClass(_folder, _items.Where(i => Matches(i, Filter)));

        public dynamic Find(string Filter)
        {
            _filter = Filter;
            _found = -1;
            return FindNext();
        }

        public dynamic FindNext()
        {
            for (_found++; _found < _items.Count; _found++)
                if (Matches(_items[_found], _filter)) return _items[_found];
            return null;
        }

        public dynamic Add([Optional] object Type)
        {
            // Type is ignored, so the item is always of the folder's default type, unlike Outlook,
            // which makes the type asked for.
            var item = (ItemClass)_folder.NewItem();
            item.Folder = _folder;
            return item;
        }

        internal static bool Matches(object item, string filter)
        {
            foreach (string condition in Regex.Split(filter, @"\s+and\s+", RegexOptions.IgnoreCase))
            {
                // Only "[Name] = value" and "[Name] <> value" joined by AND are read here,
                // compared as case-insensitive text. Outlook's OR, NOT, <, >, date comparisons and
                // DASL queries throw ArgumentException. For example, "[Subject] = 'Hi' AND
                // [UnRead] = true" matches when Subject is "hi" and UnRead prints as "True".
                var m = Regex.Match(condition.Trim(), @"^\[(?<name>[^\]]+)\]\s*(?<op>=|<>)\s*(?<q>['""]?)(?<value>.*?)\k<q>$");
                if (!m.Success) throw new ArgumentException("The stand-in cannot read the filter " + filter);
                // A property the item lacks compares as an empty string here, where Outlook
                // rejects a filter naming an unknown property.
                var property = item.GetType().GetProperty(m.Groups["name"].Value == "Unread" ? "UnRead" : m.Groups["name"].Value);
                string actual = Convert.ToString(property?.GetValue(item, null));
                string quote = m.Groups["q"].Value;
                string expected = quote == "" ? m.Groups["value"].Value : m.Groups["value"].Value.Replace(quote + quote, quote);
                bool equal = string.Equals(actual, expected, StringComparison.OrdinalIgnoreCase);
                if (equal != (m.Groups["op"].Value == "=")) return false;
            }
            return true;
        }
    }

    public class InspectorClass : Inspector
    {
        private readonly ApplicationClass _application;
        private readonly ItemClass _item;
        internal InspectorClass(ApplicationClass application, ItemClass item) { _application = application; _item = item; }
        public object CurrentItem => _item;

        /// <summary>The item's body as a Word document, edited in place.</summary>
        public object WordEditor => _item.Editor;
        public void Activate() => _application.Open(_item);
        private InspectorEvents_10_ActivateEventHandler _activate;
        event InspectorEvents_10_ActivateEventHandler InspectorEvents_10_Event.Activate { add => _activate += value; remove => _activate -= value; }
        public event InspectorEvents_10_CloseEventHandler Close;
        internal void OnActivate() => Events.Fire(_activate);
        void _Inspector.Close(object SaveMode)
        {
            // Only the plain int 0 saves the item. Any other value, including 2, which makes
            // Outlook prompt, closes without saving or asking.
            if (SaveMode is int mode && mode == 0) _item.Save();
            _application.Inspectors.Remove(this);
            Events.Fire(Close);
        }
    }

    public class SelectionClass : Selection
    {
        internal readonly List<object> Items = new List<object>();
        public int Count => Items.Count;
        public dynamic this[object Index] => Items[(int)Index - 1];
        public IEnumerator GetEnumerator() => Items.ToList().GetEnumerator();
    }

    /// <summary>
    /// Properties set by schema name; the MAPI tags the stand-in knows (attachment file name and
    /// method, addresses, display name) are read from the object they belong to.
    /// </summary>
    public class PropertyAccessorClass : PropertyAccessor
    {
        private readonly Dictionary<string, object> _values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        private readonly Func<string, object> _known;
        internal PropertyAccessorClass(Func<string, object> known) { _known = known; }

        public object GetProperty(string SchemaName)
        {
            if (_values.TryGetValue(SchemaName, out object value)) return value;
            int tag = SchemaName.LastIndexOf("/0x", StringComparison.OrdinalIgnoreCase);
            object known = tag < 0 ? null : _known(SchemaName.Substring(tag + 1, 6).ToLowerInvariant());
            if (known == null) throw new COMException("The property " + SchemaName + " is unknown or cannot be found.");
            return known;
        }

        /// <summary>
        /// Any name and value are stored without the type or read-only checks Outlook makes. A
        /// stored value does not change the object's own members either, so setting the attachment
        /// file-name tag leaves FileName as it was.
        /// </summary>
        public void SetProperty(string SchemaName, object Value) => _values[SchemaName] = Value;
        public void DeleteProperty(string SchemaName) => _values.Remove(SchemaName);
    }

    public class UserPropertyClass : UserProperty
    {
        private readonly UserPropertiesClass _owner;
        internal UserPropertyClass(UserPropertiesClass owner, string name, OlUserPropertyType type) { _owner = owner; Name = name; Type = type; }
        public string Name { get; }
        public object Value { get; set; }
        public OlUserPropertyType Type { get; }
        public void Delete() => _owner.List.Remove(this);
    }

    public class UserPropertiesClass : UserProperties
    {
        internal readonly List<UserPropertyClass> List = new List<UserPropertyClass>();
        public int Count => List.Count;
        public UserProperty this[object Index] => Index is int i ? List[i - 1] : Find((string)Index);
        public IEnumerator GetEnumerator() => List.ToList().GetEnumerator();
        public void Remove(int Index) => List.RemoveAt(Index - 1);
        public UserProperty Find(string Name, [Optional] object Custom) => List.FirstOrDefault(p => string.Equals(p.Name, Name, StringComparison.OrdinalIgnoreCase));

        public UserProperty Add(string Name, OlUserPropertyType Type, [Optional] object AddToFolderFields, [Optional] object DisplayFormat)
        {
            var property = (UserPropertyClass)Find(Name);
            if (property == null) { property = new UserPropertyClass(this, Name, Type); List.Add(property); }
            return property;
        }
    }

    public class AddressListClass : AddressList, AddressEntries
    {
        private readonly List<AddressEntry> _entries;
        internal AddressListClass(string name, IEnumerable<AddressEntry> entries) { Name = name; _entries = entries.ToList(); }
        public string Name { get; }
        public AddressEntries AddressEntries => this;
        public int Count => _entries.Count;
        public AddressEntry this[object Index] => _entries[(int)Index - 1];
        public IEnumerator GetEnumerator() => _entries.GetEnumerator();
    }

    public class AccountClass : Account
    {
        internal AccountClass(string displayName, string smtpAddress) { DisplayName = displayName; SmtpAddress = smtpAddress; }
        public string DisplayName { get; }
        public string SmtpAddress { get; }
    }

    public class AddressEntryClass : AddressEntry
    {
        public string ID => Address;
        public string Type => "SMTP";
        public OlDisplayType DisplayType => OlDisplayType.olUser;
        public AddressEntries Members => new AddressListClass(Name, Enumerable.Empty<AddressEntry>());

        internal AddressEntryClass(string name, string address)
        {
            Name = name;
            Address = address;
            PropertyAccessor = new PropertyAccessorClass(tag =>
                tag == "0x39fe" || tag == "0x3003" ? (object)Address : tag == "0x3001" || tag == "0x3a00" ? Name : null);
        }
        public string Name { get; }
        public string Address { get; }
        public PropertyAccessor PropertyAccessor { get; }
    }

    public class AttachmentClass : Attachment
    {
        internal readonly AttachmentsClass Owner;
        internal byte[] Content;
        internal AttachmentClass(AttachmentsClass owner, string fileName, byte[] content)
        {
            Owner = owner;
            FileName = fileName;
            DisplayName = fileName;
            Content = content;
            PropertyAccessor = new PropertyAccessorClass(tag =>
                tag == "0x3704" ? (object)FileName : tag == "0x3705" ? (object)(int)OlAttachmentType.olByValue : tag == "0x3714" ? (object)0 : tag == "0x3712" ? "" : null);
        }
        public PropertyAccessor PropertyAccessor { get; }
        public int Size => Content.Length;
        public string FileName { get; }
        public string DisplayName { get; set; }
        public void SaveAsFile(string Path) => File.WriteAllBytes(Path, Content);
        public void Delete() => Owner.List.Remove(this);
    }

    public class AttachmentsClass : Attachments
    {
        internal readonly List<AttachmentClass> List = new List<AttachmentClass>();
        public int Count => List.Count;
        public Attachment this[object Index] => List[(int)Index - 1];
        public IEnumerator GetEnumerator() => List.ToList().GetEnumerator();

        /// <summary>Attaches a copy of the file (or of another item's attachment).</summary>
        public Attachment Add(object Source, [Optional] object Type, [Optional] object Position, [Optional] object DisplayName)
        {
            // Type and Position are ignored, and an Outlook item passed as Source fails on the
            // string cast, while Outlook attaches it as an embedded item.
            AttachmentClass attachment = Source is AttachmentClass other
                ? new AttachmentClass(this, other.FileName, other.Content)
                : new AttachmentClass(this, Path.GetFileName((string)Source), File.ReadAllBytes((string)Source));
            if (DisplayName is string name) attachment.DisplayName = name;
            List.Add(attachment);
            return attachment;
        }
    }

    public class RecipientClass : Recipient
    {
        internal RecipientClass(string name, string address) { Name = name; Address = address; Type = (int)OlMailRecipientType.olTo; AddressEntry = new AddressEntryClass(name, address); }
        public AddressEntry AddressEntry { get; }
        public string Name { get; }
        public string Address { get; }
        public int Type { get; set; }
        public bool Resolved { get; private set; }
        /// <summary>
        /// Resolution here only checks that the address contains "@", unlike Outlook, which looks
        /// the name up in the address books.
        /// </summary>
        public bool Resolve() => Resolved = Address.Contains("@");
    }

    public class RecipientsClass : Recipients
    {
        internal readonly List<RecipientClass> List = new List<RecipientClass>();
        public int Count => List.Count;
        public Recipient this[object Index] => List[(int)Index - 1];
        public IEnumerator GetEnumerator() => List.ToList().GetEnumerator();
        public Recipient Add(string Name)
        {
            var recipient = new RecipientClass(Name, Name);
            List.Add(recipient);
            return recipient;
        }
        internal string Of(OlMailRecipientType type) => string.Join("; ", List.Where(r => r.Type == (int)type).Select(r => r.Address));
        internal void Set(OlMailRecipientType type, string addresses)
        {
            List.RemoveAll(r => r.Type == (int)type);
            foreach (string address in (addresses ?? "").Split(new[] { ';', ',' }, StringSplitOptions.RemoveEmptyEntries))
                List.Add(new RecipientClass(address.Trim(), address.Trim()) { Type = (int)type });
        }
    }

    /// <summary>What every stand-in item keeps: where it is, its text, attachments and body editor.</summary>
    public abstract class ItemClass : OutlookItemBase, ItemEvents_10_Event
    {
        protected ItemEvents_10_SendEventHandler SendHandlers;
        event ItemEvents_10_SendEventHandler ItemEvents_10_Event.Send { add => SendHandlers += value; remove => SendHandlers -= value; }

        /// <summary>Raised as the item is saved; a handler may cancel the save.</summary>
        public event ItemEvents_10_WriteEventHandler Write;

        protected readonly ApplicationClass Application;
        internal FolderClass Folder;
        private readonly AttachmentsClass _attachments = new AttachmentsClass();
        private Word.DocumentClass _editor;
        private string _body = "";

        protected ItemClass(ApplicationClass application, FolderClass folder)
        {
            Application = application;
            Folder = folder;
        }

        public abstract OlObjectClass Class { get; }
        public string EntryID { get; private set; }
        public string MessageClass { get; set; }
        public string Subject { get; set; }
        public string Categories { get; set; }
        public bool Saved { get; protected set; }
        public Attachments Attachments => _attachments;
        public UserProperties UserProperties { get; } = new UserPropertiesClass();
        public PropertyAccessor PropertyAccessor { get; } = new PropertyAccessorClass(tag => null);
        public Inspector GetInspector => Application.Open(this);
        public object Parent => Folder;

        public string Body
        {
            get => _editor != null ? _editor.Text : _body;
            // Only setting Body clears Saved here, while in Outlook a change to any property marks
            // the item unsaved.
            set { _body = value ?? ""; if (_editor != null) _editor.Text = _body; Saved = false; }
        }

        internal Word.DocumentClass Editor
        {
            get
            {
                if (_editor == null)
                {
                    _editor = new Word.DocumentClass(new Word.ApplicationClass(), Subject ?? "Untitled", null) { Text = _body };
                    _editor.Owner.Activate(_editor);
                }
                return _editor;
            }
        }

        public void Save()
        {
            var cancel = new object[] { false };
            Events.Fire(Write, cancel);
            if ((bool)cancel[0]) return;
            if (EntryID == null) EntryID = Guid.NewGuid().ToString("N");
            Saved = true;
            if (!Folder.Contents.Contains(this))
            {
                Folder.Contents.Add(this);
                Folder.Added(this);
            }
        }

        public void Display([Optional] object Modal) => Application.Open(this);

        public void Delete()
        {
            // The item is removed outright, and its open inspectors go without a Close event,
            // while Outlook's Delete moves an item to Deleted Items.
            Folder.Contents.Remove(this);
            Application.Inspectors.RemoveAll(i => i.CurrentItem == this);
        }

        public object Move(MAPIFolder DestFldr)
        {
            Folder.Contents.Remove(this);
            Folder = (FolderClass)DestFldr;
            Save();
            return this;
        }
    }

    public class MailItemClass : ItemClass, MailItem
    {
        private readonly RecipientsClass _recipients = new RecipientsClass();

        internal MailItemClass(ApplicationClass application, FolderClass folder) : base(application, folder)
        {
            MessageClass = "IPM.Note";
            BodyFormat = OlBodyFormat.olFormatPlain;
            Importance = OlImportance.olImportanceNormal;
            SenderName = application.CurrentUser.Name;
            SenderEmailAddress = application.CurrentUser.Address;
            SendUsingAccount = new AccountClass(application.CurrentUser.Name, application.CurrentUser.Address);
        }

        public override OlObjectClass Class => OlObjectClass.olMail;
        public NameSpace Session => Application;
        public Account SendUsingAccount { get; set; }
        public string SentOnBehalfOfName { get; set; } = "";

        /// <summary>Writes the mail as a file: its subject, addresses, body and attachment names.</summary>
        public void SaveAs(string Path, [Optional] object Type)
        {
            var file = new Microsoft.Office.StandIn.StandInFile();
            file.Properties["Subject"] = Subject ?? "";
            file.Properties["From"] = SenderEmailAddress ?? "";
            file.Properties["To"] = To;
            file.Properties["CC"] = CC;
            file.Content.Add(new System.Xml.Linq.XElement("text", Body));
            foreach (AttachmentClass attachment in Attachments) file.Content.Add(new System.Xml.Linq.XElement("attachment", attachment.FileName));
            file.Save(Path);
        }

        public string To { get => _recipients.Of(OlMailRecipientType.olTo); set => _recipients.Set(OlMailRecipientType.olTo, value); }
        public string CC { get => _recipients.Of(OlMailRecipientType.olCC); set => _recipients.Set(OlMailRecipientType.olCC, value); }
        public string BCC { get => _recipients.Of(OlMailRecipientType.olBCC); set => _recipients.Set(OlMailRecipientType.olBCC, value); }
        /// <summary>
        /// The getter wraps the HTML-encoded plain Body, and the setter strips every tag, so markup
        /// set here is lost, unlike Outlook, which keeps the HTML.
        /// </summary>
        public string HTMLBody { get => "<html><body>" + System.Net.WebUtility.HtmlEncode(Body) + "</body></html>"; set { Body = Regex.Replace(value ?? "", "<[^>]*>", ""); BodyFormat = OlBodyFormat.olFormatHTML; } }
        public OlBodyFormat BodyFormat { get; set; }
        public OlImportance Importance { get; set; }
        public OlFlagIcon FlagIcon { get; set; }
        public bool UnRead { get; set; }
        public bool Sent { get; private set; }
        public string SenderName { get; internal set; }
        public string SenderEmailAddress { get; internal set; }
        public DateTime ReceivedTime { get; internal set; }
        public DateTime SentOn { get; private set; }
        public string ConversationIndex { get; } = Guid.NewGuid().ToString("N").ToUpperInvariant();
        public Recipients Recipients => _recipients;

        public MailItem Reply()
        {
            var reply = new MailItemClass(Application, Folder) { Subject = "RE: " + Subject, Body = "\r\n\r\n" + Body };
            reply.To = SenderEmailAddress;
            return reply;
        }

        internal void Delivered()
        {
            Sent = true;
            SentOn = DateTime.Now;
            Save();
        }


        /// <summary>
        /// Sends the mail: its Send event first (a handler may cancel), then it goes to Sent Items
        /// and its window closes.
        /// </summary>
        public void Send()
        {
            // Nothing is delivered anywhere here: after the Send handlers the mail moves straight
            // to Sent Items, which saves it and raises Write. Outlook instead passes it through
            // the Outbox and refuses recipients it cannot resolve, which this check ignores.
            if (_recipients.Count == 0) throw new InvalidOperationException("The mail has no recipients.");
            var cancel = new object[] { false };
            Events.Fire(SendHandlers, cancel);
            if ((bool)cancel[0]) return;
            Sent = true;
            SentOn = DateTime.Now;
            Move(Application.GetDefaultFolder(OlDefaultFolders.olFolderSentMail));
            foreach (_Inspector window in Application.Inspectors.Where(i => i.CurrentItem == this).ToList()) window.Close(1);
        }
    }

    /// <summary>A note posted in a folder; the add-in posts its error reports as such.</summary>
    public class PostItemClass : ItemClass, PostItem
    {
        internal PostItemClass(ApplicationClass application, FolderClass folder) : base(application, folder) { MessageClass = "IPM.Post"; }
        public override OlObjectClass Class => OlObjectClass.olPost;
        /// <summary>
        /// The getter returns the plain Body, not HTML as Outlook does, and the setter strips tags.
        /// </summary>
        public string HTMLBody { get => Body; set => Body = Regex.Replace(value ?? "", "<[^>]*>", ""); }
        public bool UnRead { get; set; }
        public void Post() => Save();
    }

    public class ContactItemClass : ItemClass, ContactItem
    {
        internal ContactItemClass(ApplicationClass application, FolderClass folder) : base(application, folder) { MessageClass = "IPM.Contact"; }
        public override OlObjectClass Class => OlObjectClass.olContact;
        public string FirstName { get; set; }
        public string LastName { get; set; }
        /// <summary>
        /// FullName here is always first and last name only, while Outlook's also includes the
        /// middle name, title and suffix.
        /// </summary>
        public string FullName => ((FirstName ?? "") + " " + (LastName ?? "")).Trim();
        public string CompanyName { get; set; }
        public string JobTitle { get; set; }
        public string Email1Address { get; set; }
        public string Email2Address { get; set; }
        public string Email3Address { get; set; }
        public string CustomerID { get; set; }
        public string PrimaryTelephoneNumber { get; set; }
        public string BusinessTelephoneNumber { get; set; }
        public string MobileTelephoneNumber { get; set; }
        public string MailingAddressStreet { get; set; }
        public string MailingAddressCity { get; set; }
        public string MailingAddressState { get; set; }
        public string MailingAddressPostalCode { get; set; }
        public string MailingAddressCountry { get; set; }
        public string MiddleName { get; set; }
        public string Profession { get; set; }
        public string Title { get; set; }
        public string Suffix { get; set; }
        public string WebPage { get; set; }
        public string BusinessAddressPostOfficeBox { get; set; }
        public string BusinessAddressStreet { get; set; }
        public string BusinessAddressPostalCode { get; set; }
        public string BusinessAddressCity { get; set; }
        public string BusinessAddressState { get; set; }
        public string BusinessAddressCountry { get; set; }
        public string HomeAddressPostOfficeBox { get; set; }
        public string HomeAddressStreet { get; set; }
        public string HomeAddressPostalCode { get; set; }
        public string HomeAddressCity { get; set; }
        public string HomeAddressState { get; set; }
        public string HomeAddressCountry { get; set; }
        public string OtherAddressPostOfficeBox { get; set; }
        public string OtherAddressStreet { get; set; }
        public string OtherAddressPostalCode { get; set; }
        public string OtherAddressCity { get; set; }
        public string OtherAddressState { get; set; }
        public string OtherAddressCountry { get; set; }
        public string CarTelephoneNumber { get; set; }
        public string ISDNNumber { get; set; }
        public string Business2TelephoneNumber { get; set; }
        public string BusinessFaxNumber { get; set; }
        public string HomeTelephoneNumber { get; set; }
        public string Home2TelephoneNumber { get; set; }
        public string HomeFaxNumber { get; set; }
        public string Department { get; set; }
        public string OfficeLocation { get; set; }
        public string ManagerName { get; set; }
        public string AssistantName { get; set; }
        public string AssistantTelephoneNumber { get; set; }
        public DateTime Birthday { get; set; }
        public OlGender Gender { get; set; }
    }

    public class TaskItemClass : ItemClass, TaskItem
    {
        internal TaskItemClass(ApplicationClass application, FolderClass folder) : base(application, folder) { MessageClass = "IPM.Task"; }
        public override OlObjectClass Class => OlObjectClass.olTask;
        public string Owner { get; set; }
        /// <summary>
        /// PercentComplete and Status are independent here, while in Outlook, marking a task
        /// complete sets 100 percent and setting 100 percent marks it complete.
        /// </summary>
        public int PercentComplete { get; set; }
        public OlTaskStatus Status { get; set; }
        /// <summary>
        /// A new task here is due today, while Outlook leaves a new task with no due date.
        /// </summary>
        public DateTime DueDate { get; set; } = DateTime.Today;
    }

    public class AppointmentItemClass : ItemClass, AppointmentItem
    {
        private readonly RecipientsClass _recipients = new RecipientsClass();
        internal AppointmentItemClass(ApplicationClass application, FolderClass folder) : base(application, folder) { MessageClass = "IPM.Appointment"; }
        public override OlObjectClass Class => OlObjectClass.olAppointment;
        public DateTime Start { get; set; } = DateTime.Now;
        public DateTime End { get; set; } = DateTime.Now.AddHours(1);
        public string Location { get; set; }
        public Recipients Recipients => _recipients;
    }
}

namespace Microsoft.Office.Interop.Outlook.StandIn
{
    /// <summary>The stand-in's main window over one folder; its class name is "Explorer", as Outlook's.</summary>
    public class Explorer : Outlook.Explorer
    {
        private readonly ApplicationClass _application;
        private MAPIFolder _folder;
        internal bool Closed;
        /// <summary>The folders shown, each with the page its web view showed then; Back and Forward walk them.</summary>
        private readonly List<KeyValuePair<MAPIFolder, string>> _visited = new List<KeyValuePair<MAPIFolder, string>>();
        private int _at = -1;

        internal Explorer(ApplicationClass application)
        {
            _application = application;
            ((Microsoft.Office.Core.CommandBarsClass)CommandBars).Commands = command =>
            {
                int to = command == "NavBack" ? _at - 1 : command == "NavForward" ? _at + 1 : -1;
                if (to < 0 || to >= _visited.Count) return;
                _at = to;
                _visited[to].Key.WebViewURL = _visited[to].Value;
                Show(_visited[to].Key);
            };
        }
        public NameSpace Session => _application;
        public Microsoft.Office.Core.CommandBars CommandBars { get; } = new Microsoft.Office.Core.CommandBarsClass();
        public View CurrentView => _folder.CurrentView;
        public SelectionClass SelectionItems { get; } = new SelectionClass();
        public Outlook.Selection Selection => SelectionItems;
        /// <summary>
        /// These are fixed answers, true only for the preview and navigation panes, while Outlook
        /// reports the panes actually shown.
        /// </summary>
        public bool IsPaneVisible(OlPane Pane) => Pane == OlPane.olPreview || Pane == OlPane.olNavigationPane;
        public event ExplorerEvents_10_SelectionChangeEventHandler SelectionChange;
        public event ExplorerEvents_10_FolderSwitchEventHandler FolderSwitch;
        public event ExplorerEvents_10_CloseEventHandler Close;
        private ExplorerEvents_10_ActivateEventHandler _activate;
        event ExplorerEvents_10_ActivateEventHandler ExplorerEvents_10_Event.Activate { add => _activate += value; remove => _activate -= value; }

        /// <summary>The folder shown; switching to another one empties the selection.</summary>
        public MAPIFolder CurrentFolder
        {
            get => _folder;
            set
            {
                _visited.RemoveRange(_at + 1, _visited.Count - _at - 1);
                _visited.Add(new KeyValuePair<MAPIFolder, string>(value, value.WebViewURL));
                _at = _visited.Count - 1;
                Show(value);
            }
        }

        private void Show(MAPIFolder folder)
        {
            bool switched = _folder != null && _folder != folder;
            _folder = folder;
            if (!switched) return;
            SelectionItems.Items.Clear();
            Events.Fire(FolderSwitch);
            Events.Fire(SelectionChange);
        }

        /// <summary>What a click in the item list does: these items become the selection.</summary>
        public void Select(params object[] items)
        {
            SelectionItems.Items.Clear();
            SelectionItems.Items.AddRange(items);
            Events.Fire(SelectionChange);
        }

        public void Activate()
        {
            _application._active = this;
            Events.Fire(_activate);
        }

        /// <summary>Closes the main window, as Outlook's quitting does.</summary>
        public void CloseWindow()
        {
            Closed = true;
            Events.Fire(Close);
        }
    }
}
