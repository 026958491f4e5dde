/*
 * Wraps a second COM control the same way as LogUIClass: new creates the object by the Guid below,
 * and each extern InternalCall member is forwarded by dispatch ID to that object. Its custom
 * methods are numbered 1 to 3, so SetUserData is ID 2 here but ID 5 on LogUIClass, and calls by ID
 * cannot be shared between the two wrappers. Click and KeyUp arrive through _DRatEvents.
 */
namespace CNFGPRTSLib {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("BA634607-B771-11D0-9296-00C04FB6678B"), TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl), ComSourceInterfaces("CNFGPRTSLib._DRatEvents\0\0")]
    public class RatClass : _DRat, Rat, _DRatEvents_Event {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern void SetAdminTarget([MarshalAs(UnmanagedType.BStr)] string szMachineName, [MarshalAs(UnmanagedType.BStr)] string szMetaTarget);
        
        /// <summary>
        /// Stock DoClick ID -551, like the stock property IDs further down.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-551)]
        public virtual extern void DoClick();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern void SetUserData([MarshalAs(UnmanagedType.BStr)] string szUserName, [MarshalAs(UnmanagedType.BStr)] string szUserPassword);
        
        /// <summary>
        /// SetUrl passes its string as a BSTR under dispatch ID 3.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void SetUrl([MarshalAs(UnmanagedType.BStr)] string szURL);

        [DispId(-518)]
        public virtual extern string Caption { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall)] get; [param: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(-512)]
        public virtual extern stdole.StdFont Font { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(-514)]
        public virtual extern bool Enabled { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(-504)]
        public virtual extern short BorderStyle { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        /// <summary>
        /// Handlers are attached by the runtime through the event source; Click fires on stock ID
        /// -600 and KeyUp on -604.
        /// </summary>
        public virtual extern event _DRatEvents_ClickEventHandler Click;

        public virtual extern event _DRatEvents_KeyUpEventHandler KeyUp;
    }
}
