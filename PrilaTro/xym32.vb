' Declares the native XYM32.DLL transfer functions and the codes used with them. Error codes are
' negative, from -300 to -320, a range separate from the serial module's codes, while zero means
' idle or no error. Parameters are chosen by number: 0 to 15 are read-only values read through
' xyGetParameter, and 52 and above are read-write, set through xySetParameter with an Integer or
' xySetString with text. The module's members need no qualifier to call.
Option Strict Off
Option Explicit On

Module xym32

    ''' <summary>
    ''' XY_IDLE and XY_NO_ERROR are both 0, so a zero result is only meaningful together with the
    ''' query that produced it.
    ''' </summary>
    Public Const XY_IDLE As Short = 0
    Public Const XY_NO_ERROR As Short = 0
    Public Const XY_UNKNOWN_ERROR As Short = -300
    Public Const XY_ALREADY_ACTIVE_ERROR As Short = -301
    Public Const XY_CANNOT_OPEN_ERROR As Short = -302
    Public Const XY_EMPTY_FILE_ERROR As Short = -303
    Public Const XY_NO_STARTUP_CHAR_ERROR As Short = -304
    Public Const XY_NOT_NCG_ERROR As Short = -305
    Public Const XY_DISK_READ_ERROR As Short = -306
    Public Const XY_NO_EOT_ACK_ERROR As Short = -307
    Public Const XY_INTERNAL_ERROR As Short = -308
    Public Const XY_CANCELLED_ERROR As Short = -309
    Public Const XY_OUT_OF_SYNC_ERROR As Short = -310
    Public Const XY_RETRIES_ERROR As Short = -311
    Public Const XY_BAD_PACKET_NBR_ERROR As Short = -312
    Public Const XY_TIMED_OUT_ERROR As Short = -313
    Public Const XY_NO_SUCH_FILE_ERROR As Short = -314
    Public Const XY_NOT_ACTIVE_ERROR As Short = -315
    Public Const XY_PORT_RANGE_ERROR As Short = -316
    Public Const XY_DISK_WRITE_ERROR As Short = -317
    Public Const XY_ABORTED_ERROR As Short = -318
    Public Const XY_MEMORY_ERROR As Short = -319
    Public Const XY_SHORT_PACKET As Short = -320
    ''' <summary>
    ''' Read-only parameter numbers run from 0 to 15 with no gaps, ending with XY_GET_SHORT_PACKETS
    ''' at 14 and XY_GET_PACKETS_ACKED at 15.
    ''' </summary>
    Public Const XY_GET_ERROR_CODE As Short = 0 ' Read-only parameters
    Public Const XY_GET_ERROR_STATE As Short = 1
    Public Const XY_GET_PACKET As Short = 2
    Public Const XY_GET_STATE As Short = 3
    Public Const XY_GET_FILE_SIZE As Short = 4
    Public Const XY_GET_NBR_NAKS As Short = 5
    Public Const XY_GET_DEBUG As Short = 6
    Public Const XY_GET_LAST_GET As Short = 7
    Public Const XY_GET_LAST_PUT As Short = 8
    Public Const XY_GET_GET_COUNT As Short = 9
    Public Const XY_GET_PUT_COUNT As Short = 10
    Public Const XY_GET_DRVER_COUNT As Short = 11
    Public Const XY_GET_VERSION As Short = 12
    Public Const XY_GET_BUILD As Short = 13
    Public Const XY_GET_SHORT_PACKETS As Short = 14
    Public Const XY_GET_PACKETS_ACKED As Short = 15
    ''' <summary>
    ''' Read-write numbers start at 52 and skip 56, 57 and 59, so they cannot be looped over as one
    ''' contiguous range.
    ''' </summary>
    Public Const XY_SET_NAK_RATE As Short = 52 ' Read+Write parameters
    Public Const XY_SET_EOF_CHAR As Short = 53
    Public Const XY_SET_STARTUP_WAIT As Short = 54
    Public Const XY_SET_ONE_SECOND As Short = 55
    Public Const XY_SET_FILES_DIR As Short = 58
    Public Const XY_SET_TIMEOUT_WAIT As Short = 60
    Public Const XY_SET_LOG_FILE As Short = 61
    '----- SPECIAL DECLARE STATEMENTS FOR THIS FILE -----
    Declare Function xyAbort Lib "XYM32.DLL" (ByVal Port As Integer) As Integer
    ''' <summary>
    ''' This takes a First and a Last value instead of a single port, unlike the per-port calls
    ''' below.
    ''' </summary>
    Declare Function xyAcquire Lib "XYM32.DLL" (ByVal First As Integer, ByVal Last As Integer) As Integer
    Declare Function xyDebug Lib "XYM32.DLL" (ByVal Port As Integer) As Integer
    Declare Function xyDriver Lib "XYM32.DLL" (ByVal Port As Integer) As Integer
    ''' <summary>
    ''' Text is passed ByRef with a Size, so the caller should pass a string already long enough to
    ''' hold Size characters.
    ''' </summary>
    Declare Function xyGetFileName Lib "XYM32.DLL" (ByVal Port As Integer, ByRef Text As String, ByVal Size As Integer) As Integer
    Declare Function xyGetMessage Lib "XYM32.DLL" (ByVal Port As Integer, ByRef Text As String, ByVal Size As Integer) As Integer
    ''' <summary>
    ''' The result is an Integer, so a parameter value and a negative error code come back through
    ''' the same return.
    ''' </summary>
    Declare Function xyGetParameter Lib "XYM32.DLL" (ByVal Port As Integer, ByVal ParmName As Integer) As Integer
    Declare Function xySetParameter Lib "XYM32.DLL" (ByVal Port As Integer, ByVal ParmName As Integer, ByVal ParmValue As Integer) As Integer
    ''' <summary>
    ''' This takes no arguments, so it is not tied to any single port.
    ''' </summary>
    Declare Function xyRelease Lib "XYM32.DLL" () As Integer
    ''' <summary>
    ''' The buffer is passed ByRef, so the native call may replace the caller's string. NCRchar and
    ''' Batch are passed as plain Integers.
    ''' </summary>
    Declare Function xyStartRx Lib "XYM32.DLL" (ByVal Port As Integer, ByRef Buffer As String, ByVal NCRchar As Integer, ByVal Batch As Integer) As Integer
    Declare Function xyStartTx Lib "XYM32.DLL" (ByVal Port As Integer, ByRef Buffer As String, ByVal OneKflag As Integer, ByVal Batch As Integer) As Integer
    ''' <summary>
    ''' Text is ByRef here as well, unlike the Integer value taken by xySetParameter.
    ''' </summary>
    Declare Function xySetString Lib "XYM32.DLL" (ByVal Port As Integer, ByVal ParmName As Integer, ByRef Text As String) As Integer
End Module
