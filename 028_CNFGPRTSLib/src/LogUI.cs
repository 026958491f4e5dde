/*
 * Declares the LogUI COM interface, combining its dispatch and event interfaces.
 */
namespace CNFGPRTSLib {
    using System.Runtime.InteropServices;

    [ComImport, Guid("BA634601-B771-11D0-9296-00C04FB6678B"), CoClass(typeof(LogUIClass))]
    public interface LogUI : _DLogUI, _DLogUIEvents_Event {
    }
}
