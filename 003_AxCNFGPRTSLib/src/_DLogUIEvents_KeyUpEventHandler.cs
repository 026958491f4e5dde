/*
 * Signature that AxLogUI.KeyUpEvent subscribers must match, taking a sender and key data.
 */
namespace AxCNFGPRTSLib
{
	public delegate void _DLogUIEvents_KeyUpEventHandler(object sender, _DLogUIEvents_KeyUpEvent e);
}
