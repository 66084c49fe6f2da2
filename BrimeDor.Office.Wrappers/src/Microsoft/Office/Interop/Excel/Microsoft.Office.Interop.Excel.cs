/*
 * Declares COM interfaces and enums for the Excel and Outlook object models, so managed code can
 * call a running host through them. Every declaration carries TypeIdentifier. The runtime
 * therefore treats each one as equivalent to any other type with the same interface Guid, or the
 * same type library Guid and full name, so objects taken from the host can be cast to these
 * interfaces. The interfaces chain together: _Application hands out Workbooks, the ActiveWorkbook
 * and the ActiveCell. _Workbook hands out its ActiveSheet, and _Worksheet and Range hand out Cells
 * and Hyperlinks. Object parameters marked Struct travel as VARIANTs, strings marked BStr travel
 * as BSTRs, and each DispId names the dispatch member a call reaches.
 */
namespace Microsoft.Office.Interop.Excel {


    // TypeLibrary Excel, Guid=00020813-0000-0000-C000-000000000046
    // Definitions of the UCOMs (redefinitions of the interop COM classes)
    // Types
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("00024430-0000-0000-C000-000000000046")]
    [System.Runtime.InteropServices.TypeIdentifierAttribute()]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Reflection.DefaultMemberAttribute("_Default")]
    public interface Hyperlinks : System.Collections.IEnumerable {
        
        #region Methods and constructors
        /// <summary>
        /// Hyperlinks is declared InterfaceIsIDispatch, so this call goes through IDispatch under
        /// DispId 181 rather than through a vtable slot. Anchor is passed as an IDispatch pointer
        /// and Address as a BSTR. SubAddress, ScreenTip and TextToDisplay are Optional VARIANTs
        /// that may be left out. The new hyperlink comes back as an IDispatch object.
        /// </summary>
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
        [System.Runtime.InteropServices.DispIdAttribute(181)]
        object Add([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object Anchor, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.InAttribute()] string Address, [System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object SubAddress, [System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object ScreenTip, [System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object TextToDisplay);
        #endregion

    }

    /// <summary>
    /// Range is also dispatch-only, so each member below is reached by its DispId, and the order of
    /// the declarations does not decide which host member is called.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("00020846-0000-0000-C000-000000000046")]
    [System.Runtime.InteropServices.TypeIdentifierAttribute()]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    public interface Range : System.Collections.IEnumerable {
        
        #region Methods and constructors
        /// <summary>
        /// Clears the contents of the range. The host's own return value arrives as a VARIANT boxed
        /// in an object.
        /// </summary>
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
        [System.Runtime.InteropServices.DispIdAttribute(113)]
        object ClearContents();

        /// <summary>
        /// IndexerName makes this indexer the member named _Default, and DispId 0 on both accessors
        /// makes it the dispatch default value. As a result, range[row, column] reads or writes
        /// through the default member. For example, Cells[1, 2] addresses row 1, column 2.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("_Default")]
        object this[[System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object RowIndex, [System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object ColumnIndex] {
        // The getter hands back the cell content as a VARIANT. The caller gets a boxed value, or
        // null when the VARIANT is empty.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        get;
        // The setter marshals the assigned object back as a VARIANT, so a string, number or date
        // can be written through the same default member.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        [param: System.Runtime.InteropServices.InAttribute()]
        [param: System.Runtime.InteropServices.OptionalAttribute()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        set; }
        #endregion

        #region Properties and indexers
        /// <summary>
        /// Cells returns a Range covering every cell of this range. It is the usual starting point
        /// for indexing by row and column with the default indexer above.
        /// </summary>
        Microsoft.Office.Interop.Excel.Range Cells { [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispIdAttribute(238)]
        get; }

        /// <summary>
        /// Hyperlinks returns this range's link collection, whose Add method creates a new link
        /// anchored on a given object.
        /// </summary>
        Microsoft.Office.Interop.Excel.Hyperlinks Hyperlinks { [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispIdAttribute(1393)]
        get; }
        #endregion

    }

    /// <summary>
    /// Workbooks is the collection of open workbooks. Add creates a new one, and GetEnumerator lets
    /// foreach walk them.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("000208DB-0000-0000-C000-000000000046")]
    [System.Runtime.InteropServices.TypeIdentifierAttribute()]
    [System.Reflection.DefaultMemberAttribute("_Default")]
    public interface Workbooks : System.Collections.IEnumerable {
        
        #region Methods and constructors
        /// <summary>
        /// LCIDConversion(1) makes the marshaler insert the locale id as the second unmanaged
        /// argument, after Template. A call to Add(template) therefore reaches the host as
        /// (template, lcid). Template is an Optional VARIANT.
        /// </summary>
        [System.Runtime.InteropServices.LCIDConversionAttribute(1)]
        [System.Runtime.InteropServices.DispIdAttribute(181)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Microsoft.Office.Interop.Excel.Workbook Add([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Template);

        /// <summary>
        /// DispId -4 is the standard DISPID_NEWENUM member. The custom marshaler wraps the host's
        /// IEnumVARIANT as a managed IEnumerator, which is what lets foreach over Workbooks work.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalCookie = "", MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        System.Collections.IEnumerator GetEnumerator();
        #endregion
    }

    // TypeLibrary Excel, Guid=00020813-0000-0000-C000-000000000046
    [System.Runtime.InteropServices.TypeIdentifierAttribute("00020813-0000-0000-c000-000000000046", "Microsoft.Office.Interop.Excel.XlSaveAction")]
    public enum XlSaveAction {
        /// <summary>
        /// These numbers come from the host type library: xlDoNotSaveChanges is 2 and xlSaveChanges
        /// is 1. Neither value can stand in for a false/true flag, and default(XlSaveAction), which
        /// is 0, is not a named member.
        /// </summary>
        xlDoNotSaveChanges = 2,
        xlSaveChanges = 1}

    // TypeLibrary Excel, Guid=00020813-0000-0000-C000-000000000046
    // Types

    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("000208D5-0000-0000-C000-000000000046")]
    [System.Runtime.InteropServices.TypeIdentifierAttribute()]
    [System.Reflection.DefaultMemberAttribute("_Default")]
    public interface _Application {
        #region Methods and constructors
        /// <summary>
        /// Quit asks the host application itself to shut down. It goes out under DispId 302 with no
        /// arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(302)]
        void Quit();
        #endregion

        #region Properties and indexers
        /// <summary>
        /// ActiveCell returns the single cell at the cursor as a Range interface pointer.
        /// </summary>
        Microsoft.Office.Interop.Excel.Range ActiveCell {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispIdAttribute(305)]
        get; }

        /// <summary>
        /// ActiveWorkbook returns the workbook that currently has focus, marshaled as an interface
        /// pointer rather than late-bound.
        /// </summary>
        Microsoft.Office.Interop.Excel.Workbook ActiveWorkbook {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispIdAttribute(308)]
        get; }

        /// <summary>
        /// Selection is typed object because what is selected need not be a Range. It arrives as an
        /// IDispatch pointer, and LCIDConversion(0) makes the locale id the getter's only unmanaged
        /// argument.
        /// </summary>
        object Selection {
        [System.Runtime.InteropServices.LCIDConversionAttribute(0)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        [System.Runtime.InteropServices.DispIdAttribute(147)]
        get; }

        /// <summary>
        /// Workbooks returns the collection declared above, through which workbooks are added or
        /// enumerated.
        /// </summary>
        Microsoft.Office.Interop.Excel.Workbooks Workbooks {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispIdAttribute(572)]
        get; }
        #endregion

    }

    /// <summary>
    /// _Workbook carries the per-document members: closing, the front sheet, the name and folder,
    /// and the saved flag.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("000208DA-0000-0000-C000-000000000046")]
    [System.Runtime.InteropServices.TypeIdentifierAttribute()]
    public interface _Workbook {
        #region Methods and constructors
        /// <summary>
        /// LCIDConversion(3) puts the locale id fourth, after SaveChanges, Filename and
        /// RouteWorkbook. A call to Close(save, name, route) therefore reaches the host as (save,
        /// name, route, lcid). Each of the three may be left out as an Optional VARIANT.
        /// </summary>
        [System.Runtime.InteropServices.LCIDConversionAttribute(3)]
        [System.Runtime.InteropServices.DispIdAttribute(277)]
        void Close([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object SaveChanges, [System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Filename, [System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object RouteWorkbook);
        #endregion

        #region Properties and indexers
        /// <summary>
        /// ActiveSheet is typed object, and it arrives as an IDispatch pointer. A caller that needs
        /// Cells or Paste casts it to _Worksheet, which the host answers through QueryInterface.
        /// </summary>
        object ActiveSheet {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        [System.Runtime.InteropServices.DispIdAttribute(307)]
        get; }

        /// <summary>
        /// Name comes back as a BSTR. Path below gives the folder, so the two together locate the
        /// workbook's file.
        /// </summary>
        string Name {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(110)]
        get; }

        /// <summary>
        /// LCIDConversion(0) makes the locale id the getter's only argument. Path is the folder
        /// part of the workbook's location.
        /// </summary>
        string Path {
        [System.Runtime.InteropServices.LCIDConversionAttribute(0)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(291)]
        get; }

        /// <summary>
        /// Saved has both a getter and a setter, and each passes the locale id as its only extra
        /// argument. Reading Saved tells whether the workbook holds unsaved changes.
        /// </summary>
        bool Saved {
        [System.Runtime.InteropServices.LCIDConversionAttribute(0)]
        [System.Runtime.InteropServices.DispIdAttribute(298)]
        get;
        // Setting Saved to true marks the workbook as unchanged without writing it, so the host
        // treats it as having no pending edits.
        [System.Runtime.InteropServices.LCIDConversionAttribute(0)]
        [System.Runtime.InteropServices.DispIdAttribute(298)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set; }
        #endregion

    }

    /// <summary>
    /// _Worksheet holds the members used on a sheet once it has been obtained, for example by
    /// casting ActiveSheet.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("000208D8-0000-0000-C000-000000000046")]
    [System.Runtime.InteropServices.TypeIdentifierAttribute()]
    public interface _Worksheet {
        #region Methods and constructors
        /// <summary>
        /// Activate brings this sheet to the front. LCIDConversion(0) passes the locale id as its
        /// only unmanaged argument.
        /// </summary>
        [System.Runtime.InteropServices.LCIDConversionAttribute(0)]
        [System.Runtime.InteropServices.DispIdAttribute(304)]
        void Activate();

        /// <summary>
        /// Paste puts clipboard contents on the sheet. Destination and Link are Optional VARIANTs,
        /// and LCIDConversion(2) appends the locale id after them as the third argument.
        /// </summary>
        [System.Runtime.InteropServices.LCIDConversionAttribute(2)]
        [System.Runtime.InteropServices.DispIdAttribute(211)]
        void Paste([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Destination, [System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Link);

        #endregion

        #region Properties and indexers
        /// <summary>
        /// Cells returns every cell of the sheet as one Range, which is then indexed by row and
        /// column through the Range default member.
        /// </summary>
        Microsoft.Office.Interop.Excel.Range Cells {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispIdAttribute(238)]
        get; }
        #endregion

    }

}

namespace Microsoft.Office.Interop.Outlook {

    /// <summary>
    /// AddressEntry maps an address-book entry to richer objects, and AddressEntryUserType reports
    /// what kind of entry it is.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("0006304B-0000-0000-C000-000000000046")]
    [System.Runtime.InteropServices.TypeIdentifierAttribute()]
    public interface AddressEntry {
        #region Methods and constructors
        /// <summary>
        /// GetContact returns the entry as a ContactItem interface pointer.
        /// </summary>
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispIdAttribute(64240)]
        Microsoft.Office.Interop.Outlook.ContactItem GetContact();

        /// <summary>
        /// GetExchangeUser returns the entry as an ExchangeUser interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(64241)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Microsoft.Office.Interop.Outlook.ExchangeUser GetExchangeUser();
        #endregion

        #region Properties and indexers
        /// <summary>
        /// AddressEntryUserType gives the entry kind, which a caller can test before choosing
        /// GetContact or GetExchangeUser.
        /// </summary>
        Microsoft.Office.Interop.Outlook.OlAddressEntryUserType AddressEntryUserType {
        [System.Runtime.InteropServices.DispIdAttribute(64242)]
        get; }
        #endregion

    }

    /// <summary>
    /// Attachment is one file attached to an Outlook item. SaveAsFile writes it out, and Delete
    /// removes it from the item.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("00063007-0000-0000-C000-000000000046")]
    [System.Runtime.InteropServices.TypeIdentifierAttribute()]
    public interface Attachment {
        #region Methods and constructors
        [System.Runtime.InteropServices.DispIdAttribute(105)]
        void Delete();

        /// <summary>
        /// SaveAsFile writes the attachment to Path, which is passed as a BSTR holding a full file
        /// path.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(104)]
        void SaveAsFile([System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Path);
        #endregion

        #region Properties and indexers
        /// <summary>
        /// DisplayName can be read and written, while FileName below is read-only, so renaming what
        /// the user sees does not change the stored file name.
        /// </summary>
        string DisplayName {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(12289)]
        get;
        [System.Runtime.InteropServices.DispIdAttribute(12289)]
        [param: System.Runtime.InteropServices.InAttribute()]
        [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        set; }

        string FileName {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(14084)]
        get; }
        #endregion

    }

    /// <summary>
    /// Attachments is enumerable, with Item as its default member. Add attaches a new file and
    /// returns it.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("0006303C-0000-0000-C000-000000000046")]
    [System.Runtime.InteropServices.TypeIdentifierAttribute()]
    [System.Reflection.DefaultMemberAttribute("Item")]
    public interface Attachments : System.Collections.IEnumerable {
        /// <summary>
        /// Source is sent as a VARIANT, such as a file path. Type, Position and DisplayName are
        /// Optional VARIANTs, and the new Attachment comes back as an interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(101)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Microsoft.Office.Interop.Outlook.Attachment Add([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.InAttribute()] object Source, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.InAttribute()][System.Runtime.InteropServices.OptionalAttribute()] object Type, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.InAttribute()] object Position, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.OptionalAttribute()][System.Runtime.InteropServices.InAttribute()] object DisplayName);

    }

    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("00063006-0000-0000-C000-000000000046")]
    [System.Runtime.InteropServices.TypeIdentifierAttribute()]
    public interface MAPIFolder {
        #region Properties and indexers
        /// <summary>
        /// Items returns the folder's contents as an Items collection.
        /// </summary>
        Microsoft.Office.Interop.Outlook.Items Items {
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispIdAttribute(12544)]
        get; }
        #endregion

    }
    /// <summary>
    /// Body formats of a mail item. A value of 0 means the format is unspecified, and it is also
    /// default(OlBodyFormat).
    /// </summary>
    [System.Runtime.InteropServices.TypeIdentifierAttribute("00062fff-0000-0000-c000-000000000046", "Microsoft.Office.Interop.Outlook.OlBodyFormat")]
    public enum OlBodyFormat {
        olFormatUnspecified = 0,
        olFormatPlain = 1,
        olFormatHTML = 2,
        olFormatRichText = 3}

    /// <summary>
    /// Tells whether only the header or the whole item has been downloaded. 0 is header only.
    /// </summary>
    [System.Runtime.InteropServices.TypeIdentifierAttribute("00062fff-0000-0000-c000-000000000046", "Microsoft.Office.Interop.Outlook.OlDownloadState")]
    public enum OlDownloadState {
        olHeaderOnly = 0,
        olFullItem = 1}

    /// <summary>
    /// Follow-up flag colors. 0 means no flag is shown.
    /// </summary>
    [System.Runtime.InteropServices.TypeIdentifierAttribute("00062fff-0000-0000-c000-000000000046", "Microsoft.Office.Interop.Outlook.OlFlagIcon")]
    public enum OlFlagIcon {
        olNoFlagIcon = 0,
        olPurpleFlagIcon = 1,
        olOrangeFlagIcon = 2,
        olGreenFlagIcon = 3,
        olYellowFlagIcon = 4,
        olBlueFlagIcon = 5,
        olRedFlagIcon = 6}

    /// <summary>
    /// Importance runs from 0 for low to 2 for high, so the numbers order the levels.
    /// </summary>
    [System.Runtime.InteropServices.TypeIdentifierAttribute("00062fff-0000-0000-c000-000000000046", "Microsoft.Office.Interop.Outlook.OlImportance")]
    public enum OlImportance {
        olImportanceLow = 0,
        olImportanceNormal = 1,
        olImportanceHigh = 2}

    /// <summary>
    /// Tells an inspector close whether to save, discard or prompt. olSave is 0, so
    /// default(OlInspectorClose) means save.
    /// </summary>
    [System.Runtime.InteropServices.TypeIdentifierAttribute("00062fff-0000-0000-c000-000000000046", "Microsoft.Office.Interop.Outlook.OlInspectorClose")]
    public enum OlInspectorClose {
        olSave = 0,
        olDiscard = 1,
        olPromptForSave = 2}

    /// <summary>
    /// Explorer panes. The numbering starts at 1, so default(OlPane), which is 0, names no pane.
    /// </summary>
    [System.Runtime.InteropServices.TypeIdentifierAttribute("00062fff-0000-0000-c000-000000000046", "Microsoft.Office.Interop.Outlook.OlPane")]
    public enum OlPane {
        olOutlookBar = 1,
        olFolderList = 2,
        olPreview = 3,
        olNavigationPane = 4,
        olToDoBar = 5}

    /// <summary>
    /// Remote-mail marking of an item. 0 means no status.
    /// </summary>
    [System.Runtime.InteropServices.TypeIdentifierAttribute("00062fff-0000-0000-c000-000000000046", "Microsoft.Office.Interop.Outlook.OlRemoteStatus")]
    public enum OlRemoteStatus {
        olRemoteStatusNone = 0,
        olUnMarked = 1,
        olMarkedForDownload = 2,
        olMarkedForCopy = 3,
        olMarkedForDelete = 4}

    /// <summary>
    /// Formats for saving an item as a file. olTXT is 0, so default(OlSaveAsType) selects plain
    /// text.
    /// </summary>
    [System.Runtime.InteropServices.TypeIdentifierAttribute("00062fff-0000-0000-c000-000000000046", "Microsoft.Office.Interop.Outlook.OlSaveAsType")]
    public enum OlSaveAsType {
        olTXT = 0,
        olRTF = 1,
        olTemplate = 2,
        olMSG = 3,
        olDoc = 4,
        olHTML = 5,
        olVCard = 6,
        olVCal = 7,
        olICal = 8,
        olMSGUnicode = 9,
        olMHTML = 10}

    /// <summary>
    /// Sensitivity levels of an item. 0 is normal and the default.
    /// </summary>
    [System.Runtime.InteropServices.TypeIdentifierAttribute("00062fff-0000-0000-c000-000000000046", "Microsoft.Office.Interop.Outlook.OlSensitivity")]
    public enum OlSensitivity {
        olNormal = 0,
        olPersonal = 1,
        olPrivate = 2,
        olConfidential = 3}

    /// <summary>
    /// Task progress states. 0 is not started and the default.
    /// </summary>
    [System.Runtime.InteropServices.TypeIdentifierAttribute("00062fff-0000-0000-c000-000000000046", "Microsoft.Office.Interop.Outlook.OlTaskStatus")]
    public enum OlTaskStatus {
        olTaskNotStarted = 0,
        olTaskInProgress = 1,
        olTaskComplete = 2,
        olTaskWaiting = 3,
        olTaskDeferred = 4}

    /// <summary>
    /// Recipient is one addressee of an item. Resolve matches its name against the address book.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("00063045-0000-0000-C000-000000000046")]
    [System.Runtime.InteropServices.TypeIdentifierAttribute()]
    public interface Recipient {
        #region Methods and constructors
        /// <summary>
        /// Resolve returns true when the name was matched to an address entry and false otherwise.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(113)]
        bool Resolve();
        #endregion

        #region Properties and indexers
        /// <summary>
        /// Address is the recipient's address as a BSTR, distinct from the Name shown below.
        /// </summary>
        string Address {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(12291)]
        get; }

        string Name {
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(12289)]
        get; }

        /// <summary>
        /// Type is a plain int that can be both read and set. It holds the host's numeric recipient
        /// kind rather than a typed enum.
        /// </summary>
        int Type {
        [System.Runtime.InteropServices.DispIdAttribute(3093)]
        get;
        [System.Runtime.InteropServices.DispIdAttribute(3093)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set; }
        #endregion

    }

    /// <summary>
    /// Recipients is an item's addressee list. It is enumerable and has Item as its default member.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("0006303B-0000-0000-C000-000000000046")]
    [System.Runtime.InteropServices.TypeIdentifierAttribute()]
    [System.Reflection.DefaultMemberAttribute("Item")]
    public interface Recipients : System.Collections.IEnumerable {
        #region Methods and constructors
        /// <summary>
        /// Add creates a Recipient from a name or address string passed as a BSTR. The returned
        /// Recipient can then be resolved with Resolve.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(111)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Microsoft.Office.Interop.Outlook.Recipient Add([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.InAttribute()] string Name);

        #endregion

    }
}
