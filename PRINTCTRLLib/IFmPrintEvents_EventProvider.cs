namespace PRINTCTRLLib
{
	using System;
	using System.Runtime.InteropServices;
	
	///<summary>
	/// EventProvider object for the IFmPrintEvents interface.
	/// The EventProvider manages the connection points for the source interface specified on the IFmPrintEvents_EventProvider class.
	///</summary>
	internal sealed partial class IFmPrintEvents_EventProvider : IFmPrintEvents_Event, IDisposable
	{
		/// <summary> 
		/// Reference to the source's connection point container object.
		///</summary>
		private UCOMIConnectionPointContainer m_ConnectionPointContainer;
	 
		///<summary>
		/// List of sinks that are connected to the source.
		///</summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;

		/// <summary> 
		/// Reference to the source's connection point that this event provider services.
		/// Since each provider is only responsible for managing connection points for one outgoing interface, then only want to store that connection point.
		/// All other connection points for other outgoing interfaces won't be looked at.
		///</summary>
		private UCOMIConnectionPoint m_ConnectionPoint;

		///<summary>
		/// Initialize the event provider.
		///</summary>
		private void Init()
		{
			UCOMIConnectionPoint pConnectionPoint = null;
			Guid theGuid = new Guid(unchecked((int) 0xE3BDB1C3), 0x49AA, 
				0x11D2, 
				0xB9, 0x6B, 0x00, 0xA0, 0x24, 0x3D, 0x54, 0xA2);
			// Only the connection point for this one outgoing interface is looked up and kept.
			m_ConnectionPointContainer.FindConnectionPoint(ref theGuid, out pConnectionPoint);
			m_ConnectionPoint = pConnectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		///<summary>
		/// Create the sink that will connect to the IFmPrintEvents_PrintCompleteEventHandler delegate to the source's outgoing interface's method.
		/// </summary>
		/// <param name="handler">
		/// Delegate that will act as a handler for calls to the method through the outgoing interface.
		/// The programmer creates and hooks up these delegates to the event provider.
		/// </param>
		public void add_PrintComplete(IFmPrintEvents_PrintCompleteEventHandler handler)
		{
			// Serializes add and remove so that Init runs once and the list and connection point
			// stay in step.
			lock (this)
			{
				//This is the first time asked for this connection point, then create a connection point and advise the source of the sink.
				if (m_ConnectionPoint == null)
				{
					// Init also creates a new empty list, replacing the null one left by the last
					// removal.
					Init();
				}

				// Instantiate the sink helper that the connection point will advise of, and the Helper delegate.
				IFmPrintEvents_SinkHelper aEventSinkHelper = new IFmPrintEvents_SinkHelper();
				// Put this delegate in the list of delegates for this Event/PropChanged method
				int cookie = 0;
				// If Advise throws, the sink is never added to the list, so remove will not try to
				// Unadvise it.
				m_ConnectionPoint.Advise(aEventSinkHelper, out cookie);
				// Kept so remove can Unadvise this exact sink later.
				aEventSinkHelper.m_dwCookie = cookie;
				aEventSinkHelper.m_PrintCompleteDelegate = handler;
				m_aEventSinkHelpers.Add(aEventSinkHelper);
			}
		}

		///<summary>
		/// Remove a delegate from the list of delegates that are handling (handlered methods) for the outgoing interface.
		///</summary>
		///<param name="handler">
		/// The delegate that has to be removed from the list of handlers.
		/// </param>
		public void remove_PrintComplete(IFmPrintEvents_PrintCompleteEventHandler handler)
		{
			lock (this)
			{
				// Null before the first add and after the last removal. Removing a handler then
				// does nothing.
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				// Use to count number of elements
				int count = m_aEventSinkHelpers.Count;
				// iterate through list of delegates until we find the right sink
				for (int i=0; i < count; i++)
				{
					IFmPrintEvents_SinkHelper SinkHelper = (IFmPrintEvents_SinkHelper)(m_aEventSinkHelpers[i]);
					// Each sink holds a single delegate, so sinks created by add_PrintStart have
					// no PrintComplete delegate and are skipped.
					if(SinkHelper.m_PrintCompleteDelegate != null && SinkHelper.m_PrintCompleteDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						// The cookie returned by Advise identifies exactly this sink at the
						// connection point.
						m_ConnectionPoint.Unadvise(SinkHelper.m_dwCookie);
						// If the last sink was removed, then clean up the connection point
						if(count <= 1)
						{
							// count was read before RemoveAt, so count <= 1 means the list is now
							// empty. The connection point is released and both fields are set to
							// null, so the next add runs Init again.
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						// Only the first matching sink is removed per call, even if the same
						// handler was added twice. Stopping here also keeps the loop from using
						// count after the list shrank.
						break;
					}
				}
			}
		}

		///<summary>
		/// Create the sink that will connect to the IFmPrintEvents_PrintStartEventHandler delegate to the source's outgoing interface's method.
		/// </summary>
		/// <param name="handler">
		/// Delegate that will act as a handler for calls to the method through the outgoing interface.
		/// The programmer creates and hooks up these delegates to the event provider.
		/// </param>
		public void add_PrintStart(IFmPrintEvents_PrintStartEventHandler handler)
		{
			lock (this)
			{
				//This is the first time asked for this connection point, then create a connection point and advise the source of the sink.
				if (m_ConnectionPoint == null)
				{
					Init();
				}

				// Instantiate the sink helper that the connection point will advise of, and the Helper delegate.
				IFmPrintEvents_SinkHelper aEventSinkHelper = new IFmPrintEvents_SinkHelper();
				// Put this delegate in the list of delegates for this Event/PropChanged method
				int cookie = 0;
				m_ConnectionPoint.Advise(aEventSinkHelper, out cookie);
				aEventSinkHelper.m_dwCookie = cookie;
				aEventSinkHelper.m_PrintStartDelegate = handler;
				m_aEventSinkHelpers.Add(aEventSinkHelper);
			}
		}

		///<summary>
		/// Remove a delegate from the list of delegates that are handling (handlered methods) for the outgoing interface.
		///</summary>
		///<param name="handler">
		/// The delegate that has to be removed from the list of handlers.
		/// </param>
		public void remove_PrintStart(IFmPrintEvents_PrintStartEventHandler handler)
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				// Use to count number of elements
				int count = m_aEventSinkHelpers.Count;
				// iterate through list of delegates until we find the right sink
				for (int i=0; i < count; i++)
				{
					IFmPrintEvents_SinkHelper SinkHelper = (IFmPrintEvents_SinkHelper)(m_aEventSinkHelpers[i]);
					// Same rules as remove_PrintComplete: one match per call, and the connection
					// point is released when the last sink goes.
					if(SinkHelper.m_PrintStartDelegate != null && SinkHelper.m_PrintStartDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(SinkHelper.m_dwCookie);
						// If the last sink was removed, then clean up the connection point
						if(count <= 1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}

		///<summary>
		/// Constructor which takes an <see cref="T:System.Object" /> reference to the source's connection point container, and an object to invoke the handlered methods.
		/// Since the object that invokes the handlered methods isn't necessarily the connection point container, we need to take two parameters.
		///</summary>
		///<param name="connectionPointContainer">
		///Object that points to the connection point container for the source.
		///</param>
		public IFmPrintEvents_EventProvider(object connectionPointContainer)
		{
			//Initialize the connection point container
			m_ConnectionPointContainer = (UCOMIConnectionPointContainer) connectionPointContainer;
		}

		///<summary>
		/// Call Finalize to release the connection to the source.
		///</summary>
        public void Dispose()
        {
            // SuppressFinalize afterwards keeps the runtime from running Finalize a second time.
            Finalize();
            GC.SuppressFinalize(this);
        }
	}
}
