/*
 * Bridges managed event subscriptions to a COM connection point. Each subscription to one of the
 * four events creates a sink helper, advises it on the connection point and keeps it, with its
 * cookie, in a shared list. The connection point is looked up lazily, on the first add, from the
 * container passed to the constructor. It is released again when the last helper is removed or
 * when Dispose runs. Every add, remove and Dispose holds a lock on the instance, so the connection
 * point and the list change together.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;
using System.Threading;
namespace MeldaTor
{
	internal sealed class __JKJoystick_EventProvider : __JKJoystick_Event, IDisposable
	{
		/// <summary>
		/// Set once by the constructor; Init queries it again each time the connection point has
		/// been released and a new subscription arrives.
		/// </summary>
		private IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Holds one sink helper per subscription across all four events; it is set and cleared
		/// together with m_ConnectionPoint.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;

		private IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Looks up the outgoing interface identified by the fixed GUID and starts a fresh, empty
		/// helper list; it is called under the lock whenever no connection point is held.
		/// </summary>
		private void Init()
		{
			IConnectionPoint connectionPoint = null;
			Guid guid = new Guid(new byte[16]
			{
				165,
				114,
				135,
				221,
				150,
				180,
				210,
				17,
				133,
				2,
				239,
				65,
				181,
				230,
				56,
				107
			});
			m_ConnectionPointContainer.FindConnectionPoint(ref guid, out connectionPoint);
			m_ConnectionPoint = connectionPoint;
			m_aEventSinkHelpers = new ArrayList();
		}

		public event __JKJoystick_CoolieChangedEventHandler CoolieChanged
		{
			add
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_ConnectionPoint == null)
					{
						Init();
					}
					// Each add gets its own helper and cookie, even for a delegate that is already
					// subscribed, so adding the same handler twice advises twice and needs two
					// removes.
					__JKJoystick_SinkHelper helper = new __JKJoystick_SinkHelper();
					int pdwCookie = 0;
					// Advise runs before the delegate is stored and the helper is listed, so if it
					// throws, nothing is added to the list.
					m_ConnectionPoint.Advise(helper, out pdwCookie);
					helper.m_dwCookie = pdwCookie;
					helper.m_CoolieChangedDelegate = value;
					m_aEventSinkHelpers.Add(helper);
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
			remove
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int i = 0; i < count; i++)
						{
							__JKJoystick_SinkHelper helper = (__JKJoystick_SinkHelper)m_aEventSinkHelpers[i];
							// Only helpers created by CoolieChanged adds carry this delegate, so
							// helpers of the other events are skipped; a handler that is not found
							// leaves everything unchanged.
							if (helper.m_CoolieChangedDelegate == null || !helper.m_CoolieChangedDelegate.Equals(value))
							{
								continue;
							}
							// Only the first match is removed, and the loop breaks right after, so
							// the bound count taken before the removal is never used on the
							// shortened list.
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							// count was read before RemoveAt, so a value of 1 means the list is
							// now empty, and the connection point is released so that the next add
							// calls Init again; with two helpers, count is 2 and the point is
							// kept.
							if (count <= 1)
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
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
		}

		/// <summary>
		/// Uses the same add and remove scheme as CoolieChanged, with the handler kept in the
		/// helper's PosChange field.
		/// </summary>
		public event __JKJoystick_PosChangeEventHandler PosChange
		{
			add
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_ConnectionPoint == null)
					{
						Init();
					}
					__JKJoystick_SinkHelper helper = new __JKJoystick_SinkHelper();
					int pdwCookie = 0;
					m_ConnectionPoint.Advise(helper, out pdwCookie);
					helper.m_dwCookie = pdwCookie;
					helper.m_PosChangeDelegate = value;
					m_aEventSinkHelpers.Add(helper);
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
			remove
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int i = 0; i < count; i++)
						{
							__JKJoystick_SinkHelper helper = (__JKJoystick_SinkHelper)m_aEventSinkHelpers[i];
							if (helper.m_PosChangeDelegate == null || !helper.m_PosChangeDelegate.Equals(value))
							{
								continue;
							}
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if (count <= 1)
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
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
		}

		/// <summary>
		/// Uses the same scheme, with the handler kept in the helper's ButtonReleased field.
		/// </summary>
		public event __JKJoystick_ButtonReleasedEventHandler ButtonReleased
		{
			add
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_ConnectionPoint == null)
					{
						Init();
					}
					__JKJoystick_SinkHelper helper = new __JKJoystick_SinkHelper();
					int pdwCookie = 0;
					m_ConnectionPoint.Advise(helper, out pdwCookie);
					helper.m_dwCookie = pdwCookie;
					helper.m_ButtonReleasedDelegate = value;
					m_aEventSinkHelpers.Add(helper);
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
			remove
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int i = 0; i < count; i++)
						{
							__JKJoystick_SinkHelper helper = (__JKJoystick_SinkHelper)m_aEventSinkHelpers[i];
							if (helper.m_ButtonReleasedDelegate == null || !helper.m_ButtonReleasedDelegate.Equals(value))
							{
								continue;
							}
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if (count <= 1)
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
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
		}

		/// <summary>
		/// Uses the same scheme, with the handler kept in the helper's ButtonPressed field.
		/// </summary>
		public event __JKJoystick_ButtonPressedEventHandler ButtonPressed
		{
			add
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_ConnectionPoint == null)
					{
						Init();
					}
					__JKJoystick_SinkHelper helper = new __JKJoystick_SinkHelper();
					int pdwCookie = 0;
					m_ConnectionPoint.Advise(helper, out pdwCookie);
					helper.m_dwCookie = pdwCookie;
					helper.m_ButtonPressedDelegate = value;
					m_aEventSinkHelpers.Add(helper);
				}
				finally
				{
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
			remove
			{
				bool lockTaken = false;
				try
				{
					Monitor.Enter(this, ref lockTaken);
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int i = 0; i < count; i++)
						{
							__JKJoystick_SinkHelper helper = (__JKJoystick_SinkHelper)m_aEventSinkHelpers[i];
							if (helper.m_ButtonPressedDelegate == null || !helper.m_ButtonPressedDelegate.Equals(value))
							{
								continue;
							}
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							if (count <= 1)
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
					if (lockTaken)
					{
						Monitor.Exit(this);
					}
				}
			}
		}

		/// <summary>
		/// The argument must implement IConnectionPointContainer, or the cast throws
		/// InvalidCastException; no connection point is requested until the first add.
		/// </summary>
		public __JKJoystick_EventProvider(object pointContainer)
		{
			m_ConnectionPointContainer = (IConnectionPointContainer)pointContainer;
		}

		/// <summary>
		/// Unadvises every remaining helper, then releases the connection point in a finally block
		/// so that it is released even if an Unadvise throws. Calling it again, or before any add,
		/// finds no connection point and only suppresses finalization.
		/// </summary>
		public void Dispose()
		{
			bool lockTaken = false;
			try
			{
				Monitor.Enter(this, ref lockTaken);
				if (m_ConnectionPoint != null)
				{
					try
					{
						for (int i = 0; i < m_aEventSinkHelpers.Count; i++)
						{
							m_ConnectionPoint.Unadvise(((__JKJoystick_SinkHelper)m_aEventSinkHelpers[i]).m_dwCookie);
						}
					}
					finally
					{
						Marshal.ReleaseComObject(m_ConnectionPoint);
						m_ConnectionPoint = null;
						m_aEventSinkHelpers = null;
					}
				}
			}
			finally
			{
				if (lockTaken)
				{
					Monitor.Exit(this);
				}
			}
			GC.SuppressFinalize(this);
		}
	}
}
