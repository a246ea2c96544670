/*
 * Fields and finalizer of the strip control's event provider, which holds the COM connection point
 * its event sink helpers are advised on.
 */
namespace STRIPLib
{
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    internal sealed partial class _DStripEvents_EventProvider
    {
       private IConnectionPointContainer m_ConnectionPointContainer;
       private ArrayList m_aEventSinkHelpers;
       private IConnectionPoint m_ConnectionPoint;

       ~_DStripEvents_EventProvider ()
       {
         Cleanup ();
       }

       /// <summary>
       /// The finalization cleanup: every sink still advised is unadvised and the connection point
       /// is released.
       /// </summary>
       private void Cleanup ()
       {
         // A null connection point leaves nothing to release. Because the end of this block sets
         // it to null, a second call does nothing.
         lock (this)
         {
           if (m_ConnectionPoint == null)
             return ;
           foreach (_DStripEvents_SinkHelper helper in m_aEventSinkHelpers)
             m_ConnectionPoint.Unadvise (helper.m_dwCookie);
           Marshal.ReleaseComObject (m_ConnectionPoint);
           m_ConnectionPoint = null;
           m_aEventSinkHelpers = null;
         }
       }
    }
}
