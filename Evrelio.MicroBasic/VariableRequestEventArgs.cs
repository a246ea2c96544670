using System;
using Evrelio.MicroBasic.Compiler.Common;
using QWhale.Editor;

namespace Evrelio.MicroBasic
{
  /// <summary>
  /// Asks the program for the value of a variable of the built script that the mouse is over; the answer goes back
  /// through Editor.ShowHint with these arguments.
  /// </summary>
  public class VariableRequestEventArgs : EventArgs
  {
    public VariableRequestEventArgs(CompilerVariable variable, HitTestInfo hitTest)
    {
      Variable = variable;
      HitTest = hitTest;
    }

    public CompilerVariable Variable { get; private set; }
    public HitTestInfo HitTest { get; private set; }
  }
}
