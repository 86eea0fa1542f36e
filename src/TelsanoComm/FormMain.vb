Option Explicit On
Option Strict On

#Region "Import from the  name space."
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
#End Region

Partial Public Class FormMain : Inherits System.Windows.Forms.Form

#Region "Constant"
    Private Const ONE_K As Integer = 1024
    Private Const ONE_M As Integer = 1048576
    ''' <summary>
    ''' A hex line holds 16 bytes as "XX " (3 chars each), 48 chars plus CRLF = 50. Decimal below
    ''' holds 12 bytes as "ddd " (4 chars each), also 48 plus CRLF = 50. convertToText finds the
    ''' current column from these widths.
    ''' </summary>
    Private Const LINE_BYTES_HEX As Integer = 16
    Private Const LINE_BYTES_DECIMAL As Integer = 12
    ''' <summary>
    ''' This is the highest COM number probed.
    ''' </summary>
    Private Const PORT_NUM_MAX As Integer = 255
#End Region

#Region "Structure"
    Private Structure ini
        ''' <summary>
        ''' A Structure must declare at least one instance member; this field exists only for that.
        ''' The constants are the ini key names.
        ''' </summary>
        Dim dummy As String

        Public Const User As String = "User"
        Public Const LicenseKey As String = "LicenseKey"
        Public Const Port As String = "Port"
        Public Const BaudRate As String = "BaudRate"
        Public Const DataBits As String = "DataBits"
        Public Const Parity As String = "Parity"
        Public Const StopBits As String = "StopBits"
        Public Const Handshaking As String = "Handshaking"
        Public Const TimeOut As String = "TimeOut"
        Public Const Thread As String = "Thread"
        Public Const Delimiter As String = "Delimiter"
        Public Const ModeW As String = "ModeW"
        Public Const ModeR As String = "ModeR"
        Public Const Min As String = "Min"
        Public Const Max As String = "Max"
        Public Const Condition As String = "Condition"
    End Structure
#End Region

#Region "Delegate"
    Public Delegate Sub Delegate_AppendText(ByVal target As TextBox, ByVal text As String)
    Public Delegate Sub Delegate_SetControlText(ByVal target As Control, ByVal text As String)
#End Region

#Region "Variables"
    ' Objects.
    Private _comm As New Telsano.Comm.AwComm()
    Private _ini As New Telsano.Setting.AwIni()
    Private _codeConvert As New Telsano.ExEncoding.AwCodeConvert()
    Private _threadCommLoop As Thread
    ' Buffers.
    Private _sbBuff_R As New StringBuilder()
    ' Collections.
    Private _hex(ONE_K \ 4) As String
    ''' <summary>
    ''' _hex, _decimal and _ascii are look-up tables indexed directly by a byte value. The upper
    ''' bound ONE_K \ 4 = 256 covers every Byte.
    ''' </summary>
    Private _decimal(ONE_K \ 4) As String
    Private _ascii(ONE_K \ 4) As String
    ' Primitive types.
    Private _charNull As String
    Private _connected As Boolean = False
    Private _bytesMain_W As Byte() = Nothing
    Private _bytesMain_R As Byte() = Nothing
    Private _mode_W As Integer = 0
    Private _mode_R As Integer = 0
    Private _bytesLen_W As Integer = 0
    Private _bytesLen_R As Integer = 0
    Private _compareText_W As String
    Private _compareText_R As String
    Private _textChanged_W As Boolean = False
    Private _textChanged_R As Boolean = False
    ''' <summary>
    ''' Hands data from buttonWrite to the loop, which takes it, sets it back to Nothing and sends
    ''' it. A second Send before that appends to it. Both sides hold _lockWaiting_W, since with
    ''' Thread ON the loop runs on its own thread.
    ''' </summary>
    Private _bytesWaiting_W As Byte()
    Private _lockWaiting_W As New Object()
    Private _autoUpdateEnabled_R As Boolean = False
    Private _enabled_LW As Boolean = False
    Private _conditionIndex_LW As Integer = 0
    Private _minValue_LW As Byte = 0
    Private _maxValue_LW As Byte = Byte.MaxValue
    Private _currentValue_LW As Byte = 0
    Private _startTicks_LW As Long
    Private _wroteCount_LW As Long = 0
    ''' <summary>
    ''' Set when the license dialog is cancelled, or when a confirmed close waits for the
    ''' communication loop to end, so FormClosing skips its confirmation.
    ''' </summary>
    Private _immediateCloseRequested As Boolean = False
    ' Fonts.
    Private _fontRegular As System.Drawing.Font
    Private _fontBold As System.Drawing.Font
#End Region

#Region "Construction"
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "Private Methods."
    ''' <summary>
    ''' Setup control.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setupControls()
        Dim fontMono As System.Drawing.Font
        Dim tmpText As String
        Dim index As Integer

        tmpText = ""

        ' Open a specified COM port.
        comboPort.Items.Clear()
        ' Index 0 is a placeholder, and Connect, RTS and DTR stay disabled while it is selected.
        ' The "COMn" text of the other items is parsed back with Substring(3) on connect.
        comboPort.Items.Add("----")
        For index = 1 To PORT_NUM_MAX
            ' Each number from 1 to 255 is tried by opening it. Only ports that open at this
            ' moment are listed, and each is closed again at once.
            _comm.PortNumber = CByte(index)
            If _comm.OpenPort() Then
                comboPort.Items.Add("COM" & index.ToString)
                _comm.ClosePort()
            End If
        Next
        comboPort.SelectedIndex = 0
        ' Baud rate.
        comboBaudRate.Items.Add("75")
        comboBaudRate.Items.Add("150")
        comboBaudRate.Items.Add("300")
        comboBaudRate.Items.Add("600")
        comboBaudRate.Items.Add("1200")
        comboBaudRate.Items.Add("1800")
        comboBaudRate.Items.Add("2400")
        comboBaudRate.Items.Add("4800")
        comboBaudRate.Items.Add("7200")
        comboBaudRate.Items.Add("9600")
        comboBaudRate.Items.Add("14400")
        comboBaudRate.Items.Add("19200")
        comboBaudRate.Items.Add("38400")
        comboBaudRate.Items.Add("57600")
        comboBaudRate.Items.Add("115200")
        ' Index 9 is 9600. The ini defaults in FormMain_Load use the same indices as these
        ' selections.
        comboBaudRate.SelectedIndex = 9
        ' Data bits.
        comboDataBits.Items.Add("4")
        comboDataBits.Items.Add("5")
        comboDataBits.Items.Add("6")
        comboDataBits.Items.Add("7")
        comboDataBits.Items.Add("8")
        ' Index 4 is 8 data bits. On connect the text, not the index, is parsed and cast to
        ' AwDataBits.
        comboDataBits.SelectedIndex = 4
        ' Parity.
        comboParity.Items.Add("None")
        ' The positions of the Parity, Stop bits and Handshaking items are cast straight to
        ' AwParity, AwStopBits and AwHandshake on connect, so the order must match those
        ' enumerations' values.
        comboParity.Items.Add("Odd")
        comboParity.Items.Add("Even")
        comboParity.Items.Add("Mark")
        comboParity.Items.Add("Space")
        comboParity.SelectedIndex = 0
        ' Stop bits.
        comboStopBits.Items.Add("1")
        comboStopBits.Items.Add("1.5")
        comboStopBits.Items.Add("2")
        comboStopBits.SelectedIndex = 0
        ' Handshaking.
        comboHandShake.Items.Add("None")
        comboHandShake.Items.Add("Xon/Xoff")
        comboHandShake.Items.Add("RTS/CTS")
        comboHandShake.Items.Add("DTR/DSR")
        comboHandShake.SelectedIndex = 0
        ' TimeOut.
        comboTimeOut.Items.Add("100")
        comboTimeOut.Items.Add("200")
        comboTimeOut.Items.Add("500")
        comboTimeOut.Items.Add("1000")
        comboTimeOut.Items.Add("2000")
        comboTimeOut.Items.Add("5000")
        comboTimeOut.Items.Add("10000")
        comboTimeOut.SelectedIndex = 3
        ' How to communicate multi-thread.
        comboThread.Items.Add("OFF")
        comboThread.Items.Add("ON")
        ' OFF runs the loop on the UI thread inside the Connect handler; ON runs it on a separate
        ' thread.
        comboThread.SelectedIndex = 0
        ' Delimiter.
        comboDelimiter.Items.Add("None")
        comboDelimiter.Items.Add("CR")
        comboDelimiter.Items.Add("LF")
        comboDelimiter.Items.Add("CRLF")
        comboDelimiter.SelectedIndex = 0
        ' Format mode of send data.
        comboModeW.Items.Add("Binary (Hexadecimal)")
        ' Mode indices 0 to 4 are the Case numbers of convertToBinary and convertToText. ISO (3)
        ' and EIA (4) are listed only in the Professional Edition, so other editions can select
        ' only 0 to 2.
        comboModeW.Items.Add("Binary (Decimal)")
        comboModeW.Items.Add("Text (ASCII)")
        If AppValue.EditionName = "Professional Edition" Then
            comboModeW.Items.Add("Text (ISO)")
            comboModeW.Items.Add("Text (EIA)")
        End If
        comboModeW.SelectedIndex = 0
        ' Format mode of receive data.
        comboModeR.Items.Add("Binary (Hexadecimal)")
        comboModeR.Items.Add("Binary (Decimal)")
        comboModeR.Items.Add("Text (ASCII)")
        If AppValue.EditionName = "Professional Edition" Then
            comboModeR.Items.Add("Text (ISO)")
            comboModeR.Items.Add("Text (EIA)")
        End If
        comboModeR.SelectedIndex = 0
        ' Min./Max. of condition
        For index = 0 To Byte.MaxValue
            ' The index equals the byte value; index 10 gives "0x0A (010)". checkContinuous casts
            ' SelectedIndex straight to Byte.
            tmpText = "0x" & index.ToString("X2") & " (" & index.ToString("000") & ")"
            comboMin.Items.Add(tmpText)
            comboMax.Items.Add(tmpText)
        Next
        comboMin.SelectedIndex = 0
        comboMax.SelectedIndex = Byte.MaxValue
        ' Condition.
        comboCondition.Items.Add("None")
        ' The order 0 to 4 matches the Select Case on _conditionIndex_LW in beginCommLoop.
        comboCondition.Items.Add("CTS-OFF")
        comboCondition.Items.Add("CTS- ON")
        comboCondition.Items.Add("DSR-OFF")
        comboCondition.Items.Add("DSR- ON")
        comboCondition.SelectedIndex = 0
        ' Textbox.
        fontMono = New System.Drawing.Font("Courier New", 9.0!)
        textDataW.Font = fontMono
        textDataR.Font = fontMono
    End Sub

    ''' <summary>
    ''' Begin communication loop.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub beginCommLoop()
        Dim wroteBytes(0 To 0) As Byte
        Dim byteTimeTicks As Integer

        ' Ticks are 100 ns, so 10^7 / BaudRate is one bit time in ticks, and times 10 gives ten
        ' bit times per byte. At 9600 baud: 10^7 / 9600 = 1041.67, rounded to 1042, times 10 =
        ' 10420 ticks, about 1.04 ms per byte.
        byteTimeTicks = CInt(10 ^ 7 / _comm.BaudRate) * 10
        ' Runs until _connected is cleared. On the UI thread, DoEvents is what lets Connect and
        ' other events run meanwhile. Each pass handles one pending write, one read and at most
        ' one pattern byte.
        While _connected
            ' Wait event.
            Application.DoEvents()

            ' Write the waiting data.
            Dim tmpWaiting As Byte()
            SyncLock _lockWaiting_W
                tmpWaiting = _bytesWaiting_W
                _bytesWaiting_W = Nothing
            End SyncLock
            If (tmpWaiting IsNot Nothing) Then
                _comm.WriteBinary(tmpWaiting)
            Else
                ' Sleeps only when nothing was queued, so queued data is not delayed.
                Thread.Sleep(1)
            End If

            ' Have read data?
            If (0 < _comm.ReadBufferDataSize) AndAlso (_connected) Then
                ' _connected is checked again because it can be cleared while this pass runs.
                Dim binRead As Byte()
                Dim convRead As String
                ' Get a read data.
                binRead = _comm.ReadBinary()
                ' Convert from the data of binary to text.
                convRead = convertToText(binRead, _mode_R, True)
                ' Output to the text screen.
                If (_autoUpdateEnabled_R) Then
                    ' Text is appended in _mode_R and continues the line column of _sbBuff_R, so
                    ' the buffer and the box must hold the same text.
                    appendText_OnThread(textDataR, convRead)
                End If
                ' _sbBuff_R keeps all received text even while auto update is off. Update and the
                ' auto update checkbox copy it to the box. With Thread ON, they and Clear run on
                ' the form's thread, so the buffer and the count change under its lock.
                SyncLock _sbBuff_R
                    _sbBuff_R.Append(convRead)
                    ' Marks the received text as newer than _bytesMain_R, so comboModeR_Enter
                    ' rebuilds the bytes from the text before a mode change.
                    _textChanged_R = True
                    ' Setup the length on receive count.
                    _bytesLen_R += getArrayLength(binRead)
                End SyncLock
            End If

            ' Check the permission of looping write.
            If _enabled_LW Then
                Dim permitted As Boolean = False
                ' Check the condition.
                Select Case _conditionIndex_LW

                    Case 0
                        ' 0 means no condition. 1 to 4 send only while CTS or DSR is in the chosen
                        ' state.
                        permitted = True

                    Case 1
                        If Not _comm.Cts Then
                            permitted = True
                        End If

                    Case 2
                        If _comm.Cts Then
                            permitted = True
                        End If

                    Case 3
                        If Not _comm.Dsr Then
                            permitted = True
                        End If

                    Case 4
                        If _comm.Dsr Then
                            permitted = True
                        End If

                End Select
                ' Is the condition right ?
                If permitted Then
                    ' The interval of time have passed ?
                    If ((byteTimeTicks * _wroteCount_LW + 1) <= (Date.Now.Ticks - _startTicks_LW)) AndAlso (_connected) Then
                        ' Write the a continuous code.
                        wroteBytes(0) = _currentValue_LW
                        ' The check above sends byte n (n = _wroteCount_LW, from 0) only after n
                        ' byte times have passed since the run began. At 9600 baud the fourth byte
                        ' (n = 3) waits for 3 * 10420 + 1 = 31261 ticks. Elapsed time keeps
                        ' counting while the condition blocks sending, so afterwards one byte goes
                        ' out per pass until the count catches up.
                        _comm.WriteBinary(wroteBytes)
                        _wroteCount_LW += 1
                        ' Setup the code.
                        If _currentValue_LW < _maxValue_LW Then
                            ' Counts from min to max and then back to min. The < test means a max
                            ' of 255 never overflows the Byte. With min FE and max FF the output
                            ' is FE FF FE FF and so on.
                            _currentValue_LW += CByte(1)
                        Else
                            _currentValue_LW = _minValue_LW
                        End If
                    End If
                End If
            End If

            ' Monitor the control state
            setupCommStateMonitor()
            setupCounter()
        End While
    End Sub

    ''' <summary>
    ''' Convert to the data of binary from text.
    ''' </summary>
    ''' <param name="srcText"></param>
    ''' <param name="srcMode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function convertToBinary(ByVal srcText As String, ByVal srcMode As Integer) As Byte()
        Dim tmpConv As Byte()
        Dim tmpArray As String()
        Dim index As Integer
        Dim length As Integer

        tmpConv = Nothing
        tmpArray = Nothing

        Select Case srcMode

            Case 0
                ' Trimmed first, so a double space can never sit at index 0, which the collapse
                ' loop below does not test.
                srcText = srcText.Trim
                If (srcText.Length = 0) Then
                    Return Nothing
                End If
                ' Delete a control code.
                srcText = srcText.Replace(ControlChars.CrLf, " ")
                ' Repeats until no double space remains, so tokens are separated by exactly one
                ' space.
                While (0 < srcText.IndexOf("  "))
                    srcText = srcText.Replace("  ", " ")
                End While
                ' Split by the delimiter.
                srcText = srcText.Trim
                tmpArray = srcText.Split(CChar(" "))
                length = getArrayLength(tmpArray)
                ' Split by one digit (two value), and convert the numeric value. Ex. "AA" convert to 0xAA(170).
                ReDim tmpConv(0 To length - 1)
                For index = 0 To length - 1
                    Try
                        ' Tokens that are not hex, or exceed FF, become 0 instead of failing: "0A
                        ' ff zz" gives 0A FF 00.
                        tmpConv(index) = Convert.ToByte(tmpArray(index), 16)
                    Catch
                        ' Default value.
                        tmpConv(index) = CByte(0)
                    End Try
                Next

            Case 1
                srcText = srcText.Trim
                If (srcText.Length = 0) Then
                    Return Nothing
                End If
                ' Delete a control code.
                srcText = srcText.Replace(ControlChars.CrLf, " ")
                While (0 < srcText.IndexOf("  "))
                    srcText = srcText.Replace("  ", " ")
                End While
                ' Split by the delimiter.
                tmpArray = srcText.Split(CChar(" "))
                length = getArrayLength(tmpArray)
                ' Convert the decimal text to the numeric value. Ex. "170" convert to 0xAA(170).
                ReDim tmpConv(0 To length - 1)
                For index = 0 To length - 1
                    Try
                        ' Decimal tokens that are not numeric, or lie outside 0 to 255, become 0:
                        ' "65 300 x" gives 41 00 00.
                        tmpConv(index) = Convert.ToByte(tmpArray(index), 10)
                    Catch
                        ' Default value.
                        tmpConv(index) = CByte(0)
                    End Try
                Next

            Case 2
                If (srcText.Length = 0) Then
                    Return Nothing
                End If
                length = srcText.Length
                ReDim tmpConv(0 To length - 1)
                For index = 0 To length - 1
                    Dim tmpChar As String
                    tmpChar = srcText.Substring(index, 1)
                    ' The placeholder _charNull is shown for 00 and for bytes above 7F, and it is
                    ' turned back into 00 here. Such bytes therefore come back as 00 after the
                    ' text is edited in a text mode.
                    If tmpChar = _charNull Then
                        tmpConv(index) = 0
                    Else
                        Dim tmpBytes As Byte()
                        ' Encoding.ASCII turns a character above 7F into "?" (3F), so each
                        ' character always gives exactly one byte.
                        tmpBytes = System.Text.Encoding.ASCII.GetBytes(tmpChar)
                        tmpConv(index) = tmpBytes(0)
                    End If
                Next

            Case 3
                If (srcText.Length = 0) Then
                    Return Nothing
                End If
                length = srcText.Length
                ReDim tmpConv(0 To length - 1)
                For index = 0 To length - 1
                    Dim tmpChar As String
                    tmpChar = srcText.Substring(index, 1)
                    If tmpChar = _charNull Then
                        tmpConv(index) = 0
                    Else
                        Dim tmpBytes As Byte()
                        tmpBytes = System.Text.Encoding.ASCII.GetBytes(tmpChar)
                        tmpConv(index) = _codeConvert.ConvertToIso(tmpBytes(0), Telsano.ExEncoding.AwCodeType.Ascii)
                    End If
                Next

            Case 4
                If (srcText.Length = 0) Then
                    Return Nothing
                End If
                length = srcText.Length
                ReDim tmpConv(0 To length - 1)
                For index = 0 To length - 1
                    Dim tmpChar As String
                    tmpChar = srcText.Substring(index, 1)
                    If tmpChar = _charNull Then
                        tmpConv(index) = 0
                    Else
                        Dim tmpBytes As Byte()
                        tmpBytes = System.Text.Encoding.ASCII.GetBytes(tmpChar)
                        tmpConv(index) = _codeConvert.ConvertToEia(tmpBytes(0), Telsano.ExEncoding.AwCodeType.Ascii)
                    End If
                Next

        End Select

        Return tmpConv
    End Function

    ''' <summary>
    ''' Convert to the data of text from binary.
    ''' </summary>
    ''' <param name="srcBytes"></param>
    ''' <param name="destMode"></param>
    ''' <param name="appendText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function convertToText(ByVal srcBytes As Byte(), ByVal destMode As Integer, ByVal appendText As Boolean) As String
        ' Renders bytes as text in destMode. With appendText, the hex and decimal layouts continue
        ' the line that _sbBuff_R ends on, so received chunks join into one continuous grid.
        Dim sb As StringBuilder
        Dim length As Integer
        Dim wroteLength As Integer
        Dim index As Integer

        ' Is data valid ?
        length = getArrayLength(srcBytes)
        If length = 0 Then
            Return ""
        End If

        sb = New StringBuilder()

        wroteLength = 0
        Select Case destMode

            Case 0
                ' For the hexadecimal value.
                If appendText Then
                    ' A full hex line is 16 * 3 + 2 = 50 chars, so the remainder is the column
                    ' already reached. A buffer of 56 chars holds one line plus two bytes, so 14
                    ' more bytes fill this line. This holds only while _sbBuff_R contains whole
                    ' text in this same layout.
                    wroteLength = _sbBuff_R.Length Mod (LINE_BYTES_HEX * 3 + 2)
                End If
                For index = 0 To length - 1
                    sb.Append(_hex(srcBytes(index)) & " ")
                    ' Line feed.
                    wroteLength += 3
                    ' Breaks after every 16th byte, so each line ends with "XX " followed by CRLF.
                    If (LINE_BYTES_HEX * 3) <= wroteLength Then
                        sb.Append(ControlChars.CrLf)
                        wroteLength = 0
                    End If
                Next

            Case 1
                ' For the decimal value.
                If appendText Then
                    wroteLength = _sbBuff_R.Length Mod (LINE_BYTES_DECIMAL * 4 + 2)
                End If
                For index = 0 To length - 1
                    sb.Append(_decimal(srcBytes(index)) & " ")
                    ' Line feed.
                    wroteLength += 4
                    If (LINE_BYTES_DECIMAL * 4) <= wroteLength Then
                        sb.Append(ControlChars.CrLf)
                        wroteLength = 0
                    End If
                Next

            Case 2
                ' For the ASCII Text.
                For index = 0 To length - 1
                    ' Bytes with no ASCII character show as _charNull. The text modes never wrap.
                    sb.Append(_ascii(srcBytes(index)))
                Next

            Case 3
                ' For the ISO Text.
                For index = 0 To length - 1
                    ' The ISO or EIA code is turned into ASCII first, then shown through the same
                    ' table.
                    sb.Append(_ascii(_codeConvert.ConvertToAscii(srcBytes(index), Telsano.ExEncoding.AwCodeType.Iso)))
                Next

            Case 4
                ' For the EIA Text.
                For index = 0 To length - 1
                    sb.Append(_ascii(_codeConvert.ConvertToAscii(srcBytes(index), Telsano.ExEncoding.AwCodeType.Eia)))
                Next

        End Select

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Setup a textual collection data for data conversion.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setupDataForConvert()
        ' Builds the byte-to-text tables once. _charNull must already be set when this runs.
        Dim srcBytes(0 To 0) As Byte
        Dim index As Integer

        ' Setup the hex value.
        For index = 0 To ONE_K \ 4 - 1
            _hex(index) = index.ToString("X2")
        Next
        ' Setup the decimal value.
        For index = 0 To ONE_K \ 4 - 1
            _decimal(index) = index.ToString("D3")
        Next
        ' Setup the a text of ASCII.
        _ascii(0) = _charNull
        For index = 1 To &H7F
            srcBytes(0) = CByte(index)
            _ascii(index) = System.Text.Encoding.ASCII.GetString(srcBytes)
        Next
        For index = &H80 To ONE_K \ 4 - 1
            _ascii(index) = _charNull
        Next
    End Sub

    ''' <summary>
    ''' Setup the communication state.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setupCommStateMonitor()
        If (_comm Is Nothing) Then
            Exit Sub
        End If

        ' CTS
        Dim labelCts As String
        If _comm.Cts Then
            labelCts = "CTS- ON"
        Else
            labelCts = "CTS-OFF"
        End If
        setControlText_OnThread(Me.labelCts, labelCts)
        ' DSR
        Dim labelDsr As String
        If _comm.Dsr Then
            labelDsr = "DSR- ON"
        Else
            labelDsr = "DSR-OFF"
        End If
        setControlText_OnThread(Me.labelDsr, labelDsr)
    End Sub

    ''' <summary>
    ''' Setup the data size.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setupCounter()
        setControlText_OnThread(Me.labelBytesW, _bytesLen_W.ToString("#,##0"))
        setControlText_OnThread(Me.labelBytesR, _bytesLen_R.ToString("#,##0"))
    End Sub

    ''' <summary>
    ''' Get a new data for the array size.
    ''' </summary>
    ''' <param name="targetArray"></param>
    ''' <param name="newLength"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getNewLengthArray(ByVal targetArray As Byte(), ByVal newLength As Integer) As Byte()
        ' Returns a new array of newLength bytes holding the leading bytes of targetArray. Extra
        ' room is zero, and a shorter length truncates. targetArray must not be Nothing.
        Dim tmpArray As Byte()

        ReDim tmpArray(0 To newLength - 1)
        If targetArray.Length <= newLength Then
            Array.Copy(targetArray, tmpArray, targetArray.Length)
        Else
            Array.Copy(targetArray, tmpArray, newLength)
        End If

        Return tmpArray
    End Function

    ''' <summary>
    ''' Get a length of array. If the value is Nothing, will be returned zero.
    ''' </summary>
    ''' <param name="targetArray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getArrayLength(ByVal targetArray As Byte()) As Integer
        If targetArray Is Nothing Then
            Return 0
        End If
        Return targetArray.Length
    End Function
    Private Function getArrayLength(ByVal targetArray As String()) As Integer
        If targetArray Is Nothing Then
            Return 0
        End If
        Return targetArray.Length
    End Function

    ''' <summary>
    ''' From a non-UI thread this calls itself again through Invoke on the form's thread and waits
    ''' for it; on the UI thread it sets the text directly. Update repaints the control at once
    ''' instead of waiting for a paint message.
    ''' </summary>
    Private Sub setControlText_OnThread(ByVal target As Control, ByVal text As String)
        If target.InvokeRequired Then
            Dim DelegateProc As New Delegate_SetControlText(AddressOf setControlText_OnThread)
            Me.Invoke(DelegateProc, New Object() {target, text})
        Else
            target.Text = text
            target.Update()
        End If
    End Sub

    Private Sub appendText_OnThread(ByVal target As TextBox, ByVal text As String)
        If target.InvokeRequired Then
            Dim DelegateProc As New Delegate_AppendText(AddressOf appendText_OnThread)
            Me.Invoke(DelegateProc, New Object() {target, text})
        Else
            target.AppendText(text)
        End If
    End Sub
#End Region

#Region "Event Methods."
    ''' <summary>
    ''' Initialize the form component.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FormMain_Load( _
    ByVal sender As System.Object, ByVal e As System.EventArgs _
    ) Handles MyBase.Load
        ' Update on control
        _fontRegular = New System.Drawing.Font(Me.Font.Name, Me.Font.Size, Drawing.FontStyle.Regular)
        _fontBold = New System.Drawing.Font(Me.Font.Name, Me.Font.Size, Drawing.FontStyle.Bold)
        ' Undefined code.
        _charNull = Chr(&H80)
        ' Setup control.
        setupControls()
        ' Read user settings.
        Try
            ' setupControls must have filled the lists before these indices are set. Values are
            ' list positions. One that is not a number, or lies outside its list, throws, and the
            ' empty Catch then leaves that combo and every later one at the setupControls default.
            ' Setting an index also fires that combo's SelectedIndexChanged handler.
            comboPort.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.Port, "0"))
            comboBaudRate.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.BaudRate, "9"))
            comboDataBits.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.DataBits, "4"))
            comboParity.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.Parity, "0"))
            comboStopBits.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.StopBits, "0"))
            comboHandShake.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.Handshaking, "0"))
            comboTimeOut.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.TimeOut, "3"))
            comboThread.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.Thread, "0"))
            comboDelimiter.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.Delimiter, "0"))
            comboModeW.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.ModeW, "0"))
            comboModeR.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.ModeR, "0"))
            comboMin.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.Min, "0"))
            ' Max defaults to index 255, which is byte FF.
            comboMax.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.Max, Byte.MaxValue.ToString))
            comboCondition.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.Condition, "0"))
        Catch
        End Try
        ' Display on the panel of view.
        setupCommStateMonitor()
        ' Setup data for conversion between binary value and text.
        setupDataForConvert()
        ' Nag screen.
        Dim licenseKey As String
        ' The dialog appears whenever the stored key differs from AppValue.LicenseKey. Yes stores
        ' the key so later starts skip it, No continues this time only, and Cancel closes the form
        ' without the exit confirmation.
        licenseKey = _ini.GetValue(ini.User, ini.LicenseKey, "")
        If licenseKey <> AppValue.LicenseKey Then
            Dim dlgLicense As New FormDlgLicense(AppValue.LicenseKey)
            Select Case dlgLicense.ShowDialog(Me)
                Case Windows.Forms.DialogResult.Yes
                    _ini.WriteValue(ini.User, ini.LicenseKey, AppValue.LicenseKey)
                Case Windows.Forms.DialogResult.No
                Case Windows.Forms.DialogResult.Cancel
                    _immediateCloseRequested = True
                    Me.Close()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Write user setting if be closed form the main form.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FormMain_FormClosing( _
ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs _
) Handles MyBase.FormClosing

        ' When the confirmation is declined, the close is cancelled and nothing is saved.
        If Not _immediateCloseRequested Then
            Dim result As Windows.Forms.DialogResult
            Dim message As String

            message = "Do you permit of closing this software?    "
            result = MessageBox.Show(message, "Confirmation", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            If result = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Without a thread the communication loop runs inside Connect's handler on this thread, and
        ' a form closed inside the loop's DoEvents leaves Mono's message loop running: so Disconnect
        ' comes first, and the handler closes the form once the loop has ended.
        If _connected AndAlso _threadCommLoop Is Nothing Then
            _immediateCloseRequested = True
            e.Cancel = True
            checkConnect.Checked = False
            Exit Sub
        End If

        ' COM port open or close.
        checkConnect.Checked = False
        ' Save user settings.
        _ini.WriteValue(ini.User, ini.Port, comboPort.SelectedIndex.ToString)
        ' Settings are saved as list positions, matching how FormMain_Load reads them. Unchecking
        ' Connect above first runs the disconnect path.
        _ini.WriteValue(ini.User, ini.BaudRate, comboBaudRate.SelectedIndex.ToString)
        _ini.WriteValue(ini.User, ini.DataBits, comboDataBits.SelectedIndex.ToString)
        _ini.WriteValue(ini.User, ini.Parity, comboParity.SelectedIndex.ToString)
        _ini.WriteValue(ini.User, ini.StopBits, comboStopBits.SelectedIndex.ToString)
        _ini.WriteValue(ini.User, ini.Handshaking, comboHandShake.SelectedIndex.ToString)
        _ini.WriteValue(ini.User, ini.TimeOut, comboTimeOut.SelectedIndex.ToString)
        _ini.WriteValue(ini.User, ini.Thread, comboThread.SelectedIndex.ToString)
        _ini.WriteValue(ini.User, ini.Delimiter, comboDelimiter.SelectedIndex.ToString)
        _ini.WriteValue(ini.User, ini.ModeW, comboModeW.SelectedIndex.ToString)
        _ini.WriteValue(ini.User, ini.ModeR, comboModeR.SelectedIndex.ToString)
        _ini.WriteValue(ini.User, ini.Min, comboMin.SelectedIndex.ToString)
        _ini.WriteValue(ini.User, ini.Max, comboMax.SelectedIndex.ToString)
        _ini.WriteValue(ini.User, ini.Condition, comboCondition.SelectedIndex.ToString)
    End Sub

    ''' <summary>
    ''' Load writing binary file.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileOpenW_Click( _
ByVal sender As Object, ByVal e As System.EventArgs _
) Handles menuFileOpenW.Click
        Dim filename As String
        Dim filter As String

        filter = "Binary files (*.bin)|*.bin|Data files (*.dat)|*.dat|Text files (*.txt)|*.txt|All files (*.*)|*.*"
        filename = Telsano.IO.AwFileDialog.GetOpenFileName("Load Send Data", "", filter)
        Me.Update()
        If (filename <> "") Then
            Dim reader As BinaryReader
            Dim stream As FileStream
            Dim binView As Byte()

            Cursor.Current = Cursors.WaitCursor
            ' Create a stream of the Binary Reader.
            stream = New FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            reader = New BinaryReader(stream)
            ' Setup memory.
            ReDim binView(0 To CInt(stream.Length) - 1)
            ' The whole file is read in one call, and its length must fit an Integer. An empty
            ' file gives an empty array and an empty box.
            reader.Read(binView, 0, CInt(stream.Length))
            ' Release resource.
            reader.Close()
            stream.Close()
            reader = Nothing
            stream = Nothing
            GC.Collect()
            ' Output to the text box.
            _bytesMain_W = binView
            _bytesLen_W = getArrayLength(binView)
            textDataW.Clear()
            textDataW.Text = convertToText(_bytesMain_W, comboModeW.SelectedIndex, False)
            setupCounter()
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Load reading binary file.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileOpenR_Click( _
ByVal sender As Object, ByVal e As System.EventArgs _
) Handles menuFileOpenR.Click
        Dim filename As String
        Dim filter As String

        filter = "Binary files (*.bin)|*.bin|Data files (*.dat)|*.dat|Text files (*.txt)|*.txt|All files (*.*)|*.*"
        filename = Telsano.IO.AwFileDialog.GetOpenFileName("Load Receive Data", "", filter)
        Me.Update()
        If (filename <> "") Then
            Dim reader As BinaryReader
            Dim stream As FileStream
            Dim binView As Byte()

            Cursor.Current = Cursors.WaitCursor
            ' Create a stream of the Binary Reader.
            stream = New FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            reader = New BinaryReader(stream)
            ' Setup memory.
            ReDim binView(0 To CInt(stream.Length) - 1)
            reader.Read(binView, 0, CInt(stream.Length))
            ' Release resource.
            reader.Close()
            stream.Close()
            reader = Nothing
            stream = Nothing
            GC.Collect()
            ' Output to the text box.
            _bytesMain_R = binView
            _bytesLen_R = getArrayLength(binView)
            textDataR.Clear()
            textDataR.Text = convertToText(_bytesMain_R, comboModeR.SelectedIndex, False)
            ' _sbBuff_R is reset to the shown text so later received data continues its line
            ' layout.
            _sbBuff_R.Length = 0
            _sbBuff_R.Append(textDataR.Text)
            setupCounter()
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Save writing binary file.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileSaveW_Click( _
ByVal sender As Object, ByVal e As System.EventArgs _
) Handles menuFileSaveW.Click
        ' Parses the box first through buttonFormatW_Click so the saved bytes match the text. An
        ' existing file is truncated by FileMode.Create; a new one is made with CreateNew. With no
        ' send data an empty file is written.
        Dim writer As BinaryWriter
        Dim stream As FileStream
        Dim filename As String
        Dim filter As String

        ' Format a send data.
        buttonFormatW_Click(Nothing, Nothing)
        ' Setup a file name.
        filter = "Binary files (*.bin)|*.bin|Data files (*.dat)|*.dat|Text files (*.txt)|*.txt|All files (*.*)|*.*"
        filename = Telsano.IO.AwFileDialog.GetSaveFileName("Save Send Data", "", "", filter)
        Me.Update()
        If (filename <> "") Then
            ' Write data.
            Cursor.Current = Cursors.WaitCursor
            ' If the existing file cannot be opened for writing, a message is shown and nothing is
            ' written.
            If System.IO.File.Exists(filename) Then
                Dim message As String
                Try
                    stream = New FileStream(filename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                Catch
                    message = "Cannot save as this filename.    "
                    MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
            Else
                stream = New FileStream(filename, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
            End If
            writer = New BinaryWriter(stream)
            If (_bytesMain_W IsNot Nothing) Then
                writer.Write(_bytesMain_W)
            End If
            ' Release resource.
            writer.Close()
            stream.Close()
            writer = Nothing
            stream = Nothing
            GC.Collect()
            Cursor.Current = Cursors.Default
            MessageBox.Show("Saved send data.    ", "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Save reading binary file.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileSaveR_Click( _
ByVal sender As Object, ByVal e As System.EventArgs _
) Handles menuFileSaveR.Click
        Dim writer As BinaryWriter
        Dim stream As FileStream
        Dim filename As String
        Dim filter As String

        ' Format a receive data.
        buttonFormatR_Click(Nothing, Nothing)
        ' Setup a file name.
        filter = "Binary files (*.bin)|*.bin|Data files (*.dat)|*.dat|Text files (*.txt)|*.txt|All files (*.*)|*.*"
        filename = Telsano.IO.AwFileDialog.GetSaveFileName("Save Receive Data", "", "", filter)
        Me.Update()
        If (filename <> "") Then
            ' Write data.
            Cursor.Current = Cursors.WaitCursor
            If System.IO.File.Exists(filename) Then
                Dim message As String
                Try
                    stream = New FileStream(filename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                Catch
                    message = "Cannot save as this filename.    "
                    MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
            Else
                stream = New FileStream(filename, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
            End If
            writer = New BinaryWriter(stream)

            If (_bytesMain_R IsNot Nothing) Then
                writer.Write(_bytesMain_R)
            End If
            ' Release resource.
            writer.Close()
            stream.Close()
            writer = Nothing
            stream = Nothing
            GC.Collect()
            Cursor.Current = Cursors.Default
            MessageBox.Show("Saved receive data.    ", "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Exit program.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileExit_Click( _
ByVal sender As Object, ByVal e As System.EventArgs _
) Handles menuFileExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Display the readme document.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuHelpReadme_Click( _
    ByVal sender As System.Object, ByVal e As System.EventArgs _
    ) Handles menuHelpReadme.Click
        Try
            Process.Start(Application.StartupPath & "\" & "Readme_En.txt")
        Catch
            Dim message As String = "Readme file is not found.    "
            MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Check the latest release.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuHelpUpdateCheck_Click( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles menuHelpUpdateCheck.Click
        Dim message As String
        Dim updateFilename As String
        Dim updateFilepath As String
        Dim updateURLPath As String

        ' The file name comes from AppValue.UpdateCheckId. The file is downloaded beside the
        ' executable, read as an ini file, and deleted before and after.
        updateFilename = AppValue.UpdateCheckId.ToString.ToLower & ".txt"
        updateFilepath = Application.StartupPath & "\" & updateFilename
        updateURLPath = "http://www.serialtools.example/en/update/" & updateFilename

        Cursor.Current = Cursors.WaitCursor
        ' File.Delete does not throw when the file is absent, so a stale copy is removed without a
        ' check.
        System.IO.File.Delete(updateFilepath)
        Try
            Dim request As HttpWebRequest
            Dim response As HttpWebResponse
            Dim input As System.IO.Stream
            Dim output As FileStream
            Dim buff As Integer
            request = CType(WebRequest.Create(updateURLPath), HttpWebRequest)
            response = CType(request.GetResponse(), HttpWebResponse)
            input = response.GetResponseStream()
            output = New FileStream(updateFilepath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            Try
                Do
                    buff = input.ReadByte()
                    If buff = -1 Then
                        Exit Do
                    End If
                    output.WriteByte(CByte(buff))
                Loop
            Finally
                ' Also closed when the download breaks off, so the file can be deleted below.
                output.Close()
                input.Close()
            End Try
            ' Compare the update data.
            Dim currentVersion As System.Version

            Dim latestDate As String
            Dim latestVersion As System.Version
            Dim latestURL As String
            Dim latestMessage As String

            Dim iniUpdate As New Telsano.Setting.AwIni(updateFilepath)
            latestDate = iniUpdate.GetValue("Data", "Date", "")
            ' An empty or malformed Version throws, which lands in the outer Catch and shows the
            ' cannot-confirm message.
            latestVersion = New System.Version(iniUpdate.GetValue("Data", "Version", ""))
            latestURL = iniUpdate.GetValue("Data", "URL", "")
            latestMessage = iniUpdate.GetValue("Data", "Message", "")
            ' Check in the version.
            currentVersion = New System.Version(Application.ProductVersion)
            Dim resultCompare As Integer = currentVersion.CompareTo(latestVersion)
            If (0 <= resultCompare) Then
                message = "This software is the latest.      "
                MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                message = "The latest release was found.      " + ControlChars.CrLf + ControlChars.CrLf
                message += "Updated Date: " + latestDate + ControlChars.CrLf
                message += "Latest Version: " + latestVersion.ToString
                If latestMessage <> "" Then
                    message += ControlChars.CrLf + ControlChars.CrLf
                    message += latestMessage
                End If
                If latestURL <> "" Then
                    Dim result As DialogResult
                    message += ControlChars.CrLf + ControlChars.CrLf
                    message += "Do you download?      "
                    result = MessageBox.Show(message, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    If result = Windows.Forms.DialogResult.Yes Then
                        Try
                            ' Open only a web address.
                            If latestURL.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse _
                               latestURL.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
                                ' Only http or https addresses from the file are passed to the
                                ' shell; anything else is ignored.
                                Process.Start(latestURL)
                            End If
                        Catch
                        End Try
                    End If
                Else
                    MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch
            message = "Can not confirm the latest release.      " + ControlChars.CrLf
            MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ' Delete a file.
        System.IO.File.Delete(updateFilepath)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Display the web site by internet browser.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuHelpWebsite_Click( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles menuHelpWebsite.Click
        Try
            Process.Start("http://www.serialtools.example/en/")
        Catch
            ' No processing.
        End Try
    End Sub

    ''' <summary>
    ''' Display about this application.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuHelpAbout_Click( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles menuHelpAbout.Click
        Dim dlg As FormDlgAbout
        dlg = New FormDlgAbout()
        dlg.ShowDialog(Me)
        ' A dialog shown with ShowDialog is hidden, not disposed, when it closes.
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Convert to the text of hexadecimal value to binary value in a send data field.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub buttonFormatW_Click( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles buttonFormatW.Click

        ' Convert to the text from binary.
        Cursor.Current = Cursors.WaitCursor
        ' Parsing and re-rendering normalizes the text: hex "a  b" becomes "0A 0B ".
        _bytesMain_W = convertToBinary(textDataW.Text, comboModeW.SelectedIndex)
        _bytesLen_W = getArrayLength(_bytesMain_W)
        textDataW.Clear()
        textDataW.Text = convertToText(_bytesMain_W, comboModeW.SelectedIndex, False)
        textDataW.SelectionStart = 0
        textDataW.SelectionLength = 0
        setupCounter()
        _textChanged_W = False
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Convert to the text of hexadecimal value to binary value in a receive data field.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub buttonFormatR_Click( _
    ByVal sender As System.Object, ByVal e As System.EventArgs _
    ) Handles buttonFormatR.Click

        ' Convert to the text from binary.
        Cursor.Current = Cursors.WaitCursor
        _bytesMain_R = convertToBinary(textDataR.Text, comboModeR.SelectedIndex)
        _bytesLen_R = getArrayLength(_bytesMain_R)
        textDataR.Clear()
        textDataR.Text = convertToText(_bytesMain_R, comboModeR.SelectedIndex, False)
        textDataR.SelectionStart = 0
        textDataR.SelectionLength = 0
        ' Resets _sbBuff_R to the formatted text so the buffer and the box hold the same layout.
        _sbBuff_R.Length = 0
        _sbBuff_R.Append(textDataR.Text)
        setupCounter()
        _textChanged_R = False
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Clear communication write buffer.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub buttonClearW_Click( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles buttonClearW.Click
        ' Clear screen.
        Cursor.Current = Cursors.WaitCursor
        ' Release a buffer of the send data.
        _bytesMain_W = Nothing
        _bytesLen_W = 0
        textDataW.Clear()
        ' Clear the communication buffer.
        _comm.ClearWriteBuffer()
        ' Setup the data size on counter.
        setupCounter()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Clear communication read buffer.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub buttonClearR_Click( _
    ByVal sender As System.Object, ByVal e As System.EventArgs _
    ) Handles buttonClearR.Click
        ' Clear screen.
        Cursor.Current = Cursors.WaitCursor
        ' Release a buffer of the receive data.
        _bytesMain_R = Nothing
        SyncLock _sbBuff_R
            _bytesLen_R = 0
            textDataR.Clear()
            ' Release a buffer for string of receive data.
            _sbBuff_R.Length = 0
        End SyncLock
        ' Clear the communication buffer.
        _comm.ClearReadBuffer()
        ' Setup the data size on counter.
        setupCounter()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Write a data.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub buttonWrite_Click( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles buttonWrite.Click
        ' Queues _bytesMain_W plus the chosen delimiter for the loop; with no send data nothing is
        ' queued. For example, 41 42 with CRLF queues 41 42 0D 0A.
        Dim length As Integer
        Dim tmpWrite As Byte()

        ' Have you entered a send data ?
        If getArrayLength(_bytesMain_W) = 0 Then
            Exit Sub
        End If

        ' Copy a send data.
        tmpWrite = _bytesMain_W
        ' Paste a delimiter.
        length = getArrayLength(tmpWrite)
        Select Case comboDelimiter.SelectedIndex
            Case 0
                ' Not modified.

            Case 1
                ' Setup with add to delimiter 1 byte.
                tmpWrite = getNewLengthArray(tmpWrite, length + 1)
                tmpWrite(length) = &HD
            Case 2
                ' Setup with add to delimiter 1 byte.
                tmpWrite = getNewLengthArray(tmpWrite, length + 1)
                tmpWrite(length) = &HA
            Case 3
                ' Setup with add to delimiter 2 bytes.
                tmpWrite = getNewLengthArray(tmpWrite, length + 2)
                tmpWrite(length) = &HD
                tmpWrite(length + 1) = &HA
        End Select
        ' Wait the write data to the communication loop.
        SyncLock _lockWaiting_W
            If _bytesWaiting_W Is Nothing Then
                _bytesWaiting_W = tmpWrite
            Else
                ' Data the loop has not taken yet is kept and the new data appended. Three bytes
                ' waiting plus two new gives five, with the new ones copied from offset 3.
                Dim waitingLength As Integer
                waitingLength = getArrayLength(_bytesWaiting_W)
                _bytesWaiting_W = getNewLengthArray(_bytesWaiting_W, waitingLength + getArrayLength(tmpWrite))
                tmpWrite.CopyTo(_bytesWaiting_W, waitingLength)
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Update the receive text box.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub buttonUpdateR_Click( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles buttonUpdateR.Click
        SyncLock _sbBuff_R
            textDataR.Text = _sbBuff_R.ToString()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Change the checkbox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub checkAutoUpdateR_CheckedChanged( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles checkAutoUpdateR.CheckedChanged
        ' Update on control.
        If (checkAutoUpdateR.Checked) Then
            checkAutoUpdateR.Font = _fontBold
        Else
            checkAutoUpdateR.Font = _fontRegular
        End If
        ' Is the auto update receive ?
        _autoUpdateEnabled_R = checkAutoUpdateR.Checked
        ' Update a text.
        SyncLock _sbBuff_R
            textDataR.Text = _sbBuff_R.ToString()
        End SyncLock
        ' The update is disable, if that is auto update of the checkbox check on.
        buttonUpdateR.Enabled = Not checkAutoUpdateR.Checked
    End Sub

    ''' <summary>
    ''' Change the checkbox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub checkContinuous_CheckedChanged( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles checkContinuous.CheckedChanged
        ' Update on control.
        If (checkContinuous.Checked) Then
            checkContinuous.Font = _fontBold
        Else
            checkContinuous.Font = _fontRegular
        End If
        Dim tmpMin As Byte
        Dim tmpMax As Byte
        ' The list index equals the byte value, so it is cast straight to Byte.
        tmpMin = CByte(comboMin.SelectedIndex)
        tmpMax = CByte(comboMax.SelectedIndex)
        If checkContinuous.Checked Then
            If tmpMin <= tmpMax Then
                ' Min, max and condition are locked while sending so the loop's values cannot
                ' change mid-run.
                comboMin.Enabled = False
                comboMax.Enabled = False
                comboCondition.Enabled = False
                _minValue_LW = tmpMin
                _maxValue_LW = tmpMax
                _currentValue_LW = tmpMin
                ' Each start restarts pacing from now with a count of 0.
                _startTicks_LW = System.DateTime.Now.Ticks
                _wroteCount_LW = 0
            Else
                Dim message As String
                message = "The relation between the minimum value and maximum value is not right.    "
                MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Unchecking re-enters this handler, which unlocks the combos; _enabled_LW below
                ' then stays False.
                checkContinuous.Checked = False
            End If
        Else
            comboMin.Enabled = True
            comboMax.Enabled = True
            comboCondition.Enabled = True
        End If
        _enabled_LW = checkContinuous.Checked
    End Sub

    ''' <summary>
    ''' Change the checkbox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub checkConnect_CheckedChanged( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles checkConnect.CheckedChanged
        ' Update on control.
        If (checkConnect.Checked) Then
            checkConnect.Font = _fontBold
        Else
            checkConnect.Font = _fontRegular
        End If

        ' COM port open or close.
        If (checkConnect.Checked) Then
            Dim strPort As String
            strPort = comboPort.Text
            ' Strips "COM" from the item text. The "----" placeholder cannot reach this line
            ' because Connect is disabled for index 0.
            _comm.PortNumber = Byte.Parse(strPort.Substring(3))
            _comm.BaudRate = Integer.Parse(comboBaudRate.Text)
            _comm.DataBits = CType(Byte.Parse(comboDataBits.Text), Telsano.Comm.AwDataBits)
            _comm.Parity = CType(comboParity.SelectedIndex, Telsano.Comm.AwParity)
            _comm.StopBits = CType(comboStopBits.SelectedIndex, Telsano.Comm.AwStopBits)
            _comm.Handshake = CType(comboHandShake.SelectedIndex, Telsano.Comm.AwHandshake)
            _comm.TimeOut = Integer.Parse(comboTimeOut.Text)
            If (_comm.OpenPort()) Then
                _connected = True
                ' RTS and DTR are applied once the port is open so the lines match the buttons.
                _comm.Rts = checkRts.Checked
                _comm.Dtr = checkDtr.Checked
                ' Disable a menu.
                menuFileOpenW.Enabled = False
                menuFileOpenR.Enabled = False
                menuFileSaveW.Enabled = False
                menuFileSaveR.Enabled = False
                ' Disable a control.
                comboPort.Enabled = False
                comboBaudRate.Enabled = False
                comboDataBits.Enabled = False
                comboParity.Enabled = False
                comboStopBits.Enabled = False
                comboHandShake.Enabled = False
                comboTimeOut.Enabled = False
                comboThread.Enabled = False
                ' Receive mode and Format stay locked while connected, since incoming text is
                ' appended in _mode_R.
                comboModeR.Enabled = False
                buttonFormatR.Enabled = False
                buttonWrite.Enabled = True
                checkContinuous.Enabled = True
                ' Auto update of receive data.
                checkAutoUpdateR.Checked = True
                ' Clear a current buffer of communication.
                _comm.ClearWriteBuffer()
                _comm.ClearReadBuffer()
                If comboThread.SelectedIndex = 1 Then
                    ' Communication loop.
                    _threadCommLoop = New System.Threading.Thread(AddressOf beginCommLoop)
                    _threadCommLoop.Start()
                Else
                    ' Without a thread this call does not return until _connected is cleared,
                    ' through DoEvents, by unchecking Connect or by closing the form.
                    beginCommLoop()
                    ' A close asked for meanwhile was put off until the loop had ended.
                    If _immediateCloseRequested Then Me.Close()
                End If
            Else
                _connected = False
                ' Unchecking re-enters this handler. With _connected False, only the thread
                ' cleanup runs there.
                checkConnect.Checked = False
                checkContinuous.Checked = False
            End If
        Else
            If _connected Then
                ' Cleared before the port closes so the loop stops at its next check of
                ' _connected.
                _connected = False
                ' Close a COM Port.
                _comm.ClosePort()
                ' Enable a menu.
                menuFileOpenW.Enabled = True
                menuFileOpenR.Enabled = True
                menuFileSaveW.Enabled = True
                menuFileSaveR.Enabled = True
                ' Enable a control.
                comboPort.Enabled = True
                comboBaudRate.Enabled = True
                comboDataBits.Enabled = True
                comboParity.Enabled = True
                comboStopBits.Enabled = True
                comboHandShake.Enabled = True
                comboTimeOut.Enabled = True
                comboThread.Enabled = True
                comboModeR.Enabled = True
                buttonFormatR.Enabled = True
                buttonWrite.Enabled = False
                checkContinuous.Enabled = False
                checkContinuous.Checked = False
                checkAutoUpdateR.Checked = False
            End If
            If _threadCommLoop IsNot Nothing Then
                ' The thread is aborted and joined before the reference is dropped, so a later
                ' connect starts with no thread.
                _threadCommLoop.Abort()
                _threadCommLoop.Join()
                _threadCommLoop = Nothing
            End If
        End If
        ' Current condition of communication.
        setupCommStateMonitor()
    End Sub

    ''' <summary>
    ''' Change the checkbox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub checkRts_CheckedChanged( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles checkRts.CheckedChanged
        ' Update on control.
        If (checkRts.Checked) Then
            checkRts.Font = _fontBold
        Else
            checkRts.Font = _fontRegular
        End If

        ' RTS of terminal input - Monitor
        _comm.Rts = checkRts.Checked
        ' Setup the current condition of communication.
        setupCommStateMonitor()
    End Sub

    ''' <summary>
    ''' Change the checkbox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub checkDtr_CheckedChanged( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles checkDtr.CheckedChanged
        ' Update on control.
        If (checkDtr.Checked) Then
            checkDtr.Font = _fontBold
        Else
            checkDtr.Font = _fontRegular
        End If

        ' DTR of terminal input - Monitor.
        _comm.Dtr = checkDtr.Checked
        ' Setup the current condition of communication.
        setupCommStateMonitor()
    End Sub

    Private Sub comboPort_SelectedIndexChanged( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles comboPort.SelectedIndexChanged
        Dim enabled As Boolean

        If (0 < comboPort.SelectedIndex) Then
            enabled = True
        Else
            enabled = False
        End If

        checkConnect.Enabled = enabled
        checkRts.Enabled = enabled
        checkDtr.Enabled = enabled
    End Sub

    ''' <summary>
    ''' Reset the write mode.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub comboModeW_Enter( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles comboModeW.Enter
        ' Changed text is rebuilt into bytes using the old mode on entering the list. The mode
        ' change that follows then re-renders those bytes in the new mode.
        If _textChanged_W Then
            Cursor.Current = Cursors.WaitCursor
            _bytesMain_W = convertToBinary(textDataW.Text, comboModeW.SelectedIndex)
            _textChanged_W = False
            Cursor.Current = Cursors.Default
        End If
    End Sub
    Private Sub comboModeW_SelectedIndexChanged( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles comboModeW.SelectedIndexChanged
        ' Setup a mode of display.
        Cursor.Current = Cursors.WaitCursor
        _mode_W = comboModeW.SelectedIndex
        ' Setup data to the text box.
        textDataW.Clear()
        ' The text is re-rendered from _bytesMain_W, not converted text to text; Nothing gives an
        ' empty box.
        textDataW.Text = convertToText(_bytesMain_W, _mode_W, False)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Setup and fix a read mode.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub comboModeR_Enter( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles comboModeR.Enter
        ' _textChanged_R is set by the loop when received text is appended.
        If _textChanged_R Then
            Cursor.Current = Cursors.WaitCursor
            _bytesMain_R = convertToBinary(textDataR.Text, comboModeR.SelectedIndex)
            _textChanged_R = False
            Cursor.Current = Cursors.Default
        End If
    End Sub
    Private Sub comboModeR_SelectedIndexChanged( _
ByVal sender As System.Object, ByVal e As System.EventArgs _
) Handles comboModeR.SelectedIndexChanged
        ' Setup and fix a read mode.
        Cursor.Current = Cursors.WaitCursor
        _mode_R = comboModeR.SelectedIndex
        ' Setup data to the text box.
        textDataR.Clear()
        textDataR.Text = convertToText(_bytesMain_R, _mode_R, False)
        ' _sbBuff_R takes the new layout so later appends line up with it.
        _sbBuff_R.Length = 0
        _sbBuff_R.Append(textDataR.Text)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Setup a current condition of continuous writing.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub comboCondition_SelectedIndexChanged( _
ByVal sender As Object, ByVal e As System.EventArgs) Handles comboCondition.SelectedIndexChanged
        _conditionIndex_LW = comboCondition.SelectedIndex
    End Sub

    ''' <summary>
    ''' Save a current text on send data field.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub textDataW_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles textDataW.Enter
        ' Kept so Leave can tell whether the text was edited.
        _compareText_W = textDataW.Text
    End Sub

    ''' <summary>
    ''' Check on current text to send data field.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub textDataW_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles textDataW.Leave
        ' Current text be updated ?
        If _compareText_W <> textDataW.Text Then
            ' Convert from the text to the binary.
            _bytesMain_W = convertToBinary(textDataW.Text, comboModeW.SelectedIndex)
            ' Only edited text is parsed. An unchanged box keeps its bytes exactly, including any
            ' the text cannot show.
            _bytesLen_W = getArrayLength(_bytesMain_W)
            setupCounter()
            _textChanged_W = False
        End If
    End Sub

    ''' <summary>
    ''' Save a current text on receive data field.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub textDataR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles textDataR.Enter
        ' While connected with auto update on, focus moves away so the box is not edited while
        ' data is appended.
        If _connected AndAlso checkAutoUpdateR.Checked Then
            checkAutoUpdateR.Focus()
        Else
            _compareText_R = textDataR.Text
        End If
    End Sub

    ''' <summary>
    ''' Exit receive data field.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub textDataR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles textDataR.Leave
        ' Auto update is not until stop the communication.
        If _connected AndAlso checkAutoUpdateR.Checked Then
            Exit Sub
        End If
        ' Current text be updated ?
        If (_compareText_R <> textDataR.Text) Then
            ' Convert from the text to the binary.
            _bytesMain_R = convertToBinary(textDataR.Text, comboModeR.SelectedIndex)
            _bytesLen_R = getArrayLength(_bytesMain_R)
            setupCounter()
            _textChanged_R = False
        End If
    End Sub
#End Region

End Class
