/*
 * Connects .NET handlers to the control's COM connection point. Each add_ locks the provider,
 * finds the connection point for _DBarcodeXEvents on first use, and advises a new sink helper
 * holding that one delegate, keeping the helper in a list with its cookie. Each remove_ unadvises
 * the first matching helper. When that helper was the last of any event kind, it releases the
 * connection point so the next add_ starts again from Init. All six event pairs share the one list
 * and the one lock.
 */
using System;
using System.Collections;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

namespace BARCODEXLib
{
	internal sealed partial class _DBarcodeXEvents_EventProvider : _DBarcodeXEvents_Event, IDisposable
	{
		/// <summary>
		/// Set once by the constructor; Init asks it for the connection point again each time the
		/// list has been emptied.
		/// </summary>
		private IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Holds one helper per subscription across all six events; it is null before the first
		/// add_ and again after the last helper is removed.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// Null serves as the not-initialised flag checked by every add_, and it is released and
		/// nulled together with the list.
		/// </summary>
		private IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Runs under the caller's lock. If the control has no connection point for this GUID,
		/// FindConnectionPoint throws, both fields stay null, and a later add_ tries again.
		/// </summary>
		private void Init()
		{
			IConnectionPoint connectionPoint = null;
			Guid eventsInterfaceId = typeof(_DBarcodeXEvents).GUID;
			m_ConnectionPointContainer.FindConnectionPoint(ref eventsInterfaceId, out connectionPoint);
			m_ConnectionPoint = connectionPoint;
			// The list is created only after the lookup succeeds, so the two fields become
			// non-null together.
			m_aEventSinkHelpers = new ArrayList();
		}

		public void add_MouseDown(_DBarcodeXEvents_MouseDownEventHandler handler)
		{
			// The lock serialises every add_ and remove_, so Init, the list and the connection
			// point change as one.
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				// Each call makes a new helper, so adding the same handler twice advises two
				// sinks, and the handler runs twice per event until it is removed twice.
				_DBarcodeXEvents_SinkHelper sinkHelper = new _DBarcodeXEvents_SinkHelper();
				int pdwCookie = 0;
				// Advise happens before the delegate is stored; an event arriving in between finds
				// a null delegate and is ignored. If Advise throws, nothing is added to the list.
				m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
				// remove_ later passes this cookie to Unadvise to drop exactly this sink.
				sinkHelper.m_dwCookie = pdwCookie;
				sinkHelper.m_MouseDownDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes at most one helper: the first whose MouseDown delegate equals handler. An unknown
		/// handler, or a null list, changes nothing.
		/// </summary>
		public void remove_MouseDown(_DBarcodeXEvents_MouseDownEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					// count is read before any removal; the loop breaks right after removing, so
					// the shortened list is never indexed.
					int count = m_aEventSinkHelpers.Count;
					int i = 0;
					if (0 < count)
					{
						do
						{
							_DBarcodeXEvents_SinkHelper sinkHelper = (_DBarcodeXEvents_SinkHelper)m_aEventSinkHelpers[i];
							// Helpers made for other events have a null MouseDown slot and are
							// skipped. With [Click, MouseDown h, MouseDown h], removing h takes
							// index 1 and leaves index 2 advised.
							if (sinkHelper.m_MouseDownDelegate != null && sinkHelper.m_MouseDownDelegate.Equals(handler))
							{
								// The entry leaves the list before Unadvise, so if Unadvise
								// throws, the entry is already gone and the exception reaches the
								// caller.
								m_aEventSinkHelpers.RemoveAt(i);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								// count is the size before removal, so count 1 means the list is
								// now empty: the connection point is released, both fields are
								// nulled, and the next add_ runs Init again.
								if (count <= 1)
								{
									Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
								}
								break;
							}
							else
							{
								i++;
							}
						}
						while (i < count);
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same steps as add_MouseDown, filling only the helper's MouseMove slot.
		/// </summary>
		public void add_MouseMove(_DBarcodeXEvents_MouseMoveEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_DBarcodeXEvents_SinkHelper sinkHelper = new _DBarcodeXEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
				sinkHelper.m_dwCookie = pdwCookie;
				sinkHelper.m_MouseMoveDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		public void remove_MouseMove(_DBarcodeXEvents_MouseMoveEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int i = 0;
					if (0 < count)
					{
						do
						{
							_DBarcodeXEvents_SinkHelper sinkHelper = (_DBarcodeXEvents_SinkHelper)m_aEventSinkHelpers[i];
							// Matches only helpers made for MouseMove; the last removal of any
							// kind releases the connection point.
							if (sinkHelper.m_MouseMoveDelegate != null && sinkHelper.m_MouseMoveDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(i);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
								}
								break;
							}
							else
							{
								i++;
							}
						}
						while (i < count);
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same pattern, filling only the MouseUp slot.
		/// </summary>
		public void add_MouseUp(_DBarcodeXEvents_MouseUpEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_DBarcodeXEvents_SinkHelper sinkHelper = new _DBarcodeXEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
				sinkHelper.m_dwCookie = pdwCookie;
				sinkHelper.m_MouseUpDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		public void remove_MouseUp(_DBarcodeXEvents_MouseUpEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int i = 0;
					if (0 < count)
					{
						do
						{
							_DBarcodeXEvents_SinkHelper sinkHelper = (_DBarcodeXEvents_SinkHelper)m_aEventSinkHelpers[i];
							if (sinkHelper.m_MouseUpDelegate != null && sinkHelper.m_MouseUpDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(i);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
								}
								break;
							}
							else
							{
								i++;
							}
						}
						while (i < count);
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same pattern, filling only the Resize slot.
		/// </summary>
		public void add_Resize(_DBarcodeXEvents_ResizeEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_DBarcodeXEvents_SinkHelper sinkHelper = new _DBarcodeXEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
				sinkHelper.m_dwCookie = pdwCookie;
				sinkHelper.m_ResizeDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		public void remove_Resize(_DBarcodeXEvents_ResizeEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int i = 0;
					if (0 < count)
					{
						do
						{
							_DBarcodeXEvents_SinkHelper sinkHelper = (_DBarcodeXEvents_SinkHelper)m_aEventSinkHelpers[i];
							if (sinkHelper.m_ResizeDelegate != null && sinkHelper.m_ResizeDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(i);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
								}
								break;
							}
							else
							{
								i++;
							}
						}
						while (i < count);
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same pattern, filling only the Click slot.
		/// </summary>
		public void add_Click(_DBarcodeXEvents_ClickEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_DBarcodeXEvents_SinkHelper sinkHelper = new _DBarcodeXEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
				sinkHelper.m_dwCookie = pdwCookie;
				sinkHelper.m_ClickDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		public void remove_Click(_DBarcodeXEvents_ClickEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int i = 0;
					if (0 < count)
					{
						do
						{
							_DBarcodeXEvents_SinkHelper sinkHelper = (_DBarcodeXEvents_SinkHelper)m_aEventSinkHelpers[i];
							if (sinkHelper.m_ClickDelegate != null && sinkHelper.m_ClickDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(i);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
								}
								break;
							}
							else
							{
								i++;
							}
						}
						while (i < count);
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same pattern, filling only the DblClick slot.
		/// </summary>
		public void add_DblClick(_DBarcodeXEvents_DblClickEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_DBarcodeXEvents_SinkHelper sinkHelper = new _DBarcodeXEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
				sinkHelper.m_dwCookie = pdwCookie;
				sinkHelper.m_DblClickDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		public void remove_DblClick(_DBarcodeXEvents_DblClickEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int i = 0;
					if (0 < count)
					{
						do
						{
							_DBarcodeXEvents_SinkHelper sinkHelper = (_DBarcodeXEvents_SinkHelper)m_aEventSinkHelpers[i];
							// Only the first equal DblClick delegate is removed per call.
							if (sinkHelper.m_DblClickDelegate != null && sinkHelper.m_DblClickDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(i);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
								}
								break;
							}
							else
							{
								i++;
							}
						}
						while (i < count);
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// The cast throws InvalidCastException if source is not a connection point container. Nothing
		/// is advised until the first add_.
		/// </summary>
		public _DBarcodeXEvents_EventProvider(object source)
		{
			m_ConnectionPointContainer = (IConnectionPointContainer)source;
		}

		public void Dispose()
		{
			// Calls the instance's non-public Finalize through reflection, so Dispose does
			// whatever finalization does; SuppressFinalize then stops the garbage collector from
			// running it again.
			GetType().GetMethod("Finalize", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(this, null);
			GC.SuppressFinalize(this);
		}
	}
}
