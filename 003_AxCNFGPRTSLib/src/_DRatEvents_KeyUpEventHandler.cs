/*
 * Signature for AxRat.KeyUpEvent handlers, taking a sender and a _DRatEvents_KeyUpEvent.
 */
namespace AxCNFGPRTSLib
{
	public delegate void _DRatEvents_KeyUpEventHandler(object sender, _DRatEvents_KeyUpEvent e);
}
