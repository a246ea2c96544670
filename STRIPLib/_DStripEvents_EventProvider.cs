/*
 * Lets managed code subscribe to and unsubscribe from the events of a COM object through that
 * object's connection point. Each add_ method calls Init when needed to find the connection point,
 * creates a new sink helper and advises it as an event sink. It then stores the returned cookie
 * and the handler on that helper and appends the helper to a shared list. Each remove_ method
 * looks in that list for the first helper holding an equal delegate of its own event kind, drops
 * it and unadvises its cookie. When that helper was the last one, the connection point is released
 * and both fields are reset to null, so the next add starts over.
 */
namespace STRIPLib
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
   
   
    internal sealed partial class _DStripEvents_EventProvider : IDisposable
    {
       /// <summary>
       /// Looks up the connection point for the outgoing interface named by the GUID below and
       /// starts an empty helper list. The add_ methods call it only when m_ConnectionPoint is
       /// null, which is the state after construction and after the last helper is removed. It
       /// replaces m_aEventSinkHelpers outright, so it must not run while helpers are still
       /// registered, or their cookies would no longer be reachable.
       /// </summary>
       private void Init()
       {
         IConnectionPoint tmp = null;
         
         // The interface identifier passed to FindConnectionPoint. It is a local because that
         // method takes the GUID by ref.
         System.Guid guid_DStripEvents = new System.Guid (
           0x5E7839C2,0x922F,0x11D0,0xB5,
           0x97,0x00,0xA0,0x24,0xA6,0x3F,0x06);
         
         // If the container has no connection point for this interface, the interop layer turns
         // the failing result into an exception, so neither field below is assigned.
         m_ConnectionPointContainer.FindConnectionPoint (
           ref guid_DStripEvents, out tmp);
           
         // This is assigned only after the lookup succeeds. A non-null m_ConnectionPoint is the
         // only signal the add_ methods use to know that Init has already run.
         m_ConnectionPoint = tmp;
         
         m_aEventSinkHelpers = new System.Collections.ArrayList ();
       }

       /// <summary>
       /// Subscribes a Click handler. Every call makes its own helper and its own Advise, so adding
       /// the same handler twice produces two helpers with different cookies, and two removes are
       /// needed to undo it.
       /// </summary>
       public void add_Click (STRIPLib._DStripEvents_ClickEventHandler handler)
       {
         // Locking on the instance keeps Init, the Advise call and the list update from
         // interleaving with another add or remove running on a different thread.
         lock (this)
         {
           
           // No connection point exists before the first add, or after a remove has taken away the
           // last helper.
           if (m_ConnectionPoint == null)
           {
             Init ();
           }
           
           _DStripEvents_SinkHelper helper = new _DStripEvents_SinkHelper ();
           int pdwCookie = 0;
           
           // Advise hands the helper to the COM source as a sink and returns a cookie for this one
           // connection. The cookie is kept on the helper because Unadvise needs it later. If
           // Advise throws, the lines below never run and the helper never enters the list.
           m_ConnectionPoint.Advise (helper, out pdwCookie);
           helper.m_dwCookie = pdwCookie;
           helper.m_ClickDelegate = handler;
           // From here the list holds the helper, and the remove_ methods find it by the delegate
           // stored just above.
           m_aEventSinkHelpers.Add (helper);
         }
       }
       
       /// <summary>
       /// Unsubscribes one Click handler: the first helper whose Click delegate equals the
       /// argument. A null handler, or one that was never added, matches nothing, and the call then
       /// changes nothing.
       /// </summary>
       public void remove_Click (STRIPLib._DStripEvents_ClickEventHandler handler)
       {
         lock (this)
         {
           
           // A null list means no handler of any event kind is registered, either because no add
           // has run yet or because the last helper was removed.
           if (m_aEventSinkHelpers == null)
             return ;
             
           // icnt is read before any removal, so after RemoveAt it still holds the old count. That
           // is why the loop breaks right after a match, and why icnt <= 1 below means the list
           // has just become empty.
           int icnt = m_aEventSinkHelpers.Count;
           for (int i = 0; i < icnt; i ++)
           {
             _DStripEvents_SinkHelper helper = (_DStripEvents_SinkHelper)m_aEventSinkHelpers[i];
             // Delegate equality compares the target object and the method. A new delegate built
             // from the same method on the same object therefore matches the one that was passed
             // to add_Click.
             if ((helper.m_ClickDelegate != null) && 
                 (helper.m_ClickDelegate.Equals (handler)))
             {
               // The helper is still held in a local variable, so its cookie stays available for
               // Unadvise after the helper leaves the list.
               m_aEventSinkHelpers.RemoveAt (i);
               
               m_ConnectionPoint.Unadvise (helper.m_dwCookie);
               // Worked case: Click handlers A and B are added, giving the list [hA, hB]. Removing
               // A sees icnt = 2 and a match at i = 0, so the connection point stays. Removing B
               // then sees icnt = 1, so the connection point is released and both fields become
               // null.
               if (icnt <= 1)
               {
                  // ReleaseComObject decrements the reference count the runtime wrapper holds on
                  // the connection point. Setting the field to null afterwards makes the next add
                  // call Init again.
                  Marshal.ReleaseComObject (m_ConnectionPoint);
                  m_ConnectionPoint = null;
                  m_aEventSinkHelpers = null;
               }
               break;
             }
           }
           
         }
       }
       
       /// <summary>
       /// Registers a DblClick handler in the DblClick slot of a fresh helper. Helpers for Click
       /// and DblClick share one list and one connection point.
       /// </summary>
       public void add_DblClick (STRIPLib._DStripEvents_DblClickEventHandler handler)
       {
         lock (this)
         {
           
           if (m_ConnectionPoint == null)
           {
             Init ();
           }
           
           _DStripEvents_SinkHelper helper = new _DStripEvents_SinkHelper ();
           int pdwCookie = 0;
           
           m_ConnectionPoint.Advise (helper, out pdwCookie);
           helper.m_dwCookie = pdwCookie;
           helper.m_DblClickDelegate = handler;
           m_aEventSinkHelpers.Add (helper);
         }
       }
       
       /// <summary>
       /// Only the DblClick slot is checked here. A helper created by add_Click is never removed by
       /// this method, even if it wraps an equal delegate.
       /// </summary>
       public void remove_DblClick (STRIPLib._DStripEvents_DblClickEventHandler handler)
       {
         lock (this)
         {
           
           if (m_aEventSinkHelpers == null)
             return ;
             
           int icnt = m_aEventSinkHelpers.Count;
           for (int i = 0; i < icnt; i ++)
           {
             _DStripEvents_SinkHelper helper = (_DStripEvents_SinkHelper)m_aEventSinkHelpers[i];
             if ((helper.m_DblClickDelegate != null) && 
                 (helper.m_DblClickDelegate.Equals (handler)))
             {
               m_aEventSinkHelpers.RemoveAt (i);
               
               m_ConnectionPoint.Unadvise (helper.m_dwCookie);
               // The count covers helpers of every event kind. The connection point is released
               // only when no helper of any kind remains, not when the last DblClick handler goes.
               if (icnt <= 1)
               {
                  Marshal.ReleaseComObject (m_ConnectionPoint);
                  m_ConnectionPoint = null;
                  m_aEventSinkHelpers = null;
               }
               break;
             }
           }
           
         }
       }
       
       /// <summary>
       /// Registers a KeyDown handler. Whichever event kind is added first triggers Init; later
       /// adds of any kind reuse the same connection point.
       /// </summary>
       public void add_KeyDown (STRIPLib._DStripEvents_KeyDownEventHandler handler)
       {
         lock (this)
         {
           
           if (m_ConnectionPoint == null)
           {
             Init ();
           }
           
           _DStripEvents_SinkHelper helper = new _DStripEvents_SinkHelper ();
           int pdwCookie = 0;
           
           m_ConnectionPoint.Advise (helper, out pdwCookie);
           helper.m_dwCookie = pdwCookie;
           helper.m_KeyDownDelegate = handler;
           m_aEventSinkHelpers.Add (helper);
         }
       }
       
       /// <summary>
       /// Removes at most one helper per call. If the same KeyDown handler was added three times,
       /// three calls are needed, and each one unadvises the earliest match still in the list.
       /// </summary>
       public void remove_KeyDown (STRIPLib._DStripEvents_KeyDownEventHandler handler)
       {
         lock (this)
         {
           
           if (m_aEventSinkHelpers == null)
             return ;
             
           int icnt = m_aEventSinkHelpers.Count;
           for (int i = 0; i < icnt; i ++)
           {
             _DStripEvents_SinkHelper helper = (_DStripEvents_SinkHelper)m_aEventSinkHelpers[i];
             // The null check on the KeyDown slot comes before Equals is called. Helpers that were
             // not created by add_KeyDown fail that check and are skipped.
             if ((helper.m_KeyDownDelegate != null) && 
                 (helper.m_KeyDownDelegate.Equals (handler)))
             {
               m_aEventSinkHelpers.RemoveAt (i);
               
               m_ConnectionPoint.Unadvise (helper.m_dwCookie);
               if (icnt <= 1)
               {
                  Marshal.ReleaseComObject (m_ConnectionPoint);
                  m_ConnectionPoint = null;
                  m_aEventSinkHelpers = null;
               }
               break;
             }
           }
           
         }
       }
       
       /// <summary>
       /// Registers a KeyPress handler. The new helper goes at the end of the list, so the list
       /// order follows subscription order across all event kinds.
       /// </summary>
       public void add_KeyPress (STRIPLib._DStripEvents_KeyPressEventHandler handler)
       {
         lock (this)
         {
           
           if (m_ConnectionPoint == null)
           {
             Init ();
           }
           
           _DStripEvents_SinkHelper helper = new _DStripEvents_SinkHelper ();
           int pdwCookie = 0;
           
           m_ConnectionPoint.Advise (helper, out pdwCookie);
           helper.m_dwCookie = pdwCookie;
           helper.m_KeyPressDelegate = handler;
           m_aEventSinkHelpers.Add (helper);
         }
       }
       
       /// <summary>
       /// The scan starts at index 0, so among several equal KeyPress handlers, the oldest
       /// subscription is the one unadvised.
       /// </summary>
       public void remove_KeyPress (STRIPLib._DStripEvents_KeyPressEventHandler handler)
       {
         lock (this)
         {
           
           if (m_aEventSinkHelpers == null)
             return ;
             
           int icnt = m_aEventSinkHelpers.Count;
           for (int i = 0; i < icnt; i ++)
           {
             _DStripEvents_SinkHelper helper = (_DStripEvents_SinkHelper)m_aEventSinkHelpers[i];
             if ((helper.m_KeyPressDelegate != null) && 
                 (helper.m_KeyPressDelegate.Equals (handler)))
             {
               m_aEventSinkHelpers.RemoveAt (i);
               
               m_ConnectionPoint.Unadvise (helper.m_dwCookie);
               // Example: with the list [hClick, hKeyPress], removing the KeyPress handler sees
               // icnt = 2. The connection point therefore stays open for the Click helper.
               if (icnt <= 1)
               {
                  Marshal.ReleaseComObject (m_ConnectionPoint);
                  m_ConnectionPoint = null;
                  m_aEventSinkHelpers = null;
               }
               break;
             }
           }
           
         }
       }
       
       /// <summary>
       /// Registers a KeyUp handler by storing it in the KeyUp slot of a new helper. Of the remove_
       /// methods, only remove_KeyUp compares that slot.
       /// </summary>
       public void add_KeyUp (STRIPLib._DStripEvents_KeyUpEventHandler handler)
       {
         lock (this)
         {
           
           if (m_ConnectionPoint == null)
           {
             Init ();
           }
           
           _DStripEvents_SinkHelper helper = new _DStripEvents_SinkHelper ();
           int pdwCookie = 0;
           
           m_ConnectionPoint.Advise (helper, out pdwCookie);
           helper.m_dwCookie = pdwCookie;
           helper.m_KeyUpDelegate = handler;
           m_aEventSinkHelpers.Add (helper);
         }
       }
       
       /// <summary>
       /// If no helper's KeyUp slot equals the handler, the loop runs to the end without touching
       /// the list or the connection point.
       /// </summary>
       public void remove_KeyUp (STRIPLib._DStripEvents_KeyUpEventHandler handler)
       {
         lock (this)
         {
           
           if (m_aEventSinkHelpers == null)
             return ;
             
           int icnt = m_aEventSinkHelpers.Count;
           for (int i = 0; i < icnt; i ++)
           {
             _DStripEvents_SinkHelper helper = (_DStripEvents_SinkHelper)m_aEventSinkHelpers[i];
             if ((helper.m_KeyUpDelegate != null) && 
                 (helper.m_KeyUpDelegate.Equals (handler)))
             {
               m_aEventSinkHelpers.RemoveAt (i);
               
               m_ConnectionPoint.Unadvise (helper.m_dwCookie);
               if (icnt <= 1)
               {
                  Marshal.ReleaseComObject (m_ConnectionPoint);
                  m_ConnectionPoint = null;
                  m_aEventSinkHelpers = null;
               }
               break;
             }
           }
           
         }
       }
       
       /// <summary>
       /// Registers a MouseDown handler. The cookie is written to the helper only after Advise
       /// returns, so it is set only once this call has finished.
       /// </summary>
       public void add_MouseDown (STRIPLib._DStripEvents_MouseDownEventHandler handler)
       {
         lock (this)
         {
           
           if (m_ConnectionPoint == null)
           {
             Init ();
           }
           
           _DStripEvents_SinkHelper helper = new _DStripEvents_SinkHelper ();
           int pdwCookie = 0;
           
           m_ConnectionPoint.Advise (helper, out pdwCookie);
           helper.m_dwCookie = pdwCookie;
           helper.m_MouseDownDelegate = handler;
           m_aEventSinkHelpers.Add (helper);
         }
       }
       
       /// <summary>
       /// Unadvises the first helper whose MouseDown delegate equals the handler. The loop bound is
       /// the count taken before the removal.
       /// </summary>
       public void remove_MouseDown (STRIPLib._DStripEvents_MouseDownEventHandler handler)
       {
         lock (this)
         {
           
           if (m_aEventSinkHelpers == null)
             return ;
             
           int icnt = m_aEventSinkHelpers.Count;
           for (int i = 0; i < icnt; i ++)
           {
             _DStripEvents_SinkHelper helper = (_DStripEvents_SinkHelper)m_aEventSinkHelpers[i];
             if ((helper.m_MouseDownDelegate != null) && 
                 (helper.m_MouseDownDelegate.Equals (handler)))
             {
               m_aEventSinkHelpers.RemoveAt (i);
               
               m_ConnectionPoint.Unadvise (helper.m_dwCookie);
               if (icnt <= 1)
               {
                  Marshal.ReleaseComObject (m_ConnectionPoint);
                  m_ConnectionPoint = null;
                  m_aEventSinkHelpers = null;
               }
               break;
             }
           }
           
         }
       }
       
       /// <summary>
       /// Registers a MouseMove handler. Each call adds one more advised connection on the same
       /// connection point, with its own cookie.
       /// </summary>
       public void add_MouseMove (STRIPLib._DStripEvents_MouseMoveEventHandler handler)
       {
         lock (this)
         {
           
           if (m_ConnectionPoint == null)
           {
             Init ();
           }
           
           _DStripEvents_SinkHelper helper = new _DStripEvents_SinkHelper ();
           int pdwCookie = 0;
           
           m_ConnectionPoint.Advise (helper, out pdwCookie);
           helper.m_dwCookie = pdwCookie;
           helper.m_MouseMoveDelegate = handler;
           m_aEventSinkHelpers.Add (helper);
         }
       }
       
       /// <summary>
       /// After the last helper goes, m_aEventSinkHelpers is null. A further remove_MouseMove then
       /// returns at the null check instead of looping.
       /// </summary>
       public void remove_MouseMove (STRIPLib._DStripEvents_MouseMoveEventHandler handler)
       {
         lock (this)
         {
           
           if (m_aEventSinkHelpers == null)
             return ;
             
           int icnt = m_aEventSinkHelpers.Count;
           for (int i = 0; i < icnt; i ++)
           {
             _DStripEvents_SinkHelper helper = (_DStripEvents_SinkHelper)m_aEventSinkHelpers[i];
             if ((helper.m_MouseMoveDelegate != null) && 
                 (helper.m_MouseMoveDelegate.Equals (handler)))
             {
               m_aEventSinkHelpers.RemoveAt (i);
               
               m_ConnectionPoint.Unadvise (helper.m_dwCookie);
               if (icnt <= 1)
               {
                  Marshal.ReleaseComObject (m_ConnectionPoint);
                  m_ConnectionPoint = null;
                  m_aEventSinkHelpers = null;
               }
               break;
             }
           }
           
         }
       }
       
       /// <summary>
       /// Registers a MouseUp handler using the same lazy Init, Advise and store sequence as the
       /// other add_ methods.
       /// </summary>
       public void add_MouseUp (STRIPLib._DStripEvents_MouseUpEventHandler handler)
       {
         lock (this)
         {
           
           if (m_ConnectionPoint == null)
           {
             Init ();
           }
           
           _DStripEvents_SinkHelper helper = new _DStripEvents_SinkHelper ();
           int pdwCookie = 0;
           
           m_ConnectionPoint.Advise (helper, out pdwCookie);
           helper.m_dwCookie = pdwCookie;
           helper.m_MouseUpDelegate = handler;
           m_aEventSinkHelpers.Add (helper);
         }
       }
       
       /// <summary>
       /// Unsubscribes the earliest MouseUp helper whose delegate equals the argument. Other
       /// helpers keep their positions, shifted down by one.
       /// </summary>
       public void remove_MouseUp (STRIPLib._DStripEvents_MouseUpEventHandler handler)
       {
         lock (this)
         {
           
           if (m_aEventSinkHelpers == null)
             return ;
             
           int icnt = m_aEventSinkHelpers.Count;
           for (int i = 0; i < icnt; i ++)
           {
             _DStripEvents_SinkHelper helper = (_DStripEvents_SinkHelper)m_aEventSinkHelpers[i];
             if ((helper.m_MouseUpDelegate != null) && 
                 (helper.m_MouseUpDelegate.Equals (handler)))
             {
               m_aEventSinkHelpers.RemoveAt (i);
               
               m_ConnectionPoint.Unadvise (helper.m_dwCookie);
               if (icnt <= 1)
               {
                  Marshal.ReleaseComObject (m_ConnectionPoint);
                  m_ConnectionPoint = null;
                  m_aEventSinkHelpers = null;
               }
               break;
             }
           }
           
         }
       }
       
       /// <summary>
       /// Registers a CursorChange handler in its own slot on a new helper that is advised
       /// separately.
       /// </summary>
       public void add_CursorChange (STRIPLib._DStripEvents_CursorChangeEventHandler handler)
       {
         lock (this)
         {
           
           if (m_ConnectionPoint == null)
           {
             Init ();
           }
           
           _DStripEvents_SinkHelper helper = new _DStripEvents_SinkHelper ();
           int pdwCookie = 0;
           
           m_ConnectionPoint.Advise (helper, out pdwCookie);
           helper.m_dwCookie = pdwCookie;
           helper.m_CursorChangeDelegate = handler;
           m_aEventSinkHelpers.Add (helper);
         }
       }
       
       /// <summary>
       /// Removes one CursorChange subscription. If it was the last helper of any kind, the
       /// connection point is also released.
       /// </summary>
       public void remove_CursorChange (STRIPLib._DStripEvents_CursorChangeEventHandler handler)
       {
         lock (this)
         {
           
           if (m_aEventSinkHelpers == null)
             return ;
             
           int icnt = m_aEventSinkHelpers.Count;
           for (int i = 0; i < icnt; i ++)
           {
             _DStripEvents_SinkHelper helper = (_DStripEvents_SinkHelper)m_aEventSinkHelpers[i];
             if ((helper.m_CursorChangeDelegate != null) && 
                 (helper.m_CursorChangeDelegate.Equals (handler)))
             {
               m_aEventSinkHelpers.RemoveAt (i);
               
               m_ConnectionPoint.Unadvise (helper.m_dwCookie);
               if (icnt <= 1)
               {
                  Marshal.ReleaseComObject (m_ConnectionPoint);
                  m_ConnectionPoint = null;
                  m_aEventSinkHelpers = null;
               }
               break;
             }
           }
           
         }
       }
       
       /// <summary>
       /// Registers a TrackResize handler. Like every add_, it first makes sure the connection
       /// point exists, because Advise needs it.
       /// </summary>
       public void add_TrackResize (STRIPLib._DStripEvents_TrackResizeEventHandler handler)
       {
         lock (this)
         {
           
           if (m_ConnectionPoint == null)
           {
             Init ();
           }
           
           _DStripEvents_SinkHelper helper = new _DStripEvents_SinkHelper ();
           int pdwCookie = 0;
           
           m_ConnectionPoint.Advise (helper, out pdwCookie);
           helper.m_dwCookie = pdwCookie;
           helper.m_TrackResizeDelegate = handler;
           m_aEventSinkHelpers.Add (helper);
         }
       }
       
       /// <summary>
       /// Matches only on the TrackResize slot, so handlers of other kinds that wrap the same
       /// delegate stay subscribed.
       /// </summary>
       public void remove_TrackResize (STRIPLib._DStripEvents_TrackResizeEventHandler handler)
       {
         lock (this)
         {
           
           if (m_aEventSinkHelpers == null)
             return ;
             
           int icnt = m_aEventSinkHelpers.Count;
           for (int i = 0; i < icnt; i ++)
           {
             _DStripEvents_SinkHelper helper = (_DStripEvents_SinkHelper)m_aEventSinkHelpers[i];
             if ((helper.m_TrackResizeDelegate != null) && 
                 (helper.m_TrackResizeDelegate.Equals (handler)))
             {
               m_aEventSinkHelpers.RemoveAt (i);
               
               m_ConnectionPoint.Unadvise (helper.m_dwCookie);
               if (icnt <= 1)
               {
                  Marshal.ReleaseComObject (m_ConnectionPoint);
                  m_ConnectionPoint = null;
                  m_aEventSinkHelpers = null;
               }
               break;
             }
           }
           
         }
       }
       
       /// <summary>
       /// Registers a Pan handler. It shares the list and the connection point with every other
       /// event kind in this provider.
       /// </summary>
       public void add_Pan (STRIPLib._DStripEvents_PanEventHandler handler)
       {
         lock (this)
         {
           
           if (m_ConnectionPoint == null)
           {
             Init ();
           }
           
           _DStripEvents_SinkHelper helper = new _DStripEvents_SinkHelper ();
           int pdwCookie = 0;
           
           m_ConnectionPoint.Advise (helper, out pdwCookie);
           helper.m_dwCookie = pdwCookie;
           helper.m_PanDelegate = handler;
           m_aEventSinkHelpers.Add (helper);
         }
       }

       /// <summary>
       /// Unsubscribes one Pan handler. It keeps the same rule as the other remove_ methods: the
       /// first match only, and release only when the list becomes empty.
       /// </summary>
       public void remove_Pan(STRIPLib._DStripEvents_PanEventHandler handler)
       {
           lock (this)
           {
               if (m_aEventSinkHelpers == null)
                   return;

               int icnt = m_aEventSinkHelpers.Count;
               for (int i = 0; i < icnt; i++)
               {
                   _DStripEvents_SinkHelper helper = (_DStripEvents_SinkHelper)m_aEventSinkHelpers[i];
                   if ((helper.m_PanDelegate != null) &&
                       (helper.m_PanDelegate.Equals(handler)))
                   {
                       m_aEventSinkHelpers.RemoveAt(i);

                       m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                       // Example: the list [hPan] gives icnt = 1, so removing its handler also
                       // releases the connection point and clears the list field.
                       if (icnt <= 1)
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
               
       /// <summary>
       /// Stores the object that exposes the connection points. Nothing is looked up or advised
       /// until the first add_ call.
       /// </summary>
       public _DStripEvents_EventProvider (object ConnectionContainer)
       {
         // The cast queries the object for IConnectionPointContainer and throws
         // InvalidCastException if it does not support that interface.
         m_ConnectionPointContainer = (IConnectionPointContainer)ConnectionContainer;
       }
               
       /// <summary>
       /// Runs Cleanup, then tells the runtime not to call a finalizer for this instance.
       /// </summary>
       public void Dispose ()
       {
         Cleanup ();
           GC.SuppressFinalize (this);
       }

    }
}
