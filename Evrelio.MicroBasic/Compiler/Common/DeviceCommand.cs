/*
 * Numbers the instructions of a stack-based bytecode: each member's integer value is its opcode.
 * Most members carry a DeviceCommandAttribute with a display name and a hint on how the
 * instruction uses the stack. Only None and ENDPROG have explicit values, and each later member is
 * one more than the one before.
 */
namespace Evrelio.MicroBasic.Compiler.Common
{
    public enum DeviceCommand
    {
        #region Constants


        /// <summary>
        /// Set to -1, outside the opcode range, so it cannot be confused with ENDPROG at 0.
        /// </summary>
        None = -1,

        /// <summary>
        /// Values are implicit, so inserting, removing or reordering a member shifts every opcode
        /// after it. Counting from ENDPROG = 0, BOOL is 47 and ATAN is 63.
        /// </summary>
        [DeviceCommandAttribute("ENDPROG", "Exits interpreter permanently")]
        ENDPROG = 0,
        [DeviceCommandAttribute("CONST0", "push 0 in stack")]
        CONST0,
        /// <summary>
        /// The CONST opcodes read their value from the bytes after the opcode, so the width sets
        /// the code size: CONST8 takes 2 bytes in all, CONST16 takes 3 and CONST32 takes 5.
        /// </summary>
        [DeviceCommandAttribute("CONST8", "push signed value of next byte to stack")]
        CONST8,
        [DeviceCommandAttribute("CONST16", "push signed value of next 2 bytes (LS,MS) to stack")]
        CONST16,
        [DeviceCommandAttribute("CONST32", "push signed value of next 4 bytes (LS ….MS)  to stack")]
        CONST32,
        [DeviceCommandAttribute("ILOAD", "pop address, push to stack the content of int var(address)")]
        ILOAD,
        [DeviceCommandAttribute("ISTORE", "pop address, pop value from stack and save at int var(address)")]
        ISTORE,
        [DeviceCommandAttribute("BLOAD", "pop address, push to stack the content of bool var(address)")]
        BLOAD,
        [DeviceCommandAttribute("BSTORE", "pop address, pop value from stack and save at bool var(address)")]
        BSTORE,
        /// <summary>
        /// Binary operators pop the second operand first, so operands are pushed left to right. For
        /// 7 - 2, 7 and then 2 are pushed; MINUS pops 2 as op2 and 7 as op1, then pushes 5.
        /// </summary>
        [DeviceCommandAttribute("PLUS", "pop op2, pop op1,  push op1 + op2")]
        PLUS,
        [DeviceCommandAttribute("MINUS", "pop op2, pop op1,  push op1 - op2")]
        MINUS,
        [DeviceCommandAttribute("MULT", "pop op2, pop op1,  push op1 * op2")]
        MULT,
        [DeviceCommandAttribute("DIV", "pop op2, pop op1,  push op1 / op2")]
        DIV,
        [DeviceCommandAttribute("MOD", "pop op2, pop op1,  push op1 % op2")]
        MOD,
        [DeviceCommandAttribute("ABS", "pop op1,  push abs(op1)")]
        ABS,
        [DeviceCommandAttribute("NEG", "pop op1,  push -op1")]
        NEG,
        [DeviceCommandAttribute("AND", "pop op2, pop op1,  push op1 & op2")]
        AND,
        [DeviceCommandAttribute("OR", "pop op2, pop op1,  push op1 | op2")]
        OR,
        [DeviceCommandAttribute("XOR", "pop op2, pop op1,  push op1 ^ op2")]
        XOR,
        [DeviceCommandAttribute("INV", "pop op1,  push ~op1")]
        INV,
        [DeviceCommandAttribute("INC", "pop op1,  push op1++")]
        INC,
        [DeviceCommandAttribute("DEC", "pop op1,  push op1--")]
        DEC,
        [DeviceCommandAttribute("LSL", "pop op2, pop op1,  push op1 << op2")]
        LSL,
        [DeviceCommandAttribute("LSR", "pop op2, pop op1,  push op1 >> op2")]
        LSR,
        [DeviceCommandAttribute("IFEQ", "pop op2, pop op1,  if ((op1 - op2) == 0) push 1, else push 0")]
        IFEQ,
        [DeviceCommandAttribute("IFNE", "pop op2, pop op1,  if ((op1 - op2 != 0) push 1, else push 0")]
        IFNE,
        [DeviceCommandAttribute("IFGT", "pop op2, pop op1,  if ((op1 - op2) > 0) push 1, else push 0")]
        IFGT,
        [DeviceCommandAttribute("IFGTE", "pop op2, pop op1,  if ((op1 - op2) >= 0) push 1, else push 0")]
        IFGTE,
        [DeviceCommandAttribute("IFLT", "pop op2, pop op1,  if ((op1 - op2) < 0) push 1, else push 0")]
        IFLT,
        [DeviceCommandAttribute("IFLTE", "pop op2, pop op1,  if ((op1 - op2) <= 0) push 1, else push 0")]
        IFLTE,
        /// <summary>
        /// The jump address is popped before the test result, so the comparison result is pushed
        /// first and the target address last.
        /// </summary>
        [DeviceCommandAttribute("JUMPIFTRUE", "pop jumpaddress, pop testresult,  jump to jumpaddress if testresule != 0")]
        JUMPIFTRUE,
        [DeviceCommandAttribute("JUMPIFFALSE", "pop jumpaddress, pop testresult,  jump to jumpaddress if testresule != 0")]
        JUMPIFFALSE,
        [DeviceCommandAttribute("JUMP", "pop jumpaddress, jump to jumpaddress")]
        JUMP,
        [DeviceCommandAttribute("CALL", "pop jumpaddress, push reurtunaddress to callstack")]
        CALL,
        [DeviceCommandAttribute("RETURN", "pop return address from callstack")]
        RETURN,
        [DeviceCommandAttribute("WAITTIME", "pop, store to timer variable, exit program with resum flag = 1")]
        WAITTIME,
        [DeviceCommandAttribute("PRINTSTRING", "print n bytes that follow print token.")]
        PRINTSTRING,
        [DeviceCommandAttribute("PRINTVAL", "pop, print integer value")]
        PRINTVAL,
        [DeviceCommandAttribute("PRINTBOOL", "pop, print boolean value")]
        PRINTBOOL,
        /// <summary>
        /// These four take their parameter number from the byte after the opcode, not from the
        /// stack, matching the (constant, index, value) calls on IInterpreterConsole.
        /// </summary>
        [DeviceCommandAttribute("SETCONF", "pop value, pop index, fetch next byte as paramnum call config function (paramnum,index, value)")]
        SETCONF,
        [DeviceCommandAttribute("GETCONF", "pop index, fetch next byte as paramnum call config function (paramnum,index), push result")]
        GETCONF,
        [DeviceCommandAttribute("SETCMD", "pop value, pop index, fetch next byte as paramnum call config function (paramnum,index, value(s))")]
        SETCMD,
        [DeviceCommandAttribute("GETVAL", "pop index, fetch next byte as paramnum call config function (paramnum,index), push result")]
        GETVAL,
        [DeviceCommandAttribute("GETTIMCNT", "pop index, push timer(index) value")]
        GETTIMCNT,
        [DeviceCommandAttribute("SETTIMCNT", "pop value, pop index, load value in timer(index)")]
        SETTIMCNT,
        [DeviceCommandAttribute("SETTIMSTOP", "pop stop/start value, pop index, load stop/start in timerss(index)")]
        SETTIMSTOP,
        [DeviceCommandAttribute("GETTIMSTOP", "pop index, push timerss(index) state")]
        GETTIMSTOP,
        [DeviceCommandAttribute("BOOL", "pop value then push 0 if the value is 0, -1 otherwise")]
        BOOL,

        /// <summary>
        /// The CAN members have no DeviceCommandAttribute, so DeviceCommandAttribute.GetAttribute
        /// returns their member name with an empty hint.
        /// </summary>
        IsCANNodeAlive, //48
        SetCANCommand,
        SetCANConfig,
        FetchCANConfig,
        IsCANConfigReady,
        ReadCANConfig,
        FetchCANValue,
        IsCANValueReady,
        ReadCANValue,
        ScanCANValue,
        IsScannedCANReady,
        ReadScannedCANValue,

        /// <summary>
        /// These follow the twelve CAN members (48 to 59), so SQRT is 60.
        /// </summary>
        [DeviceCommandAttribute("SQRT", "pop op1,  push SQRT(op1)")]
        SQRT,
        [DeviceCommandAttribute("SIN", "pop op1,  push SIN(op1)")]
        SIN,
        [DeviceCommandAttribute("COS", "pop op1,  push COS(op1)")]
        COS,
        [DeviceCommandAttribute("ATAN", "pop op1,  push ATAN(op1)")]
        ATAN
        #endregion
    }
}
