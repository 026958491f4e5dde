/*
 * Declares the Rat COM interface, combining its dispatch and event interfaces.
 */
namespace CNFGPRTSLib {
    using System.Runtime.InteropServices;

    [ComImport, Guid("BA634605-B771-11D0-9296-00C04FB6678B"), CoClass(typeof(RatClass))]
    public interface Rat : _DRat, _DRatEvents_Event {
    }
}
