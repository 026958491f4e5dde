/*
 * Declares the outgoing dispatch interface the Rat control calls to report stock Click (-600) and
 * KeyUp (-604) events.
 */
namespace CNFGPRTSLib {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("BA634606-B771-11D0-9296-00C04FB6678B")]
    public interface _DRatEvents {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-600)]
        void Click();

        /// <summary>
        /// KeyCode is by ref, so a handler can change the value returned to the control.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-604)]
        void KeyUp(ref short KeyCode, short Shift);
    }
}
