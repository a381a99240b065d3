/*
 * Declares the .NET bindings for a COM fax component and the plumbing that turns its outgoing
 * events into .NET events. The bindings cover a finder that lists devices, a device descriptor,
 * the main fax object with its calls and settings, and enums for its codes. Each handler added
 * through _FaxManJrEvents_EventProvider gets its own _FaxManJrEvents_SinkHelper, which is advised
 * on the component's connection point for the _FaxManJrEvents interface. When the component fires
 * an event it calls every advised sink, and each sink forwards only to the one delegate it holds.
 * All nine events share one sink list and one connection point: the connection point is found on
 * the first add, released when the last sink is removed, and guarded by a lock on the provider.
 * The class members are extern and bound by the runtime to the COM object, so the interfaces'
 * member order and DispIds are what tie each call to the component.
 */
namespace FaxmanJr
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System.Threading;
    using System.Collections;
    
    // CLSID_FaxManJr - {07728B50-6223-11D2-BA57-00002149093D}
    // IID__DeviceDesc - {A5929EC6-74CF-11D2-BA5E-00002149093D}
    // CLSID_DeviceDesc - {A5929EC7-74CF-11D2-BA5E-00002149093D}
    // IID__FaxFinder - {A5929EC4-74CF-11D2-BA5E-00002149093D}
    // CLSID_FaxFinder - {A5929EC5-74CF-11D2-BA5E-00002149093D}
    // Interface: _FaxManJrEvents
    // Interface ID - DIID__FaxManJrEvents - {FAE5F620-4CA5-11D1-BA12-00002149093D}
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class _FaxManJrEvents_SinkHelper : _FaxManJrEvents
    {
        /// <summary>
        /// In the provider's add_ methods each new sink gets exactly one of these nine delegates
        /// set. The other eight stay null, so this sink ignores every event but its own.
        /// </summary>
        public _FaxManJrEvents_ReceiveFileNameEventHandler m_ReceiveFileNameDelegate = null;
        public _FaxManJrEvents_RingEventHandler m_RingDelegate = null;
        public _FaxManJrEvents_CompletionStatusEventHandler m_CompletionStatusDelegate = null;
        public _FaxManJrEvents_EndTimeEventHandler m_EndTimeDelegate = null;
        public _FaxManJrEvents_StartTimeEventHandler m_StartTimeDelegate = null;
        public _FaxManJrEvents_PagesEventHandler m_PagesDelegate = null;
        public _FaxManJrEvents_NegotiatedParmsEventHandler m_NegotiatedParmsDelegate = null;
        public _FaxManJrEvents_MessageEventHandler m_MessageDelegate = null;
        public _FaxManJrEvents_StatusEventHandler m_StatusDelegate = null;
        /// <summary>
        /// Cookie returned by Advise for this sink; the matching remove_ method hands it to
        /// Unadvise. It must stay the value Advise gave, since that is the only handle that
        /// disconnects this sink from the component.
        /// </summary>
        public int m_dwCookie = 0;
        
        /// <summary>
        /// Internal, so only code in this assembly, such as the provider's add_ methods, creates
        /// sinks. A new sink has every delegate null and cookie 0 until the provider fills them in
        /// after Advise.
        /// </summary>
        internal _FaxManJrEvents_SinkHelper()
        {
        }
        
        /// <summary>
        /// The component calls this on every advised sink, and it forwards only when this sink was
        /// made for ReceiveFileName. With three ReceiveFileName handlers and two Pages handlers,
        /// the component reaches five sinks and three of them run a handler, each once.
        /// </summary>
        public void ReceiveFileName(FaxStatusObj pStatObj)
        {
            if (m_ReceiveFileNameDelegate != null)       
                m_ReceiveFileNameDelegate.Invoke(pStatObj);
        }
        
        /// <summary>
        /// The value goes back to the component through out, as the delegate takes it. The handler
        /// must assign it, and whatever it assigns is what the component sees when this call
        /// returns; a sink made for another event kind answers 0.
        /// </summary>
        public void Ring(out short pnAction)
        {
            // The language requires the out value to be set on every path, including the one where
            // the delegate is null, so this assignment cannot be dropped even though a handler
            // overwrites it.
            pnAction = 0;
            if (m_RingDelegate != null)       
                m_RingDelegate.Invoke(out pnAction);
        }
        
        /// <summary>
        /// Forwards the status object unchanged. Sinks created for the other eight events return
        /// here without doing anything.
        /// </summary>
        public void CompletionStatus(FaxStatusObj pStatObj)
        {
            if (m_CompletionStatusDelegate != null)       
                m_CompletionStatusDelegate.Invoke(pStatObj);
        }
        
        /// <summary>
        /// Same pass-through as CompletionStatus, keyed on the EndTime slot.
        /// </summary>
        public void EndTime(FaxStatusObj pStatObj)
        {
            if (m_EndTimeDelegate != null)       
                m_EndTimeDelegate.Invoke(pStatObj);
        }
        
        /// <summary>
        /// Same pass-through, keyed on the StartTime slot.
        /// </summary>
        public void StartTime(FaxStatusObj pStatObj)
        {
            if (m_StartTimeDelegate != null)       
                m_StartTimeDelegate.Invoke(pStatObj);
        }
        
        /// <summary>
        /// Same pass-through, keyed on the Pages slot.
        /// </summary>
        public void Pages(FaxStatusObj pStatObj)
        {
            if (m_PagesDelegate != null)       
                m_PagesDelegate.Invoke(pStatObj);
        }
        
        /// <summary>
        /// Same pass-through, keyed on the NegotiatedParms slot.
        /// </summary>
        public void NegotiatedParms(FaxStatusObj pStatObj)
        {
            if (m_NegotiatedParmsDelegate != null)       
                m_NegotiatedParmsDelegate.Invoke(pStatObj);
        }
        
        /// <summary>
        /// The one sink method that carries no status object: it passes the string and the short
        /// flag to the handler as they arrive.
        /// </summary>
        public void Message(string bsMsg, short bNewLine)
        {
            if (m_MessageDelegate != null)       
                m_MessageDelegate.Invoke(bsMsg, bNewLine);
        }
        
        /// <summary>
        /// Same pass-through, keyed on the Status slot.
        /// </summary>
        public void Status(FaxStatusObj pStatObj)
        {
            if (m_StatusDelegate != null)       
                m_StatusDelegate.Invoke(pStatObj);
        }
    }
    
    internal sealed partial class _FaxManJrEvents_EventProvider : _FaxManJrEvents_Event, IDisposable 
    {
        /// <summary>
        /// Looks up the connection point for _FaxManJrEvents by its IID and starts an empty sink
        /// list. It is called only while m_ConnectionPoint is null, when the list is null as well.
        /// If FindConnectionPoint throws, both fields stay null and the add that called it fails
        /// before advising anything.
        /// </summary>
        private void Init()
        {
            UCOMIConnectionPoint aPoint = null;
            // Must stay equal to DIID__FaxManJrEvents in the header comment. Another value makes
            // FindConnectionPoint fail, so no handler could be attached.
            Guid aGuid = new Guid("FAE5F620-4CA5-11D1-BA12-00002149093D");
            // Use the cached container
            m_ConnectionPointContainer.FindConnectionPoint(ref aGuid, out aPoint);
            // Setting this field is what marks the provider as connected. Later adds skip Init
            // while it is non-null.
            m_ConnectionPoint = aPoint;
            m_aEventSinkHelpers = new ArrayList();
        }
        /// <summary>
        /// Subscribes one handler: under the provider lock it connects if needed, advises a fresh
        /// sink and records it. Adding the same handler twice advises two sinks, so the handler
        /// then runs twice per event and needs two removals.
        /// </summary>
        public void add_ReceiveFileName(_FaxManJrEvents_ReceiveFileNameEventHandler AddHandler)
        {
            // Locks on the provider itself, so all eighteen add_ and remove_ methods run one at a
            // time. Init, reached only from an add, runs inside that lock too.
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    // Lazy init so we only connect when there is someone listening
                    Init();
                }
                _FaxManJrEvents_SinkHelper aSink = new _FaxManJrEvents_SinkHelper();
                int aCookie = 0;
                // If Advise throws, the new sink is dropped and nothing is added to the list. An
                // event arriving between Advise and the delegate assignment finds a null delegate
                // and is ignored by the sink's null check.
                m_ConnectionPoint.Advise(aSink, out aCookie);
                // The cookie is stored before the sink enters the list, so every listed sink
                // carries the cookie that remove_ needs.
                aSink.m_dwCookie = aCookie;
                aSink.m_ReceiveFileNameDelegate = AddHandler;
                // The list holds sinks of every event kind together. Its total count, not a
                // per-event count, decides when a remove_ drops the connection point.
                m_aEventSinkHelpers.Add(aSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Finds the first sink whose ReceiveFileName delegate equals the handler, unadvises that
        /// sink and takes it off the list. Only one sink goes per call, and a handler that is not
        /// found leaves everything unchanged.
        /// </summary>
        public void remove_ReceiveFileName(_FaxManJrEvents_ReceiveFileNameEventHandler RemoveHandler)
        {
            Monitor.Enter(this);
            try
            {
                // Null before the first add and after the last removal.
                if (m_aEventSinkHelpers == null)
                    return;
                // Read once. The loop breaks right after RemoveAt, so the shrunk list is never
                // indexed past its end.
                int aCount = m_aEventSinkHelpers.Count;
                for (int iIndex = 0; iIndex < aCount; iIndex++)
                {
                    _FaxManJrEvents_SinkHelper aSink = (_FaxManJrEvents_SinkHelper)m_aEventSinkHelpers[iIndex];
                    // The null check skips sinks made for other events. Delegate Equals compares
                    // target and method, so a delegate built anew from the same method on the same
                    // object still matches.
                    if (aSink.m_ReceiveFileNameDelegate != null && aSink.m_ReceiveFileNameDelegate.Equals(RemoveHandler))
                    {
                        // remove delegate from the list
                        m_aEventSinkHelpers.RemoveAt(iIndex);
                        // remove sink we connected
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                        // if no more delegates, drop connection point
                        if (aCount <= 1)
                        {
                            // aCount was taken before RemoveAt, so 1 here means the list is now
                            // empty. With handlers on Ring and Status (count 2), removing Status
                            // keeps the connection; removing Ring next sees 1 and releases it.
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            // Clearing the list puts the provider back in its first-use state: the
                            // next add runs Init again, and remove_ calls return at the null check
                            // until then.
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same steps as add_ReceiveFileName, but the handler goes in the sink's Ring slot. The
        /// value that handler writes to its out parameter is what the component gets back from this
        /// sink.
        /// </summary>
        public void add_Ring(_FaxManJrEvents_RingEventHandler AddHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    // Lazy init so we only connect when there is someone listening
                    Init();
                }
                _FaxManJrEvents_SinkHelper aSink = new _FaxManJrEvents_SinkHelper();
                int aCookie = 0;
                m_ConnectionPoint.Advise(aSink, out aCookie);
                aSink.m_dwCookie = aCookie;
                aSink.m_RingDelegate = AddHandler;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes one Ring subscription by delegate equality. When one Ring handler has been added
        /// twice, each call takes out the earlier of the two sinks.
        /// </summary>
        public void remove_Ring(_FaxManJrEvents_RingEventHandler RemoveHandler)
        {
            Monitor.Enter(this);
            try
            {
                // Returning here makes removing a handler before any add a no-op, without touching
                // the connection point.
                if (m_aEventSinkHelpers == null)
                    return;
                int aCount = m_aEventSinkHelpers.Count;
                for (int iIndex = 0; iIndex < aCount; iIndex++)
                {
                    _FaxManJrEvents_SinkHelper aSink = (_FaxManJrEvents_SinkHelper)m_aEventSinkHelpers[iIndex];
                    // Only sinks whose Ring slot is set can match. Sinks for other events sit in
                    // the same list and are stepped over.
                    if (aSink.m_RingDelegate != null && aSink.m_RingDelegate.Equals(RemoveHandler))
                    {
                        // remove delegate from the list
                        m_aEventSinkHelpers.RemoveAt(iIndex);
                        // remove sink we connected
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                        // if no more delegates, drop connection point
                        if (aCount <= 1)
                        {
                            // Released only after the last sink of any event kind has been
                            // unadvised. Releasing it earlier would strand the cookies of the
                            // sinks still listed.
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same lazy-connect and advise steps, storing the handler in the CompletionStatus slot.
        /// </summary>
        public void add_CompletionStatus(_FaxManJrEvents_CompletionStatusEventHandler AddHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    // Lazy init so we only connect when there is someone listening
                    Init();
                }
                _FaxManJrEvents_SinkHelper aSink = new _FaxManJrEvents_SinkHelper();
                int aCookie = 0;
                // One Advise per handler: the component calls each sink separately, rather than
                // one sink fanning out to a combined delegate.
                m_ConnectionPoint.Advise(aSink, out aCookie);
                aSink.m_dwCookie = aCookie;
                aSink.m_CompletionStatusDelegate = AddHandler;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes the first CompletionStatus sink that matches the handler, then releases the
        /// connection point if that sink was the last of any kind.
        /// </summary>
        public void remove_CompletionStatus(_FaxManJrEvents_CompletionStatusEventHandler RemoveHandler)
        {
            Monitor.Enter(this);
            try
            {
                // Null both before the first add and after the last removal, so the loop below
                // never sees a missing list.
                if (m_aEventSinkHelpers == null)
                    return;
                int aCount = m_aEventSinkHelpers.Count;
                for (int iIndex = 0; iIndex < aCount; iIndex++)
                {
                    _FaxManJrEvents_SinkHelper aSink = (_FaxManJrEvents_SinkHelper)m_aEventSinkHelpers[iIndex];
                    if (aSink.m_CompletionStatusDelegate != null && aSink.m_CompletionStatusDelegate.Equals(RemoveHandler))
                    {
                        // remove delegate from the list
                        m_aEventSinkHelpers.RemoveAt(iIndex);
                        // remove sink we connected
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                        // if no more delegates, drop connection point
                        if (aCount <= 1)
                        {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same steps as the other adds, storing the handler in the EndTime slot.
        /// </summary>
        public void add_EndTime(_FaxManJrEvents_EndTimeEventHandler AddHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    // Lazy init so we only connect when there is someone listening
                    Init();
                }
                _FaxManJrEvents_SinkHelper aSink = new _FaxManJrEvents_SinkHelper();
                int aCookie = 0;
                m_ConnectionPoint.Advise(aSink, out aCookie);
                aSink.m_dwCookie = aCookie;
                aSink.m_EndTimeDelegate = AddHandler;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removal for EndTime; a handler never added simply finds no match and the loop ends
        /// without change.
        /// </summary>
        public void remove_EndTime(_FaxManJrEvents_EndTimeEventHandler RemoveHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int aCount = m_aEventSinkHelpers.Count;
                for (int iIndex = 0; iIndex < aCount; iIndex++)
                {
                    _FaxManJrEvents_SinkHelper aSink = (_FaxManJrEvents_SinkHelper)m_aEventSinkHelpers[iIndex];
                    // The null test must come first: calling Equals on a null slot would throw.
                    if (aSink.m_EndTimeDelegate != null && aSink.m_EndTimeDelegate.Equals(RemoveHandler))
                    {
                        // remove delegate from the list
                        m_aEventSinkHelpers.RemoveAt(iIndex);
                        // remove sink we connected
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                        // if no more delegates, drop connection point
                        if (aCount <= 1)
                        {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes to StartTime with the same lazy connection as every other add.
        /// </summary>
        public void add_StartTime(_FaxManJrEvents_StartTimeEventHandler AddHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    // Lazy init so we only connect when there is someone listening
                    Init();
                }
                _FaxManJrEvents_SinkHelper aSink = new _FaxManJrEvents_SinkHelper();
                int aCookie = 0;
                m_ConnectionPoint.Advise(aSink, out aCookie);
                aSink.m_dwCookie = aCookie;
                aSink.m_StartTimeDelegate = AddHandler;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removal for StartTime, following the same find, unadvise and possibly release order.
        /// </summary>
        public void remove_StartTime(_FaxManJrEvents_StartTimeEventHandler RemoveHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int aCount = m_aEventSinkHelpers.Count;
                for (int iIndex = 0; iIndex < aCount; iIndex++)
                {
                    _FaxManJrEvents_SinkHelper aSink = (_FaxManJrEvents_SinkHelper)m_aEventSinkHelpers[iIndex];
                    if (aSink.m_StartTimeDelegate != null && aSink.m_StartTimeDelegate.Equals(RemoveHandler))
                    {
                        // remove delegate from the list
                        m_aEventSinkHelpers.RemoveAt(iIndex);
                        // remove sink we connected
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                        // if no more delegates, drop connection point
                        if (aCount <= 1)
                        {
                            // After this release, a following add finds m_ConnectionPoint null and
                            // queries the container again through Init.
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes to Pages. Like every add, it creates the connection point on first use and
        /// shares it with the other events.
        /// </summary>
        public void add_Pages(_FaxManJrEvents_PagesEventHandler AddHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    // Lazy init so we only connect when there is someone listening
                    Init();
                }
                _FaxManJrEvents_SinkHelper aSink = new _FaxManJrEvents_SinkHelper();
                int aCookie = 0;
                m_ConnectionPoint.Advise(aSink, out aCookie);
                aSink.m_dwCookie = aCookie;
                aSink.m_PagesDelegate = AddHandler;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removal for Pages; at most one sink leaves the list per call.
        /// </summary>
        public void remove_Pages(_FaxManJrEvents_PagesEventHandler RemoveHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int aCount = m_aEventSinkHelpers.Count;
                for (int iIndex = 0; iIndex < aCount; iIndex++)
                {
                    _FaxManJrEvents_SinkHelper aSink = (_FaxManJrEvents_SinkHelper)m_aEventSinkHelpers[iIndex];
                    if (aSink.m_PagesDelegate != null && aSink.m_PagesDelegate.Equals(RemoveHandler))
                    {
                        // remove delegate from the list
                        m_aEventSinkHelpers.RemoveAt(iIndex);
                        // remove sink we connected
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                        // if no more delegates, drop connection point
                        if (aCount <= 1)
                        {
                            // Reached only when the removed sink was the sole entry, counting
                            // sinks of every event kind.
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes to NegotiatedParms, storing the handler in its own sink.
        /// </summary>
        public void add_NegotiatedParms(_FaxManJrEvents_NegotiatedParmsEventHandler AddHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    // Lazy init so we only connect when there is someone listening
                    Init();
                }
                _FaxManJrEvents_SinkHelper aSink = new _FaxManJrEvents_SinkHelper();
                int aCookie = 0;
                m_ConnectionPoint.Advise(aSink, out aCookie);
                aSink.m_dwCookie = aCookie;
                aSink.m_NegotiatedParmsDelegate = AddHandler;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removal for NegotiatedParms by delegate equality.
        /// </summary>
        public void remove_NegotiatedParms(_FaxManJrEvents_NegotiatedParmsEventHandler RemoveHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int aCount = m_aEventSinkHelpers.Count;
                for (int iIndex = 0; iIndex < aCount; iIndex++)
                {
                    _FaxManJrEvents_SinkHelper aSink = (_FaxManJrEvents_SinkHelper)m_aEventSinkHelpers[iIndex];
                    if (aSink.m_NegotiatedParmsDelegate != null && aSink.m_NegotiatedParmsDelegate.Equals(RemoveHandler))
                    {
                        // remove delegate from the list
                        m_aEventSinkHelpers.RemoveAt(iIndex);
                        // remove sink we connected
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                        // if no more delegates, drop connection point
                        if (aCount <= 1)
                        {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            // Nulling the list also makes later remove_ calls return early until
                            // the next add rebuilds it.
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes to Message, the event whose handler takes a string and a short instead of a
        /// status object.
        /// </summary>
        public void add_Message(_FaxManJrEvents_MessageEventHandler AddHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    // Lazy init so we only connect when there is someone listening
                    Init();
                }
                _FaxManJrEvents_SinkHelper aSink = new _FaxManJrEvents_SinkHelper();
                int aCookie = 0;
                m_ConnectionPoint.Advise(aSink, out aCookie);
                aSink.m_dwCookie = aCookie;
                aSink.m_MessageDelegate = AddHandler;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removal for Message, following the same steps as the other remove_ methods.
        /// </summary>
        public void remove_Message(_FaxManJrEvents_MessageEventHandler RemoveHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int aCount = m_aEventSinkHelpers.Count;
                for (int iIndex = 0; iIndex < aCount; iIndex++)
                {
                    _FaxManJrEvents_SinkHelper aSink = (_FaxManJrEvents_SinkHelper)m_aEventSinkHelpers[iIndex];
                    if (aSink.m_MessageDelegate != null && aSink.m_MessageDelegate.Equals(RemoveHandler))
                    {
                        // remove delegate from the list
                        m_aEventSinkHelpers.RemoveAt(iIndex);
                        // remove sink we connected
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                        // if no more delegates, drop connection point
                        if (aCount <= 1)
                        {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes to Status, the event that shares its name with the device-state property on
        /// IFaxManJr.
        /// </summary>
        public void add_Status(_FaxManJrEvents_StatusEventHandler AddHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    // Lazy init so we only connect when there is someone listening
                    Init();
                }
                _FaxManJrEvents_SinkHelper aSink = new _FaxManJrEvents_SinkHelper();
                int aCookie = 0;
                m_ConnectionPoint.Advise(aSink, out aCookie);
                aSink.m_dwCookie = aCookie;
                aSink.m_StatusDelegate = AddHandler;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removal for Status. The finally block releases the lock even when Unadvise or
        /// ReleaseComObject throws.
        /// </summary>
        public void remove_Status(_FaxManJrEvents_StatusEventHandler RemoveHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers == null)
                    return;
                int aCount = m_aEventSinkHelpers.Count;
                for (int iIndex = 0; iIndex < aCount; iIndex++)
                {
                    _FaxManJrEvents_SinkHelper aSink = (_FaxManJrEvents_SinkHelper)m_aEventSinkHelpers[iIndex];
                    if (aSink.m_StatusDelegate != null && aSink.m_StatusDelegate.Equals(RemoveHandler))
                    {
                        // remove delegate from the list
                        m_aEventSinkHelpers.RemoveAt(iIndex);
                        // remove sink we connected
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                        // if no more delegates, drop connection point
                        if (aCount <= 1)
                        {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Container given to the constructor. It is kept for the provider's whole life and queried
        /// again by each Init after a full disconnect.
        /// </summary>
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Sinks of every event kind in advise order: null until the first add, and null again
        /// after the last removal.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Set by Init on the first add and cleared when the last sink is removed. A non-null value
        /// is what stops later adds from calling Init.
        /// </summary>
        private UCOMIConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// The cast runs at construction, so an object without the connection point container
        /// interface throws InvalidCastException here rather than on the first add.
        /// </summary>
        public _FaxManJrEvents_EventProvider(Object container)
        {
            // Save the caller's Connection Point Container for later
            m_ConnectionPointContainer = (UCOMIConnectionPointContainer)container;
        }
        /// <summary>
        /// Runs the finalization work directly, then tells the GC not to finalize this object, so
        /// that work is not done a second time when it is collected.
        /// </summary>
        public void Dispose()
        {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }
    
    // 
    // DeviceDescClass
    // 
    [ComImport, Guid("A5929EC7-74CF-11D2-BA5E-00002149093D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class DeviceDescClass : IDeviceDesc, DeviceDesc
    {
        /// <summary>
        /// Declared extern with InternalCall: the runtime supplies each body by calling the COM
        /// object. These lines carry only signatures and DispIds, which must agree with
        /// IDeviceDesc.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40)]
        public virtual extern void _Init([In] short nPort, [In] short nDevFlags);
        /// <summary>
        /// Read-only here, as in IDeviceDesc; no setter exists in this binding.
        /// </summary>
        [DispId(1)]
        public virtual extern short Port { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// The bClass members are read as short, the component's own integer type for these values,
        /// not as bool.
        /// </summary>
        [DispId(2)]
        public virtual extern short bClass1 { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(3)]
        public virtual extern short bClass2 { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(4)]
        public virtual extern short bClass20 { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }

    // 
    // Constants generated from: FaxmanJr  (1.0)
    // 
    public enum FAXJR_ERRORS
    {
        /// <summary>
        /// Eight consecutive codes, 32000 to 32007. As an int enum, any other int still casts to
        /// the type but matches no name.
        /// </summary>
        FAXJR_ERR_NO_FILELIST   = 32000,
        FAXJR_ERR_PORT          = 32001,
        FAXJR_ERR_CLASS         = 32002,
        FAXJR_ERR_PORT_IN_USE   = 32003, 
        FAXJR_ERR_NO_FAXDEVICE  = 32004,  
        FAXJR_ERR_NO_DETECT_OBJECT = 32005,      
        FAXJR_ERR_BAD_RINGCOUNT    = 32006,
        FAXJR_ERR_NO_THREAD        = 32007   
    }
    /// <summary>
    /// Values are ordinals, not class numbers: FAX_20 is 3, so (FAX_DEV_CLASS)20 names no member.
    /// </summary>
    public enum FAX_DEV_CLASS
    {
        FAX_1  = 1,
        FAX_2  = 2,
        FAX_20 = 3
    }

    /// <summary>
    /// Values 1, 2 and 4 are single distinct bits. Without a Flags attribute, a combined value such
    /// as 3 prints as the number 3.
    /// </summary>
    public enum FAX_DEV_TECH  
    {
        FAXTECH_CLASSX     = 1,
        FAXTECH_BROOKTROUT = 2,
        FAXTECH_GAMMAFAX   = 4
    }
    
    // 
    // FaxFinderClass
    // 
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("A5929EC5-74CF-11D2-BA5E-00002149093D")]
    public class FaxFinderClass : IFaxFinder, FaxFinder
    {
        /// <summary>
        /// Runs detection on the component. DeviceCount and the indexer read what the component
        /// holds, so reading them first sees whatever the component has before any detection.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AutoDetect();
        /// <summary>
        /// DispId 0 is the COM default member, so late-bound callers reach this indexer without
        /// naming it.
        /// </summary>
        [DispId(0)]
        public virtual extern DeviceDesc this[[In] short nIndex] { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// A short, like the index parameter, so a loop variable of type short covers every index
        /// without a cast.
        /// </summary>
        [DispId(1)]
        public virtual extern short DeviceCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }

    // 
    // FaxmanJrClass
    // 
    [ComImport, ComSourceInterfaces("FaxmanJr._FaxManJrEvents\0\0"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("07728B50-6223-11D2-BA57-00002149093D")]
    public class FaxmanJrClass : IFaxManJr, FaxmanJr, _FaxManJrEvents_Event
    {
        /// <summary>
        /// Same member names and DispIds as IFaxManJr; calls through the class reach the COM object
        /// by way of that interface.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SendFax();
        [DispId(0x1C), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void CancelFax();
        /// <summary>
        /// The ring count is passed as a short by value, as the [In] marshaling states.
        /// </summary>
        [DispId(30), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Receive([In] short nRingCnt);
        /// <summary>
        /// Both strings are marshaled as COM BSTRs. A null string goes across as a null BSTR rather
        /// than an empty one.
        /// </summary>
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ImportFiles([MarshalAs(UnmanagedType.BStr)] string pszOutFile, [MarshalAs(UnmanagedType.BStr)] string pszInFiles);
        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Listen();
        /// <summary>
        /// The wait time is an int passed by value; the component alone decides what it measures.
        /// </summary>
        [DispId(0x26), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void WaitForEvent([In] int lWaitTime);
        /// <summary>
        /// Each string property is a get/set pair marshaled as BSTR, and every access is a call
        /// into the component rather than a stored field.
        /// </summary>
        [DispId(1)]
        public virtual extern string FaxNumber { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(2)]
        public virtual extern string FaxName { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(3)]
        public virtual extern string FaxSubject { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(4)]
        public virtual extern string UserName { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(5)]
        public virtual extern string FaxBanner { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(6)]
        public virtual extern string FaxCoverPage { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(7)]
        public virtual extern string FaxComments { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(8)]
        public virtual extern string UserCompany { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(9)]
        public virtual extern string FaxCompany { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(10)]
        public virtual extern string UserFaxNumber { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(11)]
        public virtual extern string UserVoiceNumber { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(12)]
        public virtual extern string FaxUserData { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(13)]
        public virtual extern string LocalID { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(14)]
        public virtual extern string FaxFiles { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Port is a short here, matching the Port that DeviceDesc reports.
        /// </summary>
        [DispId(15)]
        public virtual extern short Port { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// The enum travels as its underlying int, so the component receives 1, 2 or 3 for the
        /// named classes.
        /// </summary>
        [DispId(17)]
        public virtual extern FAX_DEV_CLASS Class { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(18)]
        public virtual extern string DeviceReset { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(19)]
        public virtual extern string DeviceInit { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Marshaled as its int value: Low is 0 and High is 1.
        /// </summary>
        [DispId(21)]
        public virtual extern Resolution FaxResolution { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(29)]
        public virtual extern string ReceiveDir { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Implemented explicitly, since the class's own Status is the _FaxManJrEvents_Event event.
        /// </summary>
        [DispId(36)]
        extern _DEVICE_STAT IFaxManJr.Status { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// Write-only: neither the class nor IFaxManJr has a getter, so the value handed in cannot
        /// be read back through this binding.
        /// </summary>
        [DispId(37)]
        public virtual extern int CommHandle { [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Returns the component's status object through its FaxStatusObj interface.
        /// </summary>
        [DispId(39)]
        public virtual extern FaxStatusObj StatusObject { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// Declared extern like the other members. The events share names and handler types with
        /// the add_ and remove_ pairs of _FaxManJrEvents_EventProvider.
        /// </summary>
        public virtual extern event _FaxManJrEvents_MessageEventHandler Message;
        public virtual extern event _FaxManJrEvents_NegotiatedParmsEventHandler NegotiatedParms;
        public virtual extern event _FaxManJrEvents_StartTimeEventHandler StartTime;
        /// <summary>
        /// On the class, Status is the event; the device-state property with the same name is
        /// reached only through an IFaxManJr reference.
        /// </summary>
        public virtual extern event _FaxManJrEvents_StatusEventHandler Status;
        public virtual extern event _FaxManJrEvents_PagesEventHandler Pages;
        public virtual extern event _FaxManJrEvents_ReceiveFileNameEventHandler ReceiveFileName;
        public virtual extern event _FaxManJrEvents_EndTimeEventHandler EndTime;
        public virtual extern event _FaxManJrEvents_CompletionStatusEventHandler CompletionStatus;
        /// <summary>
        /// The only event whose handler passes a value back, through its out parameter.
        /// </summary>
        public virtual extern event _FaxManJrEvents_RingEventHandler Ring;
    }

    // 
    // DeviceDesc
    // 
    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible), Guid("A5929EC6-74CF-11D2-BA5E-00002149093D")]
    public interface IDeviceDesc
    {
        /// <summary>
        /// No InterfaceType attribute, so the runtime treats this dual interface as vtable-bound.
        /// Member order fixes the call slots: moving _Init or a property sends calls to the wrong
        /// method, while DispIds matter only to late-bound callers.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40)]
        void _Init([In] short nPort, [In] short nDevFlags);
        /// <summary>
        /// The bClass members are nonzero for each fax class the device on Port supports.
        /// </summary>
        [DispId(1)]
        short Port { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// Slot order continues after Port, so these three getters must keep their relative order.
        /// </summary>
        [DispId(2)]
        short bClass1 { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(3)]
        short bClass2 { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(4)]
        short bClass20 { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }

    /// <summary>
    /// Same GUID as IDeviceDesc, so both name one COM interface. The CoClass attribute lets C# code
    /// write new DeviceDesc() and get a DeviceDescClass instance.
    /// </summary>
    [ComImport, Guid("A5929EC6-74CF-11D2-BA5E-00002149093D"), CoClass(typeof(DeviceDescClass))]
    public interface DeviceDesc : IDeviceDesc
    {
    }

    // 
    // FaxFinder
    // 
    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible), Guid("A5929EC4-74CF-11D2-BA5E-00002149093D")]
    public interface IFaxFinder
    {
        /// <summary>
        /// Vtable order matters here as in IDeviceDesc: AutoDetect, then the indexer, then
        /// DeviceCount.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        void AutoDetect();
        /// <summary>
        /// Indexed from 0 to DeviceCount - 1, in the order the devices were detected.
        /// </summary>
        [DispId(0)]
        DeviceDesc this[[In] short nIndex] { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// Iterate as for (short i = 0; i &lt; finder.DeviceCount; i++) to pass each index in the
        /// type the indexer takes.
        /// </summary>
        [DispId(1)]
        short DeviceCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }

    /// <summary>
    /// The CoClass attribute maps new FaxFinder() to FaxFinderClass.
    /// </summary>
    [ComImport, Guid("A5929EC4-74CF-11D2-BA5E-00002149093D"), CoClass(typeof(FaxFinderClass))]
    public interface FaxFinder : IFaxFinder
    {
    }

    // 
    // FaxmanJr
    // 
    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible), Guid("07728B4F-6223-11D2-BA57-00002149093D")]
    public interface IFaxManJr
    {
        /// <summary>
        /// Vtable-bound like the other dual interfaces: slots run in declaration order from SendFax
        /// down to StatusObject. Inserting a member anywhere shifts every later call.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        void SendFax();
        [DispId(0x1C), MethodImpl(MethodImplOptions.InternalCall)]
        void CancelFax();
        [DispId(30), MethodImpl(MethodImplOptions.InternalCall)]
        void Receive([In] short nRingCnt);
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall)]
        void ImportFiles([MarshalAs(UnmanagedType.BStr)] string pszOutFile, [MarshalAs(UnmanagedType.BStr)] string pszInFiles);
        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall)]
        void Listen();
        [DispId(0x26), MethodImpl(MethodImplOptions.InternalCall)]
        void WaitForEvent([In] int lWaitTime);
        [DispId(1)]
        string FaxNumber { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(2)]
        string FaxName { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(3)]
        string FaxSubject { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(4)]
        string UserName { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(5)]
        string FaxBanner { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(6)]
        string FaxCoverPage { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(7)]
        string FaxComments { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(8)]
        string UserCompany { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(9)]
        string FaxCompany { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(10)]
        string UserFaxNumber { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(11)]
        string UserVoiceNumber { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(12)]
        string FaxUserData { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(13)]
        string LocalID { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(14)]
        string FaxFiles { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(15)]
        short Port { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(17)]
        FAX_DEV_CLASS Class { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(18)]
        string DeviceReset { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(19)]
        string DeviceInit { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(21)]
        Resolution FaxResolution { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(29)]
        string ReceiveDir { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Read-only device state typed as _DEVICE_STAT.
        /// </summary>
        [DispId(36)]
        _DEVICE_STAT Status { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(37)]
        int CommHandle { [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Read-only; the object it returns exposes only getters.
        /// </summary>
        [DispId(39)]
        FaxStatusObj StatusObject { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }


    /// <summary>
    /// Joins the methods and properties of IFaxManJr with the events of _FaxManJrEvents_Event. new
    /// FaxmanJr() creates a FaxmanJrClass through the CoClass attribute.
    /// </summary>
    [ComImport, Guid("07728B4F-6223-11D2-BA57-00002149093D"), CoClass(typeof(FaxmanJrClass))]
    public interface FaxmanJr : IFaxManJr, _FaxManJrEvents_Event
    {
    }

    // 
    // FaxStatusObj
    // 
    /// <summary>
    /// The status object handed to every event and kept as IFaxManJr.StatusObject.
    /// CurrentStatusDesc is the text of the current state; ReceiveFileName is set once a received
    /// fax has been saved.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible), Guid("5C1E2A4B-7D33-4F0E-9B8A-21E6D0C4F7A3")]
    public interface FaxStatusObj
    {
        /// <summary>
        /// Both members are getters only; the status object is read, never written, from .NET.
        /// </summary>
        [DispId(1)]
        string CurrentStatusDesc { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(2)]
        string ReceiveFileName { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }
   
    /// <summary>
    /// Low is 0, so a default or never-assigned Resolution value is Low.
    /// </summary>
    public enum Resolution
    {
        Low  = 0,
        High = 1
    }

    /// <summary>
    /// Starts at 1, so default(STATUS_EVENT_TYPES), which is 0, names no member.
    /// </summary>
    public enum STATUS_EVENT_TYPES
    {
        EVENT_STATUS        = 1,  
        EVENT_NEGOTIATION   = 2,
        EVENT_PAGES         = 3,  
        EVENT_STARTTIME     = 4, 
        EVENT_ENDTIME       = 5, 
        EVENT_COMPLETE      = 6, 
        EVENT_RECEIVE_FILENAME = 7, 
        EVENT_TIMEOUT       = 8
    }

    /// <summary>
    /// Values 1 to 4 with no zero member. This is the type returned by IFaxManJr.Status.
    /// </summary>
    public enum _DEVICE_STAT
    {
        DEV_READY       = 1,
        DEV_SENDING     = 2,
        DEV_LISTENING   = 3,      
        DEV_RECEIVING   = 4
    }

    /// <summary>
    /// 0 is the only success value. Codes 1 to 27 are consecutive, and a second block starts at
    /// 1000, so a range check such as value &lt;= 27 misses that block.
    /// </summary>
    public enum _FAXERROR
    {
        FAXERR_OK           = 0,
        FAXERR_ACK          = 1,
        FAXERR_BADFAXMODEM  = 2,
        FAXERR_INIT         = 3,
        FAXERR_FDIS         = 4,        
        FAXERR_FLID         = 5,
        FAXERR_DIAL         = 6,      
        FAXERR_FCON_ERR     = 7,
        FAXERR_FCSI         = 8,       
        FAXERR_NEG_FDIS     = 9,
        FAXERR_BADSTATE     = 10,
        FAXERR_BUSY         = 11,           
        FAXERR_NODIALTONE   = 12,
        FAXERR_NOCONNECT    = 13,
        FAXERR_CANCEL  	    = 14,                
        FAXERR_FPTS    	    = 15,    
        FAXERR_FHNG         = 16,           
        FAXERR_FDCS    	    = 17,    
        FAXERR_ERROR        = 18,
        FAXERR_FILE         = 19,  
        FAXERR_VERSION      = 20,
        FAXERR_TIMEOUT      = 21,
        FAXERR_NO_MPS_RESP  = 22,
        FAXERR_NO_EOP_RESP  = 23,       
        FAXERR_NOTRAIN      = 24, 
        FAXERR_PORTINIT     = 25, 
        FAXERR_KILLED       = 26, 
        FAXERR_NOANSWER     = 27,

        /// <summary>
        /// Second block, 1000 to 1004, kept apart from the first block's numbering.
        /// </summary>
        FAXERR_NO_DEL       = 1000, 
        FAXERR_NO_DIL       = 1001, 
        FAXERR_BAD_FORMAT   = 1002, 
        FAXERR_READ_ERR     = 1003, 
        FAXERR_WRITE_ERR    = 1004 
    }

    /// <summary>
    /// 0 is the error state and 1 to 36 run without gaps, so every int from 0 to 36 names exactly
    /// one state.
    /// </summary>
    public enum _FAXSTATE
    {
        FAXST_ERROR          = 0,
        FAXST_OK             = 1,
        FAXST_INIT           = 2,
        FAXST_WAITFORSEND    = 3,
        FAXST_SEND_INIT      = 4,
        FAXST_SEND_DIALING   = 5,
        FAXST_SEND_WAIT_FCON = 6,
        FAXST_SEND_FCON      = 7,
        FAXST_SEND_WAIT_FCSI = 8,
        FAXST_SEND_FCSI      = 9,
        FAXST_SEND_WAIT_FDIS = 10,
        FAXST_SEND_FDIS      = 11,
        FAXST_SEND_WAIT_CONNECT = 12,
        FAXST_SEND_FDCS      = 13,
        FAXST_SENDING        = 14,
        FAXST_PAGE_END       = 15,
        FAXST_PORTSHUT       = 16,
        FAXST_ABORT          = 17,
        FAXST_COMPLETE       = 18,
        FAXST_INITRX         = 19,
        FAXST_WAITFORRX      = 20,
        FAXST_ANSWERING      = 21,
        FAXST_RX_NEGOTIATE   = 22,
        FAXST_RXDATA         = 23,
        FAXST_RX_PAGE_END    = 24,
        FAXST_FAXJOB_DONE    = 25,
        /// <summary>
        /// Here value = suffix / 10 + 25: SEND_50 is 5 + 25 = 30, and SEND_100 is 10 + 25 = 35.
        /// </summary>
        FAXST_SEND_10        = 26,
        FAXST_SEND_20        = 27,
        FAXST_SEND_30        = 28,
        FAXST_SEND_40        = 29,
        FAXST_SEND_50        = 30,
        FAXST_SEND_60        = 31,
        FAXST_SEND_70        = 32,
        FAXST_SEND_80        = 33,
        FAXST_SEND_90        = 34,
        FAXST_SEND_100       = 35,
        /// <summary>
        /// Highest value in the enum, placed after the SEND_ run.
        /// </summary>
        FAXST_RING           = 36
    }
}
