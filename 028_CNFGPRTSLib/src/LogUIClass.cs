/*
 * Wraps a COM control so managed code can create it with new, which the runtime resolves through
 * the Guid on the class, and call it through the _DLogUI dispatch members. Each member is extern
 * with InternalCall, so no managed body runs; the runtime forwards every call to the COM object
 * under the listed dispatch ID. Click and KeyUp are raised from the _DLogUIEvents source
 * interface.
 */
namespace CNFGPRTSLib {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The ComSourceInterfaces string is a double-null-terminated list holding a single entry, the
    /// outgoing event interface the control fires.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl), Guid("BA634603-B771-11D0-9296-00C04FB6678B"), ComSourceInterfaces("CNFGPRTSLib._DLogUIEvents\0\0")]
    public class LogUIClass : _DLogUI, LogUI, _DLogUIEvents_Event {
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern void SetAdminTarget([MarshalAs(UnmanagedType.BStr)] string szMachineName, [MarshalAs(UnmanagedType.BStr)] string szMetaTarget);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern void ApplyLogSelection();
        
        /// <summary>
        /// The OLE_HANDLE alias marshals the combo box handle as a plain 32-bit int.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void SetComboBox([System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_HANDLE")] int hComboBox);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Terminate();

        /// <summary>
        /// -551 is the stock DoClick dispatch ID, the same one RatClass uses.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-551)]
        public virtual extern void DoClick();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void SetUserData([MarshalAs(UnmanagedType.BStr)] string szName, [MarshalAs(UnmanagedType.BStr)] string szPassword);

        /// <summary>
        /// Caption, Font, Enabled and BorderStyle carry the stock property IDs -518, -512, -514 and
        /// -504.
        /// </summary>
        [DispId(-518)]
        public virtual extern string Caption { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall)] get; [param: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(-512)]
        public virtual extern stdole.StdFont Font { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(-514)]
        public virtual extern bool Enabled { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(-504)]
        public virtual extern short BorderStyle { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        public virtual extern event _DLogUIEvents_ClickEventHandler Click;

        public virtual extern event _DLogUIEvents_KeyUpEventHandler KeyUp;
    }
}
