/*
 * Receives the Rat control's COM Click and KeyUp callbacks and raises them on the AxRat wrapper,
 * with the wrapper itself as sender.
 */
namespace AxCNFGPRTSLib
{
	using System.Runtime.InteropServices;
	
	[ClassInterface(ClassInterfaceType.None)]
	public class AxRatEventMulticaster : CNFGPRTSLib._DRatEvents
	{
		private AxRat parent;
		
		public AxRatEventMulticaster(AxRat parent)
		{
			this.parent = parent;
		}
		
		public virtual void Click()
		{
			System.EventArgs clickEvent = new System.EventArgs();
			parent.RaiseOnClickEvent(parent, clickEvent);
		}
		
		public virtual void KeyUp(ref short keyCode, short shift)
		{
			_DRatEvents_KeyUpEvent keyupEvent = new _DRatEvents_KeyUpEvent(keyCode, shift);
			parent.RaiseOnKeyUpEvent(parent, keyupEvent);
			// Copying the value back lets a handler change the key code the control receives.
			keyCode = keyupEvent.keyCode;
		}
	}
}
