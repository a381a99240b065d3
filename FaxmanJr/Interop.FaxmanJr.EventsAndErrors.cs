/*
 * Declares the .NET side of a fax component's COM events: one delegate type per event, the
 * IDispatch source interface `_FaxManJrEvents` that the component calls by DispId, and
 * `_FaxManJrEvents_Event`, whose `ComEventInterface` attribute sends subscriptions to
 * `_FaxManJrEvents_EventProvider`. The provider's explicit event accessors forward to
 * `add_`/`remove_` methods, which share `m_ConnectionPoint` and `m_aEventSinkHelpers` with
 * `Finalize`; `Finalize` unadvises every sink in that list and drops the connection point. Three
 * enums give the numeric codes for generic fax errors, component errors and event kinds.
 */
namespace FaxmanJr
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Threading;

    /// <summary>
    /// Each delegate copies the parameter list and marshalling of the matching `_FaxManJrEvents`
    /// method, so a handler receives the same `FaxStatusObj` interface pointer or BSTR the
    /// component passes in.
    /// </summary>
    [ComVisible(false)]
    public delegate void _FaxManJrEvents_CompletionStatusEventHandler([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);

    [ComVisible(false)]
    public delegate void _FaxManJrEvents_EndTimeEventHandler([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);

    /// <summary>
    /// `bNewLine` arrives as a short, as in the interface method, not as a bool, so handlers must
    /// test it as a number.
    /// </summary>
    [ComVisible(false)]
    public delegate void _FaxManJrEvents_MessageEventHandler([In, MarshalAs(UnmanagedType.BStr)] string bsMsg, [In] short bNewLine);

    [ComVisible(false)]
    public delegate void _FaxManJrEvents_NegotiatedParmsEventHandler([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);

    [ComVisible(false)]
    public delegate void _FaxManJrEvents_PagesEventHandler([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);

    [ComVisible(false)]
    public delegate void _FaxManJrEvents_ReceiveFileNameEventHandler([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);

    /// <summary>
    /// Ring is the only event whose handler hands a value back: whatever the handler stores in
    /// `pnAction` is returned through the out parameter to the component that raised the ring.
    /// </summary>
    [ComVisible(false)]
    public delegate void _FaxManJrEvents_RingEventHandler(out short pnAction);

    [ComVisible(false)]
    public delegate void _FaxManJrEvents_StartTimeEventHandler([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);

    [ComVisible(false)]
    public delegate void _FaxManJrEvents_StatusEventHandler([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);

    /// <summary>
    /// Because the interface is IDispatch-only, the component raises events through `Invoke` with a
    /// DispId. The `DispId` attribute on each method, not its position here, decides which method
    /// is called. For example, `Status` is declared fourth yet answers DispId 1.
    /// </summary>
    [ComImport, Guid("FAE5F620-4CA5-11D1-BA12-00002149093D"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FNonExtensible)]
    public interface _FaxManJrEvents
	{
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
		void Message([In, MarshalAs(UnmanagedType.BStr)] string bsMsg, [In] short bNewLine);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
		void NegotiatedParms([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
		void StartTime([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
		void Status([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
		void Pages([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
		void ReceiveFileName([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
		void EndTime([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
		void CompletionStatus([In, MarshalAs(UnmanagedType.Interface)] FaxStatusObj pStatObj);
		/// <summary>
		/// DispId 8 carries an out parameter, so the value set by the sink is written back into the
		/// caller's argument.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
		void Ring(out short pnAction);
    }
    /// <summary>
    /// The events of _FaxManJrEvents as .NET events; _FaxManJrEvents_EventProvider connects each
    /// handler to the component's connection point.
    /// </summary>
    [ComEventInterface(typeof(_FaxManJrEvents), typeof(_FaxManJrEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface _FaxManJrEvents_Event
    {
        event _FaxManJrEvents_MessageEventHandler Message;
        event _FaxManJrEvents_NegotiatedParmsEventHandler NegotiatedParms;
        event _FaxManJrEvents_StartTimeEventHandler StartTime;
        event _FaxManJrEvents_StatusEventHandler Status;
        event _FaxManJrEvents_PagesEventHandler Pages;
        event _FaxManJrEvents_ReceiveFileNameEventHandler ReceiveFileName;
        event _FaxManJrEvents_EndTimeEventHandler EndTime;
        event _FaxManJrEvents_CompletionStatusEventHandler CompletionStatus;
        event _FaxManJrEvents_RingEventHandler Ring;
    }

    internal sealed partial class _FaxManJrEvents_EventProvider
    {
        /// <summary>
        /// Each explicit accessor forwards to the matching `add_`/`remove_` method, so subscribing
        /// through `_FaxManJrEvents_Event` ends up in the provider's sink list.
        /// </summary>
        event _FaxManJrEvents_MessageEventHandler _FaxManJrEvents_Event.Message
        {
            add { add_Message(value); }
            remove { remove_Message(value); }
        }
        event _FaxManJrEvents_NegotiatedParmsEventHandler _FaxManJrEvents_Event.NegotiatedParms
        {
            add { add_NegotiatedParms(value); }
            remove { remove_NegotiatedParms(value); }
        }
        event _FaxManJrEvents_StartTimeEventHandler _FaxManJrEvents_Event.StartTime
        {
            add { add_StartTime(value); }
            remove { remove_StartTime(value); }
        }
        event _FaxManJrEvents_StatusEventHandler _FaxManJrEvents_Event.Status
        {
            add { add_Status(value); }
            remove { remove_Status(value); }
        }
        event _FaxManJrEvents_PagesEventHandler _FaxManJrEvents_Event.Pages
        {
            add { add_Pages(value); }
            remove { remove_Pages(value); }
        }
        event _FaxManJrEvents_ReceiveFileNameEventHandler _FaxManJrEvents_Event.ReceiveFileName
        {
            add { add_ReceiveFileName(value); }
            remove { remove_ReceiveFileName(value); }
        }
        event _FaxManJrEvents_EndTimeEventHandler _FaxManJrEvents_Event.EndTime
        {
            add { add_EndTime(value); }
            remove { remove_EndTime(value); }
        }
        event _FaxManJrEvents_CompletionStatusEventHandler _FaxManJrEvents_Event.CompletionStatus
        {
            add { add_CompletionStatus(value); }
            remove { remove_CompletionStatus(value); }
        }
        event _FaxManJrEvents_RingEventHandler _FaxManJrEvents_Event.Ring
        {
            add { add_Ring(value); }
            remove { remove_Ring(value); }
        }

        /// <summary>
        /// Unadvises every sink still connected and releases the connection point. Errors are
        /// swallowed, since the source may already be gone.
        /// </summary>
        public void Finalize()
        {
            // Locks on the provider instance itself, so code that locks the same object cannot
            // change the sink list or the connection point while they are being torn down.
            Monitor.Enter(this);
            try
            {
                // A null connection point means nothing is connected or teardown already ran; a
                // second call therefore does nothing.
                if (m_ConnectionPoint != null)
                {
                    foreach (_FaxManJrEvents_SinkHelper aSink in m_aEventSinkHelpers)
                    {
                        // Each sink is unadvised with the cookie it holds. If one `Unadvise`
                        // throws, the loop stops, the catch swallows the exception, and the
                        // connection point is neither released nor set to null.
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                    // Clearing both fields after the release makes a repeated `Finalize` skip the
                    // block instead of unadvising stale cookies.
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                // Releasing the lock in `finally` keeps it from being held after an exception,
                // even one swallowed above.
                Monitor.Exit(this);
            }
        }
    }
    /// <summary>
    /// Hex values: `GEN_FAXERR_OK` is 0x7d0 = 2000, and the other 0x7d? codes run from 2001 to
    /// 2015. The 0xbb8–0xbbc group is 3000–3004. Members are listed alphabetically, not by value.
    /// </summary>
    public enum _GENERIC_FAX_ERROR
	{
		GEN_FAXERR_BAD_FORMAT = 0xbba,
		GEN_FAXERR_BUSY = 0x7d5,
		GEN_FAXERR_CANCEL = 0x7d8,
		GEN_FAXERR_CONNECT = 0x7d3,
		GEN_FAXERR_DIAL = 0x7d2,
		GEN_FAXERR_ERROR = 0x7d9,
		GEN_FAXERR_FILE = 0x7da,
		GEN_FAXERR_INIT = 0x7d1,
		GEN_FAXERR_KILLED = 0x7df,
		GEN_FAXERR_NO_DEL = 0xbb8,
		GEN_FAXERR_NO_DIL = 0xbb9,
		GEN_FAXERR_NOCONNECT = 0x7d7,
		GEN_FAXERR_NODIALTONE = 0x7d6,
		GEN_FAXERR_NOTRAIN = 0x7dd,
		GEN_FAXERR_OK = 0x7d0,
		GEN_FAXERR_PHASE_B = 0x7d4,
		GEN_FAXERR_PHASE_C = 0x7db,
		GEN_FAXERR_PHASE_D = 0x7dc,
		GEN_FAXERR_PORTINIT = 0x7de,
		GEN_FAXERR_READ_ERR = 0xbbb,
		GEN_FAXERR_WRITE_ERR = 0xbbc
    }
    /// <summary>
    /// These component error codes run from 0x7d00 to 0x7d07, that is 32000–32007, apart from the
    /// ranges of `_GENERIC_FAX_ERROR`.
    /// </summary>
    public enum __MIDL___MIDL_itf_newjr_0000_0001
	{
        FAXJR_ERR_BAD_RINGCOUNT = 0x7d06,
        FAXJR_ERR_CLASS = 0x7d02,
        FAXJR_ERR_NO_DETECT_OBJECT = 0x7d05,
        FAXJR_ERR_NO_FAXDEVICE = 0x7d04,
        FAXJR_ERR_NO_FILELIST = 0x7d00,
        FAXJR_ERR_NO_THREAD = 0x7d07,
        FAXJR_ERR_PORT = 0x7d01,
        FAXJR_ERR_PORT_IN_USE = 0x7d03
    }
    /// <summary>
    /// These event-kind numbers (1–8) do not line up with the DispIds of `_FaxManJrEvents`.
    /// `EVENT_STATUS` and `Status` are both 1, but `EVENT_NEGOTIATION` is 2 while `NegotiatedParms`
    /// is DispId 3, so the two sets of numbers cannot be swapped for each other.
    /// </summary>
    public enum __MIDL___MIDL_itf_newjr_0000_0002
	{
        EVENT_COMPLETE = 6,
        EVENT_ENDTIME = 5,
        EVENT_NEGOTIATION = 2,
        EVENT_PAGES = 3,
        EVENT_RECEIVE_FILENAME = 7,
        EVENT_STARTTIME = 4,
        EVENT_STATUS = 1,
        EVENT_TIMEOUT = 8
    }
}
