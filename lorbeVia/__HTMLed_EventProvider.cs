/*
 * Bridges .NET delegates to the COM connection point that an editor object raises its events
 * through, so managed code can subscribe to and unsubscribe from those events. Every add_ method
 * takes the shared lock, finds the connection point lazily through Init, creates a fresh
 * __HTMLed_SinkHelper, advises it on the connection point and keeps it in a list together with its
 * cookie. Every remove_ method searches that list for the first helper holding an equal delegate,
 * unadvises it, and releases the connection point once the last helper is gone. The connection
 * point and the helper list are shared by all nine event pairs and are only touched while holding
 * the monitor on this instance.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Security.Permissions;
using System.Threading;

namespace lorbeVia
{
	#region Event Provider

	internal sealed partial class __HTMLed_EventProvider : __HTMLed_Event, IDisposable
	{
		/// <summary>
		/// Set once by the constructor; Init needs it to locate the connection point, so the
		/// constructor must run before any add_ call.
		/// </summary>
		private UCOMIConnectionPointContainer m_ConnectionPointContainer;
		/// <summary>
		/// One __HTMLed_SinkHelper per successful add_ call, across all event kinds; null until the
		/// first add_ and again after the last helper is removed.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		/// <summary>
		/// Null means "not yet connected or fully torn down"; each add_ method tests it to decide
		/// whether Init must run first.
		/// </summary>
		private UCOMIConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Looks up the connection point for the event interface and starts an empty helper list;
		/// called only from the add_ methods, inside the lock, when m_ConnectionPoint is null.
		/// </summary>
		private void Init()
		{
			Guid iid = new Guid(new byte[]{0xf9, 0x7c, 0x35, 0xb4, 0x8b, 0x16, 0x0a, 0x45, 0xbf, 0x6f, 0xbd, 0x5c, 0xf3, 0xee, 0x89, 0xa7});
			// If this lookup throws, the next line is skipped, so m_aEventSinkHelpers keeps its
			// previous value and the calling add_ method stops before Advise.
			m_ConnectionPointContainer.FindConnectionPoint(ref iid, out m_ConnectionPoint);
			m_aEventSinkHelpers = new ArrayList();	
		}

		/// <summary>
		/// Registers one handler: each call advises a new sink on the connection point, so adding
		/// the same delegate twice yields two sinks and the handler runs twice per event.
		/// </summary>
		public void add_EndImageUpload(__HTMLed_EndImageUploadEventHandler aDelegate)
		{
			// Serializes against the other add_/remove_ methods, which all share the connection
			// point and helper list.
			Monitor.Enter(this);
			try
			{
				// Re-runs Init after a remove_ has released the connection point, so subscribing
				// again after all handlers were removed reconnects.
				if ((m_ConnectionPoint == null))
				{
					Init();
				}

				__HTMLed_SinkHelper helper = new __HTMLed_SinkHelper();
				// The cookie returned by Advise is kept on the helper because Unadvise in the
				// matching remove_ needs it; an event arriving before the next line's assignment
				// invokes nothing, since the sink checks its delegate for null.
				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_EndImageUploadDelegate = aDelegate;

				// The helper is stored only after Advise succeeded, so a failing Advise leaves no
				// half-registered entry in the list.
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				// Released in finally so an exception from Init or Advise does not leave the
				// instance locked.
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Unregisters the first sink whose EndImageUpload delegate equals aDelegate; removing a
		/// delegate that was never added, or calling this before any add_, does nothing.
		/// </summary>
		public void remove_EndImageUpload(__HTMLed_EndImageUploadEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				// A null list, meaning never connected or already torn down, counts as zero sinks
				// and skips the search.
				int sinkCount = ((m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count);
				int index = 0;
				if ((0 < sinkCount))
				{
					do
					{
						__HTMLed_SinkHelper helper = (__HTMLed_SinkHelper)m_aEventSinkHelpers[index];
						__HTMLed_EndImageUploadEventHandler helperDelegate = helper.m_EndImageUploadDelegate;
						// Helpers created for other event kinds leave this field null and are
						// skipped; Equals matches a delegate with the same target and method.
						if (((helperDelegate != null) 
									&& helperDelegate.Equals(aDelegate)))
						{
							// Only the first match is removed, so a delegate added twice needs two
							// remove_ calls.
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							// sinkCount is the count taken before RemoveAt: with two sinks left
							// (sinkCount 2), removing one keeps the connection for the other; with
							// sinkCount 1 the list is now empty and the connection is torn down
							// below.
							if ((sinkCount > 1))
							{
								break;
							}
							// Releasing the connection point and nulling both fields returns the
							// provider to its initial state, so the next add_ goes through Init
							// again.
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
							break;
						}
						index = (index + 1);
					}
					while ((index < sinkCount));
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		
		/// <summary>
		/// Same pattern as add_EndImageUpload, filling m_BeginImageUploadDelegate on the new
		/// helper.
		/// </summary>
		public void add_BeginImageUpload(__HTMLed_BeginImageUploadEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}

				__HTMLed_SinkHelper helper = new __HTMLed_SinkHelper();
				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_BeginImageUploadDelegate = aDelegate;

				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same search-and-teardown logic as remove_EndImageUpload, matching on
		/// m_BeginImageUploadDelegate.
		/// </summary>
		public void remove_BeginImageUpload(__HTMLed_BeginImageUploadEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				int sinkCount = ((m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count);
				int index = 0;
				if ((0 < sinkCount))
				{
					do
					{
						__HTMLed_SinkHelper helper = (__HTMLed_SinkHelper)m_aEventSinkHelpers[index];
						__HTMLed_BeginImageUploadEventHandler helperDelegate = helper.m_BeginImageUploadDelegate;
						if (((helperDelegate != null) 
									&& helperDelegate.Equals(aDelegate)))
						{
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if ((sinkCount > 1))
							{
								break;
							}
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
							break;
						}
						index = (index + 1);
					}
					while ((index < sinkCount));
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		
		
		/// <summary>
		/// Same pattern as add_EndImageUpload, filling m_ToolButtonClickDelegate.
		/// </summary>
		public void add_ToolButtonClick(__HTMLed_ToolButtonClickEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}

				__HTMLed_SinkHelper helper = new __HTMLed_SinkHelper();
				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_ToolButtonClickDelegate = aDelegate;

				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches on m_ToolButtonClickDelegate; teardown happens only when this was the last sink
		/// of any event kind.
		/// </summary>
		public void remove_ToolButtonClick(__HTMLed_ToolButtonClickEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				int sinkCount = ((m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count);
				int index = 0;
				if ((0 < sinkCount))
				{
					do
					{
						__HTMLed_SinkHelper helper = (__HTMLed_SinkHelper)m_aEventSinkHelpers[index];
						__HTMLed_ToolButtonClickEventHandler helperDelegate = helper.m_ToolButtonClickDelegate;
						if (((helperDelegate != null) 
									&& helperDelegate.Equals(aDelegate)))
						{
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if ((sinkCount > 1))
							{
								break;
							}
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
							break;
						}
						index = (index + 1);
					}
					while ((index < sinkCount));
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		
		
		/// <summary>
		/// Same pattern as add_EndImageUpload, filling m_SpellCheckCompleteDelegate.
		/// </summary>
		public void add_SpellCheckComplete(__HTMLed_SpellCheckCompleteEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}

				__HTMLed_SinkHelper helper = new __HTMLed_SinkHelper();
				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_SpellCheckCompleteDelegate = aDelegate;

				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches on m_SpellCheckCompleteDelegate; otherwise identical to remove_EndImageUpload.
		/// </summary>
		public void remove_SpellCheckComplete(__HTMLed_SpellCheckCompleteEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				int sinkCount = ((m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count);
				int index = 0;
				if ((0 < sinkCount))
				{
					do
					{
						__HTMLed_SinkHelper helper = (__HTMLed_SinkHelper)m_aEventSinkHelpers[index];
						__HTMLed_SpellCheckCompleteEventHandler helperDelegate = helper.m_SpellCheckCompleteDelegate;
						if (((helperDelegate != null) 
									&& helperDelegate.Equals(aDelegate)))
						{
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if ((sinkCount > 1))
							{
								break;
							}
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
							break;
						}
						index = (index + 1);
					}
					while ((index < sinkCount));
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		
		
		/// <summary>
		/// Same pattern as add_EndImageUpload, filling m_FTPTransferProgressDelegate.
		/// </summary>
		public void add_FTPTransferProgress(__HTMLed_FTPTransferProgressEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}

				__HTMLed_SinkHelper helper = new __HTMLed_SinkHelper();
				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_FTPTransferProgressDelegate = aDelegate;

				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches on m_FTPTransferProgressDelegate; otherwise identical to remove_EndImageUpload.
		/// </summary>
		public void remove_FTPTransferProgress(__HTMLed_FTPTransferProgressEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				int sinkCount = ((m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count);
				int index = 0;
				if ((0 < sinkCount))
				{
					do
					{
						__HTMLed_SinkHelper helper = (__HTMLed_SinkHelper)m_aEventSinkHelpers[index];
						__HTMLed_FTPTransferProgressEventHandler helperDelegate = helper.m_FTPTransferProgressDelegate;
						if (((helperDelegate != null) 
									&& helperDelegate.Equals(aDelegate)))
						{
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if ((sinkCount > 1))
							{
								break;
							}
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
							break;
						}
						index = (index + 1);
					}
					while ((index < sinkCount));
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		
		
		/// <summary>
		/// Same pattern as add_EndImageUpload, filling m_ASCIIKeyPressDelegate.
		/// </summary>
		public void add_ASCIIKeyPress(__HTMLed_ASCIIKeyPressEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}

				__HTMLed_SinkHelper helper = new __HTMLed_SinkHelper();
				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_ASCIIKeyPressDelegate = aDelegate;

				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches on m_ASCIIKeyPressDelegate; otherwise identical to remove_EndImageUpload.
		/// </summary>
		public void remove_ASCIIKeyPress(__HTMLed_ASCIIKeyPressEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				int sinkCount = ((m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count);
				int index = 0;
				if ((0 < sinkCount))
				{
					do
					{
						__HTMLed_SinkHelper helper = (__HTMLed_SinkHelper)m_aEventSinkHelpers[index];
						__HTMLed_ASCIIKeyPressEventHandler helperDelegate = helper.m_ASCIIKeyPressDelegate;
						if (((helperDelegate != null) 
									&& helperDelegate.Equals(aDelegate)))
						{
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if ((sinkCount > 1))
							{
								break;
							}
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
							break;
						}
						index = (index + 1);
					}
					while ((index < sinkCount));
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		
		
		/// <summary>
		/// Same pattern as add_EndImageUpload, filling m_FTPErrorDelegate.
		/// </summary>
		public void add_FTPError(__HTMLed_FTPErrorEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}

				__HTMLed_SinkHelper helper = new __HTMLed_SinkHelper();
				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_FTPErrorDelegate = aDelegate;

				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches on m_FTPErrorDelegate; otherwise identical to remove_EndImageUpload.
		/// </summary>
		public void remove_FTPError(__HTMLed_FTPErrorEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				int sinkCount = ((m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count);
				int index = 0;
				if ((0 < sinkCount))
				{
					do
					{
						__HTMLed_SinkHelper helper = (__HTMLed_SinkHelper)m_aEventSinkHelpers[index];
						__HTMLed_FTPErrorEventHandler helperDelegate = helper.m_FTPErrorDelegate;
						if (((helperDelegate != null) 
									&& helperDelegate.Equals(aDelegate)))
						{
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if ((sinkCount > 1))
							{
								break;
							}
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
							break;
						}
						index = (index + 1);
					}
					while ((index < sinkCount));
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		
		
		/// <summary>
		/// Same pattern as add_EndImageUpload, filling m_FTPSuccessDelegate.
		/// </summary>
		public void add_FTPSuccess(__HTMLed_FTPSuccessEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}

				__HTMLed_SinkHelper helper = new __HTMLed_SinkHelper();
				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_FTPSuccessDelegate = aDelegate;

				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches on m_FTPSuccessDelegate; otherwise identical to remove_EndImageUpload.
		/// </summary>
		public void remove_FTPSuccess(__HTMLed_FTPSuccessEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				int sinkCount = ((m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count);
				int index = 0;
				if ((0 < sinkCount))
				{
					do
					{
						__HTMLed_SinkHelper helper = (__HTMLed_SinkHelper)m_aEventSinkHelpers[index];
						__HTMLed_FTPSuccessEventHandler helperDelegate = helper.m_FTPSuccessDelegate;
						if (((helperDelegate != null) 
									&& helperDelegate.Equals(aDelegate)))
						{
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if ((sinkCount > 1))
							{
								break;
							}
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
							break;
						}
						index = (index + 1);
					}
					while ((index < sinkCount));
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		
		
		/// <summary>
		/// Same pattern as add_EndImageUpload, filling m_ErrorDelegate.
		/// </summary>
		public void add_Error(__HTMLed_ErrorEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}

				__HTMLed_SinkHelper helper = new __HTMLed_SinkHelper();
				m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
				helper.m_ErrorDelegate = aDelegate;

				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches on m_ErrorDelegate; otherwise identical to remove_EndImageUpload.
		/// </summary>
		public void remove_Error(__HTMLed_ErrorEventHandler aDelegate)
		{
			Monitor.Enter(this);
			try
			{
				int sinkCount = ((m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count);
				int index = 0;
				if ((0 < sinkCount))
				{
					do
					{
						__HTMLed_SinkHelper helper = (__HTMLed_SinkHelper)m_aEventSinkHelpers[index];
						__HTMLed_ErrorEventHandler helperDelegate = helper.m_ErrorDelegate;
						if (((helperDelegate != null) 
									&& helperDelegate.Equals(aDelegate)))
						{
							m_aEventSinkHelpers.RemoveAt(index);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if ((sinkCount > 1))
							{
								break;
							}
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
							break;
						}
						index = (index + 1);
					}
					while ((index < sinkCount));
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		

		/// <summary>
		/// Only stores the container; no connection is made until the first add_ call.
		/// </summary>
		public __HTMLed_EventProvider(object punk)
		{
			// The cast throws InvalidCastException if punk does not expose the connection point
			// container interface.
			m_ConnectionPointContainer = (UCOMIConnectionPointContainer)punk;
		}

		public void Dispose()
		{
			Finalize();
			// Suppressing finalization after the explicit cleanup keeps the garbage collector from
			// running it a second time.
			GC.SuppressFinalize(this);
		}
	}

	#endregion
}
