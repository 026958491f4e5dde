/*
 * Hosts a second COM control through AxHost with the same pattern: AttachInterfaces casts the
 * object from GetOcx to _DRat, CreateSink advises an AxRatEventMulticaster on _DRatEvents, and
 * DetachSink disconnects it using the stored cookie. Caption, BorderStyle and the four forwarding
 * methods throw InvalidActiveXStateException until ocx is set. Enabled and Font read the base
 * Control values until the control is attached and its properties are valid. ClickEvent and
 * KeyUpEvent subscribers live in private delegate fields and are called through the internal Raise
 * methods.
 */
namespace AxCNFGPRTSLib
{
	using System;
	using System.ComponentModel;
	using System.Runtime.InteropServices;
	using System.Drawing;
	using System.Windows.Forms;
	
	[AxHost.ClsidAttribute("{ba634607-b771-11d0-9296-00c04fb6678b}")]
	[DesignTimeVisibleAttribute(true)]
	public class AxRat : AxHost
	{
		/// <summary>
		/// Null until AttachInterfaces casts successfully; a failed cast leaves it null.
		/// </summary>
		private CNFGPRTSLib._DRat ocx = null;
		private AxRatEventMulticaster eventMulticaster = null;
		private ConnectionPointCookie cookie = null;
		
		private System.EventHandler clickEventHandler;
		/// <summary>
		/// Holds the KeyUp chain, which is null when empty; the raise method checks for that before
		/// invoking.
		/// </summary>
		private _DRatEvents_KeyUpEventHandler keyUpEventHandler;
		
		public AxRat() : base("ba634607-b771-11d0-9296-00c04fb6678b")
		{
		}
		
[DispId(-504)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual short BorderStyle
		{
			get
			{
				// BorderStyle has no fallback, so both get and set fail while no control is
				// attached.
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
		
[Browsable(true)]
		[DispId(-514)]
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
				// Set before the control check, so the base Control keeps the value while ocx is
				// null.
				base.Enabled = value;
				if (ocx != null)
				{
					ocx.Enabled = value;
				}
			}
		}
		
[DispId(-512)]
		[Browsable(true)]
		[ComAliasName("stdole.StdFont")]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public override Font Font
		{
			get
			{
				// Both conditions must hold; otherwise the base font is returned.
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
				base.Font = value;
				if (ocx != null)
				{
					ocx.Font = (stdole.StdFont) AxHost.GetIFontFromFont(value);
				}
			}
		}
		
[DispId(-518)]
		[DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual System.String Caption
		{
			get
			{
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
		
		public event System.EventHandler ClickEvent
		{
			add
			{
				clickEventHandler = (System.EventHandler) System.Delegate.Combine(clickEventHandler, value);
			}
			remove
			{
				clickEventHandler = (System.EventHandler) System.Delegate.Remove(clickEventHandler, value);
			}
		}
		
		public event _DRatEvents_KeyUpEventHandler KeyUpEvent
		{
			add
			{
				keyUpEventHandler = (_DRatEvents_KeyUpEventHandler) System.Delegate.Combine(keyUpEventHandler, value);
			}
			remove
			{
				// Removing a handler that was never added leaves the chain unchanged.
				keyUpEventHandler = (_DRatEvents_KeyUpEventHandler) System.Delegate.Remove(keyUpEventHandler, value);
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
		
		public virtual void  DoClick()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("DoClick", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.DoClick();
		}
		
		public virtual void  SetUserData(string szUserName, string szUserPassword)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SetUserData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SetUserData(szUserName, szUserPassword);
		}
		
		/// <summary>
		/// The URL string is handed to the control as is, with no checks in this wrapper.
		/// </summary>
		public virtual void  SetUrl(string szURL)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SetUrl", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SetUrl(szURL);
		}
		
		/// <summary>
		/// Any exception during the advise is caught, so the host then gets no Click or KeyUp
		/// callbacks and no error is reported.
		/// </summary>
		protected override void  CreateSink()
		{
			try
			{
				eventMulticaster = new AxRatEventMulticaster(this);
				cookie = new ConnectionPointCookie(ocx, eventMulticaster, typeof(CNFGPRTSLib._DRatEvents));
			}
			catch (System.Exception)
			{
			}
		}
		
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
		
		protected override void  AttachInterfaces()
		{
			// The cast selects the _DRat interface that every forwarding member uses.
			try
			{
				ocx = (CNFGPRTSLib._DRat) GetOcx();
			}
			catch (System.Exception)
			{
			}
		}
		
		internal void RaiseOnClickEvent(object sender, System.EventArgs e)
		{
			if (clickEventHandler != null)
			{
				clickEventHandler(sender, e);
			}
		}
		
		internal void RaiseOnKeyUpEvent(object sender, _DRatEvents_KeyUpEvent e)
		{
			// Every subscribed handler receives the same event object, so a change one handler
			// makes to keyCode or shift is seen by the handlers after it.
			if (keyUpEventHandler != null)
			{
				keyUpEventHandler(sender, e);
			}
		}
	}
}
