namespace AOSMTPEXLib
{
	using System.Runtime.InteropServices;

    // Event support class for sinking _IMailEvents events

	internal sealed partial class _IMailEvents_EventProvider : _IMailEvents_Event, System.IDisposable
	{
		/// <summary>
		/// One provider serves every _IMailEvents event through a single connection point and a
		/// single list of sink helpers. Each subscription gets its own helper and its own Advise
		/// connection, so the list holds one entry per added delegate, whatever its event.
		/// </summary>
		private UCOMIConnectionPointContainer m_ConnectionPointContainer;
		private System.Collections.ArrayList m_aEventSinkHelpers;
		private UCOMIConnectionPoint m_ConnectionPoint;
		/// <summary>
		/// Runs lazily on the first add, and again after the last remove has released the
		/// connection point. While nothing is subscribed, the provider holds no connection point.
		/// </summary>
		private void Init()
		{
			//
			// Find the connection point and create our list of event helpers.
			//
			UCOMIConnectionPoint tmp = null;
			// These bytes identify the event interface the component fires, in the order the
			// Guid(byte[]) constructor expects. FindConnectionPoint looks up exactly this
			// identifier on the container.
			System.Guid _IMailEvents_Guid = new System.Guid(new byte[] {0xf0, 0xaf, 0x13, 0xa9, 0x1d, 0x74, 0x82, 0x43, 0x9c, 0x16, 0xf4, 0xf4, 0x06, 0x20, 0x4c, 0xed});
			m_ConnectionPointContainer.FindConnectionPoint(ref _IMailEvents_Guid, out tmp);
			m_ConnectionPoint = tmp;
			// A fresh list each time, because the last remove sets the field to null.
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		} // _IMailEvents_EventProvider.Init()

		/// <summary>
		/// Each call advises a new sink, even for a delegate already added. Adding the same
		/// delegate twice gives two connections and needs two removes.
		/// </summary>
		public void add_OnTestEmailAddr(_IMailEvents_OnTestEmailAddrEventHandler OnTestEmailAddrDelegate)
		{
			// Every add and remove locks the same object because they all share the connection
			// point and the list.
			lock(this)
			{
				// Are we initialized?
				if (null == m_ConnectionPoint)
					Init();

				// Create a new sink.
				_IMailEvents_SinkHelper _IMailEvents_SinkHelper = new _IMailEvents_SinkHelper();
				_IMailEvents_SinkHelper.m_dwCookie = 0;
				// The cookie returned here is the handle Unadvise needs later, so it is kept on
				// the helper.
				m_ConnectionPoint.Advise(_IMailEvents_SinkHelper, out _IMailEvents_SinkHelper.m_dwCookie);
				_IMailEvents_SinkHelper.m_OnTestEmailAddrDelegate = OnTestEmailAddrDelegate;
				// The helper enters the list only after Advise returns; if Advise throws, the list
				// is unchanged.
				m_aEventSinkHelpers.Add(_IMailEvents_SinkHelper);
			}
		} // _IMailEvents_EventProvider.add_OnTestEmailAddr()

		/// <summary>
		/// Removes at most one subscription: the first helper whose delegate for this event equals
		/// the one given. A delegate that was never added, or null, matches nothing and changes
		/// nothing.
		/// </summary>
		public void remove_OnTestEmailAddr(_IMailEvents_OnTestEmailAddrEventHandler OnTestEmailAddrDelegate)
		{
		    lock(this)
		    {
			    int nIndex = -1;
			    // The list exists only between the first add and the release after the last
			    // remove; without it the count is 0 and nothing changes. The count is read before
			    // removal, and the last-helper check below depends on that.
			    int nCount = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
			    for(int i = 0; i < nCount; i++)
			    {
				    // Does the delegate match?
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper) m_aEventSinkHelpers[i];
				    // Helpers made for other events leave this field null and are skipped.
				    // Delegate equality compares target and method, so a separately created but
				    // equal delegate still matches.
				    if (null != _IMailEvents_SinkHelper.m_OnTestEmailAddrDelegate && _IMailEvents_SinkHelper.m_OnTestEmailAddrDelegate.Equals(OnTestEmailAddrDelegate))
				    {
				       nIndex = i;
					break;
				    }
			    }

			    // nCount still holds the size before removal, so nCount == 1 below means the
			    // removed helper was the only one: 1 before, 0 after.
			    if (-1 != nIndex)
			    {
				    // We found a matching delegate, so disconnect it.
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper)m_aEventSinkHelpers[nIndex];
				    // The entry leaves the list before Unadvise runs, so if Unadvise throws, the
				    // helper is already out of the list and the connection point is not released.
				    m_aEventSinkHelpers.RemoveAt(nIndex);
				    m_ConnectionPoint.Unadvise(_IMailEvents_SinkHelper.m_dwCookie);

				    // Release the provider if this was the last helper.
				    if (nCount == 1)
				    {
					    // Release the connection point.
						Marshal.ReleaseComObject(m_ConnectionPoint);
					    // The count covers helpers for all events, so removing the last
					    // OnTestEmailAddr handler keeps the connection while any other event still
					    // has one. Clearing both fields makes the next add call Init again.
					    m_ConnectionPoint = null;
					    m_aEventSinkHelpers = null;
				    }
			    }
		    }
		} // _IMailEvents_EventProvider.remove_OnTestEmailAddr()

		/// <summary>
		/// Same scheme as add_OnTestEmailAddr: one new sink and cookie per call, listed only after
		/// Advise succeeds.
		/// </summary>
		public void add_OnGetEmailServer(_IMailEvents_OnGetEmailServerEventHandler OnGetEmailServerDelegate)
		{
			lock(this)
			{
				// Are we initialized?
				if (null == m_ConnectionPoint)
					Init();

				// Create a new sink.
				_IMailEvents_SinkHelper _IMailEvents_SinkHelper = new _IMailEvents_SinkHelper();
				_IMailEvents_SinkHelper.m_dwCookie = 0;
				m_ConnectionPoint.Advise(_IMailEvents_SinkHelper, out _IMailEvents_SinkHelper.m_dwCookie);
				_IMailEvents_SinkHelper.m_OnGetEmailServerDelegate = OnGetEmailServerDelegate;
				m_aEventSinkHelpers.Add(_IMailEvents_SinkHelper);
			}
		} // _IMailEvents_EventProvider.add_OnGetEmailServer()

		/// <summary>
		/// Same scheme as remove_OnTestEmailAddr: first match only, and the connection point is
		/// released only when no helper for any event remains.
		/// </summary>
		public void remove_OnGetEmailServer(_IMailEvents_OnGetEmailServerEventHandler OnGetEmailServerDelegate)
		{
		    lock(this)
		    {
			    int nIndex = -1;
			    int nCount = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
			    for(int i = 0; i < nCount; i++)
			    {
				    // Does the delegate match?
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper) m_aEventSinkHelpers[i];
				    if (null != _IMailEvents_SinkHelper.m_OnGetEmailServerDelegate && _IMailEvents_SinkHelper.m_OnGetEmailServerDelegate.Equals(OnGetEmailServerDelegate))
				    {
				       nIndex = i;
					break;
				    }
			    }

			    if (-1 != nIndex)
			    {
				    // We found a matching delegate, so disconnect it.
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper)m_aEventSinkHelpers[nIndex];
				    m_aEventSinkHelpers.RemoveAt(nIndex);
				    m_ConnectionPoint.Unadvise(_IMailEvents_SinkHelper.m_dwCookie);

				    // Release the provider if this was the last helper.
				    if (nCount == 1)
				    {
					    // Release the connection point.
						Marshal.ReleaseComObject(m_ConnectionPoint);
					    m_ConnectionPoint = null;
					    m_aEventSinkHelpers = null;
				    }
			    }
		    }
		} // _IMailEvents_EventProvider.remove_OnGetEmailServer()

		/// <summary>
		/// Same scheme as add_OnTestEmailAddr, one sink per call.
		/// </summary>
		public void add_OnServerRespond(_IMailEvents_OnServerRespondEventHandler OnServerRespondDelegate)
		{
			lock(this)
			{
				// Are we initialized?
				if (null == m_ConnectionPoint)
					Init();

				// Create a new sink.
				_IMailEvents_SinkHelper _IMailEvents_SinkHelper = new _IMailEvents_SinkHelper();
				_IMailEvents_SinkHelper.m_dwCookie = 0;
				m_ConnectionPoint.Advise(_IMailEvents_SinkHelper, out _IMailEvents_SinkHelper.m_dwCookie);
				_IMailEvents_SinkHelper.m_OnServerRespondDelegate = OnServerRespondDelegate;
				m_aEventSinkHelpers.Add(_IMailEvents_SinkHelper);
			}
		} // _IMailEvents_EventProvider.add_OnServerRespond()

		/// <summary>
		/// Same scheme as remove_OnTestEmailAddr, first match only.
		/// </summary>
		public void remove_OnServerRespond(_IMailEvents_OnServerRespondEventHandler OnServerRespondDelegate)
		{
		    lock(this)
		    {
			    int nIndex = -1;
			    int nCount = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
			    for(int i = 0; i < nCount; i++)
			    {
				    // Does the delegate match?
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper) m_aEventSinkHelpers[i];
				    if (null != _IMailEvents_SinkHelper.m_OnServerRespondDelegate && _IMailEvents_SinkHelper.m_OnServerRespondDelegate.Equals(OnServerRespondDelegate))
				    {
				       nIndex = i;
					break;
				    }
			    }

			    if (-1 != nIndex)
			    {
				    // We found a matching delegate, so disconnect it.
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper)m_aEventSinkHelpers[nIndex];
				    m_aEventSinkHelpers.RemoveAt(nIndex);
				    m_ConnectionPoint.Unadvise(_IMailEvents_SinkHelper.m_dwCookie);

				    // Release the provider if this was the last helper.
				    if (nCount == 1)
				    {
					    // Release the connection point.
						Marshal.ReleaseComObject(m_ConnectionPoint);
					    m_ConnectionPoint = null;
					    m_aEventSinkHelpers = null;
				    }
			    }
		    }
		} // _IMailEvents_EventProvider.remove_OnServerRespond()

		/// <summary>
		/// Same scheme as add_OnTestEmailAddr, one sink per call.
		/// </summary>
		public void add_OnSendCommand(_IMailEvents_OnSendCommandEventHandler OnSendCommandDelegate)
		{
			lock(this)
			{
				// Are we initialized?
				if (null == m_ConnectionPoint)
					Init();

				// Create a new sink.
				_IMailEvents_SinkHelper _IMailEvents_SinkHelper = new _IMailEvents_SinkHelper();
				_IMailEvents_SinkHelper.m_dwCookie = 0;
				m_ConnectionPoint.Advise(_IMailEvents_SinkHelper, out _IMailEvents_SinkHelper.m_dwCookie);
				_IMailEvents_SinkHelper.m_OnSendCommandDelegate = OnSendCommandDelegate;
				m_aEventSinkHelpers.Add(_IMailEvents_SinkHelper);
			}
		} // _IMailEvents_EventProvider.add_OnSendCommand()

		/// <summary>
		/// Same scheme as remove_OnTestEmailAddr, first match only.
		/// </summary>
		public void remove_OnSendCommand(_IMailEvents_OnSendCommandEventHandler OnSendCommandDelegate)
		{
		    lock(this)
		    {
			    int nIndex = -1;
			    int nCount = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
			    for(int i = 0; i < nCount; i++)
			    {
				    // Does the delegate match?
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper) m_aEventSinkHelpers[i];
				    if (null != _IMailEvents_SinkHelper.m_OnSendCommandDelegate && _IMailEvents_SinkHelper.m_OnSendCommandDelegate.Equals(OnSendCommandDelegate))
				    {
				       nIndex = i;
					break;
				    }
			    }

			    if (-1 != nIndex)
			    {
				    // We found a matching delegate, so disconnect it.
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper)m_aEventSinkHelpers[nIndex];
				    m_aEventSinkHelpers.RemoveAt(nIndex);
				    m_ConnectionPoint.Unadvise(_IMailEvents_SinkHelper.m_dwCookie);

				    // Release the provider if this was the last helper.
				    if (nCount == 1)
				    {
					    // Release the connection point.
						Marshal.ReleaseComObject(m_ConnectionPoint);
					    m_ConnectionPoint = null;
					    m_aEventSinkHelpers = null;
				    }
			    }
		    }
		} // _IMailEvents_EventProvider.remove_OnSendCommand()

		/// <summary>
		/// Same scheme as add_OnTestEmailAddr, one sink per call.
		/// </summary>
		public void add_OnAuthenticated(_IMailEvents_OnAuthenticatedEventHandler OnAuthenticatedDelegate)
		{
			lock(this)
			{
				// Are we initialized?
				if (null == m_ConnectionPoint)
					Init();

				// Create a new sink.
				_IMailEvents_SinkHelper _IMailEvents_SinkHelper = new _IMailEvents_SinkHelper();
				_IMailEvents_SinkHelper.m_dwCookie = 0;
				m_ConnectionPoint.Advise(_IMailEvents_SinkHelper, out _IMailEvents_SinkHelper.m_dwCookie);
				_IMailEvents_SinkHelper.m_OnAuthenticatedDelegate = OnAuthenticatedDelegate;
				m_aEventSinkHelpers.Add(_IMailEvents_SinkHelper);
			}
		} // _IMailEvents_EventProvider.add_OnAuthenticated()

		/// <summary>
		/// Same scheme as remove_OnTestEmailAddr, first match only.
		/// </summary>
		public void remove_OnAuthenticated(_IMailEvents_OnAuthenticatedEventHandler OnAuthenticatedDelegate)
		{
		    lock(this)
		    {
			    int nIndex = -1;
			    int nCount = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
			    for(int i = 0; i < nCount; i++)
			    {
				    // Does the delegate match?
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper) m_aEventSinkHelpers[i];
				    if (null != _IMailEvents_SinkHelper.m_OnAuthenticatedDelegate && _IMailEvents_SinkHelper.m_OnAuthenticatedDelegate.Equals(OnAuthenticatedDelegate))
				    {
				       nIndex = i;
					break;
				    }
			    }

			    if (-1 != nIndex)
			    {
				    // We found a matching delegate, so disconnect it.
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper)m_aEventSinkHelpers[nIndex];
				    m_aEventSinkHelpers.RemoveAt(nIndex);
				    m_ConnectionPoint.Unadvise(_IMailEvents_SinkHelper.m_dwCookie);

				    // Release the provider if this was the last helper.
				    if (nCount == 1)
				    {
					    // Release the connection point.
						Marshal.ReleaseComObject(m_ConnectionPoint);
					    m_ConnectionPoint = null;
					    m_aEventSinkHelpers = null;
				    }
			    }
		    }
		} // _IMailEvents_EventProvider.remove_OnAuthenticated()

		/// <summary>
		/// Same scheme as add_OnTestEmailAddr, one sink per call.
		/// </summary>
		public void add_OnConnected(_IMailEvents_OnConnectedEventHandler OnConnectedDelegate)
		{
			lock(this)
			{
				// Are we initialized?
				if (null == m_ConnectionPoint)
					Init();

				// Create a new sink.
				_IMailEvents_SinkHelper _IMailEvents_SinkHelper = new _IMailEvents_SinkHelper();
				_IMailEvents_SinkHelper.m_dwCookie = 0;
				m_ConnectionPoint.Advise(_IMailEvents_SinkHelper, out _IMailEvents_SinkHelper.m_dwCookie);
				_IMailEvents_SinkHelper.m_OnConnectedDelegate = OnConnectedDelegate;
				m_aEventSinkHelpers.Add(_IMailEvents_SinkHelper);
			}
		} // _IMailEvents_EventProvider.add_OnConnected()

		/// <summary>
		/// Same scheme as remove_OnTestEmailAddr, first match only.
		/// </summary>
		public void remove_OnConnected(_IMailEvents_OnConnectedEventHandler OnConnectedDelegate)
		{
		    lock(this)
		    {
			    int nIndex = -1;
			    int nCount = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
			    for(int i = 0; i < nCount; i++)
			    {
				    // Does the delegate match?
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper) m_aEventSinkHelpers[i];
				    if (null != _IMailEvents_SinkHelper.m_OnConnectedDelegate && _IMailEvents_SinkHelper.m_OnConnectedDelegate.Equals(OnConnectedDelegate))
				    {
				       nIndex = i;
					break;
				    }
			    }

			    if (-1 != nIndex)
			    {
				    // We found a matching delegate, so disconnect it.
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper)m_aEventSinkHelpers[nIndex];
				    m_aEventSinkHelpers.RemoveAt(nIndex);
				    m_ConnectionPoint.Unadvise(_IMailEvents_SinkHelper.m_dwCookie);

				    // Release the provider if this was the last helper.
				    if (nCount == 1)
				    {
					    // Release the connection point.
						Marshal.ReleaseComObject(m_ConnectionPoint);
					    m_ConnectionPoint = null;
					    m_aEventSinkHelpers = null;
				    }
			    }
		    }
		} // _IMailEvents_EventProvider.remove_OnConnected()

		/// <summary>
		/// Same scheme as add_OnTestEmailAddr, one sink per call.
		/// </summary>
		public void add_OnError(_IMailEvents_OnErrorEventHandler OnErrorDelegate)
		{
			lock(this)
			{
				// Are we initialized?
				if (null == m_ConnectionPoint)
					Init();

				// Create a new sink.
				_IMailEvents_SinkHelper _IMailEvents_SinkHelper = new _IMailEvents_SinkHelper();
				_IMailEvents_SinkHelper.m_dwCookie = 0;
				m_ConnectionPoint.Advise(_IMailEvents_SinkHelper, out _IMailEvents_SinkHelper.m_dwCookie);
				_IMailEvents_SinkHelper.m_OnErrorDelegate = OnErrorDelegate;
				m_aEventSinkHelpers.Add(_IMailEvents_SinkHelper);
			}
		} // _IMailEvents_EventProvider.add_OnError()

		/// <summary>
		/// Same scheme as remove_OnTestEmailAddr, first match only.
		/// </summary>
		public void remove_OnError(_IMailEvents_OnErrorEventHandler OnErrorDelegate)
		{
		    lock(this)
		    {
			    int nIndex = -1;
			    int nCount = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
			    for(int i = 0; i < nCount; i++)
			    {
				    // Does the delegate match?
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper) m_aEventSinkHelpers[i];
				    if (null != _IMailEvents_SinkHelper.m_OnErrorDelegate && _IMailEvents_SinkHelper.m_OnErrorDelegate.Equals(OnErrorDelegate))
				    {
				       nIndex = i;
					break;
				    }
			    }

			    if (-1 != nIndex)
			    {
				    // We found a matching delegate, so disconnect it.
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper)m_aEventSinkHelpers[nIndex];
				    m_aEventSinkHelpers.RemoveAt(nIndex);
				    m_ConnectionPoint.Unadvise(_IMailEvents_SinkHelper.m_dwCookie);

				    // Release the provider if this was the last helper.
				    if (nCount == 1)
				    {
					    // Release the connection point.
						Marshal.ReleaseComObject(m_ConnectionPoint);
					    m_ConnectionPoint = null;
					    m_aEventSinkHelpers = null;
				    }
			    }
		    }
		} // _IMailEvents_EventProvider.remove_OnError()

		/// <summary>
		/// Same scheme as add_OnTestEmailAddr, one sink per call.
		/// </summary>
		public void add_OnSending(_IMailEvents_OnSendingEventHandler OnSendingDelegate)
		{
			lock(this)
			{
				// Are we initialized?
				if (null == m_ConnectionPoint)
					Init();

				// Create a new sink.
				_IMailEvents_SinkHelper _IMailEvents_SinkHelper = new _IMailEvents_SinkHelper();
				_IMailEvents_SinkHelper.m_dwCookie = 0;
				m_ConnectionPoint.Advise(_IMailEvents_SinkHelper, out _IMailEvents_SinkHelper.m_dwCookie);
				_IMailEvents_SinkHelper.m_OnSendingDelegate = OnSendingDelegate;
				m_aEventSinkHelpers.Add(_IMailEvents_SinkHelper);
			}
		} // _IMailEvents_EventProvider.add_OnSending()

		/// <summary>
		/// Same scheme as remove_OnTestEmailAddr, first match only.
		/// </summary>
		public void remove_OnSending(_IMailEvents_OnSendingEventHandler OnSendingDelegate)
		{
		    lock(this)
		    {
			    int nIndex = -1;
			    int nCount = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
			    for(int i = 0; i < nCount; i++)
			    {
				    // Does the delegate match?
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper) m_aEventSinkHelpers[i];
				    if (null != _IMailEvents_SinkHelper.m_OnSendingDelegate && _IMailEvents_SinkHelper.m_OnSendingDelegate.Equals(OnSendingDelegate))
				    {
				       nIndex = i;
					break;
				    }
			    }

			    if (-1 != nIndex)
			    {
				    // We found a matching delegate, so disconnect it.
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper)m_aEventSinkHelpers[nIndex];
				    m_aEventSinkHelpers.RemoveAt(nIndex);
				    m_ConnectionPoint.Unadvise(_IMailEvents_SinkHelper.m_dwCookie);

				    // Release the provider if this was the last helper.
				    if (nCount == 1)
				    {
					    // Release the connection point.
						Marshal.ReleaseComObject(m_ConnectionPoint);
					    m_ConnectionPoint = null;
					    m_aEventSinkHelpers = null;
				    }
			    }
		    }
		} // _IMailEvents_EventProvider.remove_OnSending()

		/// <summary>
		/// Same scheme as add_OnTestEmailAddr, one sink per call.
		/// </summary>
		public void add_OnClosed(_IMailEvents_OnClosedEventHandler OnClosedDelegate)
		{
			lock(this)
			{
				// Are we initialized?
				if (null == m_ConnectionPoint)
					Init();

				// Create a new sink.
				_IMailEvents_SinkHelper _IMailEvents_SinkHelper = new _IMailEvents_SinkHelper();
				_IMailEvents_SinkHelper.m_dwCookie = 0;
				m_ConnectionPoint.Advise(_IMailEvents_SinkHelper, out _IMailEvents_SinkHelper.m_dwCookie);
				_IMailEvents_SinkHelper.m_OnClosedDelegate = OnClosedDelegate;
				m_aEventSinkHelpers.Add(_IMailEvents_SinkHelper);
			}
		} // _IMailEvents_EventProvider.add_OnClosed()

		/// <summary>
		/// Same scheme as remove_OnTestEmailAddr, first match only.
		/// </summary>
		public void remove_OnClosed(_IMailEvents_OnClosedEventHandler OnClosedDelegate)
		{
		    lock(this)
		    {
			    int nIndex = -1;
			    int nCount = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
			    for(int i = 0; i < nCount; i++)
			    {
				    // Does the delegate match?
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper) m_aEventSinkHelpers[i];
				    if (null != _IMailEvents_SinkHelper.m_OnClosedDelegate && _IMailEvents_SinkHelper.m_OnClosedDelegate.Equals(OnClosedDelegate))
				    {
				       nIndex = i;
					break;
				    }
			    }

			    if (-1 != nIndex)
			    {
				    // We found a matching delegate, so disconnect it.
				    _IMailEvents_SinkHelper _IMailEvents_SinkHelper = (_IMailEvents_SinkHelper)m_aEventSinkHelpers[nIndex];
				    m_aEventSinkHelpers.RemoveAt(nIndex);
				    m_ConnectionPoint.Unadvise(_IMailEvents_SinkHelper.m_dwCookie);

				    // Release the provider if this was the last helper.
				    if (nCount == 1)
				    {
					    // Release the connection point.
						Marshal.ReleaseComObject(m_ConnectionPoint);
					    m_ConnectionPoint = null;
					    m_aEventSinkHelpers = null;
				    }
			    }
		    }
		} // _IMailEvents_EventProvider.remove_OnClosed()

		/// <summary>
		/// The cast throws InvalidCastException when the object does not implement the container
		/// interface. No connection point is looked up until the first add.
		/// </summary>
		public _IMailEvents_EventProvider(object ConnectionPointContainer)
		{
			m_ConnectionPointContainer = (UCOMIConnectionPointContainer) ConnectionPointContainer;
		}

		public void Dispose()
		{
			// Runs the instance's non-public Finalize through reflection so that disposing does
			// the same work as finalization.
			GetType().GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
			// Finalize has just run, so the finalizer is suppressed to keep it from running a
			// second time.
			System.GC.SuppressFinalize(this);
		} // _IMailEvents_EventProvider.Dispose()
	} // _IMailEvents_EventProvider

    // Event support class for sinking _IFastSenderEvents events

	internal sealed partial class _IFastSenderEvents_EventProvider : _IFastSenderEvents_Event, System.IDisposable
	{
		/// <summary>
		/// Same scheme as _IMailEvents_EventProvider, with OnSent as the only event: one connection
		/// point, one helper and cookie per subscription, set up lazily and released after the last
		/// remove.
		/// </summary>
		private UCOMIConnectionPointContainer m_ConnectionPointContainer;
		private System.Collections.ArrayList m_aEventSinkHelpers;
		private UCOMIConnectionPoint m_ConnectionPoint;
		private void Init()
		{
			//
			// Find the connection point and create our list of event helpers.
			//
			UCOMIConnectionPoint tmp = null;
			// These bytes identify the fast-sender event interface, in Guid(byte[]) order. They
			// must match what the container reports, or no connection point is found.
			System.Guid _IFastSenderEvents_Guid = new System.Guid(new byte[] {0xa2, 0xa3, 0xab, 0x73, 0x77, 0x70, 0xb4, 0x4d, 0xbb, 0x7e, 0x62, 0xc1, 0x3c, 0xf1, 0x05, 0x86});
			m_ConnectionPointContainer.FindConnectionPoint(ref _IFastSenderEvents_Guid, out tmp);
			m_ConnectionPoint = tmp;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		} // _IFastSenderEvents_EventProvider.Init()

		/// <summary>
		/// Each call advises a new sink, even for a delegate already added. The helper is listed
		/// only after Advise returns.
		/// </summary>
		public void add_OnSent(_IFastSenderEvents_OnSentEventHandler OnSentDelegate)
		{
			lock(this)
			{
				// Are we initialized?
				if (null == m_ConnectionPoint)
					Init();

				// Create a new sink.
				_IFastSenderEvents_SinkHelper _IFastSenderEvents_SinkHelper = new _IFastSenderEvents_SinkHelper();
				_IFastSenderEvents_SinkHelper.m_dwCookie = 0;
				m_ConnectionPoint.Advise(_IFastSenderEvents_SinkHelper, out _IFastSenderEvents_SinkHelper.m_dwCookie);
				_IFastSenderEvents_SinkHelper.m_OnSentDelegate = OnSentDelegate;
				m_aEventSinkHelpers.Add(_IFastSenderEvents_SinkHelper);
			}
		} // _IFastSenderEvents_EventProvider.add_OnSent()

		/// <summary>
		/// Removes the first helper whose OnSent delegate equals the one given. An unknown or null
		/// delegate changes nothing. With nothing subscribed there is no list, and nothing changes
		/// either.
		/// </summary>
		public void remove_OnSent(_IFastSenderEvents_OnSentEventHandler OnSentDelegate)
		{
		    lock(this)
		    {
			    int nIndex = -1;
			    // Read before removal: a count of 1 means this removal empties the list.
			    int nCount = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
			    for(int i = 0; i < nCount; i++)
			    {
				    // Does the delegate match?
				    _IFastSenderEvents_SinkHelper _IFastSenderEvents_SinkHelper = (_IFastSenderEvents_SinkHelper) m_aEventSinkHelpers[i];
				    if (null != _IFastSenderEvents_SinkHelper.m_OnSentDelegate && _IFastSenderEvents_SinkHelper.m_OnSentDelegate.Equals(OnSentDelegate))
				    {
				       nIndex = i;
					break;
				    }
			    }

			    if (-1 != nIndex)
			    {
				    // We found a matching delegate, so disconnect it.
				    _IFastSenderEvents_SinkHelper _IFastSenderEvents_SinkHelper = (_IFastSenderEvents_SinkHelper)m_aEventSinkHelpers[nIndex];
				    // The entry leaves the list before Unadvise runs, so a throwing Unadvise skips
				    // the release below.
				    m_aEventSinkHelpers.RemoveAt(nIndex);
				    m_ConnectionPoint.Unadvise(_IFastSenderEvents_SinkHelper.m_dwCookie);

				    // Release the provider if this was the last helper.
				    if (nCount == 1)
				    {
					    // Release the connection point.
						Marshal.ReleaseComObject(m_ConnectionPoint);
					    // Clearing both fields makes the next add call Init and look up the
					    // connection point again.
					    m_ConnectionPoint = null;
					    m_aEventSinkHelpers = null;
				    }
			    }
		    }
		} // _IFastSenderEvents_EventProvider.remove_OnSent()

		/// <summary>
		/// Throws InvalidCastException for an object that is not a connection point container.
		/// Nothing is connected until the first add.
		/// </summary>
		public _IFastSenderEvents_EventProvider(object ConnectionPointContainer)
		{
			m_ConnectionPointContainer = (UCOMIConnectionPointContainer) ConnectionPointContainer;
		}

		public void Dispose()
		{
			// Runs Finalize through reflection, then suppresses the finalizer so it does not run
			// twice.
			GetType().GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
			System.GC.SuppressFinalize(this);
		} // _IFastSenderEvents_EventProvider.Dispose()
	} // _IFastSenderEvents_EventProvider
} // Namespace
