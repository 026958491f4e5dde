/*
 * Holds the keyCode and shift shorts handed to AxRat KeyUpEvent subscribers.
 */
namespace AxCNFGPRTSLib
{
	public class _DRatEvents_KeyUpEvent
	{
		public short keyCode;
		public short shift;
		
		public _DRatEvents_KeyUpEvent(short keyCode, short shift)
		{
			this.keyCode = keyCode;
			this.shift = shift;
		}
	}
}
