/*
 * Connects .NET event handlers to a COM connection point on the object given to the constructor.
 * Each add_ method makes sure the connection point is found (through Init), advises a new sink
 * helper, stores the handler in that helper's field for its event and keeps the helper in a list.
 * Each remove_ method unadvises and drops the first helper whose field for that event equals the
 * handler. When the last helper goes, the connection point is released and the list set to null,
 * so the next add starts over. All add and remove methods lock this instance, because they share
 * the connection point and the list.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
namespace DRDWG50Lib
{
	internal sealed partial class _DDrDwgEvents_EventProvider : _DDrDwgEvents_Event, IDisposable
	{
		/// <summary>
		/// Set once by the constructor and kept for re-initialization after the last handler is
		/// removed.
		/// </summary>
		private IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Holds one sink helper per successful add, in add order; null before the first add and
		/// after the last remove.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// Null means not yet initialized, or released after the last remove; add methods test it
		/// to decide whether to call Init.
		/// </summary>
		private IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Runs only from add methods under the lock, when the connection point is null; it looks
		/// up the connection point for a fixed interface id and starts a fresh, empty helper list.
		/// </summary>
		private void Init()
		{
			IConnectionPoint val = null;
			// The 16 bytes give the interface id of the outgoing event interface to look up.
			Guid val2 = new Guid(new byte[16]
			{
				198, 34, 132, 103, 157, 42, 209, 17, 134, 135,
				0, 32, 175, 237, 134, 77
			});
			m_ConnectionPointContainer.FindConnectionPoint(ref val2, out val);
			m_ConnectionPoint = val;
			m_aEventSinkHelpers = new ArrayList();
		}

		/// <summary>
		/// Every add advises a separate sink, so adding the same handler twice yields two helpers
		/// and two cookies, and it takes two removes to detach both.
		/// </summary>
		public void add_SelectPoint(_DDrDwgEvents_SelectPointEventHandler handler)
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_DDrDwgEvents_SinkHelper val = new _DDrDwgEvents_SinkHelper();
				int pdwCookie = 0;
				// The cookie returned by Advise is the only way to unadvise this sink later, so it
				// is saved on the helper.
				m_ConnectionPoint.Advise(val, out pdwCookie);
				val.m_dwCookie = pdwCookie;
				val.m_SelectPointDelegate = handler;
				m_aEventSinkHelpers.Add(val);
			}
		}

		/// <summary>
		/// Removing a handler that was never added, or removing after everything was released, does
		/// nothing.
		/// </summary>
		public void remove_SelectPoint(_DDrDwgEvents_SelectPointEventHandler handler)
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				// count is taken before any removal, so below count <= 1 means the matched helper
				// was the only one in the list.
				int count = m_aEventSinkHelpers.Count;
				int num = 0;
				if (0 >= count)
				{
					return;
				}
				do
				{
					_DDrDwgEvents_SinkHelper val = (_DDrDwgEvents_SinkHelper)m_aEventSinkHelpers[num];
					// Equals compares delegates by target and method, so a new delegate built from
					// the same method still matches; helpers that carry other events' delegates
					// have null here and are skipped.
					if (val.m_SelectPointDelegate != null && val.m_SelectPointDelegate.Equals((object)handler))
					{
						// Only the first match is removed, and the loop then breaks, so the index
						// shift from RemoveAt never affects iteration.
						m_aEventSinkHelpers.RemoveAt(num);
						m_ConnectionPoint.Unadvise(val.m_dwCookie);
						// Example: with one helper, count is 1, so after unadvising it the
						// connection point is released and both fields are nulled; with three
						// helpers, count is 3 and the connection point stays.
						if (count <= 1)
						{
							Marshal.ReleaseComObject((object)m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					checked
					{
						num++;
					}
				}
				while (num < count);
			}
		}

		/// <summary>
		/// Same steps as add_SelectPoint, but the handler goes into the SelectedRedLining field of
		/// the helper.
		/// </summary>
		public void add_SelectedRedLining(_DDrDwgEvents_SelectedRedLiningEventHandler handler)
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_DDrDwgEvents_SinkHelper val = new _DDrDwgEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(val, out pdwCookie);
				val.m_dwCookie = pdwCookie;
				val.m_SelectedRedLiningDelegate = handler;
				m_aEventSinkHelpers.Add(val);
			}
		}

		/// <summary>
		/// Same search as remove_SelectPoint, matching on the SelectedRedLining field.
		/// </summary>
		public void remove_SelectedRedLining(_DDrDwgEvents_SelectedRedLiningEventHandler handler)
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int num = 0;
				if (0 >= count)
				{
					return;
				}
				do
				{
					_DDrDwgEvents_SinkHelper val = (_DDrDwgEvents_SinkHelper)m_aEventSinkHelpers[num];
					if (val.m_SelectedRedLiningDelegate != null && val.m_SelectedRedLiningDelegate.Equals((object)handler))
					{
						m_aEventSinkHelpers.RemoveAt(num);
						m_ConnectionPoint.Unadvise(val.m_dwCookie);
						if (count <= 1)
						{
							Marshal.ReleaseComObject((object)m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					checked
					{
						num++;
					}
				}
				while (num < count);
			}
		}

		/// <summary>
		/// Same steps as add_SelectPoint, but the handler goes into the SelectEntity field.
		/// </summary>
		public void add_SelectEntity(_DDrDwgEvents_SelectEntityEventHandler handler)
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_DDrDwgEvents_SinkHelper val = new _DDrDwgEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(val, out pdwCookie);
				val.m_dwCookie = pdwCookie;
				val.m_SelectEntityDelegate = handler;
				m_aEventSinkHelpers.Add(val);
			}
		}

		/// <summary>
		/// Same search as remove_SelectPoint, matching on the SelectEntity field.
		/// </summary>
		public void remove_SelectEntity(_DDrDwgEvents_SelectEntityEventHandler handler)
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int num = 0;
				if (0 >= count)
				{
					return;
				}
				do
				{
					_DDrDwgEvents_SinkHelper val = (_DDrDwgEvents_SinkHelper)m_aEventSinkHelpers[num];
					if (val.m_SelectEntityDelegate != null && val.m_SelectEntityDelegate.Equals((object)handler))
					{
						m_aEventSinkHelpers.RemoveAt(num);
						m_ConnectionPoint.Unadvise(val.m_dwCookie);
						if (count <= 1)
						{
							Marshal.ReleaseComObject((object)m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					checked
					{
						num++;
					}
				}
				while (num < count);
			}
		}

		/// <summary>
		/// Same steps as add_SelectPoint, but the handler goes into the MouseMove field.
		/// </summary>
		public void add_MouseMove(_DDrDwgEvents_MouseMoveEventHandler handler)
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_DDrDwgEvents_SinkHelper val = new _DDrDwgEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(val, out pdwCookie);
				val.m_dwCookie = pdwCookie;
				val.m_MouseMoveDelegate = handler;
				m_aEventSinkHelpers.Add(val);
			}
		}

		/// <summary>
		/// Same search as remove_SelectPoint, matching on the MouseMove field.
		/// </summary>
		public void remove_MouseMove(_DDrDwgEvents_MouseMoveEventHandler handler)
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int num = 0;
				if (0 >= count)
				{
					return;
				}
				do
				{
					_DDrDwgEvents_SinkHelper val = (_DDrDwgEvents_SinkHelper)m_aEventSinkHelpers[num];
					if (val.m_MouseMoveDelegate != null && val.m_MouseMoveDelegate.Equals((object)handler))
					{
						m_aEventSinkHelpers.RemoveAt(num);
						m_ConnectionPoint.Unadvise(val.m_dwCookie);
						if (count <= 1)
						{
							Marshal.ReleaseComObject((object)m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					checked
					{
						num++;
					}
				}
				while (num < count);
			}
		}

		/// <summary>
		/// Same steps as add_SelectPoint, but the handler goes into the MouseDown field.
		/// </summary>
		public void add_MouseDown(_DDrDwgEvents_MouseDownEventHandler handler)
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_DDrDwgEvents_SinkHelper val = new _DDrDwgEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(val, out pdwCookie);
				val.m_dwCookie = pdwCookie;
				val.m_MouseDownDelegate = handler;
				m_aEventSinkHelpers.Add(val);
			}
		}

		/// <summary>
		/// Same search as remove_SelectPoint, matching on the MouseDown field.
		/// </summary>
		public void remove_MouseDown(_DDrDwgEvents_MouseDownEventHandler handler)
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int num = 0;
				if (0 >= count)
				{
					return;
				}
				do
				{
					_DDrDwgEvents_SinkHelper val = (_DDrDwgEvents_SinkHelper)m_aEventSinkHelpers[num];
					if (val.m_MouseDownDelegate != null && val.m_MouseDownDelegate.Equals((object)handler))
					{
						m_aEventSinkHelpers.RemoveAt(num);
						m_ConnectionPoint.Unadvise(val.m_dwCookie);
						if (count <= 1)
						{
							Marshal.ReleaseComObject((object)m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					checked
					{
						num++;
					}
				}
				while (num < count);
			}
		}

		/// <summary>
		/// Same steps as add_SelectPoint, but the handler goes into the MouseUp field.
		/// </summary>
		public void add_MouseUp(_DDrDwgEvents_MouseUpEventHandler handler)
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_DDrDwgEvents_SinkHelper val = new _DDrDwgEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(val, out pdwCookie);
				val.m_dwCookie = pdwCookie;
				val.m_MouseUpDelegate = handler;
				m_aEventSinkHelpers.Add(val);
			}
		}

		/// <summary>
		/// Same search as remove_SelectPoint, matching on the MouseUp field.
		/// </summary>
		public void remove_MouseUp(_DDrDwgEvents_MouseUpEventHandler handler)
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int num = 0;
				if (0 >= count)
				{
					return;
				}
				do
				{
					_DDrDwgEvents_SinkHelper val = (_DDrDwgEvents_SinkHelper)m_aEventSinkHelpers[num];
					if (val.m_MouseUpDelegate != null && val.m_MouseUpDelegate.Equals((object)handler))
					{
						m_aEventSinkHelpers.RemoveAt(num);
						m_ConnectionPoint.Unadvise(val.m_dwCookie);
						if (count <= 1)
						{
							Marshal.ReleaseComObject((object)m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					checked
					{
						num++;
					}
				}
				while (num < count);
			}
		}

		/// <summary>
		/// Same steps as add_SelectPoint, but the handler goes into the Help field.
		/// </summary>
		public void add_Help(_DDrDwgEvents_HelpEventHandler handler)
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_DDrDwgEvents_SinkHelper val = new _DDrDwgEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(val, out pdwCookie);
				val.m_dwCookie = pdwCookie;
				val.m_HelpDelegate = handler;
				m_aEventSinkHelpers.Add(val);
			}
		}

		/// <summary>
		/// Same search as remove_SelectPoint, matching on the Help field.
		/// </summary>
		public void remove_Help(_DDrDwgEvents_HelpEventHandler handler)
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int num = 0;
				if (0 >= count)
				{
					return;
				}
				do
				{
					_DDrDwgEvents_SinkHelper val = (_DDrDwgEvents_SinkHelper)m_aEventSinkHelpers[num];
					if (val.m_HelpDelegate != null && val.m_HelpDelegate.Equals((object)handler))
					{
						m_aEventSinkHelpers.RemoveAt(num);
						m_ConnectionPoint.Unadvise(val.m_dwCookie);
						if (count <= 1)
						{
							Marshal.ReleaseComObject((object)m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					checked
					{
						num++;
					}
				}
				while (num < count);
			}
		}

		/// <summary>
		/// No connection point is looked up here; that waits for the first add. The cast throws
		/// InvalidCastException if the object does not implement IConnectionPointContainer.
		/// </summary>
		public _DDrDwgEvents_EventProvider(object RefedObject)
		{
			m_ConnectionPointContainer = (IConnectionPointContainer)RefedObject;
		}

		/// <summary>
		/// Runs the finalization cleanup right away, then suppresses the finalizer so the cleanup
		/// does not run a second time during garbage collection.
		/// </summary>
		public void Dispose()
		{
			Finalize();
			GC.SuppressFinalize((object)this);
		}
	}
}
