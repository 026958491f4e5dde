/*
 * Delegate type for Rat Click handlers, taking no arguments.
 */
namespace CNFGPRTSLib {
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _DRatEvents_ClickEventHandler();
}
