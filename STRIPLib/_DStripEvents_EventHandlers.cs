/*
 * Declares the delegate types of the strip control's COM event interface: click, double-click,
 * key, mouse, cursor-change, track-resize and pan. ComVisible(false) keeps each delegate out of
 * COM's view of the assembly.
 */
namespace STRIPLib
{
    /// <summary>
    /// Delegates of the _DStripEvents events, one per event, with the event's own parameters.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DStripEvents_ClickEventHandler();
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DStripEvents_DblClickEventHandler();
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DStripEvents_KeyDownEventHandler(ref short KeyCode, short Shift);
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DStripEvents_KeyPressEventHandler(ref short KeyAscii);
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DStripEvents_KeyUpEventHandler(ref short KeyCode, short Shift);
    /// <summary>
    /// The three mouse delegates share one parameter list: button and shift state as short values,
    /// and the pointer's X and Y.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DStripEvents_MouseDownEventHandler(short Button, short Shift, int X, int Y);
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DStripEvents_MouseMoveEventHandler(short Button, short Shift, int X, int Y);
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DStripEvents_MouseUpEventHandler(short Button, short Shift, int X, int Y);
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DStripEvents_CursorChangeEventHandler(double X);
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DStripEvents_TrackResizeEventHandler();
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DStripEvents_PanEventHandler();
}
