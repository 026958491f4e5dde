/*
 * Declares a managed wrapper for a COM report control, along with the numeric codes its members
 * accept. CrystalReportClass has no bodies of its own. The runtime routes every extern method to
 * the COM object created for the class GUID, and each call is matched to one of the control's
 * members by its DispId. Indexed properties appear as get_/set_ method pairs that share one DispId
 * and take a 16-bit index, with strings passed as BSTRs. The enums name the integer codes for
 * output destination, export format, collation, report source, window border and window state.
 */
namespace Crystal
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// With ComImport and Guid, a plain new CrystalReportClass() creates the COM object registered
    /// under that CLSID. ClassInterfaceType.None means no class interface is generated, so callers
    /// reach the object through the implemented interfaces. ComSourceInterfaces takes event
    /// interface names as one null-separated string ending in a double null, which is why the
    /// literal ends in two null characters.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl), Guid("00025601-0000-0000-C000-000000000046"), ComSourceInterfaces("Crystal.CrystalReportEvents\0\0"), ComImport]
    public class CrystalReportClass : CrystalCtrl, CrystalReport, CrystalReportEvents_Event
    {
        /// <summary>
        /// Each indexed property is a getter and setter sharing one DispId, here 30. The getter
        /// returns the entry at index as a BSTR string, and the setter writes px at that same
        /// index. Every pair below follows this pattern, so a new pair needs matching DispIds on
        /// both halves.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(30), SpecialName]
        public virtual extern string get_SortFields([In] short index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(30), SpecialName]
        public virtual extern void set_SortFields([In] short index, [MarshalAs(UnmanagedType.BStr), In] string px);
        /// <summary>
        /// 0x1f is 31, so SortFields, GroupSortFields and DataFiles sit on consecutive DispIds 30,
        /// 31 and 32.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern string get_GroupSortFields([In] short index);
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern void set_GroupSortFields([In] short index, [MarshalAs(UnmanagedType.BStr), In] string px);
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x20)]
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern string get_DataFiles([In] short index);
        [DispId(0x20), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_DataFiles([In] short index, [MarshalAs(UnmanagedType.BStr), In] string px);
        /// <summary>
        /// 0x44 through 0x48 are 68 through 72, one per property. Even heights are passed as
        /// strings, so callers format numbers themselves before setting them.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x44)]
        public virtual extern string get_GroupCondition([In] short index);
        [DispId(0x44), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern void set_GroupCondition([In] short index, [In, MarshalAs(UnmanagedType.BStr)] string px);
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x45), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern string get_SectionMinHeight([In] short index);
        [DispId(0x45), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_SectionMinHeight([In] short index, [In, MarshalAs(UnmanagedType.BStr)] string px);
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(70), SpecialName]
        public virtual extern string get_SectionFormat([In] short index);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(70)]
        public virtual extern void set_SectionFormat([In] short index, [MarshalAs(UnmanagedType.BStr), In] string px);
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x47), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string get_SectionLineHeight([In] short index);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x47)]
        public virtual extern void set_SectionLineHeight([In] short index, [MarshalAs(UnmanagedType.BStr), In] string px);
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x48), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string get_SectionFont([In] short index);
        [DispId(0x48), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_SectionFont([In] short index, [In, MarshalAs(UnmanagedType.BStr)] string px);
        [return: MarshalAs(UnmanagedType.BStr)]
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x49)]
        public virtual extern string get_StoredProcParam([In] short index);
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x49)]
        public virtual extern void set_StoredProcParam([In] short index, [MarshalAs(UnmanagedType.BStr), In] string px);
        /// <summary>
        /// The getter writes its DispId in decimal (74) and the setter in hex (0x4a), but both are
        /// the same value, so they address one property.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(74)]
        public virtual extern string get_GraphType([In] short index);
        [DispId(0x4a), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern void set_GraphType([In] short index, [MarshalAs(UnmanagedType.BStr), In] string px);
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x4b), SpecialName]
        public virtual extern string get_GraphData([In] short index);
        [SpecialName, DispId(0x4b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_GraphData([In] short index, [MarshalAs(UnmanagedType.BStr), In] string px);
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x4c), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern string get_GraphText([In] short index);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x4c)]
        public virtual extern void set_GraphText([In] short index, [MarshalAs(UnmanagedType.BStr), In] string px);
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x4d), SpecialName]
        public virtual extern string get_GraphOptions([In] short index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x4d), SpecialName]
        public virtual extern void set_GraphOptions([In] short index, [In, MarshalAs(UnmanagedType.BStr)] string px);
        /// <summary>
        /// 0x51 is 81.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [SpecialName, DispId(0x51), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string get_ParameterFields([In] short index);
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x51)]
        public virtual extern void set_ParameterFields([In] short index, [In, MarshalAs(UnmanagedType.BStr)] string px);
        /// <summary>
        /// 0x63 is 99, well apart from the other indexed properties.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x63), SpecialName]
        public virtual extern string get_LogonInfo([In] short index);
        [SpecialName, DispId(0x63), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_LogonInfo([In] short index, [MarshalAs(UnmanagedType.BStr), In] string px);
        /// <summary>
        /// DispId -552 is the standard OLE control About-box dispatch id. With PreserveSig and a
        /// void return, a failing HRESULT from this call is discarded rather than thrown. The other
        /// members lack PreserveSig, so the runtime turns their failure HRESULTs into exceptions.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(-552)]
        public virtual extern void AboutBox();
        /// <summary>
        /// Returns the control's 16-bit status value unchanged, and nothing here interprets it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1c)]
        public virtual extern short PrintReport();
        /// <summary>
        /// The paging members use consecutive DispIds 0x52 through 0x59 (82 through 89), and
        /// PrinterSelect follows at 90.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x52)]
        public virtual extern void PageFirst();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x53)]
        public virtual extern void PageNext();
        [DispId(0x54), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void PageLast();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x55)]
        public virtual extern void PagePrevious();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x56)]
        public virtual extern short PageCount();
        /// <summary>
        /// The page number is a short, so values above 32767 cannot be passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x57)]
        public virtual extern void PageShow([In] short p);
        /// <summary>
        /// The zoom value is passed through as a 16-bit integer without any range check on this
        /// side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x58)]
        public virtual extern void PageZoom([In] short z);
        [DispId(0x59), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void PageZoomNext();
        [DispId(90), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void PrinterSelect();
        /// <summary>
        /// FetchSelectionFormula is DispId 100 and ReplaceSelectionFormula is 0x65 (101), with the
        /// formula marshaled as a BSTR in both directions.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(100)]
        public virtual extern string FetchSelectionFormula();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x65)]
        public virtual extern void ReplaceSelectionFormula([MarshalAs(UnmanagedType.BStr), In] string s);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x66)]
        public virtual extern short RetrieveDataFiles();
        [DispId(0x67), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short RetrieveLogonInfo();
        [DispId(0x68), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RetrieveSQLQuery();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x69)]
        public virtual extern short RetrieveStoredProcParams();
        /// <summary>
        /// The five strings are marshaled as separate BSTRs and matched by position: dll, server,
        /// database, userid, Password. Swapping arguments compiles but sends the wrong values.
        /// </summary>
        [DispId(0x6a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short LogOnServer([MarshalAs(UnmanagedType.BStr), In] string dll, [In, MarshalAs(UnmanagedType.BStr)] string server, [In, MarshalAs(UnmanagedType.BStr)] string database, [In, MarshalAs(UnmanagedType.BStr)] string userid, [In, MarshalAs(UnmanagedType.BStr)] string Password);
        /// <summary>
        /// Takes a 16-bit id and a flag, both passed through as they stand.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6b)]
        public virtual extern void LogOffServer([In] short id, [In] bool all);
        /// <summary>
        /// GetNSubreports (0x6d, 109) returns a count, and GetNthSubreportName (110) takes a 16-bit
        /// position n.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6d)]
        public virtual extern short GetNSubreports();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(110)]
        public virtual extern string GetNthSubreportName([In] short n);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x70)]
        public virtual extern void Reset();
        /// <summary>
        /// Name is sent as a BSTR, and both n and width are 16-bit values.
        /// </summary>
        [DispId(0x71), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SpecifyDataSourceField([In] short n, [MarshalAs(UnmanagedType.BStr), In] string name, [In] short width);
        /// <summary>
        /// UnmanagedType.Struct on an object parameter marshals Data as a VARIANT, so any value the
        /// interop layer can convert to a VARIANT is accepted. DataTag is the only 32-bit integer
        /// parameter in the class.
        /// </summary>
        [DispId(0x7f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetTablePrivateData([In] short TableIndex, [In] int DataTag, [In, MarshalAs(UnmanagedType.Struct)] object Data);
    }

    /// <summary>
    /// Names the integer codes for where output goes. The values are not contiguous: 4 and 5 have
    /// no name. Because C# does not range-check enums, a cast such as (DestinationConstants)4 still
    /// compiles and is passed on as 4.
    /// </summary>
    public enum DestinationConstants
    {
        crptExchange = 6,
        crptMapi = 3,
        crptToFile = 2,
        crptToPrinter = 1,
        crptToWindow = 0
    }

    /// <summary>
    /// Mixes hex and decimal. For example, crptExcel50 is 0x13 (19) and crptExcel50Tab is 0x19
    /// (25). The named values cover 0 through 25, except 14, 16 and 18.
    /// </summary>
    public enum PrintFileTypeConstants
    {
        crptExcel21 = 8,
        crptExcel30 = 9,
        crptExcel40 = 10,
        crptExcel50 = 0x13,
        crptExcel50Tab = 0x19,
        crptCharSep = 5,
        crptCrystal = 7,
        crptCSV = 4,
        crptDIF = 3,
        crptHTML30 = 20,
        crptHTML32Ext = 0x15,
        crptHTML32Std = 0x16,
        crpt123WK1 = 11,
        crpt123WK3 = 12,
        crpt123WKS = 13,
        crptODBC = 0x17,
        crptPagedText = 0x18,
        crptRecord = 0,
        crptRTF = 15,
        crptTabSep = 1,
        crptTabSepText = 6,
        crptText = 2,
        crptWinWord = 0x11
    }

    /// <summary>
    /// crptDefault is 2 rather than 0. As a result, default(PrinterCollationConstants) and an unset
    /// field both equal crptUncollated, not crptDefault.
    /// </summary>
    public enum PrinterCollationConstants
    {
        crptCollated = 1,
        crptDefault = 2,
        crptUncollated = 0
    }

    /// <summary>
    /// Value 2 has no name. Default(ReportSourceConstants) is crptReport, since it is the zero
    /// value.
    /// </summary>
    public enum ReportSourceConstants
    {
        crptDataControl = 3,
        crptReport = 0,
        crptTrueDBGrid = 1
    }

    /// <summary>
    /// Zero is crptNoBorder, so an unset border value means no border.
    /// </summary>
    public enum WindowBorderStyleConstants
    {
        crptFixedDouble = 3,
        crptFixedSingle = 1,
        crptNoBorder = 0,
        crptSizable = 2
    }

    /// <summary>
    /// Zero is crptNormal, so default(WindowStateConstants) is the normal window state.
    /// </summary>
    public enum WindowStateConstants
    {
        crptMaximized = 2,
        crptMinimized = 1,
        crptNormal = 0
    }
}
