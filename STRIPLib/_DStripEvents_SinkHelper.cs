/*
 * Adapts the COM event interface to .NET delegates. The class implements _DStripEvents, and each
 * event method forwards its arguments to the matching public delegate field when that field is
 * non-null, doing nothing otherwise. Because the constructor is internal, only code in the same
 * assembly creates an instance, assigns the delegates it needs and keeps m_dwCookie alongside
 * them. The fields are read at the moment each event arrives, so assigning or clearing a delegate
 * affects the next event.
 */
namespace STRIPLib
{
    /// <summary>
    /// ClassInterfaceType.None stops the runtime from generating a class interface, so COM reaches
    /// this object only through _DStripEvents. FHidden keeps it out of type-library browsers.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None), System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _DStripEvents_SinkHelper : STRIPLib._DStripEvents
    {
        /// <summary>
        /// Every field starts at 0 or null, so any event arriving before its delegate is assigned
        /// is dropped silently.
        /// </summary>
        internal _DStripEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ClickDelegate = null;
            this.m_DblClickDelegate = null;
            this.m_KeyDownDelegate = null;
            this.m_KeyPressDelegate = null;
            this.m_KeyUpDelegate = null;
            this.m_MouseDownDelegate = null;
            this.m_MouseMoveDelegate = null;
            this.m_MouseUpDelegate = null;
            this.m_CursorChangeDelegate = null;
            this.m_TrackResizeDelegate = null;
            this.m_PanDelegate = null;
            return;
        }
        public void Click()
        {
            // Each event method guards its forward with a null check, so an event with no handler
            // assigned returns without effect instead of throwing.
            if (this.m_ClickDelegate != null)
            {
                 this.m_ClickDelegate();
                return;
            }
            return;
        }
        public void DblClick()
        {
            if (this.m_DblClickDelegate != null)
            {
                 this.m_DblClickDelegate();
                return;
            }
            return;
        }
        public void KeyDown(ref short KeyCode, short Shift)
        {
            if (this.m_KeyDownDelegate != null)
            {
                 // KeyCode is forwarded by ref, so a handler's change flows back through this
                 // method's ref parameter to the COM caller.
                 this.m_KeyDownDelegate(ref KeyCode, Shift);
                return;
            }
            return;
        }
        public void KeyPress(ref short KeyAscii)
        {
            if (this.m_KeyPressDelegate != null)
            {
                 // KeyAscii uses the same ref pass-through as KeyDown.
                 this.m_KeyPressDelegate(ref KeyAscii);
                return;
            }
            return;
        }
        public void KeyUp(ref short KeyCode, short Shift)
        {
            if (this.m_KeyUpDelegate != null)
            {
                 this.m_KeyUpDelegate(ref KeyCode, Shift);
                return;
            }
            return;
        }
        public void MouseDown(short Button, short Shift, int X, int Y)
        {
            if (this.m_MouseDownDelegate != null)
            {
                 // All four arguments pass through unchanged, with X and Y staying as the int
                 // pixel values the COM source supplied.
                 this.m_MouseDownDelegate(Button, Shift, X, Y);
                return;
            }
            return;
        }
        public void MouseMove(short Button, short Shift, int X, int Y)
        {
            if (this.m_MouseMoveDelegate != null)
            {
                 this.m_MouseMoveDelegate(Button, Shift, X, Y);
                return;
            }
            return;
        }
        public void MouseUp(short Button, short Shift, int X, int Y)
        {
            if (this.m_MouseUpDelegate != null)
            {
                 this.m_MouseUpDelegate(Button, Shift, X, Y);
                return;
            }
            return;
        }
        public void CursorChange(double X)
        {
            if (this.m_CursorChangeDelegate != null)
            {
                 // The double X reaches the handler exactly as the COM source sent it.
                 this.m_CursorChangeDelegate(X);
                return;
            }
            return;
        }
        public void TrackResize()
        {
            if (this.m_TrackResizeDelegate != null)
            {
                 this.m_TrackResizeDelegate();
                return;
            }
            return;
        }
        public void Pan()
        {
            if (this.m_PanDelegate != null)
            {
                 this.m_PanDelegate();
                return;
            }
            return;
        }

        // Instance fields
        public int m_dwCookie;
        /// <summary>
        /// Each field holds the handler for one event. Plain assignment replaces any earlier
        /// handler, while += combines handlers so that all of them run in order.
        /// </summary>
        public STRIPLib._DStripEvents_ClickEventHandler m_ClickDelegate;
        public STRIPLib._DStripEvents_DblClickEventHandler m_DblClickDelegate;
        public STRIPLib._DStripEvents_KeyDownEventHandler m_KeyDownDelegate;
        public STRIPLib._DStripEvents_KeyPressEventHandler m_KeyPressDelegate;
        public STRIPLib._DStripEvents_KeyUpEventHandler m_KeyUpDelegate;
        public STRIPLib._DStripEvents_MouseDownEventHandler m_MouseDownDelegate;
        public STRIPLib._DStripEvents_MouseMoveEventHandler m_MouseMoveDelegate;
        public STRIPLib._DStripEvents_MouseUpEventHandler m_MouseUpDelegate;
        public STRIPLib._DStripEvents_CursorChangeEventHandler m_CursorChangeDelegate;
        public STRIPLib._DStripEvents_TrackResizeEventHandler m_TrackResizeDelegate;
        public STRIPLib._DStripEvents_PanEventHandler m_PanDelegate;
    }
}
