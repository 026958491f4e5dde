/*
 * Wraps a COM control in a Windows Forms AxHost so it can sit on a form, and forwards properties
 * and methods to the control's dispatch interface once it is attached. AxHost calls
 * AttachInterfaces to fetch that interface into ocx. CreateSink connects an event multicaster to
 * the control, and DetachSink later disconnects it through the saved cookie. Until ocx is set,
 * Caption, BorderStyle and each forwarding method throw InvalidActiveXStateException, while Font
 * and Enabled fall back to the base Control values. Click and KeyUp subscribers are kept in two
 * private delegate fields and are invoked through the internal Raise methods.
 */
namespace AxCNFGPRTSLib
{
	using System;
	using System.ComponentModel;
	using System.Runtime.InteropServices;
	using System.Drawing;
	using System.Windows.Forms;
	
	[AxHost.ClsidAttribute("{ba634603-b771-11d0-9296-00c04fb6678b}")]
	[DesignTimeVisibleAttribute(true)]
	public class AxLogUI : AxHost
	{
		/// <summary>
		/// Stays null until AttachInterfaces casts successfully, and every forwarding member tests
		/// it before touching the control.
		/// </summary>
		private CNFGPRTSLib._DLogUI ocx = null;
		private AxLogUIEventMulticaster eventMulticaster = null;
		/// <summary>
		/// CreateSink gets this from the connection-point advise, and DetachSink needs it to
		/// disconnect the same sink.
		/// </summary>
		private ConnectionPointCookie cookie = null;
		
		/// <summary>
		/// Null while nobody subscribes; removing the last handler sets it back to null.
		/// </summary>
		private System.EventHandler clickEventHandler;
		private _DLogUIEvents_KeyUpEventHandler keyUpEventHandler;
		
		public AxLogUI() : base("ba634603-b771-11d0-9296-00c04fb6678b")
		{
		}
		
[DispId(-518)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual System.String Caption
		{
			get
			{
				// With no attached control there is no backing value, so the read fails instead of
				// returning a default.
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Caption;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.Caption = value;
			}
		}
		
[DispId(-512)]
		[ComAliasName("stdole.StdFont")]
		[Browsable(true)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public override Font Font
		{
			get
			{
				// Reads come from the control only when it is attached and AxHost reports its
				// properties valid; otherwise the base Control font is returned, even if ocx
				// exists.
				if ((ocx != null) && PropsValid())
				{
					return AxHost.GetFontFromIFont(ocx.Font);
				}
				else
				{
					return base.Font;
				}
			}
			set
			{
				// The base value is stored first, so a font set before attachment is still held by
				// the base Control; the control gets the value only once it is attached.
				base.Font = value;
				if (ocx != null)
				{
					// GetIFontFromFont converts the managed Font into the COM font object that the
					// control's property is typed as.
					ocx.Font = (stdole.StdFont) AxHost.GetIFontFromFont(value);
				}
			}
		}
		
[DispId(-514)]
		[Browsable(true)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public override bool Enabled
		{
			get
			{
				if ((ocx != null) && PropsValid())
				{
					return ocx.Enabled;
				}
				else
				{
					return base.Enabled;
				}
			}
			set
			{
				// As with Font, the base value is always updated, so the getter reports it until
				// ocx is set and PropsValid holds.
				base.Enabled = value;
				if (ocx != null)
				{
					ocx.Enabled = value;
				}
			}
		}
		
[DispId(-504)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual short BorderStyle
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("BorderStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.BorderStyle;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("BorderStyle", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.BorderStyle = value;
			}
		}
		
		public event System.EventHandler ClickEvent
		{
			add
			{
				// Delegate.Combine accepts a null chain, so the first subscriber simply becomes
				// the whole chain.
				clickEventHandler = (System.EventHandler) System.Delegate.Combine(clickEventHandler, value);
			}
			remove
			{
				clickEventHandler = (System.EventHandler) System.Delegate.Remove(clickEventHandler, value);
			}
		}
		
		public event _DLogUIEvents_KeyUpEventHandler KeyUpEvent
		{
			add
			{
				keyUpEventHandler = (_DLogUIEvents_KeyUpEventHandler) System.Delegate.Combine(keyUpEventHandler, value);
			}
			remove
			{
				keyUpEventHandler = (_DLogUIEvents_KeyUpEventHandler) System.Delegate.Remove(keyUpEventHandler, value);
			}
		}
		
		public virtual void  SetAdminTarget(string szMachineName, string szMetaTarget)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SetAdminTarget", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SetAdminTarget(szMachineName, szMetaTarget);
		}
		
		public virtual void  ApplyLogSelection()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("ApplyLogSelection", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.ApplyLogSelection();
		}
		
		public virtual void  SetComboBox(int hComboBox)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SetComboBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SetComboBox(hComboBox);
		}
		
		public virtual void  Terminate()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("Terminate", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.Terminate();
		}
		
		public virtual void  DoClick()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("DoClick", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.DoClick();
		}
		
		/// <summary>
		/// Both strings go straight to the control; this wrapper neither checks nor keeps them.
		/// </summary>
		public virtual void  SetUserData(string szName, string szPassword)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SetUserData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SetUserData(szName, szPassword);
		}
		
		/// <summary>
		/// The multicaster receives this host so it can call back into it, and
		/// ConnectionPointCookie advises it on the control's _DLogUIEvents connection point. Any
		/// exception, including one caused by a null ocx, is caught, which leaves no sink
		/// connected.
		/// </summary>
		protected override void  CreateSink()
		{
			try
			{
				eventMulticaster = new AxLogUIEventMulticaster(this);
				cookie = new ConnectionPointCookie(ocx, eventMulticaster, typeof(CNFGPRTSLib._DLogUIEvents));
			}
			catch (System.Exception)
			{
			}
		}
		
		/// <summary>
		/// Disconnect unadvises the sink that CreateSink registered; any exception is caught and
		/// does not propagate.
		/// </summary>
		protected override void  DetachSink()
		{
			try
			{
				cookie.Disconnect();
			}
			catch (System.Exception)
			{
			}
		}
		
		/// <summary>
		/// The cast fails if the object from GetOcx lacks _DLogUI, and the catch then leaves ocx
		/// null, so later calls throw InvalidActiveXStateException.
		/// </summary>
		protected override void  AttachInterfaces()
		{
			try
			{
				ocx = (CNFGPRTSLib._DLogUI) GetOcx();
			}
			catch (System.Exception)
			{
			}
		}
		
		internal void RaiseOnClickEvent(object sender, System.EventArgs e)
		{
			// The null check skips the call when no handler is registered; because the method is
			// internal, only code in this assembly can fire ClickEvent.
			if (clickEventHandler != null)
			{
				clickEventHandler(sender, e);
			}
		}
		
		/// <summary>
		/// Hands the key-up data object to each subscribed handler in the order they subscribed.
		/// </summary>
		internal void RaiseOnKeyUpEvent(object sender, _DLogUIEvents_KeyUpEvent e)
		{
			if (keyUpEventHandler != null)
			{
				keyUpEventHandler(sender, e);
			}
		}
	}
}
