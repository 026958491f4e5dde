/*
 * Receives the LogUI control's COM Click and KeyUp callbacks and raises them on the AxLogUI
 * wrapper, with the wrapper itself as sender.
 */
namespace AxCNFGPRTSLib
{
	using System.Runtime.InteropServices;
	
	[ClassInterface(ClassInterfaceType.None)]
	public class AxLogUIEventMulticaster : CNFGPRTSLib._DLogUIEvents
	{
		private AxLogUI parent;
		
		public AxLogUIEventMulticaster(AxLogUI parent)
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
			_DLogUIEvents_KeyUpEvent keyupEvent = new _DLogUIEvents_KeyUpEvent(keyCode, shift);
			parent.RaiseOnKeyUpEvent(parent, keyupEvent);
			// Copying the value back lets a handler change the key code the control receives.
			keyCode = keyupEvent.keyCode;
		}
	}
}
