/*
 * Holds the keyCode and shift shorts handed to _DLogUIEvents_KeyUpEventHandler subscribers.
 */
namespace AxCNFGPRTSLib
{
	public class _DLogUIEvents_KeyUpEvent
	{
		public short keyCode;
		public short shift;
		
		public _DLogUIEvents_KeyUpEvent(short keyCode, short shift)
		{
			this.keyCode = keyCode;
			this.shift = shift;
		}
	}
}
