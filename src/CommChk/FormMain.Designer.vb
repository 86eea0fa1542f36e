Namespace CommChk
Partial Public Class FormMain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Designer variable used to keep track of non-visual components.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	
	''' <summary>
	''' Disposes resources used by the form.
	''' </summary>
	''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If components IsNot Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	
	Friend WithEvents menuHelpAbout As System.Windows.Forms.MenuItem
	Friend WithEvents menuHelp As System.Windows.Forms.MenuItem
	Friend WithEvents menuHelpReadme As System.Windows.Forms.MenuItem
	Friend WithEvents menuHelpWebsite As System.Windows.Forms.MenuItem
	Friend WithEvents comboHandShake As System.Windows.Forms.ComboBox
	Friend WithEvents panel3 As System.Windows.Forms.Panel
	Friend WithEvents labelSection5 As System.Windows.Forms.Label
	Friend WithEvents menuFileExit As System.Windows.Forms.MenuItem
	Friend WithEvents checkDtr As System.Windows.Forms.CheckBox
	Friend WithEvents panel2 As System.Windows.Forms.Panel
	Friend WithEvents buttonUpdateR As System.Windows.Forms.Button
	Friend WithEvents labelBytesR As System.Windows.Forms.Label
	Friend WithEvents checkRts As System.Windows.Forms.CheckBox
	Friend WithEvents checkAutoUpdateR As System.Windows.Forms.CheckBox
	Friend WithEvents textDataR As System.Windows.Forms.TextBox
	
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormMain))
    Me.menuHelpAbout = New System.Windows.Forms.MenuItem
    Me.menuHelp = New System.Windows.Forms.MenuItem
    Me.menuHelpReadme = New System.Windows.Forms.MenuItem
    Me.menuHelpWebsite = New System.Windows.Forms.MenuItem
    Me.panel3 = New System.Windows.Forms.Panel
    Me.labelSection5 = New System.Windows.Forms.Label
    Me.menuFileExit = New System.Windows.Forms.MenuItem
    Me.panel2 = New System.Windows.Forms.Panel
    Me.buttonUpdateR = New System.Windows.Forms.Button
    Me.labelBytesR = New System.Windows.Forms.Label
    Me.checkAutoUpdateR = New System.Windows.Forms.CheckBox
    Me.textDataR = New System.Windows.Forms.TextBox
    Me.buttonFormatR = New System.Windows.Forms.Button
    Me.buttonClearW = New System.Windows.Forms.Button
    Me.textDataW = New System.Windows.Forms.TextBox
    Me.buttonFormatW = New System.Windows.Forms.Button
    Me.comboModeW = New System.Windows.Forms.ComboBox
    Me.buttonWrite = New System.Windows.Forms.Button
    Me.comboModeR = New System.Windows.Forms.ComboBox
    Me.buttonClearR = New System.Windows.Forms.Button
    Me.labelSection4 = New System.Windows.Forms.Label
    Me.label9 = New System.Windows.Forms.Label
    Me.label12 = New System.Windows.Forms.Label
    Me.labelBytesW = New System.Windows.Forms.Label
    Me.labelSection3 = New System.Windows.Forms.Label
    Me.label11 = New System.Windows.Forms.Label
    Me.label13 = New System.Windows.Forms.Label
    Me.label10 = New System.Windows.Forms.Label
    Me.comboDelimiter = New System.Windows.Forms.ComboBox
    Me.mainMenu = New System.Windows.Forms.MainMenu
    Me.menuFile = New System.Windows.Forms.MenuItem
    Me.panel1 = New System.Windows.Forms.Panel
    Me.checkConnect = New System.Windows.Forms.CheckBox
    Me.labelLine1 = New System.Windows.Forms.Label
    Me.label6 = New System.Windows.Forms.Label
    Me.labelLine2 = New System.Windows.Forms.Label
    Me.comboParity = New System.Windows.Forms.ComboBox
    Me.label7 = New System.Windows.Forms.Label
    Me.comboDataBits = New System.Windows.Forms.ComboBox
    Me.comboStopBits = New System.Windows.Forms.ComboBox
    Me.checkRts = New System.Windows.Forms.CheckBox
    Me.checkDtr = New System.Windows.Forms.CheckBox
    Me.comboHandShake = New System.Windows.Forms.ComboBox
    Me.label1 = New System.Windows.Forms.Label
    Me.labelCts = New System.Windows.Forms.Label
    Me.labelSection1 = New System.Windows.Forms.Label
    Me.labelSection2 = New System.Windows.Forms.Label
    Me.labelDsr = New System.Windows.Forms.Label
    Me.label2 = New System.Windows.Forms.Label
    Me.label3 = New System.Windows.Forms.Label
    Me.comboPort = New System.Windows.Forms.ComboBox
    Me.label4 = New System.Windows.Forms.Label
    Me.comboBaudRate = New System.Windows.Forms.ComboBox
    Me.comboTimeOut = New System.Windows.Forms.ComboBox
    Me.label5 = New System.Windows.Forms.Label
    Me.panel3.SuspendLayout()
    Me.panel2.SuspendLayout()
    Me.panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'menuHelpAbout
    '
    Me.menuHelpAbout.Index = 2
    Me.menuHelpAbout.Text = "&About"
    '
    'menuHelp
    '
    Me.menuHelp.Index = 1
    Me.menuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuHelpReadme, Me.menuHelpWebsite, Me.menuHelpAbout})
    Me.menuHelp.Text = "&Help"
    '
    'menuHelpReadme
    '
    Me.menuHelpReadme.Index = 0
    Me.menuHelpReadme.Text = "&Readme"
    '
    'menuHelpWebsite
    '
    Me.menuHelpWebsite.Index = 1
    Me.menuHelpWebsite.Text = "Web&site"
    '
    'panel3
    '
    Me.panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.panel3.Controls.AddRange(New System.Windows.Forms.Control() {Me.labelSection5})
    Me.panel3.Location = New System.Drawing.Point(577, 0)
    Me.panel3.Name = "panel3"
    Me.panel3.Size = New System.Drawing.Size(175, 549)
    Me.panel3.TabIndex = 2
    '
    'labelSection5
    '
    Me.labelSection5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.labelSection5.Location = New System.Drawing.Point(15, 16)
    Me.labelSection5.Name = "labelSection5"
    Me.labelSection5.Size = New System.Drawing.Size(142, 22)
    Me.labelSection5.TabIndex = 0
    Me.labelSection5.Text = "Auto Generation"
    Me.labelSection5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'menuFileExit
    '
    Me.menuFileExit.Index = 0
    Me.menuFileExit.Text = "E&xit"
    '
    'panel2
    '
    Me.panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonUpdateR, Me.labelBytesR, Me.checkAutoUpdateR, Me.textDataR, Me.buttonFormatR, Me.buttonClearW, Me.textDataW, Me.buttonFormatW, Me.comboModeW, Me.buttonWrite, Me.comboModeR, Me.buttonClearR, Me.labelSection4, Me.label9, Me.label12, Me.labelBytesW, Me.labelSection3, Me.label11, Me.label13, Me.label10, Me.comboDelimiter})
    Me.panel2.Location = New System.Drawing.Point(177, 0)
    Me.panel2.Name = "panel2"
    Me.panel2.Size = New System.Drawing.Size(399, 549)
    Me.panel2.TabIndex = 1
    '
    'buttonUpdateR
    '
    Me.buttonUpdateR.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.buttonUpdateR.Location = New System.Drawing.Point(122, 510)
    Me.buttonUpdateR.Name = "buttonUpdateR"
    Me.buttonUpdateR.Size = New System.Drawing.Size(60, 23)
    Me.buttonUpdateR.TabIndex = 18
    Me.buttonUpdateR.Text = "Update"
    '
    'labelBytesR
    '
    Me.labelBytesR.BackColor = System.Drawing.SystemColors.Window
    Me.labelBytesR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.labelBytesR.Location = New System.Drawing.Point(301, 512)
    Me.labelBytesR.Name = "labelBytesR"
    Me.labelBytesR.Size = New System.Drawing.Size(80, 18)
    Me.labelBytesR.TabIndex = 20
    Me.labelBytesR.Text = "0"
    Me.labelBytesR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'checkAutoUpdateR
    '
    Me.checkAutoUpdateR.Appearance = System.Windows.Forms.Appearance.Button
    Me.checkAutoUpdateR.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.checkAutoUpdateR.Location = New System.Drawing.Point(16, 510)
    Me.checkAutoUpdateR.Name = "checkAutoUpdateR"
    Me.checkAutoUpdateR.Size = New System.Drawing.Size(100, 23)
    Me.checkAutoUpdateR.TabIndex = 17
    Me.checkAutoUpdateR.Text = "Auto Update"
    Me.checkAutoUpdateR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'textDataR
    '
    Me.textDataR.BackColor = System.Drawing.SystemColors.Window
    Me.textDataR.Location = New System.Drawing.Point(16, 358)
    Me.textDataR.MaxLength = 2147483647
    Me.textDataR.Multiline = True
    Me.textDataR.Name = "textDataR"
    Me.textDataR.ScrollBars = System.Windows.Forms.ScrollBars.Both
    Me.textDataR.Size = New System.Drawing.Size(365, 145)
    Me.textDataR.TabIndex = 16
    Me.textDataR.Text = ""
    Me.textDataR.WordWrap = False
    '
    'buttonFormatR
    '
    Me.buttonFormatR.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.buttonFormatR.Location = New System.Drawing.Point(254, 329)
    Me.buttonFormatR.Name = "buttonFormatR"
    Me.buttonFormatR.Size = New System.Drawing.Size(60, 23)
    Me.buttonFormatR.TabIndex = 14
    Me.buttonFormatR.Text = "Format"
    '
    'buttonClearW
    '
    Me.buttonClearW.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.buttonClearW.Location = New System.Drawing.Point(321, 46)
    Me.buttonClearW.Name = "buttonClearW"
    Me.buttonClearW.Size = New System.Drawing.Size(60, 23)
    Me.buttonClearW.TabIndex = 4
    Me.buttonClearW.Text = "Clear"
    '
    'textDataW
    '
    Me.textDataW.BackColor = System.Drawing.SystemColors.Window
    Me.textDataW.Location = New System.Drawing.Point(16, 75)
    Me.textDataW.MaxLength = 2147483647
    Me.textDataW.Multiline = True
    Me.textDataW.Name = "textDataW"
    Me.textDataW.ScrollBars = System.Windows.Forms.ScrollBars.Both
    Me.textDataW.Size = New System.Drawing.Size(365, 145)
    Me.textDataW.TabIndex = 5
    Me.textDataW.Text = ""
    Me.textDataW.WordWrap = False
    '
    'buttonFormatW
    '
    Me.buttonFormatW.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.buttonFormatW.Location = New System.Drawing.Point(254, 46)
    Me.buttonFormatW.Name = "buttonFormatW"
    Me.buttonFormatW.Size = New System.Drawing.Size(60, 23)
    Me.buttonFormatW.TabIndex = 3
    Me.buttonFormatW.Text = "Format"
    '
    'comboModeW
    '
    Me.comboModeW.BackColor = System.Drawing.SystemColors.Window
    Me.comboModeW.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.comboModeW.Location = New System.Drawing.Point(55, 47)
    Me.comboModeW.Name = "comboModeW"
    Me.comboModeW.Size = New System.Drawing.Size(150, 20)
    Me.comboModeW.TabIndex = 2
    '
    'buttonWrite
    '
    Me.buttonWrite.Enabled = False
    Me.buttonWrite.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.buttonWrite.Location = New System.Drawing.Point(16, 260)
    Me.buttonWrite.Name = "buttonWrite"
    Me.buttonWrite.Size = New System.Drawing.Size(365, 23)
    Me.buttonWrite.TabIndex = 10
    Me.buttonWrite.Text = "Send"
    '
    'comboModeR
    '
    Me.comboModeR.BackColor = System.Drawing.SystemColors.Window
    Me.comboModeR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.comboModeR.Location = New System.Drawing.Point(55, 330)
    Me.comboModeR.Name = "comboModeR"
    Me.comboModeR.Size = New System.Drawing.Size(150, 20)
    Me.comboModeR.TabIndex = 13
    '
    'buttonClearR
    '
    Me.buttonClearR.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.buttonClearR.Location = New System.Drawing.Point(321, 329)
    Me.buttonClearR.Name = "buttonClearR"
    Me.buttonClearR.Size = New System.Drawing.Size(60, 23)
    Me.buttonClearR.TabIndex = 15
    Me.buttonClearR.Text = "Clear"
    '
    'labelSection4
    '
    Me.labelSection4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.labelSection4.Location = New System.Drawing.Point(16, 298)
    Me.labelSection4.Name = "labelSection4"
    Me.labelSection4.Size = New System.Drawing.Size(365, 22)
    Me.labelSection4.TabIndex = 11
    Me.labelSection4.Text = "Receive Data"
    Me.labelSection4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'label9
    '
    Me.label9.Location = New System.Drawing.Point(16, 47)
    Me.label9.Name = "label9"
    Me.label9.Size = New System.Drawing.Size(35, 20)
    Me.label9.TabIndex = 1
    Me.label9.Text = "Mode"
    Me.label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'label12
    '
    Me.label12.Location = New System.Drawing.Point(16, 330)
    Me.label12.Name = "label12"
    Me.label12.Size = New System.Drawing.Size(35, 20)
    Me.label12.TabIndex = 12
    Me.label12.Text = "Mode"
    Me.label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'labelBytesW
    '
    Me.labelBytesW.BackColor = System.Drawing.SystemColors.Window
    Me.labelBytesW.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.labelBytesW.Location = New System.Drawing.Point(301, 229)
    Me.labelBytesW.Name = "labelBytesW"
    Me.labelBytesW.Size = New System.Drawing.Size(80, 18)
    Me.labelBytesW.TabIndex = 9
    Me.labelBytesW.Text = "0"
    Me.labelBytesW.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'labelSection3
    '
    Me.labelSection3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.labelSection3.Location = New System.Drawing.Point(16, 15)
    Me.labelSection3.Name = "labelSection3"
    Me.labelSection3.Size = New System.Drawing.Size(365, 22)
    Me.labelSection3.TabIndex = 0
    Me.labelSection3.Text = "Send Data"
    Me.labelSection3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'label11
    '
    Me.label11.Location = New System.Drawing.Point(223, 228)
    Me.label11.Name = "label11"
    Me.label11.Size = New System.Drawing.Size(70, 20)
    Me.label11.TabIndex = 8
    Me.label11.Text = "Data Size"
    Me.label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'label13
    '
    Me.label13.Location = New System.Drawing.Point(223, 511)
    Me.label13.Name = "label13"
    Me.label13.Size = New System.Drawing.Size(70, 20)
    Me.label13.TabIndex = 19
    Me.label13.Text = "Data Size"
    Me.label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'label10
    '
    Me.label10.Location = New System.Drawing.Point(16, 228)
    Me.label10.Name = "label10"
    Me.label10.Size = New System.Drawing.Size(50, 20)
    Me.label10.TabIndex = 6
    Me.label10.Text = "Delimiter"
    Me.label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'comboDelimiter
    '
    Me.comboDelimiter.BackColor = System.Drawing.SystemColors.Window
    Me.comboDelimiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.comboDelimiter.Location = New System.Drawing.Point(70, 228)
    Me.comboDelimiter.Name = "comboDelimiter"
    Me.comboDelimiter.Size = New System.Drawing.Size(75, 20)
    Me.comboDelimiter.TabIndex = 7
    '
    'mainMenu
    '
    Me.mainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuFile, Me.menuHelp})
    '
    'menuFile
    '
    Me.menuFile.Index = 0
    Me.menuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuFileExit})
    Me.menuFile.Text = "&File"
    '
    'panel1
    '
    Me.panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.checkConnect, Me.labelLine1, Me.label6, Me.labelLine2, Me.comboParity, Me.label7, Me.comboDataBits, Me.comboStopBits, Me.checkRts, Me.checkDtr, Me.comboHandShake, Me.label1, Me.labelCts, Me.labelSection1, Me.labelSection2, Me.labelDsr, Me.label2, Me.label3, Me.comboPort, Me.label4, Me.comboBaudRate, Me.comboTimeOut, Me.label5})
    Me.panel1.Location = New System.Drawing.Point(1, 0)
    Me.panel1.Name = "panel1"
    Me.panel1.Size = New System.Drawing.Size(175, 549)
    Me.panel1.TabIndex = 0
    '
    'checkConnect
    '
    Me.checkConnect.Appearance = System.Windows.Forms.Appearance.Button
    Me.checkConnect.Enabled = False
    Me.checkConnect.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.checkConnect.Location = New System.Drawing.Point(15, 15)
    Me.checkConnect.Name = "checkConnect"
    Me.checkConnect.Size = New System.Drawing.Size(142, 23)
    Me.checkConnect.TabIndex = 0
    Me.checkConnect.Text = "Connect"
    Me.checkConnect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'labelLine1
    '
    Me.labelLine1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.labelLine1.Location = New System.Drawing.Point(15, 50)
    Me.labelLine1.Name = "labelLine1"
    Me.labelLine1.Size = New System.Drawing.Size(142, 2)
    Me.labelLine1.TabIndex = 1
    Me.labelLine1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'label6
    '
    Me.label6.Location = New System.Drawing.Point(15, 225)
    Me.label6.Name = "label6"
    Me.label6.Size = New System.Drawing.Size(65, 20)
    Me.label6.TabIndex = 13
    Me.label6.Text = "Handshake"
    Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'labelLine2
    '
    Me.labelLine2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.labelLine2.Location = New System.Drawing.Point(15, 315)
    Me.labelLine2.Name = "labelLine2"
    Me.labelLine2.Size = New System.Drawing.Size(142, 2)
    Me.labelLine2.TabIndex = 19
    Me.labelLine2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'comboParity
    '
    Me.comboParity.BackColor = System.Drawing.SystemColors.Window
    Me.comboParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.comboParity.Location = New System.Drawing.Point(80, 175)
    Me.comboParity.Name = "comboParity"
    Me.comboParity.Size = New System.Drawing.Size(77, 20)
    Me.comboParity.TabIndex = 10
    '
    'label7
    '
    Me.label7.Location = New System.Drawing.Point(15, 250)
    Me.label7.Name = "label7"
    Me.label7.Size = New System.Drawing.Size(65, 20)
    Me.label7.TabIndex = 15
    Me.label7.Text = "Time Out"
    Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'comboDataBits
    '
    Me.comboDataBits.BackColor = System.Drawing.SystemColors.Window
    Me.comboDataBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.comboDataBits.Location = New System.Drawing.Point(80, 150)
    Me.comboDataBits.Name = "comboDataBits"
    Me.comboDataBits.Size = New System.Drawing.Size(77, 20)
    Me.comboDataBits.TabIndex = 8
    '
    'comboStopBits
    '
    Me.comboStopBits.BackColor = System.Drawing.SystemColors.Window
    Me.comboStopBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.comboStopBits.Location = New System.Drawing.Point(80, 200)
    Me.comboStopBits.Name = "comboStopBits"
    Me.comboStopBits.Size = New System.Drawing.Size(77, 20)
    Me.comboStopBits.TabIndex = 12
    '
    'checkRts
    '
    Me.checkRts.Appearance = System.Windows.Forms.Appearance.Button
    Me.checkRts.Enabled = False
    Me.checkRts.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.checkRts.Location = New System.Drawing.Point(15, 364)
    Me.checkRts.Name = "checkRts"
    Me.checkRts.Size = New System.Drawing.Size(66, 23)
    Me.checkRts.TabIndex = 21
    Me.checkRts.Text = "RTS"
    Me.checkRts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'checkDtr
    '
    Me.checkDtr.Appearance = System.Windows.Forms.Appearance.Button
    Me.checkDtr.Enabled = False
    Me.checkDtr.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.checkDtr.Location = New System.Drawing.Point(15, 394)
    Me.checkDtr.Name = "checkDtr"
    Me.checkDtr.Size = New System.Drawing.Size(66, 23)
    Me.checkDtr.TabIndex = 23
    Me.checkDtr.Text = "DTR"
    Me.checkDtr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'comboHandShake
    '
    Me.comboHandShake.BackColor = System.Drawing.SystemColors.Window
    Me.comboHandShake.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.comboHandShake.Location = New System.Drawing.Point(80, 225)
    Me.comboHandShake.Name = "comboHandShake"
    Me.comboHandShake.Size = New System.Drawing.Size(77, 20)
    Me.comboHandShake.TabIndex = 14
    '
    'label1
    '
    Me.label1.Location = New System.Drawing.Point(15, 100)
    Me.label1.Name = "label1"
    Me.label1.Size = New System.Drawing.Size(65, 20)
    Me.label1.TabIndex = 3
    Me.label1.Text = "Port"
    Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'labelCts
    '
    Me.labelCts.BackColor = System.Drawing.SystemColors.Window
    Me.labelCts.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.labelCts.Location = New System.Drawing.Point(91, 365)
    Me.labelCts.Name = "labelCts"
    Me.labelCts.Size = New System.Drawing.Size(66, 20)
    Me.labelCts.TabIndex = 22
    Me.labelCts.Text = "----"
    Me.labelCts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'labelSection1
    '
    Me.labelSection1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.labelSection1.Location = New System.Drawing.Point(15, 65)
    Me.labelSection1.Name = "labelSection1"
    Me.labelSection1.Size = New System.Drawing.Size(142, 22)
    Me.labelSection1.TabIndex = 2
    Me.labelSection1.Text = "Communication Condition"
    Me.labelSection1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'labelSection2
    '
    Me.labelSection2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.labelSection2.Location = New System.Drawing.Point(15, 330)
    Me.labelSection2.Name = "labelSection2"
    Me.labelSection2.Size = New System.Drawing.Size(142, 22)
    Me.labelSection2.TabIndex = 20
    Me.labelSection2.Text = "Control / Monitor"
    Me.labelSection2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'labelDsr
    '
    Me.labelDsr.BackColor = System.Drawing.SystemColors.Window
    Me.labelDsr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.labelDsr.Location = New System.Drawing.Point(91, 395)
    Me.labelDsr.Name = "labelDsr"
    Me.labelDsr.Size = New System.Drawing.Size(66, 20)
    Me.labelDsr.TabIndex = 24
    Me.labelDsr.Text = "----"
    Me.labelDsr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'label2
    '
    Me.label2.Location = New System.Drawing.Point(15, 125)
    Me.label2.Name = "label2"
    Me.label2.Size = New System.Drawing.Size(65, 20)
    Me.label2.TabIndex = 5
    Me.label2.Text = "Baud Rate"
    Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'label3
    '
    Me.label3.Location = New System.Drawing.Point(15, 150)
    Me.label3.Name = "label3"
    Me.label3.Size = New System.Drawing.Size(65, 20)
    Me.label3.TabIndex = 7
    Me.label3.Text = "Data Bits"
    Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'comboPort
    '
    Me.comboPort.BackColor = System.Drawing.SystemColors.Window
    Me.comboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.comboPort.Location = New System.Drawing.Point(80, 100)
    Me.comboPort.Name = "comboPort"
    Me.comboPort.Size = New System.Drawing.Size(77, 20)
    Me.comboPort.TabIndex = 4
    '
    'label4
    '
    Me.label4.Location = New System.Drawing.Point(15, 175)
    Me.label4.Name = "label4"
    Me.label4.Size = New System.Drawing.Size(65, 20)
    Me.label4.TabIndex = 9
    Me.label4.Text = "Parity"
    Me.label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'comboBaudRate
    '
    Me.comboBaudRate.BackColor = System.Drawing.SystemColors.Window
    Me.comboBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.comboBaudRate.Location = New System.Drawing.Point(80, 125)
    Me.comboBaudRate.Name = "comboBaudRate"
    Me.comboBaudRate.Size = New System.Drawing.Size(77, 20)
    Me.comboBaudRate.TabIndex = 6
    '
    'comboTimeOut
    '
    Me.comboTimeOut.BackColor = System.Drawing.SystemColors.Window
    Me.comboTimeOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.comboTimeOut.Location = New System.Drawing.Point(80, 250)
    Me.comboTimeOut.Name = "comboTimeOut"
    Me.comboTimeOut.Size = New System.Drawing.Size(77, 20)
    Me.comboTimeOut.TabIndex = 16
    '
    'label5
    '
    Me.label5.Location = New System.Drawing.Point(15, 200)
    Me.label5.Name = "label5"
    Me.label5.Size = New System.Drawing.Size(65, 20)
    Me.label5.TabIndex = 11
    Me.label5.Text = "Stop Bits"
    Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'FormMain
    '
    Me.AutoScale = False
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
    Me.ClientSize = New System.Drawing.Size(754, 550)
    Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.panel2, Me.panel1, Me.panel3})
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = DirectCast(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.MaximizeBox = False
    Me.Menu = Me.mainMenu
    Me.Name = "FormMain"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Serial Communication Checker"
    Me.panel3.ResumeLayout(False)
    Me.panel2.ResumeLayout(False)
    Me.panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

	End Sub

	Friend WithEvents label6 As System.Windows.Forms.Label
	Friend WithEvents label5 As System.Windows.Forms.Label
	Friend WithEvents comboTimeOut As System.Windows.Forms.ComboBox
	Friend WithEvents label2 As System.Windows.Forms.Label
	Friend WithEvents comboBaudRate As System.Windows.Forms.ComboBox
	Friend WithEvents label4 As System.Windows.Forms.Label
	Friend WithEvents comboPort As System.Windows.Forms.ComboBox
	Friend WithEvents labelDsr As System.Windows.Forms.Label
	Friend WithEvents label1 As System.Windows.Forms.Label
	Friend WithEvents labelSection2 As System.Windows.Forms.Label
	Friend WithEvents label3 As System.Windows.Forms.Label
	Friend WithEvents labelSection1 As System.Windows.Forms.Label
	Friend WithEvents panel1 As System.Windows.Forms.Panel
	Friend WithEvents labelCts As System.Windows.Forms.Label

	Friend WithEvents buttonFormatR As System.Windows.Forms.Button
	Friend WithEvents buttonClearW As System.Windows.Forms.Button
	Friend WithEvents textDataW As System.Windows.Forms.TextBox
	Friend WithEvents buttonFormatW As System.Windows.Forms.Button
	Friend WithEvents comboStopBits As System.Windows.Forms.ComboBox
	Friend WithEvents comboModeW As System.Windows.Forms.ComboBox
	Friend WithEvents label9 As System.Windows.Forms.Label
	Friend WithEvents label12 As System.Windows.Forms.Label
	Friend WithEvents labelBytesW As System.Windows.Forms.Label
	Friend WithEvents labelSection3 As System.Windows.Forms.Label
	Friend WithEvents label11 As System.Windows.Forms.Label
	Friend WithEvents label13 As System.Windows.Forms.Label
	Friend WithEvents comboModeR As System.Windows.Forms.ComboBox
	Friend WithEvents comboDataBits As System.Windows.Forms.ComboBox
	Friend WithEvents comboDelimiter As System.Windows.Forms.ComboBox
	Friend WithEvents label7 As System.Windows.Forms.Label
	Friend WithEvents comboParity As System.Windows.Forms.ComboBox
	Friend WithEvents labelLine2 As System.Windows.Forms.Label
	Friend WithEvents mainMenu As System.Windows.Forms.MainMenu
	Friend WithEvents labelLine1 As System.Windows.Forms.Label
	Friend WithEvents buttonClearR As System.Windows.Forms.Button
	Friend WithEvents labelSection4 As System.Windows.Forms.Label
	Friend WithEvents checkConnect As System.Windows.Forms.CheckBox
	Friend WithEvents menuFile As System.Windows.Forms.MenuItem
	Friend WithEvents buttonWrite As System.Windows.Forms.Button
	Friend WithEvents label10 As System.Windows.Forms.Label
  
End Class
End Namespace
