namespace PRINTCTRLLib
{
	using System;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	// CLSID_FmPrint - {E3BDB1C4-49AA-11D2-B96B-00A0243D54A2}
	// Interface: IFmPrintEvents
	// Interface ID - DIID_IFmPrintEvents - {E3BDB1C3-49AA-11D2-B96B-00A0243D54A2}

	///<summary>
	/// The print control's own interface: the application id it prints under, and its about box.
	///</summary>
	[ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible), Guid("9B3F6C2E-5A41-4E8D-A7C0-3D12F8E64B95")]
	public interface IFmPrint
	{
		[DispId(1)]
		string AppID { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
		void About();
	}

	///<summary>
	/// The outgoing interface of the print control. PrintStart passes the output file name by ref,
	/// so the handler may choose another one before the job is written.
	///</summary>
	[ComImport, Guid("E3BDB1C3-49AA-11D2-B96B-00A0243D54A2"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FNonExtensible)]
	public interface IFmPrintEvents
	{
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
		void PrintComplete([In, MarshalAs(UnmanagedType.BStr)] string printFileName, [In] short status, [In] int pages);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
		void PrintStart([In, Out, MarshalAs(UnmanagedType.BStr)] ref string printFileName);
	}

	[ComVisible(false)]
	public delegate void IFmPrintEvents_PrintCompleteEventHandler([In, MarshalAs(UnmanagedType.BStr)] string printFileName, [In] short status, [In] int pages);

	[ComVisible(false)]
	public delegate void IFmPrintEvents_PrintStartEventHandler([In, Out, MarshalAs(UnmanagedType.BStr)] ref string printFileName);

	///<summary>
	/// The events of IFmPrintEvents as .NET events; IFmPrintEvents_EventProvider connects each
	/// handler to the control's connection point.
	///</summary>
	[ComEventInterface(typeof(IFmPrintEvents), typeof(IFmPrintEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
	public interface IFmPrintEvents_Event
	{
		event IFmPrintEvents_PrintCompleteEventHandler PrintComplete;
		event IFmPrintEvents_PrintStartEventHandler PrintStart;
	}

	///<summary>
	/// One sink per handler: the control calls every advised sink, and each forwards only the event
	/// whose delegate it holds.
	///</summary>
	[ClassInterface(ClassInterfaceType.None)]
	internal sealed class IFmPrintEvents_SinkHelper : IFmPrintEvents
	{
		public IFmPrintEvents_PrintCompleteEventHandler m_PrintCompleteDelegate;
		public IFmPrintEvents_PrintStartEventHandler m_PrintStartDelegate;
		public int m_dwCookie;

		internal IFmPrintEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_PrintCompleteDelegate = null;
			m_PrintStartDelegate = null;
		}

		public void PrintComplete(string printFileName, short status, int pages)
		{
			if (m_PrintCompleteDelegate != null)
			{
				m_PrintCompleteDelegate(printFileName, status, pages);
			}
		}

		public void PrintStart(ref string printFileName)
		{
			if (m_PrintStartDelegate != null)
			{
				m_PrintStartDelegate(ref printFileName);
			}
		}
	}

	internal sealed partial class IFmPrintEvents_EventProvider
	{
		event IFmPrintEvents_PrintCompleteEventHandler IFmPrintEvents_Event.PrintComplete
		{
			add { add_PrintComplete(value); }
			remove { remove_PrintComplete(value); }
		}

		event IFmPrintEvents_PrintStartEventHandler IFmPrintEvents_Event.PrintStart
		{
			add { add_PrintStart(value); }
			remove { remove_PrintStart(value); }
		}

		///<summary>
		/// Unadvises every sink still connected and releases the connection point. Errors are
		/// swallowed, since the source may already be gone.
		///</summary>
		public void Finalize()
		{
			lock (this)
			{
				try
				{
					if (m_ConnectionPoint != null)
					{
						foreach (IFmPrintEvents_SinkHelper SinkHelper in m_aEventSinkHelpers)
						{
							m_ConnectionPoint.Unadvise(SinkHelper.m_dwCookie);
						}
						Marshal.ReleaseComObject(m_ConnectionPoint);
						m_ConnectionPoint = null;
						m_aEventSinkHelpers = null;
					}
				}
				catch (Exception)
				{
				}
			}
		}
	}
}
