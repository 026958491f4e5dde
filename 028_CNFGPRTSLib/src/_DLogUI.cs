/*
 * Declares the dispatch-only interface behind LogUIClass: InterfaceIsIDispatch means each call is
 * late-bound through IDispatch::Invoke using the DispId, not a vtable slot. The IDs here must
 * match those on LogUIClass, which implements this interface. FHidden keeps it out of normal
 * type-library browsing.
 */
namespace CNFGPRTSLib {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable), Guid("BA634601-B771-11D0-9296-00C04FB6678B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DLogUI {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void SetAdminTarget([MarshalAs(UnmanagedType.BStr)] string szMachineName, [MarshalAs(UnmanagedType.BStr)] string szMetaTarget);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        void ApplyLogSelection();
        
        /// <summary>
        /// hComboBox is an OLE_HANDLE carried as a 32-bit int.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        void SetComboBox([System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_HANDLE")] int hComboBox);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void Terminate();

        /// <summary>
        /// Negative IDs are OLE stock members: -551 DoClick, then -518, -512, -514 and -504 for
        /// Caption, Font, Enabled and BorderStyle.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-551)]
        void DoClick();

        /// <summary>
        /// SetUserData sends both strings as BSTRs under custom ID 5.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        void SetUserData([MarshalAs(UnmanagedType.BStr)] string szName, [MarshalAs(UnmanagedType.BStr)] string szPassword);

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
