/*
 * Exposes the Rat control's Click and KeyUp callbacks as .NET events, hidden from COM.
 */
namespace CNFGPRTSLib {
    using System.Runtime.InteropServices;

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _DRatEvents_Event {
        event _DRatEvents_ClickEventHandler Click;

        event _DRatEvents_KeyUpEventHandler KeyUp;
    }
}
