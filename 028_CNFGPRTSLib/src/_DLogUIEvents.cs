/*
 * Declares the outgoing dispatch interface the LogUI control calls to report stock Click (-600)
 * and KeyUp (-604) events.
 */
namespace CNFGPRTSLib {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("BA634602-B771-11D0-9296-00C04FB6678B"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DLogUIEvents {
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
