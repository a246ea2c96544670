/*
 * Cursor modes numbered 0 to 2: disabled, enabled, snap.
 */
namespace STRIPLib
{
    public enum enumCursorMode
    {
        CursorDisabled = 0,
        CursorEnabled = 1,
        CursorSnap = 2,
    }
}
