/*
 * Declares the dispatch-only interface implemented by RatClass; calls go through IDispatch::Invoke
 * by DispId, so the IDs must stay in step with RatClass. It is hidden in the type library.
 */
namespace CNFGPRTSLib {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("BA634605-B771-11D0-9296-00C04FB6678B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
    public interface _DRat {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void SetAdminTarget([MarshalAs(UnmanagedType.BStr)] string szMachineName, [MarshalAs(UnmanagedType.BStr)] string szMetaTarget);
        
        /// <summary>
        /// -551 is the stock DoClick ID; the properties below use the stock IDs for Caption, Font,
        /// Enabled and BorderStyle.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-551)]
        void DoClick();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        void SetUserData([MarshalAs(UnmanagedType.BStr)] string szUserName, [MarshalAs(UnmanagedType.BStr)] string szUserPassword);
        
        /// <summary>
        /// SetUrl is custom ID 3, after SetAdminTarget (1) and SetUserData (2).
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        void SetUrl([MarshalAs(UnmanagedType.BStr)] string szURL);

        [DispId(-518)]
        string Caption { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(-512)]
        stdole.StdFont Font { get; set; }

        [DispId(-514)]
        bool Enabled { get; set; }

        [DispId(-504)]
        short BorderStyle { get; set; }
    }
}
