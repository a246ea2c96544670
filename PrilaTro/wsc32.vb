' Binds the program to the native WSC32.DLL serial library through Declare statements and supplies
' the numeric codes its calls take and return. Ports, baud rates, parity and stop bits are passed
' as small index codes rather than raw values, line status uses bit flags, and failures come back
' as negative integers. Every declared function takes and returns a 32-bit Integer, so the Short
' constants widen when passed. Because the members sit in a Module, any code in the project can
' call them without a qualifier.
Option Strict Off
Option Explicit On

Module wsc32

    ''' <summary>
    ''' Port identifiers are zero-based: COMn is n - 1, so COM1 is 0 and COM16 is 15. Pass these
    ''' values as the Port argument, not the number in the port name.
    ''' </summary>
    Public Const COM1 As Short = 0
    Public Const COM2 As Short = 1
    Public Const COM3 As Short = 2
    Public Const COM4 As Short = 3
    Public Const COM5 As Short = 4
    Public Const COM6 As Short = 5
    Public Const COM7 As Short = 6
    Public Const COM8 As Short = 7
    Public Const COM9 As Short = 8
    Public Const COM10 As Short = 9
    Public Const COM11 As Short = 10
    Public Const COM12 As Short = 11
    Public Const COM13 As Short = 12
    Public Const COM14 As Short = 13
    Public Const COM15 As Short = 14
    Public Const COM16 As Short = 15
    ''' <summary>
    ''' Parity settings are selectors from 0 to 4, not bit counts.
    ''' </summary>
    Public Const WSC_NoParity As Short = 0
    Public Const WSC_OddParity As Short = 1
    Public Const WSC_EvenParity As Short = 2
    Public Const WSC_MarkParity As Short = 3
    Public Const WSC_SpaceParity As Short = 4
    ''' <summary>
    ''' Stop-bit settings are codes too. Code 1 means 1.5 stop bits and code 2 means two, so a value
    ''' of 1 never means one stop bit.
    ''' </summary>
    Public Const WSC_OneStopBit As Short = 0
    Public Const WSC_One5StopBit As Short = 1
    Public Const WSC_TwoStopBits As Short = 2
    ''' <summary>
    ''' Unlike the other groups, the word-length constants equal the real number of data bits, 5
    ''' through 8.
    ''' </summary>
    Public Const WSC_WordLength5 As Short = 5
    Public Const WSC_WordLength6 As Short = 6
    Public Const WSC_WordLength7 As Short = 7
    Public Const WSC_WordLength8 As Short = 8
    ''' <summary>
    ''' Baud constants are indexes 0 to 9 for the BaudCode argument of SioBaud, not bit rates. For
    ''' example, 9600 baud is passed as 5, and passing 9600 itself falls outside every listed code.
    ''' </summary>
    Public Const WSC_Baud110 As Short = 0
    Public Const WSC_Baud300 As Short = 1
    Public Const WSC_Baud1200 As Short = 2
    Public Const WSC_Baud2400 As Short = 3
    Public Const WSC_Baud4800 As Short = 4
    Public Const WSC_Baud9600 As Short = 5
    Public Const WSC_Baud19200 As Short = 6
    Public Const WSC_Baud38400 As Short = 7
    Public Const WSC_Baud57600 As Short = 8
    Public Const WSC_Baud115200 As Short = 9
    ''' <summary>
    ''' Line-status values are single-bit flags, so several can be combined with Or into one mask.
    ''' For example, WSC_RXOVER Or WSC_PARITY gives &amp;H5, and WSC_TXFULL at &amp;H100 sits apart
    ''' from the low receive-error bits.
    ''' </summary>
    Public Const WSC_RXOVER As Integer = &H1
    Public Const WSC_OVERRUN As Integer = &H2
    Public Const WSC_PARITY As Integer = &H4
    Public Const WSC_FRAME As Integer = &H8
    Public Const WSC_BREAK As Integer = &H10
    Public Const WSC_TXFULL As Integer = &H100
    ''' <summary>
    ''' WSC_CANCEL_BREAK and WSC_CLEAR_LINE are both 67, so the two cannot be told apart by value
    ''' alone.
    ''' </summary>
    Public Const WSC_ASSERT_BREAK As Short = 65
    Public Const WSC_CANCEL_BREAK As Short = 67
    Public Const WSC_DETECT_BREAK As Short = 68
    Public Const WSC_SET_LINE As Short = 83
    Public Const WSC_CLEAR_LINE As Short = 67
    Public Const WSC_READ_LINE As Short = 82
    ''' <summary>
    ''' Every error constant is negative, spanning -1 to -13 and -100 to -108, so none collides with
    ''' a zero or positive result.
    ''' </summary>
    Public Const IE_BADID As Short = -1
    Public Const IE_OPEN As Short = -2
    Public Const IE_NOPEN As Short = -3
    Public Const IE_MEMORY As Short = -4
    Public Const IE_DEFAULT As Short = -5
    Public Const IE_HARDWARE As Short = -10
    Public Const IE_BYTESIZE As Short = -11
    Public Const IE_BAUDRATE As Short = -12
    Public Const WSC_IO_ERROR As Short = -13
    ''' <summary>
    ''' WSC_NO_DATA and WSC_BUSY share -100, so a result of -100 alone does not say which one
    ''' occurred.
    ''' </summary>
    Public Const WSC_NO_DATA As Short = -100
    Public Const WSC_BUSY As Short = -100
    Public Const WSC_RANGE As Short = -101
    Public Const WSC_ABORTED As Short = -102
    Public Const WSC_WIN32ERR As Short = -103
    Public Const WSC_EXPIRED As Short = -104
    Public Const WSC_BUFFERS As Short = -105
    Public Const WSC_THREAD As Short = -106
    Public Const WSC_TIMEOUT As Short = -107
    Public Const WSC_KEYCODE As Short = -108
    ''' <summary>
    ''' The flow codes overlap with the SioInfo codes and the line commands: 72, 83 and 66 each
    ''' appear in more than one group. Each constant therefore belongs only with the function named
    ''' in its trailing note.
    ''' </summary>
    Public Const WSC_HARDWARE_FLOW_CONTROL As Short = 72 ' See SioFlow function
    Public Const WSC_SOFTWARE_FLOW_CONTROL As Short = 83 ' See SioFlow function
    Public Const WSC_NO_FLOW_CONTROL As Short = 78 ' See SioFlow function
    Public Const WSC_WAIT_ON_PUTS As Short = 87 ' See SioFlow function
    Public Const WSC_SET_BURST As Short = 66 ' See SioFlow function
    Public Const WSC_GET_HANDLE As Short = 72 ' See SioInfo function
    Public Const WSC_SIGNAL As Short = 83 ' See SioInfo function
    Public Const WSC_IO_PENDING As Short = 2 ' See SioInfo function
    Public Const WSC_IO_COMPLETE As Short = 3 ' See SioInfo function
    Public Const WSC_GET_VERSION As Short = 86 ' See SioInfo function
    Public Const WSC_GET_BUILD As Short = 66 ' See SioInfo function
    '----- SPECIAL DECLARE STATEMENTS FOR THIS FILE -----
    Declare Function SioBaud Lib "WSC32.DLL" (ByVal Port As Integer, ByVal BaudCode As Integer) As Integer
    Declare Function SioBrkSig Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Cmd As Integer) As Integer
    Declare Function SioCTS Lib "WSC32.DLL" (ByVal Port As Integer) As Integer
    Declare Function SioDCD Lib "WSC32.DLL" (ByVal Port As Integer) As Integer
    Declare Function SioDone Lib "WSC32.DLL" (ByVal Port As Integer) As Integer
    Declare Function SioDSR Lib "WSC32.DLL" (ByVal Port As Integer) As Integer
    Declare Function SioDTR Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Cmd As Integer) As Integer
    Declare Function SioEvent Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Mask As Integer) As Integer
    Declare Function SioEventChar Lib "WSC32.DLL" (ByVal Port As Integer, ByVal EvtChar As Integer, ByVal Timeout As Integer) As Integer
    Declare Function SioEventWait Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Mask As Integer, ByVal Timeout As Integer) As Integer
    Declare Function SioFlow Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Code As Integer) As Integer
    ''' <summary>
    ''' The result is an Integer rather than a Char, which leaves room for negative codes such as
    ''' WSC_NO_DATA alongside byte values.
    ''' </summary>
    Declare Function SioGetc Lib "WSC32.DLL" (ByVal Port As Integer) As Integer
    ''' <summary>
    ''' Unlike SioGets and SioPuts, this takes its buffer ByRef and has no Port argument.
    ''' </summary>
    Declare Function SioGetReg Lib "WSC32.DLL" (ByRef Buffer As String, ByVal StringSize As Integer) As Integer
    ''' <summary>
    ''' The buffer is passed ByVal together with a separate StringSize. The caller must supply a
    ''' string already at least that long, or the native side is told it has more room than the
    ''' string holds.
    ''' </summary>
    Declare Function SioGets Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Buffer As String, ByVal StringSize As Integer) As Integer
    Declare Function SioInfo Lib "WSC32.DLL" (ByVal Cmd As Integer) As Integer
    Declare Function SioKeyCode Lib "WSC32.DLL" (ByVal KeyCode As Integer) As Integer
    Declare Function SioMessage Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Handle As Integer, ByVal MsgCode As Integer, ByVal Mask As Integer) As Integer
    Declare Function SioParms Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Code1 As Integer, ByVal Code2 As Integer, ByVal Code3 As Integer) As Integer
    Declare Function SioPutc Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Character As Integer) As Integer
    ''' <summary>
    ''' Size must not exceed the length of Buffer, since the two are passed separately and nothing
    ''' here checks them against each other.
    ''' </summary>
    Declare Function SioPuts Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Buffer As String, ByVal Size As Integer) As Integer
    Declare Function SioRead Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Reg As Integer) As Integer
    ''' <summary>
    ''' Receive and transmit queue sizes are set separately for each port.
    ''' </summary>
    Declare Function SioReset Lib "WSC32.DLL" (ByVal Port As Integer, ByVal RxQueSize As Integer, ByVal TxQueSize As Integer) As Integer
    Declare Function SioRI Lib "WSC32.DLL" (ByVal Port As Integer) As Integer
    Declare Function SioRTS Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Cmd As Integer) As Integer
    Declare Function SioRxClear Lib "WSC32.DLL" (ByVal Port As Integer) As Integer
    Declare Function SioRxQue Lib "WSC32.DLL" (ByVal Port As Integer) As Integer
    Declare Function SioSetInteger Lib "WSC32.DLL" (ByVal Port As Integer, ByVal ParmName As Integer, ByVal ParmValue As Integer) As Integer
    Declare Function SioStatus Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Mask As Integer) As Integer
    ''' <summary>
    ''' Takes no Port argument, so its result is not tied to any one port.
    ''' </summary>
    Declare Function SioTimer Lib "WSC32.DLL" () As Integer
    Declare Function SioTxClear Lib "WSC32.DLL" (ByVal Port As Integer) As Integer
    Declare Function SioTxQue Lib "WSC32.DLL" (ByVal Port As Integer) As Integer
    Declare Function SioUnGetc Lib "WSC32.DLL" (ByVal Port As Integer, ByVal Character As Integer) As Integer
    ''' <summary>
    ''' This follows the same rule as SioGets: the string passed in must already be at least Size
    ''' characters long.
    ''' </summary>
    Declare Function SioWinError Lib "WSC32.DLL" (ByVal Buffer As String, ByVal Size As Integer) As Integer
    ''' <summary>
    ''' SioByteToShort and SioShortToByte take their string ByRef, so the native call may rewrite
    ''' the caller's variable.
    ''' </summary>
    Declare Function SioByteToShort Lib "WSC32.DLL" (ByRef Buffer As String) As Integer
    Declare Function SioShortToByte Lib "WSC32.DLL" (ByRef Buffer As String) As Integer
End Module
