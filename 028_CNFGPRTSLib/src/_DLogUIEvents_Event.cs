/*
 * Exposes the LogUI control's Click and KeyUp callbacks as .NET events, hidden from COM.
 */
namespace CNFGPRTSLib {
    using System.Runtime.InteropServices;

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _DLogUIEvents_Event {
        event _DLogUIEvents_ClickEventHandler Click;

        event _DLogUIEvents_KeyUpEventHandler KeyUp;
    }
}
