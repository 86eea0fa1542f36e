Imports System.Runtime.InteropServices
''' <summary>
''' Serial port communication class</summary>
''' <remarks>
''' Telsano Communication Management Class for Visual Basic, Version 3.8</remarks>
Public Class AwComm

#Region " Comm Object Constant "
    ''' <summary>
    ''' Bit masks for the value GetCommModemStatus returns; each property below tests one bit.
    ''' </summary>
    Private Const MS_CTS_ON As Integer = &H10
    Private Const MS_DSR_ON As Integer = &H20
    Private Const MS_RING_ON As Integer = &H40
    ''' <summary>
    ''' RLSD is the receive-line-signal-detect bit, which the CD property reports.
    ''' </summary>
    Private Const MS_RLSD_ON As Integer = &H80

    ''' <summary>
    ''' Function codes for EscapeCommFunction; the Dtr and Rts setters use SETDTR/CLRDTR and
    ''' SETRTS/CLRRTS.
    ''' </summary>
    Private Const SETXOFF As Integer = 1
    Private Const SETXON As Integer = 2
    Private Const SETRTS As Integer = 3
    Private Const CLRRTS As Integer = 4
    Private Const SETDTR As Integer = 5
    Private Const CLRDTR As Integer = 6

    Private Const SETBREAK As Integer = 8
    Private Const CLRBREAK As Integer = 9

    ''' <summary>
    ''' PurgeComm flags; OpenPort and the Clear methods use only the CLEAR flags, which discard
    ''' buffered data.
    ''' </summary>
    Private Const PURGE_TXABORT As Integer = &H1
    Private Const PURGE_RXABORT As Integer = &H2
    Private Const PURGE_TXCLEAR As Integer = &H4
    Private Const PURGE_RXCLEAR As Integer = &H8

    ''' <summary>
    ''' Or-ed together in OpenPort to open the port for both reading and writing.
    ''' </summary>
    Private Const GENERIC_READ As Integer = &H80000000
    Private Const GENERIC_WRITE As Integer = &H40000000
    Private Const OPEN_EXISTING As Integer = 3

    Private Const ONE_K As Integer = 1024
    Private Const ONE_M As Integer = (1024 * ONE_K)
#End Region


#Region " Comm Object Structure"
    ''' <summary>
    ''' Passed by reference to SetCommState, so field order and sizes must follow the Win32 DCB
    ''' layout. fBitFields packs all of the DCB's one- and two-bit flags into one Integer.
    ''' </summary>
    Private Structure DCB
        Dim DCBlength As Integer
        Dim BaudRate As Integer
        Dim fBitFields As Integer
        Dim wReserved As Short
        Dim XonLim As Short
        Dim XoffLim As Short
        Dim ByteSize As Byte
        Dim Parity As Byte
        Dim StopBits As Byte
        Dim XonChar As Byte
        Dim XoffChar As Byte
        Dim ErrorChar As Byte
        Dim EofChar As Byte
        Dim EvtChar As Byte
        Dim wReserved1 As Short
    End Structure

    ''' <summary>
    ''' All values are in milliseconds. A total limit is multiplier times byte count plus
    ''' constant.
    ''' </summary>
    Private Structure COMMTIMEOUTS
        Dim ReadIntervalTimeout As Integer
        Dim ReadTotalTimeoutMultiplier As Integer
        Dim ReadTotalTimeoutConstant As Integer
        Dim WriteTotalTimeoutMultiplier As Integer
        Dim WriteTotalTimeoutConstant As Integer
    End Structure

    ''' <summary>
    ''' Filled by ClearCommError. cbInQue counts received bytes not yet read, and cbOutQue
    ''' counts bytes still waiting to be sent.
    ''' </summary>
    Private Structure COMSTAT
        Dim fBitFields As Integer
        Dim cbInQue As Integer
        Dim cbOutQue As Integer
    End Structure


    Private Structure COMMPROP
        Dim wPacketLength As Integer
        Dim wPacketVersion As Integer
        Dim dwServiceMask As Integer
        Dim dwReserved1 As Integer
        Dim dwMaxTxQueue As Integer
        Dim dwMaxRxQueue As Integer
        Dim dwMaxBaud As Integer
        Dim dwProvSubType As Integer
        Dim dwProvCapabilities As Integer
        Dim dwSettableParams As Integer
        Dim dwSettableBaud As Integer
        Dim wSettableData As Integer
        Dim wSettableStopParity As Integer
        Dim dwCurrentTxQueue As Integer
        Dim dwCurrentRxQueue As Integer
        Dim dwProvSpec1 As Integer
        Dim dwProvSpec2 As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1)> _
        Dim wcProvChar As Short

    End Structure
#End Region

#Region " Function for Kernel32.dll "
    ''' <summary>
    ''' The ANSI entry point is used, so the port name is marshaled as an ANSI string. On
    ''' failure it returns INVALID_HANDLE_VALUE (-1).
    ''' </summary>
    Private Declare Function CreateFile Lib "kernel32.dll" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As IntPtr) As IntPtr

    Private Declare Function CloseHandle Lib "kernel32.dll" Alias "CloseHandle" (ByVal hObject As IntPtr) As Integer

    Private Declare Function GetCommProperties Lib "kernel32.dll" Alias "GetCommProperties" (ByVal hFile As IntPtr, ByRef lfCOMMPROP As COMMPROP) As Integer

    Private Declare Function GetCommState Lib "kernel32.dll" Alias "GetCommState" (ByVal nCid As IntPtr, ByRef lfDCB As DCB) As Integer

    Private Declare Function SetCommState Lib "kernel32.dll" Alias "SetCommState" (ByVal hCommDev As IntPtr, ByRef lfDCB As DCB) As Integer

    Private Declare Function BuildCommDCB Lib "kernel32.dll" Alias "BuildCommDCBA" (ByVal lpDef As String, ByRef lfDCB As DCB) As Integer

    Private Declare Function GetCommTimeouts Lib "kernel32.dll" Alias "GetCommTimeouts" (ByVal hFile As IntPtr, ByRef lfCOMMTIMEOUTS As COMMTIMEOUTS) As Integer

    Private Declare Function SetCommTimeouts Lib "kernel32.dll" Alias "SetCommTimeouts" (ByVal hFile As IntPtr, ByRef lfCOMMTIMEOUTS As COMMTIMEOUTS) As Integer

    Private Declare Function PurgeComm Lib "kernel32.dll" Alias "PurgeComm" (ByVal hFile As IntPtr, ByVal dwFlags As Integer) As Integer

    Private Declare Function ClearCommError Lib "kernel32.dll" Alias "ClearCommError" (ByVal hFile As IntPtr, ByRef lpErrors As Integer, ByRef lpStat As COMSTAT) As Integer

    Private Declare Function SetupComm Lib "kernel32.dll" Alias "SetupComm" (ByVal hFile As IntPtr, ByVal dwInQueue As Integer, ByVal dwOutQueue As Integer) As Integer

    Private Declare Function EscapeCommFunction Lib "kernel32.dll" Alias "EscapeCommFunction" (ByVal hFile As IntPtr, ByVal dwFunc As Integer) As Integer

    Private Declare Function GetCommModemStatus Lib "kernel32.dll" Alias "GetCommModemStatus" (ByVal hFile As IntPtr, ByRef lpModemStat As Integer) As Integer

    ''' <summary>
    ''' Callers pass the first element of a byte array, so the native side fills the array from
    ''' there. The array must hold at least nNumberOfBytesToRead bytes. Passing 0 for
    ''' lpOverlapped makes the read synchronous.
    ''' </summary>
    Private Declare Function ReadFile Lib "kernel32.dll" Alias "ReadFile" (ByVal hFile As IntPtr, ByRef lpBuffer As Byte, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer

    ''' <summary>
    ''' Write process from the specified buffer to the serial port.</summary>
    ''' <remarks>
    ''' The overloaded method accepts following parameters
    ''' <para>File handle</para>
    ''' <para>Byte array of the source data</para>
    ''' <para>Write data length</para>
    ''' <para>Integer of the written data size</para>
    ''' <para>Integer of current overlapped position</para></remarks>
    Private Declare Function WriteFile Lib "kernel32.dll" Alias "WriteFile" (ByVal hFile As IntPtr, ByVal lpBuffer() As Byte, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Private Declare Function WriteFile Lib "kernel32.dll" Alias "WriteFile" (ByVal hFile As IntPtr, ByVal lpBuffer As String, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer

    Private Declare Function SetCommBreak Lib "kernel32.dll" Alias "SetCommBreak" (ByVal hFile As IntPtr) As Integer

    Private Declare Function ClearCommBreak Lib "kernel32.dll" Alias "ClearCommBreak" (ByVal hFile As IntPtr) As Integer
#End Region

#Region " Private variables "
    ''' <summary>
    ''' The properties edit only this copy. SetCommState is called only in OpenPort, so setting
    ''' changes take effect at the next open.
    ''' </summary>
    Private _dcb As DCB
    Private _commtimeouts As COMMTIMEOUTS
    Private _comstat As COMSTAT

    ''' <summary>
    ''' A Byte cannot be negative, so 0 is the only port number OpenPort rejects.
    ''' </summary>
    Private _portNumber As Byte
    Private _handle As IntPtr

    Private _readBufferSize As Integer
    Private _writeBufferSize As Integer

    Private _timeOut As Integer
    ''' <summary>
    ''' These hold the last state set successfully through EscapeCommFunction. The Dtr and Rts
    ''' getters return them without reading the hardware.
    ''' </summary>
    Private _dtrState As Boolean = False
    Private _rtsState As Boolean = False
#End Region

#Region " Construction/Destruction "
    ''' <summary>
    ''' Default constructor.</summary>
    ''' <remarks>
    ''' Set serial communications Parameter as follows
    ''' <para>Port Number 1</para>
    ''' <para>Baud rate 9600</para>
    ''' <para>Parity None</para>
    ''' <para>Stop Bit 1</para>
    ''' <para>Data Bits 8</para></remarks>
    Public Sub New()
        _portNumber = 1
        _dcb.BaudRate = 9600
        ' 0 is no parity in DCB encoding.
        _dcb.Parity = 0
        _dcb.ByteSize = 8
        ' 0 means one stop bit in DCB encoding, not zero stop bits.
        _dcb.StopBits = 0

        ' This is in milliseconds and is applied as the timeout constants in OpenPort.
        _timeOut = 1000
        ' 100 * 1024 = 102400 bytes, passed to SetupComm at open.
        _writeBufferSize = 100 * ONE_K
        _readBufferSize = (100 * ONE_K)

        ' &H1 is fBinary, which Windows requires to be set. With no other bits set, Handshake
        ' reads None, but DTR and RTS control stay at 0 (disabled), not at the &H1010 the None
        ' setter uses.
        _dcb.fBitFields = &H1
        ' Both limits are 256 bytes, used by XON/XOFF flow control.
        _dcb.XonLim = &H100
        _dcb.XoffLim = &H100
        ' XON is DC1 and XOFF is DC3. SetCommState fails when the two are the same.
        _dcb.XonChar = &H11
        _dcb.XoffChar = &H13
    End Sub
#End Region

#Region " Public Properties "
    '===== Serial paraneters =====
    ''' <summary>
    ''' Port number</summary>
    ''' <remarks>
    ''' Specify a port number to open.
    ''' This is a read and write propaties.
    ''' Default port number is 1.</remarks>
    Public Property PortNumber() As Byte
        Get
            Return _portNumber
        End Get
        Set(ByVal Value As Byte)
            _portNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Baud rate</summary>
    ''' <remarks>
    ''' Specify a baud rate.
    ''' This is a read and write property.
    ''' Default baud rate is 9600.</remarks>
    Public Property BaudRate() As Integer
        Get
            Return _dcb.BaudRate
        End Get
        Set(ByVal Value As Integer)
            _dcb.BaudRate = Value
        End Set
    End Property

    ''' <summary>
    ''' Parity check.</summary>
    ''' <remarks>
    ''' Specify a parity check mode.
    ''' This is a read and write propeties.
    ''' Default is None.</remarks>
    Public Property Parity() As AwParity
        Get
            ' The raw DCB byte is returned as AwParity, so the enum values must equal the DCB
            ' parity codes.
            Return _dcb.Parity
        End Get
        Set(ByVal Value As AwParity)
            ' Takes effect only at the next OpenPort.
            _dcb.Parity = Value
        End Set
    End Property

    ''' <summary>
    ''' Data filed length.</summary>
    ''' <remarks>
    ''' Specify a data field length.
    ''' This is a read and write propaties.
    ''' Default is 8 bits.</remarks>
    Public Property DataBits() As AwDataBits
        Get
            Return _dcb.ByteSize
        End Get
        Set(ByVal Value As AwDataBits)
            ' Takes effect only at the next OpenPort. The enum value is stored as the DCB
            ' ByteSize.
            _dcb.ByteSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Stop bit length.</summary>
    ''' <remarks>
    ''' Specify a stop bit length.
    ''' This is a read and write propaties.
    ''' Default is 1 bit.</remarks>
    Public Property StopBits() As AwStopBits
        Get
            Return _dcb.StopBits
        End Get
        Set(ByVal Value As AwStopBits)
            ' The enum value is stored as the raw DCB code: 0 is one stop bit, 1 is 1.5 and 2
            ' is two.
            _dcb.StopBits = Value
        End Set
    End Property

    ''' <summary>
    ''' Handshake protocol.</summary>
    ''' <remarks>
    ''' Specify handshake protocol.
    ''' This is a read and write property.
    ''' Default is None.</remarks>
    Public Property Handshake() As AwHandshake
        Get
            Dim value As AwHandshake
            ' &H300 is fOutX or fInX. It is tested first, so XON/XOFF wins if several modes'
            ' bits are present.
            If (_dcb.fBitFields And &H300) <> 0 Then
                value = AwHandshake.XOnXOff
            Else
                ' &H2000 is RTS control mode 2 (handshake) in bits 12-13.
                If (_dcb.fBitFields And &H2000) <> 0 Then
                    value = AwHandshake.RtsCts
                Else
                    ' &H20 is DTR control mode 2 (handshake) in bits 4-5. The None setting
                    ' uses &H10 (enable), which does not match here.
                    If (_dcb.fBitFields And &H20) <> 0 Then
                        value = AwHandshake.DtrDsr
                    Else
                        value = AwHandshake.None
                    End If
                End If
            End If
            Return value
        End Get
        Set(ByVal Value As AwHandshake)
            ' &HCC83 keeps fBinary, fParity, fTXContinueOnXoff, fErrorChar, fNull and
            ' fAbortOnError. It clears every flow-control field so the modes below never
            ' combine.
            _dcb.fBitFields = (_dcb.fBitFields And &HCC83)
            Select Case Value
                Case AwHandshake.None
                    ' DTR and RTS control are set to enable, holding both lines on.
                    _dcb.fBitFields = _dcb.fBitFields Or &H1010
                Case AwHandshake.XOnXOff
                    ' This is the None setting plus fOutX and fInX (&H300).
                    _dcb.fBitFields = _dcb.fBitFields Or &H1310
                Case AwHandshake.RtsCts
                    ' This sets fOutxCtsFlow (&H4), DTR enable (&H10) and RTS handshake
                    ' (&H2000).
                    _dcb.fBitFields = _dcb.fBitFields Or &H2014
                Case AwHandshake.DtrDsr
                    ' This sets fOutxDsrFlow (&H8), DTR handshake (&H20), fDsrSensitivity
                    ' (&H40) and RTS enable (&H1000).
                    _dcb.fBitFields = _dcb.fBitFields Or &H1068
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Read time out.</summary>
    ''' <remarks>
    ''' Specify TimeOut value.
    ''' This is a read and write propaties.
    ''' Set the value to 0 if you dont
    ''' want to have time outs.</remarks>
    Public Property TimeOut() As Integer
        Get
            Return _timeOut
        End Get
        Set(ByVal Value As Integer)
            ' OpenPort uses this for the read interval and both total constants. With 0, the
            ' interval limit is off and the read and write totals become 10 ms per byte.
            _timeOut = Value
        End Set
    End Property


    '===== Modem Status =====
    ''' <summary>
    ''' CD (DCD) line.</summary>
    ''' <remarks>
    ''' This is a read propaties.
    ''' Return true if CD line is ON, and return fales if it is OFF.</remarks>
    Public ReadOnly Property CD() As Boolean
        Get
            Dim statusModem As Integer = 0
            Dim ret As Integer
            ret = GetCommModemStatus(_handle, statusModem)
            ' A failed call, such as on a port that is not open, also returns False, so False
            ' does not prove the line is off.
            If ret = 0 Then
                Return False
            Else
                If (statusModem And MS_RLSD_ON) = 0 Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' DTR line.</summary>
    ''' <remarks>
    ''' This is a read and write propaties.
    ''' Setting true will make DTR line ON, and settingfales will make it OFF.</remarks>
    Public Property Dtr() As Boolean
        Get
            Return _dtrState
        End Get
        Set(ByVal Value As Boolean)
            Dim ret As Integer
            Dim fn As Integer
            If Value = True Then
                fn = SETDTR
            Else
                fn = CLRDTR
            End If
            ' The cached state changes only if the call succeeds.
            ret = EscapeCommFunction(_handle, fn)
            If ret <> 0 Then
                If fn = SETDTR Then
                    _dtrState = True
                Else
                    _dtrState = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' DSR line.</summary>
    ''' <remarks>
    ''' This is a read propaties.
    ''' Return true if DSR line is ON, and return fales if it is OFF.</remarks>
    Public ReadOnly Property Dsr() As Boolean
        Get
            Dim statusModem As Integer
            Dim ret As Integer

            ' As with CD, False is also returned when the status cannot be read.
            ret = GetCommModemStatus(_handle, statusModem)
            If ret Then
                If (statusModem And MS_DSR_ON) = 0 Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' RTS line.</summary>
    ''' <remarks>
    ''' This is a read and write propaties.
    ''' Setting true will make RTS line ON, and settingfales will make it OFF.</remarks>
    Public Property Rts() As Boolean
        Get

            Return _rtsState
        End Get
        Set(ByVal Value As Boolean)
            Dim ret As Integer
            Dim fn As Integer

            If Value = True Then
                fn = SETRTS
            Else
                fn = CLRRTS
            End If

            ret = EscapeCommFunction(_handle, fn)

            If ret Then
                If fn = SETRTS Then
                    _rtsState = True
                Else
                    _rtsState = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' CTS line.</summary>
    ''' <remarks>
    ''' This is a read propaties.
    ''' Return true if CTS line is ON, and return fales if it is OFF.</remarks>
    Public ReadOnly Property Cts() As Boolean
        Get
            Dim statusModem As Integer
            Dim ret As Integer

            ret = GetCommModemStatus(_handle, statusModem)

            If ret Then
                If (statusModem And MS_CTS_ON) = 0 Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' RI line.</summary>
    ''' <remarks>
    ''' This is a read propaties.
    ''' Return true if RI line is ON, and return fales if it is OFF.</remarks>
    Public ReadOnly Property RI() As Boolean
        Get
            Dim statusModem As Integer
            Dim ret As Integer

            ret = GetCommModemStatus(_handle, statusModem)

            If ret Then
                If (statusModem And MS_RING_ON) = 0 Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' While break is on, the line is held in break state and no data is transmitted.
    ''' </summary>
    Public WriteOnly Property [Break]() As Boolean
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetCommBreak(_handle)
            Else
                ClearCommBreak(_handle)
            End If
        End Set
    End Property


    '===== Buffer properties =====
    ''' <summary>
    ''' Write buffer size.</summary>
    ''' <remarks>
    ''' Specify the size of output buffer.
    ''' This is a read and write propaties.
    ''' Call this method before open the device.</remarks>
    Public Property WriteBufferSize() As Integer
        Get
            Return _writeBufferSize
        End Get
        Set(ByVal Value As Integer)
            ' It is passed to SetupComm only in OpenPort, where the driver may treat it as a
            ' recommendation.
            _writeBufferSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Read buffer size.</summary>
    ''' <remarks>
    ''' Specify the size of input buffer.
    ''' This is a read and write propaties.
    ''' Call this method before open the device.</remarks>
    Public Property ReadBufferSize() As Integer
        Get
            Return _readBufferSize
        End Get
        Set(ByVal Value As Integer)
            _readBufferSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Current write buffer data length.</summary>
    ''' <remarks>
    ''' return current write buffer data length.</remarks>
    Public ReadOnly Property WriteBufferDataSize() As Integer
        Get
            Dim status As Integer
            ' ClearCommError also clears the port's error flags, so reading this property
            ' resets any pending error state. It returns -1 on failure.
            Dim ret As Integer = ClearCommError(_handle, status, _comstat)
            If ret = 0 Then
                Return -1
            Else
                Return _comstat.cbOutQue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Current read buffer data length.</summary>
    ''' <remarks>
    ''' return current read buffer data length.</remarks>
    Public ReadOnly Property ReadBufferDataSize() As Integer
        Get
            Dim status As Integer
            Dim ret As Integer = ClearCommError(_handle, status, _comstat)
            If ret = 0 Then
                Return -1
            Else
                Return _comstat.cbInQue
            End If
        End Get
    End Property
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Open the port and initialize DCB, TimeOut settings.</summary>
    ''' <remarks>
    ''' This method will return false if an error occures.</remarks>
    Public Function OpenPort() As Boolean
        ' This stops CreateFile from being called for a port number of 0.
        If (_portNumber <= 0) Then
            Return False
        End If
        ' A port still open is closed first, so its handle is not lost.
        If _handle <> IntPtr.Zero Then
            Me.ClosePort()
        End If
        ' The \\.\ prefix lets COM10 and higher open as well as COM1-9. A share mode of 0
        ' opens the port exclusively, so the call fails if another handle holds it.
        _handle = CreateFile("\\.\COM" + Me._portNumber.ToString(), GENERIC_READ Or GENERIC_WRITE, 0, 0, OPEN_EXISTING, 0, IntPtr.Zero)
        If _handle.ToInt32() = -1 Then
            Return False
        End If
        ' There are five slots (0-4). Every setup step runs even if an earlier one fails, and
        ' the results are checked together afterwards.
        Dim rets(4) As Integer
        rets(0) = SetCommState(_handle, _dcb)
        rets(1) = SetupComm(_handle, _readBufferSize, _writeBufferSize)
        rets(2) = PurgeComm(_handle, PURGE_TXCLEAR)
        ' This discards anything left in the driver's buffers from earlier use.
        rets(3) = PurgeComm(_handle, PURGE_RXCLEAR)

        ' With TimeOut 1000, a 50-byte read may take 10 * 50 + 1000 = 1500 ms in total before
        ' it returns short.
        _commtimeouts.ReadIntervalTimeout = _timeOut
        _commtimeouts.ReadTotalTimeoutMultiplier = 10
        _commtimeouts.ReadTotalTimeoutConstant = _timeOut
        _commtimeouts.WriteTotalTimeoutMultiplier = 10
        _commtimeouts.WriteTotalTimeoutConstant = _timeOut

        rets(4) = SetCommTimeouts(_handle, _commtimeouts)
        Dim i As Integer
        For i = 0 To 4
            If rets(i) = 0 Then
                ' Any failed step closes the handle, so the caller sees either a fully
                ' configured port or False.
                Me.ClosePort()
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Open specified port number.</summary>
    ''' <remarks>
    ''' Specify the port number to open.
    ''' The port will be set default setting if the propaties of DCB changed the 
    ''' value of default after last close.
    ''' It is reset to current DCB that will set propaties value after specified port will open.
    ''' This method will return false if an error occures.</remarks>
    Public Function OpenPort(ByVal portNumber As Byte) As Boolean
        _portNumber = portNumber
        Return Me.OpenPort()
    End Function
    ''' <summary>
    ''' Close specified port number.</summary>
    ''' <remarks>
    ''' This method will return false if an error occures.</remarks>
    Public Function ClosePort() As Boolean
        Dim ret As Integer
        ' Returns False if the handle is not open or already closed.
        ret = CloseHandle(_handle)
        _handle = IntPtr.Zero
        If ret Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Write binaly data to the port which is set by the first argument block.</summary>
    ''' <remarks>
    ''' The method accepts Byte array. The data in the  buffer can be written directly to the serial port. 
    ''' The method will return false if the written data length is different from writing data length.
    ''' The method also return false if any error occures.</remarks>
    Public Function WriteBinary(ByVal srcData() As Byte) As Boolean
        Dim dst As Integer = 0
        Dim tmpLen As Integer
        Dim ret As Integer
        ' A Nothing array throws here. An empty array writes nothing and returns True if the
        ' call succeeds.
        tmpLen = srcData.Length
        ' This is a synchronous write that returns when all bytes are sent or the write
        ' timeout expires.
        ret = WriteFile(_handle, srcData, tmpLen, dst, 0)
        ' A partial write returns False even though some bytes may already have gone out.
        If ret AndAlso tmpLen = dst Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Write text data to the port which is set by the first argument block.</summary>
    ''' <remarks>
    ''' The method accepts string data. The data will be converting with ASCII code 
    ''' to Byte array before written to the port. The byte array is then written in the same
    ''' way as the Write by Byte array method. The 
    ''' method will returns false if the written data length is different from writing data length.
    ''' The method also return false if any error occures.</remarks>
    Public Function WriteText(ByVal srcData As String) As Boolean
        ' ASCII encoding turns any character above 127 into "?", so there is one byte per
        ' character.
        Dim buffer() As Byte = System.Text.Encoding.ASCII.GetBytes(srcData)
        Return Me.WriteBinary(buffer)
    End Function

    ''' <summary>
    ''' Read binary data from the specifyed port and set the buffer.</summary>
    ''' <remarks>
    ''' The buffer of byte type array is efficienced data. 
    ''' The buffer can set directryly from serial port. The method will return Nothing if the read data length 
    ''' is different from reading data length. The method also return Nothing if any error occures.</remarks>
    Public Function ReadBinary() As Byte()
        Dim status As Integer
        Dim ret As Integer
        ' Only the bytes already queued are read, so this never waits for more. With nothing
        ' queued, cbInQue is 0 and the result is Nothing, the same as an error.
        ret = ClearCommError(_handle, status, _comstat)
        If ret = 0 Then
            Return Nothing
        Else
            Return Me.ReadBinary(_comstat.cbInQue)
        End If
    End Function
    Public Function ReadBinary(ByVal readLength As Integer) As Byte()
        If readLength <= 0 Then
            Return Nothing
        End If
        ' The array holds readLength elements (0 to readLength - 1).
        Dim buf(readLength - 1) As Byte
        Dim dst As Integer = 0
        ' Blocks until readLength bytes arrive or the read timeouts expire.
        Dim ret As Integer = ReadFile(_handle, buf(0), readLength, dst, 0)
        ' On a short read the bytes received are consumed from the port but discarded, and the
        ' result is Nothing.
        If ret AndAlso readLength = dst Then
            Return buf
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Read the text data from the specifyed port and set the buffer.</summary>
    ''' <remarks>
    ''' The buffer of Byte array type is efficienced data.
    ''' The method will return Nothing if an error occures.
    ''' The buffer is then converting to string type using
    ''' ASCII code.</remarks>
    Public Function ReadText() As String
        Dim ret() As Byte = Me.ReadBinary()
        If ret IsNot Nothing Then
            ' Bytes above 127 decode as "?".
            Return System.Text.Encoding.ASCII.GetString(ret)
        Else
            Return Nothing
        End If
    End Function
    Public Function ReadText(ByVal readLength As Integer) As String
        Dim ret() As Byte = Me.ReadBinary(readLength)
        If ret IsNot Nothing Then
            Return System.Text.Encoding.ASCII.GetString(ret)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Clear the data in write buffer.</summary>
    ''' <remarks>
    ''' This method will return false if any error occures.</remarks>
    Public Function ClearWriteBuffer() As Boolean
        Dim ret As Integer
        ' Discards output not yet sent.
        ret = PurgeComm(_handle, PURGE_TXCLEAR)
        If ret Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Clear the data in read buffer.</summary>
    ''' <remarks>
    ''' This method will return false if any error occures.</remarks>
    Public Function ClearReadBuffer() As Boolean
        Dim ret As Integer
        ' Discards input not yet read.
        ret = PurgeComm(_handle, PURGE_RXCLEAR)
        If ret Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

End Class
