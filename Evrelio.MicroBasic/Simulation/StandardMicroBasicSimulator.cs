/*
 * A stack interpreter for compiled MicroBasic byte code. Start reads one command byte at a time at
 * Pointer and executes it against an int value stack, a call stack of return addresses and 1024
 * int and 1024 bool variables, stopping at ENDPROG or the end of the code. Constants are stored
 * inline as little-endian bytes, while variable indexes, jump targets and command arguments are
 * taken from the value stack. Device calls are echoed to the IMicroBasicConsole; GetConfig and
 * GetValue prompt the user and remember each answer as the next default. While Start runs, a
 * BackgroundWorker counts down four timers, and timersLock guards them between the two threads.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Evrelio.MicroBasic.Compiler.Common;

namespace Evrelio.MicroBasic.Simulation {
  public class StandardMicroBasicSimulator {
    public StandardMicroBasicSimulator(IMicroBasicConsole console, byte[] code) {
      if (console == null) throw new ArgumentNullException("console");
      if (code == null) throw new ArgumentNullException("code");

      // Registering here lets the console see IsRunning and call Abort when its window closes.
      console.Simulator = this;
      _console = console;
      _code = code;
      _pointer = 0;
      // New arrays start at 0 and false, and Start does not reset them.
      _intVars = new int[NumIntVariables];
      _boolVars = new bool[NumBoolVariables];
      // The capacities are only initial sizes; the limits are enforced by PushVar and PushCall.
      _varStack = new Stack<int>(VarStackSize);
      _callStack = new Stack<int>(CallStackSize);

    }

    protected const int NumIntVariables = 1024;
    protected const int NumBoolVariables = 1024;
    protected const int VarStackSize = 256;
    protected const int CallStackSize = 64;
    protected const int FALSE = 0;
    /// <summary>
    /// TRUE has all bits set (-1), so AND, OR, XOR and INV on comparison results act logically; for
    /// example, INV of TRUE gives 0, which is FALSE.
    /// </summary>
    protected const int TRUE = ~0;

    protected void PushVar(int value) {
      // Pushing a 257th value throws rather than growing the stack.
      if (VarStack.Count >= VarStackSize) throw new Exception("VarStack overflow.");
      VarStack.Push(value);
    }

    protected int PopVar() {
      if (VarStack.Count == 0) throw new Exception("VarStack empty.");
      return VarStack.Pop();
    }

    protected void PushCall(int value) {
      if (CallStack.Count >= CallStackSize) throw new Exception("CallStack overflow.");
      CallStack.Push(value);
    }

    protected int PopCall() {
      if (CallStack.Count == 0) throw new Exception("CallStack empty.");
      return CallStack.Pop();
    }

    private IMicroBasicConsole _console;
    public IMicroBasicConsole Console {
      get { return _console; }
      set { _console = value; }
    }

    private bool _isRunning;
    public bool IsRunning {
      get { return _isRunning; }
      set { _isRunning = value; }
    }

    private byte[] _code;
    public byte[] Code {
      get { return _code; }
      set { _code = value; }
    }

    private int _pointer;
    private int Pointer {
      get { return _pointer; }
      set { _pointer = value; }
    }

    private int[] _intVars;
    private int[] IntVars {
      get { return _intVars; }
      set { _intVars = value; }
    }

    private bool[] _boolVars;
    private bool[] BoolVars {
      get { return _boolVars; }
      set { _boolVars = value; }
    }

    private Stack<int> _varStack;
    private Stack<int> VarStack {
      get { return _varStack; }
      set { _varStack = value; }
    }

    private Stack<int> _callStack;
    public Stack<int> CallStack {
      get { return _callStack; }
      set { _callStack = value; }
    }

    protected DeviceCommand ReadCommand() {
      if (Pointer < 0) throw new Exception(string.Format("Invalid pointer {0}.", Pointer));
      // Running past the last byte counts as ENDPROG, so a program can end without an explicit
      // ENDPROG.
      if (Pointer >= Code.Length) return DeviceCommand.ENDPROG;
      return (DeviceCommand)Code[Pointer++];
    }

    protected int Read8() {
      if (Pointer >= Code.Length) throw new Exception("Execution pointer pass end of program.");
      // Returns 0 to 255, with no sign extension.
      return Code[Pointer++];
    }

    protected int Read16() {
      // C# evaluates operands from left to right, so the first byte is the low one; bytes 0x34,
      // 0x12 give 0x1234 = 4660, and the result is always 0 to 65535.
      return Read8() | (Read8() << 8);
    }

    protected int Read32() {
      // The fourth byte is shifted into the sign bit, so bytes FF FF FF FF give -1.
      return Read8() | (Read8() << 8) | (Read8() << 16) | (Read8() << 24);
    }

    protected void LoadIntVar() {
      //VarStack: signed-16, index of variable (LDVAL).
      var index = PopVar();
      if (index < 0 || index >= NumIntVariables) throw new Exception(string.Format("IntVariable index '{0}' out of range.", index));
      PushVar(IntVars[index]);
    }

    protected void SaveIntVar() {
      //VarStack: index of variable (STVAL), signed-16.
      var index = PopVar();
      if (index < 0 || index >= NumIntVariables) throw new Exception(string.Format("IntVariable index '{0}' out of range.", index));
      IntVars[index] = PopVar();
    }

    protected void LoadBoolVar() {
      //VarStack: x, index of variable (LDVAL).
      var index = PopVar();
      if (index < 0 || index >= NumBoolVariables) throw new Exception(string.Format("BoolVariable index '{0}' out of range.", index));
      PushVar(BoolVars[index] ? TRUE : FALSE);
    }

    /// <summary>
    /// Any non-zero value is stored as true, and LoadBoolVar gives it back as TRUE, so storing 5
    /// and loading it gives -1.
    /// </summary>
    protected void SaveBoolVar() {
      //VarStack: index of variable (STVAL), x.
      var index = PopVar();
      if (index < 0 || index >= NumBoolVariables) throw new Exception(string.Format("BoolVariable index '{0}' out of range.", index));
      BoolVars[index] = (PopVar() != 0);
    }

    /// <summary>
    /// Holds the last answer for each category, parameter and index, which becomes the default of
    /// the next prompt for the same key.
    /// </summary>
    Dictionary<string, int> dict = new Dictionary<string, int>();

    string CreateKey(string cat,int paramnum, int index) {
      // For example, ("Config", 3, 1) becomes "config/3/1"; lower-casing makes the category's case
      // irrelevant.
      return cat.ToLower() + "/" + paramnum.ToString() + "/" + index.ToString();
    }

    /// <summary>
    /// Gives 0 for a pair the user has never answered.
    /// </summary>
    protected int GetConfigDefault(int paramnum, int index) {
      string key = CreateKey("config", paramnum, index);
      if(dict.ContainsKey(key)) {
        return dict[key];
      }
      return 0;
    }

    protected int GetValueDefault(int paramnum, int index) {
      string key = CreateKey("value", paramnum, index);
      if(dict.ContainsKey(key)) {
        return dict[key];
      }
      return 0;
    }

    protected void SetConfigDefault(int paramnum, int index, int value) {
      string key = CreateKey("config", paramnum, index);
      dict[key] = value;
    }

    protected void SetValueDefault(int paramnum, int index, int value) {
      string key = CreateKey("value", paramnum, index);
      dict[key] = value;
    }

    private void ExecuteCommand(DeviceCommand cmd) {
      int n;
      int n1;
      int n2;
      int n3;
      int n4;
      int n5;
      int n6;
      int n7;
      int delay;
      double rad;

      // Binary operators pop the right operand first; after pushing 7 and then 3, MINUS gives 4.
      switch (cmd) {
        case DeviceCommand.CONST0:
          PushVar(0);
          break;
        case DeviceCommand.CONST8:
          PushVar(Read8());
          break;
        case DeviceCommand.CONST16:
          PushVar(Read16());
          break;
        case DeviceCommand.CONST32:
          PushVar(Read32());
          break;
        case DeviceCommand.ILOAD:
          LoadIntVar();
          break;
        case DeviceCommand.ISTORE:
          SaveIntVar();
          break;
        case DeviceCommand.BLOAD:
          LoadBoolVar();
          break;
        case DeviceCommand.BSTORE:
          SaveBoolVar();
          break;
        case DeviceCommand.PLUS:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 + n2);
          break;
        case DeviceCommand.MINUS:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 - n2);
          break;
        case DeviceCommand.MULT:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 * n2);
          break;
        case DeviceCommand.DIV:
          n2 = PopVar();
          n1 = PopVar();
          // Integer division truncates toward zero, so 7/2 gives 3 and -7/2 gives -3; dividing by
          // zero throws, and Start catches and reports it.
          PushVar(n1 / n2);
          break;
        case DeviceCommand.MOD:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 % n2);
          break;
        case DeviceCommand.ABS:
          PushVar(Math.Abs(PopVar()));
          break;
        case DeviceCommand.NEG:
          PushVar(-PopVar());
          break;
        case DeviceCommand.AND:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 & n2);
          break;
        case DeviceCommand.OR:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 | n2);
          break;
        case DeviceCommand.XOR:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 ^ n2);
          break;
        case DeviceCommand.INV:
          PushVar(~PopVar());
          break;
        case DeviceCommand.INC:
          PushVar(PopVar() + 1);
          break;
        case DeviceCommand.DEC:
          PushVar(PopVar() - 1);
          break;
        case DeviceCommand.LSL:
          n2 = PopVar();
          n1 = PopVar();
          // C# uses only the low five bits of the shift count, and LSR on an int keeps the sign,
          // so -8 >> 1 gives -4.
          PushVar(n1 << n2);
          break;
        case DeviceCommand.LSR:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 >> n2);
          break;
        case DeviceCommand.IFEQ:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 == n2 ? TRUE : FALSE);
          break;
        case DeviceCommand.IFNE:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 != n2 ? TRUE : FALSE);
          break;
        case DeviceCommand.IFGT:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 > n2 ? TRUE : FALSE);
          break;
        case DeviceCommand.IFGTE:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 >= n2 ? TRUE : FALSE);
          break;
        case DeviceCommand.IFLT:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 < n2 ? TRUE : FALSE);
          break;
        case DeviceCommand.IFLTE:
          n2 = PopVar();
          n1 = PopVar();
          PushVar(n1 <= n2 ? TRUE : FALSE);
          break;
        case DeviceCommand.JUMPIFTRUE:
          // The target address is on top and the condition beneath it; any non-zero condition
          // counts as true.
          n = PopVar();
          if (PopVar() != FALSE) Pointer = n;
          break;
        case DeviceCommand.JUMPIFFALSE:
          n = PopVar();
          if (PopVar() == FALSE) Pointer = n;
          break;
        case DeviceCommand.JUMP:
          Pointer = PopVar();
          break;
        case DeviceCommand.CALL:
          n = PopVar();
          // Pointer already points past the CALL byte, so RETURN resumes at the next command.
          PushCall(Pointer);
          Pointer = n;
          break;
        case DeviceCommand.RETURN:
          Pointer = PopCall();
          break;
        case DeviceCommand.WAITTIME:
          delay = PopVar();
          // Blocks the interpreter thread for that many milliseconds; Abort takes effect only
          // after the sleep ends.
          System.Threading.Thread.Sleep(delay);
          break;
        case DeviceCommand.PRINTSTRING:
          // A length byte is followed by that many bytes, each taken as a character code from 0 to
          // 255, so a string has at most 255 characters.
          n = Read8();
          var sb = new StringBuilder();
          for (var i = 0; i < n; i++) {
            sb.Append((char)Read8());
          }
          // The text goes in as an argument rather than as the format, so braces in it are printed
          // literally.
          Console.Write("{0}", sb.ToString());
          break;
        case DeviceCommand.PRINTVAL:
          Console.Write("{0}", PopVar());
          break;
        case DeviceCommand.PRINTBOOL:
          Console.Write("{0}", PopVar() != 0 ? "True" : "False");
          break;
        case DeviceCommand.BOOL:
          // Turns any non-zero value into TRUE (-1).
          PushVar(PopVar() == 0 ? FALSE : TRUE);
          break;
        case DeviceCommand.SETCONF:
          // Three operands are popped, top first; the call is only echoed, and the simulator keeps
          // no state for it.
          n4 = PopVar();
          n3 = PopVar();
          n2 = PopVar();
          Console.WriteCommand(string.Format("Calling: SetConfig({0}, {1}, {2})\r\n", CompilerHelper.ActiveConstantsList.ConfigList.GetKey(n2), n3, n4));
          break;
        case DeviceCommand.GETCONF:
          n3 = PopVar();
          n2 = PopVar();
          Console.WriteCommand(string.Format("Calling: GetConfig({0}, {1})...", CompilerHelper.ActiveConstantsList.ConfigList.GetKey(n2), n3));
          // The default is the last value given for this pair, or 0.
          n4 = Console.GetUserValue(string.Format("GetConfig({0}, {1}):", CompilerHelper.ActiveConstantsList.ConfigList.GetKey(n2), n3), GetConfigDefault(n2, n3));
          // When int.MinValue comes back, nothing is pushed and the abort flag is set, so Start
          // stops after this command.
          if(n4==int.MinValue) {
            Abort();
          }
          else {
            Console.WriteCommand(string.Format("returned {0}.\r\n", n4));
            SetConfigDefault(n2, n3, n4);
            PushVar(n4);
          }
          break;
        case DeviceCommand.SETCMD:
          n4 = PopVar();
          n3 = PopVar();
          n2 = PopVar();
          Console.WriteCommand(string.Format("Calling: SetCommand({0}, {1}, {2})\r\n", CompilerHelper.ActiveConstantsList.CommandsList.GetKey(n2), n3, n4));
          break;
        case DeviceCommand.GETVAL:
          n3 = PopVar();
          n2 = PopVar();
          Console.WriteCommand(string.Format("Calling: GetValue({0}, {1})...", CompilerHelper.ActiveConstantsList.ValuesList.GetKey(n2), n3));
          n4 = Console.GetUserValue(string.Format("GetValue({0}, {1}):",CompilerHelper.ActiveConstantsList.ValuesList.GetKey(n2), n3), GetValueDefault(n2, n3));
          if(n4==int.MinValue) {
            Abort();
          }
          else {
            Console.WriteCommand(string.Format("returned {0}.\r\n", n4));
            SetValueDefault(n2, n3, n4);
            PushVar(n4);
          }
          break;
        case DeviceCommand.GETTIMCNT:
          n5 = PopVar();
          // Programs number timers 1 to 4, while the list holds them at 0 to 3.
          if (n5 < 1 || n5 > Timers.Count) throw new Exception(string.Format("Invalid timer index {0}, command '{1}' at offset {2}.", n5, cmd.ToString(), Pointer - 1));
          lock (timersLock) {
            PushVar(Timers[n5 - 1].TimerCount);
          }
          break;
        case DeviceCommand.SETTIMCNT:
          n6 = PopVar();
          n5 = PopVar();
          if (n5 < 1 || n5 > Timers.Count) throw new Exception(string.Format("Invalid timer index {0}, command '{1}' at offset {2}.", n5, cmd.ToString(), Pointer - 1));
          lock (timersLock) {
            Timers[n5 - 1].TimerCount = n6;
            // Setting a count also makes the timer count down.
            Timers[n5 - 1].IsCountDown = true;
          }
          break;
        case DeviceCommand.SETTIMSTOP:
          n7 = PopVar();
          n5 = PopVar();
          if (n5 < 1 || n5 > Timers.Count) throw new Exception(string.Format("Invalid timer index {0}, command '{1}' at offset {2}.", n5, cmd.ToString(), Pointer - 1));
          lock (timersLock) {
            // Zero restarts the countdown and any other value stops it; GETTIMSTOP reports 1 for
            // stopped and 0 for counting.
            Timers[n5 - 1].IsCountDown = (n7 == 0);
          }
          break;
        case DeviceCommand.GETTIMSTOP:
          n5 = PopVar();
          if (n5 < 1 || n5 > Timers.Count) throw new Exception(string.Format("Invalid timer index {0}, command '{1}' at offset {2}.", n5, cmd.ToString(), Pointer - 1));
          lock (timersLock) {
            PushVar(Timers[n5 - 1].IsCountDown ? 0 : 1);
          }
          break;
        case DeviceCommand.SQRT:
          // Value is multiplied by 1000
          n1 = PopVar();
          // sqrt(2) = 1.41421… rounds to 1.414, which is pushed as 1414.
          PushVar((int)(1000 * Math.Round(Math.Sqrt(n1), 3)));
          break;
        case DeviceCommand.SIN:
          // Degrees value is multipled by 1000
          rad = Math.PI * PopVar() / 180D;
          PushVar((int)(1000 * Math.Round(Math.Sin(rad), 3)));
          break;
        case DeviceCommand.COS:
          // Degrees value is multipled by 1000
          rad = Math.PI * PopVar() / 180D;
          // As with SIN, 60 degrees gives 0.5 after rounding, which is pushed as 500.
          PushVar((int)(1000 * Math.Round(Math.Cos(rad), 3)));
          break;
        case DeviceCommand.ATAN:
          // Degrees are multipled by 10
          // Value is multiplied by 1000
          PushVar((int)(1800 * Math.Atan(PopVar() / 1000D) / Math.PI));
          break;
        default:
          // No operand has been read here, so Pointer - 1 is the offset of the unknown command
          // byte.
          throw new Exception(string.Format("Invalid command '{0}' at offset {1}.", cmd.ToString(), Pointer-1));
      }

    }

    /// <summary>
    /// Set by Abort from another thread and checked only after each command completes, so a
    /// blocking command such as WAITTIME or a prompt finishes first.
    /// </summary>
    bool IsAborted = false;
    public void Abort() {
      IsAborted = true;
    }

    public void Start() {
      Console.WriteNote("Program started.\n");

      // The timer worker runs only while Start does, because it is cancelled in the finally block.
      System.ComponentModel.BackgroundWorker workerTimer = new System.ComponentModel.BackgroundWorker();
      workerTimer.WorkerSupportsCancellation = true;
      workerTimer.DoWork += new System.ComponentModel.DoWorkEventHandler(workerTimer_DoWork);
      workerTimer.RunWorkerAsync();

      IsRunning = true;
      try {
        // Only Pointer is reset; the variables, stacks, timers and remembered defaults keep their
        // values from any earlier run.
        Pointer = 0;
        while (true) {
          var cmd = ReadCommand();
          if (cmd == DeviceCommand.ENDPROG) {
            break;
          }
          else {
            ExecuteCommand(cmd);
            if(IsAborted) {
              Console.WriteError("Program aborted by user.");
              // Returning here skips the stack checks, but the finally block still clears
              // IsRunning and stops the timers.
              return;
            }
          }
        }
        // Both stacks should be empty at ENDPROG; leftovers are reported as warnings without
        // failing the run.
        if (VarStack.Count > 0) Console.WriteWarning("Warning: VarStack contains {0} elements, it should be empty.\n", VarStack.Count);
        if (CallStack.Count > 0) Console.WriteWarning("Warning: CallStack contains {0} elements, it should be empty.\n", CallStack.Count);
        Console.WriteNote("Program terminated successfully.\n");
      }
      catch (Exception ex) {
        // Pointer - 1 is the offset of the last byte read, which follows any operands the failing
        // command consumed.
        Console.WriteError("Error at offset {0}:" + ex.Message + "\n", Pointer - 1);
      }
      finally {
        IsRunning = false;
        workerTimer.CancelAsync();
      }
    }

    void workerTimer_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e) {
      var worker = (System.ComponentModel.BackgroundWorker)sender;
      // Tick at 1ms intervals
      while (!worker.CancellationPending) {
        // Holding the lock keeps a timer from being decremented while the program is reading or
        // setting it.
        lock (timersLock) {
          foreach (var t in Timers) {
            if (t.IsCountDown) {
              // Counts stop at 0 and never go negative; each pass sleeps at least 1 ms, so a count
              // falls by at most about one per millisecond.
              if (t.TimerCount > 0) t.TimerCount--;
            }
          }
        }
        System.Threading.Thread.Sleep(1);
      }
    }

    /// <summary>
    /// Shared by the interpreter thread and the timer worker for every access to the timers.
    /// </summary>
    private object timersLock = "Microbasic Simulator Timers Lock";
    private List<MicroBasicTimer> _timers;
    public List<MicroBasicTimer> Timers {
      get {
        // Created on first use with exactly four timers, which matches the index check of 1 to 4
        // in the timer commands.
        if(_timers==null) {
          _timers=new List<MicroBasicTimer>(4);
          _timers.Add(new MicroBasicTimer());
          _timers.Add(new MicroBasicTimer());
          _timers.Add(new MicroBasicTimer());
          _timers.Add(new MicroBasicTimer());
        }
        return _timers;
      }
    }
  }

  /// <summary>
  /// A timer holds a count and a flag that says whether the count is falling; the simulator keeps
  /// them consistent under its timersLock.
  /// </summary>
  public class MicroBasicTimer {
    private int _timerCount = 0;
    public int TimerCount {
      get { return _timerCount; }
      set { _timerCount = value; }
    }

    private bool _isCountDown=false;
    public bool IsCountDown {
      get { return _isCountDown; }
      set { _isCountDown = value; }
    }
  }
}
