/*
 * Hosts a COM ActiveX fax control on a Windows Forms surface through AxHost. Calls flow in one
 * direction: the AxHost base creates the control from the class id given to the constructor,
 * AttachInterfaces casts it to IFaxManJr and stores it in ocx, and every property and method
 * forwards to ocx after checking it is not null. Events flow the other way: CreateSink registers
 * an AxFaxmanJrEventMulticaster on the control's _FaxManJrEvents connection point. Its callbacks
 * wrap their arguments in small event-argument objects and call the internal RaiseOn methods,
 * which invoke the handlers added through the public events. Ring is the one callback that passes
 * a value back to the control, through the pnAction field of its event object.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using FaxmanJr;
namespace AxFaxmanJr 
{
	
	
	/// <summary>
	/// Wrapper class for the Ax Control FaxmanJr
	/// </summary>
	[DefaultEvent("StatusEvent")] 
	[AxHost.ClsidAttribute("{07728b50-6223-11d2-ba57-00002149093d}")]
	[DesignTimeVisible(true)]
	public class AxFaxmanJr : System.Windows.Forms.AxHost
	{
		/// <summary>
		/// Set only by AttachInterfaces. It stays null until the control has been created, and also
		/// stays null if the cast to IFaxManJr failed. While it is null, every property and method
		/// below throws InvalidActiveXStateException instead of calling into COM.
		/// </summary>
		private FaxmanJr.IFaxManJr ocx = null;

		/// <summary>
		/// Created in CreateSink with a back-reference to this wrapper, so that control callbacks
		/// can reach the RaiseOn methods.
		/// </summary>
		private AxFaxmanJrEventMulticaster eventMulticaster = null;
		/// <summary>
		/// The connection-point registration made in CreateSink. DetachSink calls Disconnect on it.
		/// If CreateSink never assigned it, that call throws, and the exception lands in
		/// DetachSink's catch block.
		/// </summary>
		private System.Windows.Forms.AxHost.ConnectionPointCookie cookie = null;

		// event declarations
		private _FaxManJrEvents_ReceiveFileNameEventHandler _FaxManJrEvents_ReceiveFileNameEvent = null;
		/// <summary>
		/// Like the ReceiveFileName field above, each of these fields holds the combined delegate
		/// for one event, or null when no handler is attached. The event accessors below write
		/// these fields, and the RaiseOn methods read them.
		/// </summary>
		private _FaxManJrEvents_RingEventHandler _FaxManJrEvents_RingEvent = null;
		private _FaxManJrEvents_CompletionStatusEventHandler _FaxManJrEvents_CompletionStatusEvent = null;
		private _FaxManJrEvents_EndTimeEventHandler _FaxManJrEvents_EndTimeEvent = null;
		private _FaxManJrEvents_StartTimeEventHandler _FaxManJrEvents_StartTimeEvent = null;
		private _FaxManJrEvents_PagesEventHandler _FaxManJrEvents_PagesEvent = null;
		private _FaxManJrEvents_NegotiatedParmsEventHandler _FaxManJrEvents_NegotiatedParmsEvent = null;
		private _FaxManJrEvents_MessageEventHandler _FaxManJrEvents_MessageEvent = null;
		private _FaxManJrEvents_StatusEventHandler _FaxManJrEvents_StatusEvent = null;

		/// <summary>
		/// Passes the same class id as the ClsidAttribute above; AxHost uses this string to create
		/// the COM control.
		/// </summary>
		public AxFaxmanJr(): base("07728b50-6223-11d2-ba57-00002149093d")
		{
		}



		/// <summary>
		/// All the forwarding properties share one pattern. DesignerSerializationVisibility.Hidden
		/// keeps the designer from writing the value into form code, so a value set at run time is
		/// not persisted. DispId matches the member's COM dispatch id. Reading or writing FaxNumber
		/// before the control exists throws InvalidActiveXStateException naming "FaxNumber", with
		/// PropertyGet or PropertySet as the access kind.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(1)]
		public virtual string FaxNumber 
		{
			// The string comes straight from the control, with no conversion or caching in the
			// wrapper.
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxNumber", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.FaxNumber;
			}
			// The value is handed to the control unchanged; any validation happens inside the
			// control, not here.
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxNumber", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.FaxNumber = value;
			}
		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(2)]
		public virtual string FaxName 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxName", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.FaxName;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxName", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.FaxName = value;
			}
		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(3)]
		public virtual string FaxSubject 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxSubject", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.FaxSubject;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxSubject", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.FaxSubject = value;
			}
		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(4)]
		public virtual string UserName 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("UserName", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.UserName;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("UserName", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.UserName = value;
			}
		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(5)]
		public virtual string FaxBanner 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxBanner", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.FaxBanner;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxBanner", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.FaxBanner = value;
			}
		}


		/// <summary>
		/// Same forwarding pattern; the string is passed through unchanged, and its meaning is
		/// defined by the control.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(6)]
		public virtual string FaxCoverPage 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxCoverPage", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.FaxCoverPage;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxCoverPage", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.FaxCoverPage = value;
			}
		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(7)]
		public virtual string FaxComments 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxComments", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.FaxComments;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxComments", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.FaxComments = value;
			}
		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(8)]
		public virtual string UserCompany 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("UserCompany", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.UserCompany;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("UserCompany", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.UserCompany = value;
			}
		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(9)]
		public virtual string FaxCompany 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxCompany", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.FaxCompany;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxCompany", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.FaxCompany = value;
			}
		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(10)]
		public virtual string UserFaxNumber 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("UserFaxNumber", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.UserFaxNumber;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("UserFaxNumber", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.UserFaxNumber = value;
			}
		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(11)]
		public virtual string UserVoiceNumber 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("UserVoiceNumber", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.UserVoiceNumber;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("UserVoiceNumber", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.UserVoiceNumber = value;
			}
		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(12)]
		public virtual string FaxUserData 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxUserData", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.FaxUserData;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxUserData", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.FaxUserData = value;
			}
		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(13)]
		public virtual string LocalID 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("LocalID", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.LocalID;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("LocalID", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.LocalID = value;
			}
		}


		/// <summary>
		/// Passed through as a single string; the wrapper does not split or check it.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(14)]
		public virtual string FaxFiles 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxFiles", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.FaxFiles;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxFiles", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.FaxFiles = value;
			}
		}


		/// <summary>
		/// Typed short because the COM interface exposes a 16-bit value; the wrapper performs no
		/// range check.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(15)]
		public virtual short Port 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("Port", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.Port;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("Port", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.Port = value;
			}
		}


		/// <summary>
		/// Typed with the interop enum FAX_DEV_CLASS, so any value that fits the enum's underlying
		/// type is forwarded as is.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(17)]
		public virtual FAX_DEV_CLASS Class 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("Class", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.Class;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("Class", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.Class = value;
			}
		}


		/// <summary>
		/// Like DeviceInit below, a plain string forwarded to the control; the wrapper does not
		/// interpret its contents.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(18)]
		public virtual string DeviceReset 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("DeviceReset", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.DeviceReset;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("DeviceReset", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.DeviceReset = value;
			}
		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(19)]
		public virtual string DeviceInit 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("DeviceInit", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.DeviceInit;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("DeviceInit", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.DeviceInit = value;
			}
		}


		/// <summary>
		/// Uses the interop Resolution enum; the getter returns whatever the control reports.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(21)]
		public virtual Resolution FaxResolution 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxResolution", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.FaxResolution;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("FaxResolution", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.FaxResolution = value;
			}
		}


		/// <summary>
		/// The directory string is forwarded unchanged; the wrapper does not check that the path
		/// exists.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(29)]
		public virtual string ReceiveDir 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ReceiveDir", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.ReceiveDir;
			}
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ReceiveDir", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.ReceiveDir = value;
			}
		}


		/// <summary>
		/// Read-only: only a getter exists, so assigning Status does not compile. It reports the
		/// control's current _DEVICE_STAT value.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(36)]
		public virtual _DEVICE_STAT Status 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("Status", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.Status;
			}

		}

		/// <summary>
		/// Write-only, and Browsable(false) hides it from the property grid. The int is forwarded
		/// unchanged to the control's CommHandle.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(37)]
		[Browsable(false)]
		public virtual int CommHandle 
		{
			set 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("CommHandle", AxHost.ActiveXInvokeKind.PropertySet);
				else
					ocx.CommHandle = value;
			}
		}
        

		/// <summary>
		/// Read-only and hidden from the property grid. It returns the control's FaxStatusObj,
		/// which is the same type the event callbacks carry in pStatObj.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(39)]
		[Browsable(false)]
		public virtual FaxStatusObj StatusObject 
		{
			get 
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("StatusObject", AxHost.ActiveXInvokeKind.PropertyGet);
				else
					return ocx.StatusObject;
			}

		}

		/// <summary>
		/// Custom add and remove accessors. MethodImplOptions.Synchronized locks on this instance,
		/// so concurrent subscriptions cannot overwrite each other's Combine result. Combining with
		/// a null field yields the new handler itself, and removing the last handler sets the field
		/// back to null.
		/// </summary>
		public event _FaxManJrEvents_ReceiveFileNameEventHandler ReceiveFileName 
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add {_FaxManJrEvents_ReceiveFileNameEvent = (_FaxManJrEvents_ReceiveFileNameEventHandler)System.Delegate.Combine(_FaxManJrEvents_ReceiveFileNameEvent, value);}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove {_FaxManJrEvents_ReceiveFileNameEvent = (_FaxManJrEvents_ReceiveFileNameEventHandler)System.Delegate.Remove(_FaxManJrEvents_ReceiveFileNameEvent, value);}
		}
		/// <summary>
		/// Handlers of this event can set pnAction on the event object; the multicaster's Ring
		/// returns that value to the control.
		/// </summary>
		public event _FaxManJrEvents_RingEventHandler Ring 
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add {_FaxManJrEvents_RingEvent = (_FaxManJrEvents_RingEventHandler)System.Delegate.Combine(_FaxManJrEvents_RingEvent, value);}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove {_FaxManJrEvents_RingEvent = (_FaxManJrEvents_RingEventHandler)System.Delegate.Remove(_FaxManJrEvents_RingEvent, value);}
		}
		/// <summary>
		/// Same synchronized Combine and Remove pattern as ReceiveFileName.
		/// </summary>
		public event _FaxManJrEvents_CompletionStatusEventHandler CompletionStatus 
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add {_FaxManJrEvents_CompletionStatusEvent = (_FaxManJrEvents_CompletionStatusEventHandler)System.Delegate.Combine(_FaxManJrEvents_CompletionStatusEvent, value);}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove {_FaxManJrEvents_CompletionStatusEvent = (_FaxManJrEvents_CompletionStatusEventHandler)System.Delegate.Remove(_FaxManJrEvents_CompletionStatusEvent, value);}
		}
		public event _FaxManJrEvents_EndTimeEventHandler EndTime 
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add {_FaxManJrEvents_EndTimeEvent = (_FaxManJrEvents_EndTimeEventHandler)System.Delegate.Combine(_FaxManJrEvents_EndTimeEvent, value);}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove {_FaxManJrEvents_EndTimeEvent = (_FaxManJrEvents_EndTimeEventHandler)System.Delegate.Remove(_FaxManJrEvents_EndTimeEvent, value);}
		}
		public event _FaxManJrEvents_StartTimeEventHandler StartTime 
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add {_FaxManJrEvents_StartTimeEvent = (_FaxManJrEvents_StartTimeEventHandler)System.Delegate.Combine(_FaxManJrEvents_StartTimeEvent, value);}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove {_FaxManJrEvents_StartTimeEvent = (_FaxManJrEvents_StartTimeEventHandler)System.Delegate.Remove(_FaxManJrEvents_StartTimeEvent, value);}
		}
		/// <summary>
		/// Same accessor pattern; the handler receives a _FaxManJrEvents_PagesEvent carrying the
		/// control's status object.
		/// </summary>
		public event _FaxManJrEvents_PagesEventHandler Pages 
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add {_FaxManJrEvents_PagesEvent = (_FaxManJrEvents_PagesEventHandler)System.Delegate.Combine(_FaxManJrEvents_PagesEvent, value);}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove {_FaxManJrEvents_PagesEvent = (_FaxManJrEvents_PagesEventHandler)System.Delegate.Remove(_FaxManJrEvents_PagesEvent, value);}
		}
		public event _FaxManJrEvents_NegotiatedParmsEventHandler NegotiatedParms 
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add {_FaxManJrEvents_NegotiatedParmsEvent = (_FaxManJrEvents_NegotiatedParmsEventHandler)System.Delegate.Combine(_FaxManJrEvents_NegotiatedParmsEvent, value);}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove {_FaxManJrEvents_NegotiatedParmsEvent = (_FaxManJrEvents_NegotiatedParmsEventHandler)System.Delegate.Remove(_FaxManJrEvents_NegotiatedParmsEvent, value);}
		}
		/// <summary>
		/// Handlers receive the message text and the bNewLine flag exactly as the control passed
		/// them.
		/// </summary>
		public event _FaxManJrEvents_MessageEventHandler Message 
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add {_FaxManJrEvents_MessageEvent = (_FaxManJrEvents_MessageEventHandler)System.Delegate.Combine(_FaxManJrEvents_MessageEvent, value);}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove {_FaxManJrEvents_MessageEvent = (_FaxManJrEvents_MessageEventHandler)System.Delegate.Remove(_FaxManJrEvents_MessageEvent, value);}
		}
		/// <summary>
		/// Named StatusEvent rather than Status because the Status property already uses that name.
		/// DefaultEvent on the class points at this event.
		/// </summary>
		public event _FaxManJrEvents_StatusEventHandler StatusEvent 
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add {_FaxManJrEvents_StatusEvent = (_FaxManJrEvents_StatusEventHandler)System.Delegate.Combine(_FaxManJrEvents_StatusEvent, value);}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove {_FaxManJrEvents_StatusEvent = (_FaxManJrEvents_StatusEventHandler)System.Delegate.Remove(_FaxManJrEvents_StatusEvent, value);}
		}
		/// <summary>
		/// Every method follows one pattern: check ocx, then forward. A null ocx throws
		/// InvalidActiveXStateException with MethodInvoke as the kind. The wait time is passed
		/// through unchanged; its unit is defined by the control.
		/// </summary>
		public virtual void WaitForEvent(int lWaitTime)
		{
			if (ocx == null )
				throw new AxHost.InvalidActiveXStateException("WaitForEvent", AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.WaitForEvent(lWaitTime);
		}

		/// <summary>
		/// Forwards with no arguments; the wrapper does not track whether listening has started.
		/// </summary>
		public virtual void Listen()
		{
			if (ocx == null )
				throw new AxHost.InvalidActiveXStateException("Listen", AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.Listen();
		}

		/// <summary>
		/// Both strings go to the control unchanged, with the output file first and the input files
		/// second.
		/// </summary>
		public virtual void ImportFiles(string pszOutFile, string pszInFiles)
		{
			if (ocx == null )
				throw new AxHost.InvalidActiveXStateException("ImportFiles", AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.ImportFiles(pszOutFile, pszInFiles);
		}

		/// <summary>
		/// The ring count is a short that is passed through; the wrapper applies no check for zero
		/// or negative values.
		/// </summary>
		public virtual void Receive(short nRingCnt)
		{
			if (ocx == null )
				throw new AxHost.InvalidActiveXStateException("Receive", AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.Receive(nRingCnt);
		}
		/// <summary>
		/// Forwards directly. The wrapper keeps no record of whether a fax is in progress, so this
		/// call is allowed at any time while ocx is set.
		/// </summary>
		public virtual void CancelFax()
		{
			if (ocx == null )
				throw new AxHost.InvalidActiveXStateException("CancelFax", AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.CancelFax();
		}

		/// <summary>
		/// Sends using whatever property values were set on the control beforehand; the wrapper
		/// itself holds no fax state.
		/// </summary>
		public virtual void SendFax()
		{
			if (ocx == null )
				throw new AxHost.InvalidActiveXStateException("SendFax", AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.SendFax();
		}
		/// <summary>
		/// AxHost calls this once the control exists. The multicaster becomes the COM sink, and
		/// ConnectionPointCookie registers it for the _FaxManJrEvents interface. Failures are
		/// reported only through Debug.Fail, which is compiled out of release builds. In that case
		/// cookie stays null and no events reach the handlers.
		/// </summary>
		protected override void CreateSink()
		{
		    // Create an event sink to sink events from the ActiveX control
		    try
		    {
		       eventMulticaster = new AxFaxmanJrEventMulticaster(this);
		       // Registers the sink on ocx, which AttachInterfaces has already set. After this
		       // call, control callbacks arrive on the multicaster's methods.
		       cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(FaxmanJr._FaxManJrEvents));
		    }
		    catch(Exception ex)
		    {
			    Debug.Fail("Couldn't create sink for connection point _FaxManJrEvents");
			    Debug.Fail(ex.ToString());
		    }
		}


		/// <summary>
		/// AxHost calls this when the control is being detached. Disconnect stops the control from
		/// calling the multicaster. Any exception, including a null cookie, is only reported
		/// through Debug.Fail.
		/// </summary>
		protected override void DetachSink()
		{
            try 
            {
                cookie.Disconnect();
            }
            catch (Exception ex)
            {
                Debug.Fail("Couldn't Detach sink for connection point _FaxManJrEvents");
                Debug.Fail(ex.ToString());
            }
        }


		/// <summary>
		/// GetOcx returns the underlying COM object. The cast to IFaxManJr queries it for that
		/// interface, and if the cast fails, ocx keeps its previous value and the members above
		/// keep throwing.
		/// </summary>
		protected override void AttachInterfaces()
		{
		    // Attach the activeX interface
		    try
		    {
		       ocx = (FaxmanJr.IFaxManJr)this.GetOcx();
		    }
		    catch(Exception ex)
		    {
			    Debug.Fail("Couldn't attach interface FaxmanJr.IFaxManJr");
			    Debug.Fail(ex.ToString());

		    }
		}


		/// <summary>
		/// Called only from the multicaster. The sender is the wrapper itself, not the COM object.
		/// When no handler is attached, the field is null and the call does nothing.
		/// </summary>
		internal void RaiseOnReceiveFileName(object sender, _FaxManJrEvents_ReceiveFileNameEvent e)
		{
			if (this._FaxManJrEvents_ReceiveFileNameEvent != null)
				_FaxManJrEvents_ReceiveFileNameEvent(sender, e);
		}

		/// <summary>
		/// Runs synchronously, so when this returns, every handler has had its chance to set
		/// e.pnAction before Ring reads it.
		/// </summary>
		internal void RaiseOnRing(object sender, _FaxManJrEvents_RingEvent e)
		{
			if (this._FaxManJrEvents_RingEvent != null)
				_FaxManJrEvents_RingEvent(sender, e);
		}

		/// <summary>
		/// Same null-check-then-invoke pattern; handlers run on the thread that delivered the COM
		/// callback.
		/// </summary>
		internal void RaiseOnCompletionStatus(object sender, _FaxManJrEvents_CompletionStatusEvent e)
		{
			if (this._FaxManJrEvents_CompletionStatusEvent != null)
				_FaxManJrEvents_CompletionStatusEvent(sender, e);
		}

		internal void RaiseOnEndTime(object sender, _FaxManJrEvents_EndTimeEvent e)
		{
			if (this._FaxManJrEvents_EndTimeEvent != null)
				_FaxManJrEvents_EndTimeEvent(sender, e);
		}

		internal void RaiseOnStartTime(object sender, _FaxManJrEvents_StartTimeEvent e)
		{
			if (this._FaxManJrEvents_StartTimeEvent != null)
				_FaxManJrEvents_StartTimeEvent(sender, e);
		}

		internal void RaiseOnPages(object sender, _FaxManJrEvents_PagesEvent e)
		{
			if (this._FaxManJrEvents_PagesEvent != null)
				_FaxManJrEvents_PagesEvent(sender, e);
		}

		internal void RaiseOnNegotiatedParms(object sender, _FaxManJrEvents_NegotiatedParmsEvent e)
		{
			if (this._FaxManJrEvents_NegotiatedParmsEvent != null)
				_FaxManJrEvents_NegotiatedParmsEvent(sender, e);
		}

		internal void RaiseOnMessage(object sender, _FaxManJrEvents_MessageEvent e)
		{
			if (this._FaxManJrEvents_MessageEvent != null)
				_FaxManJrEvents_MessageEvent(sender, e);
		}

		/// <summary>
		/// Raises the public StatusEvent, which is the event the multicaster's Status callback
		/// feeds.
		/// </summary>
		internal void RaiseOnStatusEvent(object sender, _FaxManJrEvents_StatusEvent e)
		{
			if (this._FaxManJrEvents_StatusEvent != null)
				_FaxManJrEvents_StatusEvent(sender, e);
		}



		}

    /// <summary>
    /// Event arguments for the event _FaxManJrEvents_ReceiveFileNameEventHandler
    /// </summary>
	public class _FaxManJrEvents_ReceiveFileNameEvent
	{
		/// <summary>
		/// A public field rather than a property; it holds the status object exactly as the control
		/// passed it.
		/// </summary>
		public FaxmanJr.FaxStatusObj pStatObj;

		public _FaxManJrEvents_ReceiveFileNameEvent(FaxmanJr.FaxStatusObj pStatObj)
		{
			this.pStatObj = pStatObj;
		}


}
    /// <summary>
    /// Event arguments for the event _FaxManJrEvents_RingEventHandler
    /// </summary>
	public class _FaxManJrEvents_RingEvent
	{
		/// <summary>
		/// Left at its default of 0 by the constructor. If no handler assigns it, the multicaster's
		/// Ring returns 0 to the control.
		/// </summary>
		public short pnAction;
		public _FaxManJrEvents_RingEvent()
		{
		}


}
    /// <summary>
    /// Event arguments for the event _FaxManJrEvents_CompletionStatusEventHandler
    /// </summary>
	public class _FaxManJrEvents_CompletionStatusEvent
	{
		/// <summary>
		/// Same wrapping as the other status-carrying events: one public field set once by the
		/// constructor.
		/// </summary>
		public FaxmanJr.FaxStatusObj pStatObj;

		public _FaxManJrEvents_CompletionStatusEvent(FaxmanJr.FaxStatusObj pStatObj)
		{
			this.pStatObj = pStatObj;
		}


}
    /// <summary>
    /// Event arguments for the event _FaxManJrEvents_EndTimeEventHandler
    /// </summary>
	public class _FaxManJrEvents_EndTimeEvent
	{
		public FaxmanJr.FaxStatusObj pStatObj;

		public _FaxManJrEvents_EndTimeEvent(FaxmanJr.FaxStatusObj pStatObj)
		{
			this.pStatObj = pStatObj;
		}


}
    /// <summary>
    /// Event arguments for the event _FaxManJrEvents_StartTimeEventHandler
    /// </summary>
	public class _FaxManJrEvents_StartTimeEvent
	{
		public FaxmanJr.FaxStatusObj pStatObj;

		public _FaxManJrEvents_StartTimeEvent(FaxmanJr.FaxStatusObj pStatObj)
		{
			this.pStatObj = pStatObj;
		}


}
    /// <summary>
    /// Event arguments for the event _FaxManJrEvents_PagesEventHandler
    /// </summary>
	public class _FaxManJrEvents_PagesEvent
	{
		public FaxmanJr.FaxStatusObj pStatObj;

		public _FaxManJrEvents_PagesEvent(FaxmanJr.FaxStatusObj pStatObj)
		{
			this.pStatObj = pStatObj;
		}


}
    /// <summary>
    /// Event arguments for the event _FaxManJrEvents_NegotiatedParmsEventHandler
    /// </summary>
	public class _FaxManJrEvents_NegotiatedParmsEvent
	{
		public FaxmanJr.FaxStatusObj pStatObj;

		public _FaxManJrEvents_NegotiatedParmsEvent(FaxmanJr.FaxStatusObj pStatObj)
		{
			this.pStatObj = pStatObj;
		}


}
    /// <summary>
    /// Event arguments for the event _FaxManJrEvents_MessageEventHandler
    /// </summary>
	public class _FaxManJrEvents_MessageEvent
	{
		/// <summary>
		/// The message text exactly as the control supplied it.
		/// </summary>
		public string bsMsg;

		/// <summary>
		/// Kept as the control's short value rather than converted to bool, so handlers must
		/// compare it themselves.
		/// </summary>
		public short bNewLine;

		public _FaxManJrEvents_MessageEvent(string bsMsg, short bNewLine)
		{
			this.bsMsg = bsMsg;
			this.bNewLine = bNewLine;
		}


}
    /// <summary>
    /// Event arguments for the event _FaxManJrEvents_StatusEventHandler
    /// </summary>
	public class _FaxManJrEvents_StatusEvent
	{
		public FaxmanJr.FaxStatusObj pStatObj;

		public _FaxManJrEvents_StatusEvent(FaxmanJr.FaxStatusObj pStatObj)
		{
			this.pStatObj = pStatObj;
		}


}



	//event multicaster
	public class AxFaxmanJrEventMulticaster : FaxmanJr._FaxManJrEvents
	{
		/// <summary>
		/// The wrapper whose RaiseOn methods receive every callback. It is set once by the
		/// constructor and never reassigned.
		/// </summary>
		private AxFaxmanJr parent;

		public AxFaxmanJrEventMulticaster(AxFaxmanJr parent)
		{
			this.parent = parent;
		}

		/// <summary>
		/// Each callback builds a fresh event-argument object from its COM parameters and hands it
		/// to the matching RaiseOn method, passing parent as the sender.
		/// </summary>
		public virtual void ReceiveFileName(FaxmanJr.FaxStatusObj pStatObj)
		{
			_FaxManJrEvents_ReceiveFileNameEvent e = new _FaxManJrEvents_ReceiveFileNameEvent(pStatObj);
			parent.RaiseOnReceiveFileName(parent, e);

		}
		/// <summary>
		/// The only callback with an out parameter. A new event object is raised to the handlers,
		/// and its pnAction is then copied back. For example, a handler that sets e.pnAction = 1
		/// makes the control receive 1.
		/// </summary>
		public virtual void Ring(out short pnAction)
		{
			_FaxManJrEvents_RingEvent e = new _FaxManJrEvents_RingEvent();
			parent.RaiseOnRing(parent, e);
			pnAction = e.pnAction;

		}
		public virtual void CompletionStatus(FaxmanJr.FaxStatusObj pStatObj)
		{
			_FaxManJrEvents_CompletionStatusEvent e = new _FaxManJrEvents_CompletionStatusEvent(pStatObj);
			parent.RaiseOnCompletionStatus(parent, e);

		}
		public virtual void EndTime(FaxmanJr.FaxStatusObj pStatObj)
		{
			_FaxManJrEvents_EndTimeEvent e = new _FaxManJrEvents_EndTimeEvent(pStatObj);
			parent.RaiseOnEndTime(parent, e);

		}
		public virtual void StartTime(FaxmanJr.FaxStatusObj pStatObj)
		{
			_FaxManJrEvents_StartTimeEvent e = new _FaxManJrEvents_StartTimeEvent(pStatObj);
			parent.RaiseOnStartTime(parent, e);

		}
		public virtual void Pages(FaxmanJr.FaxStatusObj pStatObj)
		{
			_FaxManJrEvents_PagesEvent e = new _FaxManJrEvents_PagesEvent(pStatObj);
			parent.RaiseOnPages(parent, e);

		}
		public virtual void NegotiatedParms(FaxmanJr.FaxStatusObj pStatObj)
		{
			_FaxManJrEvents_NegotiatedParmsEvent e = new _FaxManJrEvents_NegotiatedParmsEvent(pStatObj);
			parent.RaiseOnNegotiatedParms(parent, e);

		}
		/// <summary>
		/// Both parameters are copied into the event object unchanged.
		/// </summary>
		public virtual void Message(string bsMsg, short bNewLine)
		{
			_FaxManJrEvents_MessageEvent e = new _FaxManJrEvents_MessageEvent(bsMsg, bNewLine);
			parent.RaiseOnMessage(parent, e);

		}
		/// <summary>
		/// The COM callback is named Status, but it feeds the public event named StatusEvent
		/// through RaiseOnStatusEvent.
		/// </summary>
		public virtual void Status(FaxmanJr.FaxStatusObj pStatObj)
		{
			_FaxManJrEvents_StatusEvent e = new _FaxManJrEvents_StatusEvent(pStatObj);
			parent.RaiseOnStatusEvent(parent, e);

		}
	}
}
