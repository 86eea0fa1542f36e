' Serial-port check tool: the user picks port settings, types data to send in hexadecimal, decimal
' or ASCII form, and watches received data in the same forms. Typed text is parsed into byte
' arrays through convertToBinary, and bytes are shown as text through lookup tables filled by
' setupDataForConvert. Send only queues bytes in _bytesWaiting_W; ticking Connect opens the port
' and runs beginCommLoop on the UI thread, which pumps events with DoEvents, writes the queue,
' converts incoming bytes into _sbBuff_R and refreshes the CTS/DSR labels and byte counters.
' Settings are restored from an ini store on load and saved on close; _charNull must be set before
' the tables are filled.
Option Strict On
Option Explicit On 

Imports System
Imports System.IO
Imports System.IO.Ports

Imports Telsano

Namespace CommChk
''' <summary>
''' Description of FormMain.
''' </summary>
Public Class FormMain
	Inherits Form
	' ================================================================================
	'  Constants definition
	' ================================================================================
Private Structure ini
	''' <summary>
	''' A VB structure must declare at least one instance member, so this field exists only to let
	''' the constants be grouped here.
	''' </summary>
	Private dummy As String

	''' <summary>
	''' User is used as the ini section name; the other constants are key names inside that section.
	''' </summary>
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

	Private Const ONE_K As Integer = 1024
	Private Const ONE_M As Integer = 1024 * 1024
	''' <summary>
	''' Each hex byte is shown as "XX " (3 characters), so a hex line holds 48 characters before the
	''' CRLF.
	''' </summary>
	Private Const LINE_BYTES_HEX As Integer = 16
	''' <summary>
	''' Each decimal byte is shown as "DDD " (4 characters), so a decimal line also holds 48
	''' characters before the CRLF.
	''' </summary>
	Private Const LINE_BYTES_DECIMAL As Integer = 12
	''' <summary>
	''' Highest port number probed at startup; it has to fit in a Byte because it is assigned to
	''' PortNumber through CByte.
	''' </summary>
	Private Const PORT_NUM_MAX As Integer = 255

	' ================================================================================
	'  Class variables definition
	' ================================================================================
	Private _comm As New Telsano.Comm.AwComm()
	''' <summary>
	''' Settings store read in Load and written in Closing, always under the ini.User section.
	''' </summary>
	Private _ini As New Telsano.Setting.AwIni()
	''' <summary>
	''' Full text of received data in the current read mode; textDataR shows it live with auto
	''' update on, or on Update or a mode change otherwise.
	''' </summary>
	Private _sbBuff_R As New System.Text.StringBuilder()
	''' <summary>
	''' Lookup tables indexed by byte value 0 to 255, filled by setupDataForConvert.
	''' </summary>
	Private _hex() As String = New String(Byte.MaxValue + 1) {}
	''' <summary>
	''' Each decimal entry is three digits, e.g. byte 7 becomes "007".
	''' </summary>
	Private _decimal() As String = New String(Byte.MaxValue + 1) {}
	''' <summary>
	''' Bytes 1 to 127 hold their ASCII character; byte 0 and bytes 128 to 255 hold _charNull.
	''' </summary>
	Private _ascii() As String = New String(Byte.MaxValue + 1) {}
	''' <summary>
	''' Marker character set in Load; it stands for byte 0 in the ASCII tables and in
	''' convertToBinary.
	''' </summary>
	Private _charNull As String
	''' <summary>
	''' True while the port is open; beginCommLoop runs only while it stays True, and unchecking
	''' Connect clears it to end the loop.
	''' </summary>
	Private _connected As Boolean = False

	''' <summary>
	''' Bytes last parsed from the write box; Send queues them and a write-mode change re-renders
	''' them.
	''' </summary>
	Private _bytesMain_W() As Byte = Nothing
	''' <summary>
	''' Bytes last parsed from the read box; a read-mode change re-renders them.
	''' </summary>
	Private _bytesMain_R() As Byte = Nothing
	''' <summary>
	''' Mode indices are 0 for hex, 1 for decimal and 2 for ASCII; _mode_R is the form beginCommLoop
	''' uses to render incoming bytes.
	''' </summary>
	Private _mode_W As Integer = 0
	Private _mode_R As Integer = 0
	''' <summary>
	''' Byte counters shown by setupCounter.
	''' </summary>
	Private _bytesLen_W As Integer = 0
	Private _bytesLen_R As Integer = 0
	''' <summary>
	''' Box text captured on focus Enter, compared on Leave to decide whether to reparse.
	''' </summary>
	Private _compareText_W As String
	Private _compareText_R As String
	Private _textChanged_W As Boolean = False
	''' <summary>
	''' Set by beginCommLoop after it appends received text, so comboModeR_Enter knows the box must
	''' be reparsed before a mode switch.
	''' </summary>
	Private _textChanged_R As Boolean = False

	''' <summary>
	''' Bytes waiting for the next loop pass to write; Nothing means nothing is queued.
	''' </summary>
	Private _bytesWaiting_W() As Byte
	Private _autoUpdateEnabled_R As Boolean = False
	''' <summary>
	''' When True, Closing skips the confirmation box.
	''' </summary>
	Private _immediateCloseRequested As Boolean = False

	''' <summary>
	''' Fonts swapped on check boxes to show them in bold while checked.
	''' </summary>
	Private _fontRegular As Font
	Private _fontBold As Font

	' ================================================================================
	'  Delegate definition to invoke from child thread
	' ================================================================================
	Delegate Sub Delegate_SetControlText(ByVal target As Control, ByVal text As String)
	''' <summary>
	''' Delegates matching setControlText_OnThread and appendText_OnThread, so those methods can
	''' hand themselves to Invoke.
	''' </summary>
	Delegate Sub Delegate_AppendText(ByVal target As TextBox, ByVal text As String)

	Public Sub New()
		MyBase.New()
		
		'
		' The Me.InitializeComponent call is required for Windows Forms designer support.
		'
		Me.InitializeComponent()
	End Sub

	''' <summary>
	''' Windows Forms needs the UI thread in a single-threaded apartment.
	''' </summary>
	<STAThread()> _
	Public Shared Sub Main()
		' setupControls adds the ISO and EIA modes only when the edition name equals "Professional
		' Edition", so with this value the mode lists hold three entries.
		AppValue.EditionName = AppEdition.StandardEdition
		' No licence key exists in this source; a fresh value each run keeps the licence dialog at
		' every start and refuses any key typed into it.
		AppValue.LicenseKey = Guid.NewGuid().ToString()
		Application.Run(New FormMain())
	End Sub

	' ================================================================================
	'  Main Processing
	' ================================================================================
#Region " Sub:Main Processing" 
	'--------------------------------------------------------------------------------
	'  Sub: Set up controls
	'--------------------------------------------------------------------------------
	Private Sub setupControls()
		' Fills every combo box. Item order matters: Parity, StopBits and Handshake indices are
		' cast straight to the comm library's enums on connect, and Load and Closing store indices
		' rather than texts.
		Dim fontNew As Font
		Dim i As Integer
		'----- Setup Port -----
		Me.comboPort.Items.Clear()
		' Index 0 is a placeholder; comboPort_SelectedIndexChanged keeps Connect, RTS and DTR
		' disabled while it is selected.
		Me.comboPort.Items.Add("----")
		
		' Each port number is probed by opening and closing it, so only ports that open right now
		' are listed, as "COMn" texts that Connect parses back with Substring(3).
		For i = 1 To PORT_NUM_MAX
		  _comm.PortNumber = CByte(i)
			If _comm.OpenPort() Then
				Me.comboPort.Items.Add("COM" & i.ToString)
				_comm.ClosePort()
			End If
		Next
		Me.comboPort.SelectedIndex = 0
	
		'----- Setup Baud Rate -----
		Me.comboBaudRate.Items.Add("75")
		Me.comboBaudRate.Items.Add("150")
		Me.comboBaudRate.Items.Add("300")
		Me.comboBaudRate.Items.Add("600")
		Me.comboBaudRate.Items.Add("1200")
		Me.comboBaudRate.Items.Add("1800")
		Me.comboBaudRate.Items.Add("2400")
		Me.comboBaudRate.Items.Add("4800")
		Me.comboBaudRate.Items.Add("7200")
		Me.comboBaudRate.Items.Add("9600")
		Me.comboBaudRate.Items.Add("14400")
		Me.comboBaudRate.Items.Add("19200")
		Me.comboBaudRate.Items.Add("38400")
		Me.comboBaudRate.Items.Add("57600")
		Me.comboBaudRate.Items.Add("115200")
		' Index 9 is "9600", matching the ini default used in Load.
		Me.comboBaudRate.SelectedIndex = 9

		'----- Setup Data Bits -----
		Me.comboDataBits.Items.Add("4")
		Me.comboDataBits.Items.Add("5")
		Me.comboDataBits.Items.Add("6")
		Me.comboDataBits.Items.Add("7")
		Me.comboDataBits.Items.Add("8")
		' Index 4 is "8"; Connect parses the text and casts the number to the data-bits enum.
		Me.comboDataBits.SelectedIndex = 4

		'----- Setup Parity -----
		Me.comboParity.Items.Add("None")
		Me.comboParity.Items.Add("Odd")
		Me.comboParity.Items.Add("Even")
		Me.comboParity.Items.Add("Mark")
		Me.comboParity.Items.Add("Space")
		Me.comboParity.SelectedIndex = 0

		'----- Setup Stop Bits -----
		Me.comboStopBits.Items.Add("1")
		Me.comboStopBits.Items.Add("1.5")
		Me.comboStopBits.Items.Add("2")
		Me.comboStopBits.SelectedIndex = 0

		'----- Setup Hand Sake -----
		Me.comboHandShake.Items.Add("None")
		Me.comboHandShake.Items.Add("Xon/Xoff")
		Me.comboHandShake.Items.Add("RTS/CTS")
		Me.comboHandShake.Items.Add("DTR/DSR")
		' Index 0 is "None"; the index becomes the handshake enum value on connect.
		Me.comboHandShake.SelectedIndex = 0

		'----- Setup Time Out -----
		Me.comboTimeOut.Items.Add("100")
		Me.comboTimeOut.Items.Add("200")
		Me.comboTimeOut.Items.Add("500")
		Me.comboTimeOut.Items.Add("1000")
		Me.comboTimeOut.Items.Add("2000")
		Me.comboTimeOut.Items.Add("5000")
		Me.comboTimeOut.Items.Add("10000")
		' Index 3 is "1000"; Connect parses this text as the timeout value.
		Me.comboTimeOut.SelectedIndex = 3

		'----- Setup Delimiter -----
		Me.comboDelimiter.Items.Add("None")
		Me.comboDelimiter.Items.Add("CR")
		Me.comboDelimiter.Items.Add("LF")
		Me.comboDelimiter.Items.Add("CRLF")
		' buttonWrite_Click reads the index: 1 adds CR, 2 adds LF, 3 adds CR then LF.
		Me.comboDelimiter.SelectedIndex = 0

		'----- Setup Mode for Data to write -----
		Me.comboModeW.Items.Add("Binary (Hexadecimal)")
		Me.comboModeW.Items.Add("Binary (Decimal)")
		Me.comboModeW.Items.Add("Text (ASCII)")
		' Only modes 0 to 2 are handled by convertToBinary and convertToText.
		If AppValue.EditionName = "Professional Edition" Then
			Me.comboModeW.Items.Add("Text (ISO)")
			Me.comboModeW.Items.Add("Text (EIA)")
		End If
		Me.comboModeW.SelectedIndex = 0

		'----- Setup Mode for Data to read -----
		Me.comboModeR.Items.Add("Binary (Hexadecimal)")
		Me.comboModeR.Items.Add("Binary (Decimal)")
		Me.comboModeR.Items.Add("Text (ASCII)")
		If AppValue.EditionName = "Professional Edition" Then
			Me.comboModeR.Items.Add("Text (ISO)")
			Me.comboModeR.Items.Add("Text (EIA)")
		End If
		Me.comboModeR.SelectedIndex = 0

		'----- Setup Font for text entry box -----
		fontNew = New Font("Courier New", 9)
		' Both boxes share one monospaced font, which keeps the fixed-width hex and decimal
		' columns aligned.
		Me.textDataW.Font = fontNew
		Me.textDataR.Font = fontNew
	End Sub

	'--------------------------------------------------------------------------------
	'  Sub: Start to communicate with serial port
	'--------------------------------------------------------------------------------
	Private Sub beginCommLoop()
		' Runs on the UI thread inside the Connect handler and does not return until _connected
		' becomes False. DoEvents in each pass lets Send, Disconnect, Update and closing run
		' between passes, and they change the shared fields this loop reads.
		Dim bytesTransfer() As Byte
		Dim txtTransfer As String

		While _connected
			Application.DoEvents()
			'----------------------------------------
			' Write Data to Serial Port
			'----------------------------------------
			If _bytesWaiting_W IsNot Nothing Then
				_comm.WriteBinary(_bytesWaiting_W)
				_bytesWaiting_W = Nothing
			Else
				' Sleeps only when nothing was written.
				System.Threading.Thread.Sleep(1)
			End If

			'----------------------------------------
			' Read Data from Serial Port
			'----------------------------------------
			If 0 < _comm.ReadBufferDataSize AndAlso _connected Then
				bytesTransfer = _comm.ReadBinary()
				' appendText True makes hex and decimal line breaks continue from the column where
				' _sbBuff_R ends.
				txtTransfer = convertToText(bytesTransfer, _mode_R, True)

				' With auto update off, received text goes only into _sbBuff_R until Update is
				' pressed.
				If _autoUpdateEnabled_R Then
					appendText_OnThread(Me.textDataR, txtTransfer)
				End If

				_sbBuff_R.Append(txtTransfer)
				_textChanged_R = True
				' getArrayLength counts Nothing as 0 bytes.
				_bytesLen_R += getArrayLength(bytesTransfer)
			End If

			'----------------------------------------
			' Update Control in Main Form
			'----------------------------------------
			setupCommStateMonitor()
			setupCounter()
		End While
	End Sub

	'--------------------------------------------------------------------------------
	'  Sub: Convert text-expression to binary
	'--------------------------------------------------------------------------------
	Private Function convertToBinary(ByVal srcText As String, ByVal srcMode As Integer) As Byte()
		' Parses box text into bytes in the given mode. Empty input, or blank input in hex and
		' decimal modes, gives Nothing, and so does any mode other than 0 to 2. A token that fails
		' to parse or exceeds 255 becomes 0 rather than an error. Example in hex: "0A  ff" + CRLF
		' + "zz" becomes "0A ff zz" after cleanup, then {&H0A, &HFF, 0}; in decimal "65 066 300"
		' gives {65, 66, 0}.
		Dim i As Integer, srcNum As Integer
		Dim bytesData() As Byte = Nothing
		Dim strData As String()
		Dim bytesCode() As Byte = Nothing
		Dim srcStr As String
		
		strData = Nothing

		Select Case srcMode
			Case 0 '---------- Hex ----------
				srcText = srcText.Trim()
				If srcText.Length = 0 Then Return Nothing
				srcText = srcText.Replace(vbCrLf, " ")

				' Repeats until no double space is left, so any run of spaces shrinks to one;
				' after the Trim a double space can't start at index 0, so the 0 < test is enough.
				While 0 < srcText.IndexOf("  ")
					srcText = srcText.Replace("  ", " ")
				End While

				srcText = srcText.Trim()
				strData = srcText.Split(" "c)
				srcNum = getArrayLength(strData)
				' One byte per space-separated token.
				ReDim bytesData(srcNum - 1)

				For i = 0 To (srcNum - 1)
					Try
						bytesData(i) = Convert.ToByte(strData(i), 16)
					Catch
						bytesData(i) = 0
					End Try
				Next
			Case 1 '---------- Decimal ----------
				srcText = srcText.Trim()
				If srcText.Length = 0 Then Return Nothing
				srcText = srcText.Replace(vbCrLf, " ")

				While 0 < srcText.IndexOf("  ")
					srcText = srcText.Replace("  ", " ")
				End While

				strData = srcText.Split(" "c)
				srcNum = getArrayLength(strData)
				ReDim bytesData(srcNum - 1)

				For i = 0 To (srcNum - 1)
					Try
						bytesData(i) = Convert.ToByte(strData(i), 10)
					Catch
						bytesData(i) = 0
					End Try
				Next
			' One byte per character, so line breaks in the box are sent as their own bytes.
			Case 2 '---------- ASCII ----------
				If srcText.Length = 0 Then Return Nothing
				srcNum = srcText.Length
				ReDim bytesData(srcNum - 1)

				For i = 0 To (srcNum - 1)
					srcStr = srcText.Substring(i, 1)

					' The marker character goes back to byte 0, matching the table entry for 0 in
					' setupDataForConvert.
					If srcStr = _charNull Then
						bytesData(i) = 0
					Else
						' The .NET ASCII encoding maps a non-ASCII character to "?", so such
						' characters are sent as 63.
						bytesCode = System.Text.Encoding.ASCII.GetBytes(srcStr)
						bytesData(i) = bytesCode(0)
					End If
				Next
		End Select

		Return bytesData
	End Function

	'--------------------------------------------------------------------------------
	'  Sub: Convert binary to text-expression
	'--------------------------------------------------------------------------------
	Private Function convertToText(ByVal srcBytes() As Byte, ByVal destMode As Integer, ByVal appendText As Boolean) As String
		' Renders bytes as text through the lookup tables. Hex and decimal add a trailing space to
		' each byte and a CRLF after 16 hex or 12 decimal bytes; ASCII concatenates characters
		' with no breaks. Example: 20 bytes in hex from column 0 give 16 "XX " groups (48
		' characters), a CRLF, then 4 more groups.
		Dim linePos As Integer
		Dim numData As Integer
		Dim i As Integer
		Dim sb As System.Text.StringBuilder
		
		numData = getArrayLength(srcBytes)
		' Returns before any table is used, so the mode combos can fire from setupControls before
		' setupDataForConvert has run while the byte arrays are still Nothing.
		If numData = 0 Then Return ""

		sb = New System.Text.StringBuilder()
		linePos = 0

		Select Case destMode
			Case 0 '---------- Hex ----------
				If appendText = True Then
					' A full line is 48 characters plus CRLF, i.e. 50, in both hex and decimal, so
					' the buffer length mod 50 gives the column where its last line ends when it
					' holds only whole rendered lines.
					linePos = _sbBuff_R.Length Mod 50
				End If

				For i = 0 To (numData - 1)
					sb.Append(_hex(srcBytes(i)) & " "c)
					linePos += 3

					If (LINE_BYTES_HEX * 3) <= linePos Then
						sb.Append(vbCrLf)
						linePos = 0
					End If
				Next
			Case 1 '---------- Decimal ----------
				If appendText = True Then
					linePos = _sbBuff_R.Length Mod 50
				End If

				For i = 0 To (numData - 1)
					sb.Append(_decimal(srcBytes(i)) & " "c)
					linePos += 4

					If (LINE_BYTES_DECIMAL * 4) <= linePos Then
						sb.Append(vbCrLf)
						linePos = 0
					End If
				Next
			Case 2 '---------- ASCII ----------
				For i = 0 To (numData - 1)
					sb.Append(_ascii(srcBytes(i)))
				Next
		End Select

		Return sb.ToString()
	End Function

	'--------------------------------------------------------------------------------
	'  Sub: Initialize array for converting between byte-array and text-exporession
	'--------------------------------------------------------------------------------
	Private Sub setupDataForConvert()
		' Fills the three 256-entry tables used by convertToText; it must run after Load sets
		' _charNull, because the ASCII table copies it.
		Dim i As Integer
		Dim bytesTemp(0) As Byte

		'---------- Hex ----------
		i = 0

		Do
			' Two uppercase hex digits, e.g. 10 gives "0A" and 255 gives "FF".
			_hex(i) = i.ToString("X2")
			i += 1
		Loop While i <= Byte.MaxValue

		'---------- Decimal ----------
		i = 0

		Do
			' Three digits keep each decimal byte at 4 characters with its space, matching linePos
			' += 4 in convertToText.
			_decimal(i) = i.ToString("D3")
			i += 1
		Loop While i <= Byte.MaxValue

		'---------- ASCII ----------
		_ascii(0) = _charNull
		i = 1

		Do
			bytesTemp(0) = CByte(i)
			' Decodes the single byte i as ASCII to get its character.
			_ascii(i) = System.Text.Encoding.ASCII.GetString(bytesTemp)
			i += 1
		Loop While i <= &H7F ' = 127

		' Bytes 128 to 255 also show as the marker, so in ASCII mode they parse back as 0.
		i = &H80 ' = 128

		Do
			_ascii(i) = _charNull
			i += 1
		Loop While i <= Byte.MaxValue
	End Sub

	'--------------------------------------------------------------------------------
	'  Sub: Refresh Control status
	'--------------------------------------------------------------------------------
	Private Sub setupCommStateMonitor()
		' Reads the CTS and DSR inputs from the comm object and writes them to the labels through
		' the cross-thread setter; " ON" is padded so both texts have the same width.
		Dim textCts As String
		Dim textDsr As String

		If _comm Is Nothing Then
			Return
		End If

		If _comm.Cts Then
			textCts = "CTS- ON"
		Else
			textCts = "CTS-OFF"
		End If

		setControlText_OnThread(Me.labelCts, textCts)

		If _comm.Dsr Then
			textDsr = "DSR- ON"
		Else
			textDsr = "DSR-OFF"
		End If

		setControlText_OnThread(Me.labelDsr, textDsr)
	End Sub

	'--------------------------------------------------------------------------------
	'  Sub: Refresh Counter value
	'--------------------------------------------------------------------------------
	Private Sub setupCounter()
		' The "#,##0" format groups thousands, e.g. 12345 becomes "12,345".
		setControlText_OnThread(Me.labelBytesW, _bytesLen_W.ToString("#,##0"))
		setControlText_OnThread(Me.labelBytesR, _bytesLen_R.ToString("#,##0"))
	End Sub

#End Region ' Main Processing

	' ================================================================================
	'  Common Processing
	' ================================================================================
#Region " Sub:Common Processing" 
	'--------------------------------------------------------------------------------
	' Function: Get new array-length
	'--------------------------------------------------------------------------------
	Private Function getNewLengthArray(ByVal targetArray As Byte(), ByVal newLength As Integer) As Byte()
		' Returns a new array of newLength, copying the first min(old, new) bytes; extra slots
		' stay 0. Example: {1, 2} to length 3 gives {1, 2, 0}. targetArray must not be Nothing,
		' since its Length is read.
		Dim bytes(newLength - 1) As Byte

		If targetArray.Length <= newLength Then
			Array.Copy(targetArray, bytes, targetArray.Length)
		Else
			Array.Copy(targetArray, bytes, newLength)
		End If

		Return bytes
	End Function

	'--------------------------------------------------------------------------------
	' Function: Get array-length
	'--------------------------------------------------------------------------------
	Private Function getArrayLength(ByVal targetArray As Byte()) As Integer
		' Lets callers treat a Nothing array as empty instead of testing for Nothing themselves.
		If targetArray Is Nothing Then Return 0
		Return targetArray.Length
	End Function
	
	Private Function getArrayLength(ByVal targetArray As String()) As Integer
		If targetArray Is Nothing Then Return 0
		Return targetArray.Length
	End Function
#End Region ' Common Processing

	' ================================================================================
	'  Sub routine for Thread
	' ================================================================================
#Region " Sub:Thread" 
	'--------------------------------------------------------------------------------
	'  Sub: Set a text on a control for demonstrating the portabiry
	'--------------------------------------------------------------------------------
	Private Sub setControlText_OnThread(ByVal target As Control, ByVal text As String)
		' Called from another thread, it hands itself to the form's thread through Invoke, which
		' waits for the call to finish; on the UI thread it sets the text and calls Update so the
		' control repaints at once.
		If target.InvokeRequired Then
			Dim sct As New Delegate_SetControlText(AddressOf setControlText_OnThread)
			Me.Invoke(sct, target, text)
		Else
			target.Text = text
			target.Update()
		End If
	End Sub

	'--------------------------------------------------------------------------------
	'  Sub: Append a text on a TextBox for demonstrating the portabiry
	'--------------------------------------------------------------------------------
	Private Sub appendText_OnThread(ByVal target As TextBox, ByVal text As String)
		' Same pattern as setControlText_OnThread, appending instead of replacing the text.
		If target.InvokeRequired Then
			Dim sct As New Delegate_AppendText(AddressOf appendText_OnThread)
			Me.Invoke(sct, target, text)
		Else
			target.AppendText(text)
		End If
	End Sub
#End Region ' Sub:Thread


	' ================================================================================
	'  Event handler
	' ================================================================================
#Region " Event Processing:Form" 
	'--------------------------------------------------------------------------------
	' Event: Form Startup
	'
	' Event by: this
	' Handles: MyBase.Load
	'--------------------------------------------------------------------------------
	Private Sub FormMain_Load( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles MyBase.Load

		_fontRegular = New Font(Me.Font.Name, Me.Font.Size, FontStyle.Regular)
		_fontBold = New Font(Me.Font.Name, Me.Font.Size, FontStyle.Bold)
		' Must come before setupDataForConvert, which copies this marker into the ASCII table.
		_charNull = Chr(128)
		' The lists must exist before the saved indices below are applied to them.
		setupControls()

		Try
			' The port list is rebuilt by probing at each start, so the saved index selects
			' whatever port now sits at that position. A value that is not a number or is past the
			' end of a list throws, which stops the remaining restores while keeping the ones
			' already applied.
			comboPort.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.Port, "0"))
			comboBaudRate.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.BaudRate, "9"))
			comboDataBits.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.DataBits, "4"))
			comboParity.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.Parity, "0"))
			comboStopBits.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.StopBits, "0"))
			comboHandShake.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.Handshaking, "0"))
			comboTimeOut.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.TimeOut, "3"))
			comboDelimiter.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.Delimiter, "0"))
			comboModeW.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.ModeW, "0"))
			comboModeR.SelectedIndex = Integer.Parse(_ini.GetValue(ini.User, ini.ModeR, "0"))
		Catch
			' Nothing to do
		End Try

		setupCommStateMonitor()
		' Builds the lookup tables only after setupControls and the restores above have run.
		setupDataForConvert()

		'---------- License Key Check ----------
		Dim IniKey As String = _ini.GetValue(ini.User, ini.LicenseKey, "")

		' The dialog shows unless the stored key equals AppValue.LicenseKey; Yes stores the key,
		' No continues, Cancel closes the form.
		If IniKey <> AppValue.LicenseKey Then
			Dim dlgLicense As New FormDlgLicense(AppValue.LicenseKey)
			Dim dlgResult As DialogResult = dlgLicense.ShowDialog(Me)

			Select Case dlgResult
				Case DialogResult.Yes
					_ini.WriteValue(ini.User, ini.LicenseKey, AppValue.LicenseKey)
				Case DialogResult.No
					' Nothing to do
				Case DialogResult.Cancel
					_immediateCloseRequested = True
					' Closed once Application.Run has shown the form: a form closed inside its own
					' Load breaks Application.Run under Mono.
					Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
			End Select
		End If

	End Sub


	'--------------------------------------------------------------------------------
	' Event: Form Close
	'
	' Event by: this
	' Handles: MyBase.Closing
	'--------------------------------------------------------------------------------
	Private Sub FormMain_Closing( _
		ByVal sender As Object, _
		ByVal e As System.ComponentModel.CancelEventArgs) _
		Handles MyBase.Closing

		' Set when the licence dialog was cancelled in Load, or when a confirmed close waits for the
		' comm loop to end, so the form closes without asking.
		If _immediateCloseRequested = False Then
			' Asks for confirmation unless a close was already requested.
			Dim message As String
			Dim mbResult As DialogResult

			message = "Do you permit of closing this software?    "
			mbResult = MessageBox.Show( _
				message, "Confirmation", _
				MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

			If mbResult = DialogResult.Cancel Then
				e.Cancel = True
				Return
			End If
		End If

		' While connected, the comm loop runs inside Connect's handler on this thread, and a form
		' closed inside the loop's DoEvents leaves Mono's message loop running: so Disconnect comes
		' first, and the handler closes the form once the loop has ended.
		If _connected = True Then
			_immediateCloseRequested = True
			e.Cancel = True
			checkConnect.Checked = False
			Return
		End If

		' When not connected this only turns Connect off if it is still on; its handler then only
		' resets the font and labels.
		checkConnect.Checked = False

		' Write data in the settings file (ini-file)
		_ini.WriteValue(ini.User, ini.Port, comboPort.SelectedIndex.ToString())
		_ini.WriteValue(ini.User, ini.BaudRate, comboBaudRate.SelectedIndex.ToString())
		_ini.WriteValue(ini.User, ini.DataBits, comboDataBits.SelectedIndex.ToString())
		_ini.WriteValue(ini.User, ini.Parity, comboParity.SelectedIndex.ToString())
		_ini.WriteValue(ini.User, ini.StopBits, comboStopBits.SelectedIndex.ToString())
		_ini.WriteValue(ini.User, ini.Handshaking, comboHandShake.SelectedIndex.ToString())
		_ini.WriteValue(ini.User, ini.TimeOut, comboTimeOut.SelectedIndex.ToString())
		_ini.WriteValue(ini.User, ini.Delimiter, comboDelimiter.SelectedIndex.ToString())
		_ini.WriteValue(ini.User, ini.ModeW, comboModeW.SelectedIndex.ToString())
		_ini.WriteValue(ini.User, ini.ModeR, comboModeR.SelectedIndex.ToString())
	End Sub
#End Region ' Event Processing:Form

#Region " Event Processing:Menu" 
	'--------------------------------------------------------------------------------
	' Event: "File - Exit" Menu-Item
	'
	' Event by: menuFileExit
	' Handles: menuFileExit.Click
	'--------------------------------------------------------------------------------
	Private Sub menuFileExit_Click( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles menuFileExit.Click

		' Goes through FormMain_Closing, so the confirmation and settings save still apply.
		Me.Close()
	End Sub


	'--------------------------------------------------------------------------------
	' Event: "Help - Readme" Menu-Item
	'
	' Event by: menuHelpReadme
	' Handles: menuHelpReadme.Click
	'--------------------------------------------------------------------------------
	Private Sub menuHelpReadme_Click( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles menuHelpReadme.Click

		Try
			' The path is built from the startup folder and opened through the shell; any failure
			' shows the message instead.
			System.Diagnostics.Process.Start(Application.StartupPath & "\Readme_En.txt")
		Catch
			Dim message As String
			message = "Readme file is not found.    "

			MessageBox.Show( _
				message, "Confirmation", _
				MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try
	End Sub


	'--------------------------------------------------------------------------------
	' Event: "Help - Website" Menu-Item
	'
	' Event by: menuHelpWebsite
	' Handles: menuHelpWebsite.Click
	'--------------------------------------------------------------------------------
	Private Sub menuHelpWebsite_Click( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles menuHelpWebsite.Click

		Try
			' Any failure to open the site is ignored.
			System.Diagnostics.Process.Start("http://www.serialtools.example/en/")
		Catch
		End Try
	End Sub


	'--------------------------------------------------------------------------------
	' Event: "Help - About" Menu-Item
	'
	' Event by: menuHelpAbout
	' Handles: menuHelpAbout.Click
	'--------------------------------------------------------------------------------
	Private Sub menuHelpAbout_Click( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles menuHelpAbout.Click

		Dim dlgAbout As New FormDlgAbout()
		dlgAbout.ShowDialog(Me)
		' A dialog shown with ShowDialog is hidden, not disposed, when it closes.
		dlgAbout.Dispose()
	End Sub
#End Region ' Event Processing:Menu


#Region " Event Processing:Send Data" 
	'--------------------------------------------------------------------------------
	' Event: Pressing "format" button to write
	'
	' Event by: buttonFormatW
	' Handles: buttonFormatW.Click
	'--------------------------------------------------------------------------------
	Private Sub buttonFormatW_Click( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles buttonFormatW.Click

		' Parses the box in the current write mode and writes it back in canonical form, e.g. hex
		' "a  1" gives "0A 01 ".
		Cursor.Current = Cursors.WaitCursor

		_bytesMain_W = convertToBinary(textDataW.Text, comboModeW.SelectedIndex)
		_bytesLen_W = getArrayLength(_bytesMain_W)
		textDataW.Clear()
		textDataW.Text = convertToText(_bytesMain_W, comboModeW.SelectedIndex, False)
		textDataW.SelectionStart = 0
		textDataW.SelectionLength = 0
		setupCounter()
		' The box now matches _bytesMain_W, so no reparse is pending.
		_textChanged_W = False

		Cursor.Current = Cursors.Default
	End Sub


	'--------------------------------------------------------------------------------
	' Event: Pressing "format" button to read
	'
	' Event by: buttonFormatR
	' Handles: buttonFormatR.Click
	'--------------------------------------------------------------------------------
	Private Sub buttonFormatR_Click( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles buttonFormatR.Click

		Cursor.Current = Cursors.WaitCursor

		' Same as the write side, and also resets _sbBuff_R to the new text so auto update and
		' Update show the formatted data; the button is disabled while connected.
		_bytesMain_R = convertToBinary(textDataR.Text, comboModeR.SelectedIndex)
		_bytesLen_R = getArrayLength(_bytesMain_R)
		textDataR.Clear()

		textDataR.Text = convertToText( _
			_bytesMain_R, comboModeR.SelectedIndex, False)

		textDataR.SelectionStart = 0
		textDataR.SelectionLength = 0

		_sbBuff_R.Length = 0
		_sbBuff_R.Append(textDataR.Text)

		setupCounter()
		_textChanged_R = False

		Cursor.Current = Cursors.Default
	End Sub


	'--------------------------------------------------------------------------------
	' Event: Pressing "Clear" button to write
	'
	' Event by: buttonClearW
	' Handles: buttonClearW.Click
	'--------------------------------------------------------------------------------
	Private Sub buttonClearW_Click( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles buttonClearW.Click

		Cursor.Current = Cursors.WaitCursor

		' Drops the parsed bytes and the comm object's write buffer; the box, counter and library
		' buffer are cleared together.
		_bytesMain_W = Nothing
		_bytesLen_W = 0
		textDataW.Clear()
		_comm.ClearWriteBuffer()
		setupCounter()

		Cursor.Current = Cursors.Default
	End Sub


	'--------------------------------------------------------------------------------
	' Event: Pressing "Clear" button to read
	'
	' Event by: buttonClearR
	' Handles: buttonClearR.Click
	'--------------------------------------------------------------------------------
	Private Sub buttonClearR_Click( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles buttonClearR.Click

		Cursor.Current = Cursors.WaitCursor

		' Clears every copy of received data: parsed bytes, box, text buffer and the comm object's
		' read buffer.
		_bytesMain_R = Nothing
		_bytesLen_R = 0
		textDataR.Clear()
		_sbBuff_R.Length = 0
		_comm.ClearReadBuffer()
		setupCounter()

		Cursor.Current = Cursors.Default
	End Sub


	'--------------------------------------------------------------------------------
	' Event: "SEND" Button
	'
	' Event by: buttonWrite
	' Handles: buttonWrite.Click
	'--------------------------------------------------------------------------------
	Private Sub buttonWrite_Click( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles buttonWrite.Click

		' Nothing to send until text has been parsed into _bytesMain_W by Format, Leave or a mode
		' change.
		If getArrayLength(_bytesMain_W) = 0 Then
			Return
		End If

		' Each delimiter case builds a new array through getNewLengthArray, so _bytesMain_W itself
		' is not changed; with no delimiter the same array is queued.
		Dim bytesWrite() As Byte = _bytesMain_W
		Dim lenArray As Integer = getArrayLength(bytesWrite)
		Dim delimiterIndex As Integer = comboDelimiter.SelectedIndex

		' Example: {&H41} with CRLF becomes {&H41, &H0D, &H0A}.
		Select Case delimiterIndex
			Case 1 ' CR
				bytesWrite = getNewLengthArray(bytesWrite, lenArray + 1)
				bytesWrite(lenArray) = &HD

			Case 2 ' LF
				bytesWrite = getNewLengthArray(bytesWrite, lenArray + 1)
				bytesWrite(lenArray) = &HA

			Case 3 ' CRLF
				bytesWrite = getNewLengthArray(bytesWrite, lenArray + 2)
				bytesWrite(lenArray) = &HD
				bytesWrite(lenArray + 1) = &HA
		End Select

		' If the loop has not yet written an earlier Send, the new bytes are added after the
		' queued ones instead of replacing them.
		If _bytesWaiting_W Is Nothing Then
			_bytesWaiting_W = bytesWrite
		Else
			Dim lenBytesWaiting As Integer = getArrayLength(_bytesWaiting_W)
			_bytesWaiting_W = getNewLengthArray(_bytesWaiting_W, lenBytesWaiting + getArrayLength(bytesWrite))
			bytesWrite.CopyTo(_bytesWaiting_W, lenBytesWaiting)
		End If
	End Sub


	'--------------------------------------------------------------------------------
	' Event: "update" button
	'
	' Event by: button_Update
	' Handles: buttonUpdateR.Click
	'--------------------------------------------------------------------------------
	Private Sub buttonUpdateR_Click( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles buttonUpdateR.Click

		' Shows everything received so far, in the current read mode.
		textDataR.Text = _sbBuff_R.ToString()
	End Sub
#End Region ' Event Processing:Send Data

#Region "Event Processing:Control"
	'--------------------------------------------------------------------------------
	' Event: "AUTO UPDATE" Checkbox
	'
	' Event by: checkAutoUpdateR
	' Handles: checkAutoUpdateR.CheckedChanged
	'--------------------------------------------------------------------------------
	Private Sub checkAutoUpdateR_CheckedChanged( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles checkAutoUpdateR.CheckedChanged

		If Me.checkAutoUpdateR.Checked Then
			Me.checkAutoUpdateR.Font = _fontBold
		Else
			Me.checkAutoUpdateR.Font = _fontRegular
		End If

		_autoUpdateEnabled_R = Me.checkAutoUpdateR.Checked
		' Reloads the box from the full buffer, so turning auto update on shows data received
		' while it was off.
		Me.textDataR.Text = _sbBuff_R.ToString()
		' Update is needed only while auto update is off.
		Me.buttonUpdateR.Enabled = Not Me.checkAutoUpdateR.Checked
	End Sub


	'--------------------------------------------------------------------------------
	' Event: "CONNECT" Checkbox
	'
	' Event by: checkConnect
	' Handles: checkConnect.CheckedChanged
	'--------------------------------------------------------------------------------
	Private Sub checkConnect_CheckedChanged( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles checkConnect.CheckedChanged
		
		If checkConnect.Checked Then
			Me.checkConnect.Font = _fontBold
		Else
			Me.checkConnect.Font = _fontRegular
		End If

		If checkConnect.Checked Then
			Dim strport As String = comboPort.Text
			' "COM12" gives "12" and so port 12; Connect is disabled while the "----" placeholder
			' is selected, so the text always has this form here.
			_comm.PortNumber = Byte.Parse(strport.Substring(3))
			_comm.BaudRate = Integer.Parse(comboBaudRate.Text)
			_comm.DataBits = CType(Byte.Parse(comboDataBits.Text), Telsano.Comm.AwDataBits)
			' The combo indices are cast straight to the library enums, so item order in
			' setupControls must match the enum values.
			_comm.Parity = CType(comboParity.SelectedIndex, Telsano.Comm.AwParity)
			_comm.StopBits = CType(comboStopBits.SelectedIndex, Telsano.Comm.AwStopBits)
			_comm.Handshake = CType(comboHandShake.SelectedIndex, Telsano.Comm.AwHandshake)
			_comm.TimeOut = Integer.Parse(comboTimeOut.Text)
			' On success the port settings and read mode are locked, since the loop renders with
			' _mode_R; write mode and delimiter stay editable.
			If _comm.OpenPort() Then
				_connected = True
				_comm.Rts = checkRts.Checked
				_comm.Dtr = checkDtr.Checked
				Me.comboPort.Enabled = False
				Me.comboBaudRate.Enabled = False
				Me.comboDataBits.Enabled = False
				Me.comboParity.Enabled = False
				Me.comboStopBits.Enabled = False
				Me.comboHandShake.Enabled = False
				Me.comboTimeOut.Enabled = False
				Me.comboModeR.Enabled = False
				Me.buttonFormatR.Enabled = False
				Me.buttonWrite.Enabled = True
				' Setting this fires checkAutoUpdateR_CheckedChanged, which sets
				' _autoUpdateEnabled_R.
				Me.checkAutoUpdateR.Checked = True
				' Both library buffers are cleared before the loop starts.
				_comm.ClearWriteBuffer()
				_comm.ClearReadBuffer()
				' Blocks here until a Disconnect handled inside the loop clears _connected.
				beginCommLoop()
				' A close asked for meanwhile was put off until the loop had ended.
				If _immediateCloseRequested Then Me.Close()
			Else
				' Unchecking re-enters this handler with Checked False; _connected is already
				' False, so only the font and labels change.
				_connected = False
				checkConnect.Checked = False
			End If
		Else
			' This runs nested inside the loop's DoEvents; clearing _connected ends the loop, and
			' the outer handler call then resumes after beginCommLoop.
			If _connected Then
				_connected = False
				_comm.ClosePort()
				Me.comboPort.Enabled = True
				Me.comboBaudRate.Enabled = True
				Me.comboDataBits.Enabled = True
				Me.comboParity.Enabled = True
				Me.comboStopBits.Enabled = True
				Me.comboHandShake.Enabled = True
				Me.comboTimeOut.Enabled = True
				Me.comboModeR.Enabled = True
				Me.buttonFormatR.Enabled = True
				Me.buttonWrite.Enabled = False
				Me.checkAutoUpdateR.Checked = False
			End If
		End If

		setupCommStateMonitor()
	End Sub

	'--------------------------------------------------------------------------------
	' Event: "RTS" Checkbox
	'
	' Event by: checkRTS
	' Handles: checkRts.CheckedChanged
	'--------------------------------------------------------------------------------
	Private Sub checkRts_CheckedChanged( _
		ByVal sender As Object, _
		ByVal e As EventArgs) Handles checkRts.CheckedChanged

		If Me.checkRts.Checked Then
			Me.checkRts.Font = _fontBold
		Else
			Me.checkRts.Font = _fontRegular
		End If

		' The line is set even while not connected; Connect applies both check boxes again after
		' opening the port.
		_comm.Rts = checkRts.Checked
		setupCommStateMonitor()
	End Sub

	'--------------------------------------------------------------------------------
	' Event: "DTR" Checkbox
	'
	' Event by: checkDtr
	' Handles: checkDtr.CheckedChanged
	'--------------------------------------------------------------------------------
	Private Sub checkDtr_CheckedChanged( _
		ByVal sender As Object, _
		ByVal e As EventArgs) Handles checkDtr.CheckedChanged

		If Me.checkDtr.Checked Then
			Me.checkDtr.Font = _fontBold
		Else
			Me.checkDtr.Font = _fontRegular
		End If

		_comm.Dtr = checkDtr.Checked
		setupCommStateMonitor()
	End Sub

	'--------------------------------------------------------------------------------
	' Event: "PORT" ComboBox
	'
	' Event by: comboPort
	' Handles: comboPort.SelectedIndexChanged
	'--------------------------------------------------------------------------------
	Private Sub comboPort_SelectedIndexChanged( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles comboPort.SelectedIndexChanged

		Dim enabled As Boolean
		
		' Index 0 is the "----" placeholder.
		If 0 < comboPort.SelectedIndex Then
			enabled = True
		Else
			enabled = False
		End If

		Me.checkConnect.Enabled = enabled
		Me.checkRts.Enabled = enabled
		Me.checkDtr.Enabled = enabled
	End Sub

#End Region ' Event Processing:Control

#Region "Event Processing:Data"
	'--------------------------------------------------------------------------------
	' Event: "MODE for Write-Data" ComboBox
	'
	' Event by: comboModeW
	' Handles: comboModeW.SelectedIndexChanged
	'--------------------------------------------------------------------------------
	Private Sub comboModeW_Enter( _
		ByVal sender As Object, _
		ByVal e As EventArgs) Handles comboModeW.Enter

		' Reparses the box with the mode still selected, so the following SelectedIndexChanged
		' re-renders bytes parsed in the old mode, e.g. hex "41 42" then shows as "AB" in ASCII.
		If _textChanged_W Then
			Cursor.Current = Cursors.WaitCursor
			_bytesMain_W = convertToBinary(textDataW.Text, comboModeW.SelectedIndex)
			_textChanged_W = False
			Cursor.Current = Cursors.Default
		End If
	End Sub


	Private Sub comboModeW_SelectedIndexChanged( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles comboModeW.SelectedIndexChanged

		Cursor.Current = Cursors.WaitCursor
		' Re-renders the stored bytes in the new mode.
		_mode_W = comboModeW.SelectedIndex
		textDataW.Clear()
		textDataW.Text = convertToText(_bytesMain_W, _mode_W, False)
		Cursor.Current = Cursors.Default
	End Sub


	'--------------------------------------------------------------------------------
	' Event: "MODE for Read-Data" ComboBox
	'
	' Event by: comboModeR
	' Handles: comboModeR.SelectedIndexChanged
	'--------------------------------------------------------------------------------
	Private Sub comboModeR_Enter( _
		ByVal sender As Object, _
		ByVal e As EventArgs) Handles comboModeR.Enter

		If _textChanged_R Then
			Cursor.Current = Cursors.WaitCursor
			' Same as comboModeW_Enter, picking up data appended by the loop.
			_bytesMain_R = convertToBinary(textDataR.Text, comboModeR.SelectedIndex)
			_textChanged_R = False
			Cursor.Current = Cursors.Default
		End If
	End Sub

	Private Sub comboModeR_SelectedIndexChanged( _
		ByVal sender As Object, _
		ByVal e As EventArgs) Handles comboModeR.SelectedIndexChanged

		Cursor.Current = Cursors.WaitCursor
		' Re-renders the read bytes in the new mode and makes _sbBuff_R match the box, so later
		' appends continue from this text.
		_mode_R = comboModeR.SelectedIndex
		textDataR.Clear()
		textDataR.Text = convertToText(_bytesMain_R, _mode_R, False)
		_sbBuff_R.Length = 0
		_sbBuff_R.Append(textDataR.Text)
		Cursor.Current = Cursors.Default
	End Sub


	'--------------------------------------------------------------------------------
	' Event: Focus goes into "DATA TO WRITE" TextBox
	'
	' Event by: textDataW
	' Handles: textDataW.Enter
	'--------------------------------------------------------------------------------
	Private Sub textDataW_Enter( _
		ByVal sender As Object, _
		ByVal e As EventArgs) Handles textDataW.Enter

		' Snapshot for the comparison in textDataW_Leave.
		_compareText_W = Me.textDataW.Text
	End Sub

	Private Sub textDataW_Leave( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles textDataW.Leave

		' Reparses only if the text was edited while the box had focus.
		If _compareText_W <> Me.textDataW.Text Then
			_bytesMain_W = convertToBinary(textDataW.Text, comboModeW.SelectedIndex)
			_bytesLen_W = getArrayLength(_bytesMain_W)
			setupCounter()
			_textChanged_W = False
		End If
	End Sub


	'--------------------------------------------------------------------------------
	' Event: Focus goes into "DATA TO READ" TextBox
	'
	' Event by: textDataR
	' Handles: textDataR.Enter
	'--------------------------------------------------------------------------------
	Private Sub textDataR_Enter( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles textDataR.Enter

		' While connected with auto update on, focus is moved away so the box can't be edited
		' while the loop appends to it.
		If _connected AndAlso Me.checkAutoUpdateR.Checked Then
			Me.checkAutoUpdateR.Focus()
		Else
			_compareText_R = Me.textDataR.Text
		End If
	End Sub

	Private Sub textDataR_Leave( _
		ByVal sender As Object, _
		ByVal e As EventArgs) _
		Handles textDataR.Leave
		
		' Matches textDataR_Enter: no snapshot was taken in this state, so there is nothing to
		' compare.
		If _connected AndAlso Me.checkAutoUpdateR.Checked Then
			Return
		End If

		' Reparses only if the text was edited while the box had focus.
		If _compareText_R <> Me.textDataR.Text Then
			_bytesMain_R = convertToBinary(textDataR.Text, comboModeR.SelectedIndex)
			_bytesLen_R = getArrayLength(_bytesMain_R)
			setupCounter()
			_textChanged_R = False
		End If
	End Sub
#End Region ' Event Processing:Data

End Class

End Namespace
