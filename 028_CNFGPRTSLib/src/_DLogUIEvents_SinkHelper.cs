/*
 * Receives _DLogUIEvents calls from the control and forwards each to the matching delegate field,
 * doing nothing when that field is null.
 */
namespace CNFGPRTSLib {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _DLogUIEvents_SinkHelper : _DLogUIEvents {
        
        public _DLogUIEvents_ClickEventHandler m_ClickDelegate;
        
        public _DLogUIEvents_KeyUpEventHandler m_KeyUpDelegate;
        
        /// <summary>
        /// Cookie value kept alongside the delegates; the constructor sets it to 0.
        /// </summary>
        public int m_dwCookie;
        
        public void Click() {
            if ((this.m_ClickDelegate != null)) {
                this.m_ClickDelegate();
            }
        }
        
        /// <summary>
        /// a is forwarded by ref, so a handler's change to the key code reaches the COM caller.
        /// </summary>
        public void KeyUp(ref short a, short b) {
            if ((this.m_KeyUpDelegate != null)) {
                this.m_KeyUpDelegate(ref a, b);
            }
        }
        
        internal _DLogUIEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ClickDelegate = null;
            this.m_KeyUpDelegate = null;
        }
    }
}
