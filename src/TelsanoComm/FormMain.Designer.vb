<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.buttonUpdateR = New System.Windows.Forms.Button
        Me.comboParity = New System.Windows.Forms.ComboBox
        Me.comboStopBits = New System.Windows.Forms.ComboBox
        Me.checkRts = New System.Windows.Forms.CheckBox
        Me.labelBytesR = New System.Windows.Forms.Label
        Me.comboDataBits = New System.Windows.Forms.ComboBox
        Me.checkAutoUpdateR = New System.Windows.Forms.CheckBox
        Me.buttonFormatR = New System.Windows.Forms.Button
        Me.checkConnect = New System.Windows.Forms.CheckBox
        Me.label13 = New System.Windows.Forms.Label
        Me.label10 = New System.Windows.Forms.Label
        Me.label6 = New System.Windows.Forms.Label
        Me.textDataR = New System.Windows.Forms.TextBox
        Me.checkDtr = New System.Windows.Forms.CheckBox
        Me.comboHandShake = New System.Windows.Forms.ComboBox
        Me.label3 = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.comboBaudRate = New System.Windows.Forms.ComboBox
        Me.label8 = New System.Windows.Forms.Label
        Me.comboThread = New System.Windows.Forms.ComboBox
        Me.label1 = New System.Windows.Forms.Label
        Me.buttonClearW = New System.Windows.Forms.Button
        Me.buttonClearR = New System.Windows.Forms.Button
        Me.labelSection3 = New System.Windows.Forms.Label
        Me.comboDelimiter = New System.Windows.Forms.ComboBox
        Me.textDataW = New System.Windows.Forms.TextBox
        Me.comboModeW = New System.Windows.Forms.ComboBox
        Me.labelCts = New System.Windows.Forms.Label
        Me.comboPort = New System.Windows.Forms.ComboBox
        Me.buttonWrite = New System.Windows.Forms.Button
        Me.label2 = New System.Windows.Forms.Label
        Me.labelDsr = New System.Windows.Forms.Label
        Me.comboModeR = New System.Windows.Forms.ComboBox
        Me.label5 = New System.Windows.Forms.Label
        Me.label11 = New System.Windows.Forms.Label
        Me.menuFileOpenR = New System.Windows.Forms.ToolStripMenuItem
        Me.menuFileSaveR = New System.Windows.Forms.ToolStripMenuItem
        Me.menuLine1 = New System.Windows.Forms.ToolStripSeparator
        Me.label15 = New System.Windows.Forms.Label
        Me.menuFileSaveW = New System.Windows.Forms.ToolStripMenuItem
        Me.menuLine2 = New System.Windows.Forms.ToolStripSeparator
        Me.panel3 = New System.Windows.Forms.Panel
        Me.checkContinuous = New System.Windows.Forms.CheckBox
        Me.labelSection5 = New System.Windows.Forms.Label
        Me.label14 = New System.Windows.Forms.Label
        Me.comboMin = New System.Windows.Forms.ComboBox
        Me.comboMax = New System.Windows.Forms.ComboBox
        Me.label16 = New System.Windows.Forms.Label
        Me.comboCondition = New System.Windows.Forms.ComboBox
        Me.menuHelpUpdateCheck = New System.Windows.Forms.ToolStripMenuItem
        Me.menuHelpReadme = New System.Windows.Forms.ToolStripMenuItem
        Me.menuFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.menuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.menuHelpWebsite = New System.Windows.Forms.ToolStripMenuItem
        Me.menuHelpAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.panel1 = New System.Windows.Forms.Panel
        Me.labelLine1 = New System.Windows.Forms.Label
        Me.labelLine2 = New System.Windows.Forms.Label
        Me.label7 = New System.Windows.Forms.Label
        Me.labelSection1 = New System.Windows.Forms.Label
        Me.labelSection2 = New System.Windows.Forms.Label
        Me.comboTimeOut = New System.Windows.Forms.ComboBox
        Me.menuStrip1 = New System.Windows.Forms.MenuStrip
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.menuFileOpenW = New System.Windows.Forms.ToolStripMenuItem
        Me.panel2 = New System.Windows.Forms.Panel
        Me.buttonFormatW = New System.Windows.Forms.Button
        Me.labelSection4 = New System.Windows.Forms.Label
        Me.label9 = New System.Windows.Forms.Label
        Me.label12 = New System.Windows.Forms.Label
        Me.labelBytesW = New System.Windows.Forms.Label
        Me.panel3.SuspendLayout()
        Me.panel1.SuspendLayout()
        Me.menuStrip1.SuspendLayout()
        Me.panel2.SuspendLayout()
        Me.SuspendLayout()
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
        'comboParity
        '
        Me.comboParity.BackColor = System.Drawing.SystemColors.Window
        Me.comboParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboParity.Location = New System.Drawing.Point(80, 175)
        Me.comboParity.Name = "comboParity"
        Me.comboParity.Size = New System.Drawing.Size(77, 20)
        Me.comboParity.TabIndex = 10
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
        'comboDataBits
        '
        Me.comboDataBits.BackColor = System.Drawing.SystemColors.Window
        Me.comboDataBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboDataBits.Location = New System.Drawing.Point(80, 150)
        Me.comboDataBits.Name = "comboDataBits"
        Me.comboDataBits.Size = New System.Drawing.Size(77, 20)
        Me.comboDataBits.TabIndex = 8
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
        'buttonFormatR
        '
        Me.buttonFormatR.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonFormatR.Location = New System.Drawing.Point(254, 329)
        Me.buttonFormatR.Name = "buttonFormatR"
        Me.buttonFormatR.Size = New System.Drawing.Size(60, 23)
        Me.buttonFormatR.TabIndex = 14
        Me.buttonFormatR.Text = "Format"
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
        Me.label10.Size = New System.Drawing.Size(55, 20)
        Me.label10.TabIndex = 6
        Me.label10.Text = "Delimiter"
        Me.label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.textDataR.WordWrap = False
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
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(15, 150)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(65, 20)
        Me.label3.TabIndex = 7
        Me.label3.Text = "Data Bits"
        Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'label8
        '
        Me.label8.Location = New System.Drawing.Point(15, 283)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(65, 20)
        Me.label8.TabIndex = 17
        Me.label8.Text = "Thread"
        Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'comboThread
        '
        Me.comboThread.BackColor = System.Drawing.SystemColors.Window
        Me.comboThread.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboThread.Location = New System.Drawing.Point(80, 283)
        Me.comboThread.Name = "comboThread"
        Me.comboThread.Size = New System.Drawing.Size(77, 20)
        Me.comboThread.TabIndex = 18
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
        'buttonClearW
        '
        Me.buttonClearW.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonClearW.Location = New System.Drawing.Point(321, 46)
        Me.buttonClearW.Name = "buttonClearW"
        Me.buttonClearW.Size = New System.Drawing.Size(60, 23)
        Me.buttonClearW.TabIndex = 4
        Me.buttonClearW.Text = "Clear"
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
        'comboDelimiter
        '
        Me.comboDelimiter.BackColor = System.Drawing.SystemColors.Window
        Me.comboDelimiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboDelimiter.Location = New System.Drawing.Point(75, 228)
        Me.comboDelimiter.Name = "comboDelimiter"
        Me.comboDelimiter.Size = New System.Drawing.Size(75, 20)
        Me.comboDelimiter.TabIndex = 7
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
        Me.textDataW.WordWrap = False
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
        'comboPort
        '
        Me.comboPort.BackColor = System.Drawing.SystemColors.Window
        Me.comboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboPort.Location = New System.Drawing.Point(80, 100)
        Me.comboPort.Name = "comboPort"
        Me.comboPort.Size = New System.Drawing.Size(77, 20)
        Me.comboPort.TabIndex = 4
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
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(15, 125)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(65, 20)
        Me.label2.TabIndex = 5
        Me.label2.Text = "Baud Rate"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'comboModeR
        '
        Me.comboModeR.BackColor = System.Drawing.SystemColors.Window
        Me.comboModeR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboModeR.Location = New System.Drawing.Point(55, 330)
        Me.comboModeR.Name = "comboModeR"
        Me.comboModeR.Size = New System.Drawing.Size(150, 20)
        Me.comboModeR.TabIndex = 13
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
        'label11
        '
        Me.label11.Location = New System.Drawing.Point(223, 228)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(70, 20)
        Me.label11.TabIndex = 8
        Me.label11.Text = "Data Size"
        Me.label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'menuFileOpenR
        '
        Me.menuFileOpenR.Name = "menuFileOpenR"
        Me.menuFileOpenR.Size = New System.Drawing.Size(395, 22)
        Me.menuFileOpenR.Text = "L&oad Receive Data"
        '
        'menuFileSaveR
        '
        Me.menuFileSaveR.Name = "menuFileSaveR"
        Me.menuFileSaveR.Size = New System.Drawing.Size(395, 22)
        Me.menuFileSaveR.Text = "S&ave Receive Data"
        '
        'menuLine1
        '
        Me.menuLine1.Name = "menuLine1"
        Me.menuLine1.Size = New System.Drawing.Size(392, 6)
        '
        'label15
        '
        Me.label15.Location = New System.Drawing.Point(15, 75)
        Me.label15.Name = "label15"
        Me.label15.Size = New System.Drawing.Size(55, 20)
        Me.label15.TabIndex = 3
        Me.label15.Text = "Maximum"
        Me.label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'menuFileSaveW
        '
        Me.menuFileSaveW.Name = "menuFileSaveW"
        Me.menuFileSaveW.Size = New System.Drawing.Size(395, 22)
        Me.menuFileSaveW.Text = "&Save Send Data"
        '
        'menuLine2
        '
        Me.menuLine2.Name = "menuLine2"
        Me.menuLine2.Size = New System.Drawing.Size(392, 6)
        '
        'panel3
        '
        Me.panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panel3.Controls.Add(Me.checkContinuous)
        Me.panel3.Controls.Add(Me.labelSection5)
        Me.panel3.Controls.Add(Me.label14)
        Me.panel3.Controls.Add(Me.label15)
        Me.panel3.Controls.Add(Me.comboMin)
        Me.panel3.Controls.Add(Me.comboMax)
        Me.panel3.Controls.Add(Me.label16)
        Me.panel3.Controls.Add(Me.comboCondition)
        Me.panel3.Location = New System.Drawing.Point(578, 26)
        Me.panel3.Name = "panel3"
        Me.panel3.Size = New System.Drawing.Size(175, 550)
        Me.panel3.TabIndex = 3
        '
        'checkContinuous
        '
        Me.checkContinuous.Appearance = System.Windows.Forms.Appearance.Button
        Me.checkContinuous.Enabled = False
        Me.checkContinuous.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkContinuous.Location = New System.Drawing.Point(15, 132)
        Me.checkContinuous.Name = "checkContinuous"
        Me.checkContinuous.Size = New System.Drawing.Size(142, 23)
        Me.checkContinuous.TabIndex = 7
        Me.checkContinuous.Text = "Continuous Send"
        Me.checkContinuous.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'label14
        '
        Me.label14.Location = New System.Drawing.Point(15, 50)
        Me.label14.Name = "label14"
        Me.label14.Size = New System.Drawing.Size(55, 20)
        Me.label14.TabIndex = 1
        Me.label14.Text = "Minimum"
        Me.label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'comboMin
        '
        Me.comboMin.BackColor = System.Drawing.SystemColors.Window
        Me.comboMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboMin.Location = New System.Drawing.Point(72, 50)
        Me.comboMin.Name = "comboMin"
        Me.comboMin.Size = New System.Drawing.Size(85, 20)
        Me.comboMin.TabIndex = 2
        '
        'comboMax
        '
        Me.comboMax.BackColor = System.Drawing.SystemColors.Window
        Me.comboMax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboMax.Location = New System.Drawing.Point(72, 75)
        Me.comboMax.Name = "comboMax"
        Me.comboMax.Size = New System.Drawing.Size(85, 20)
        Me.comboMax.TabIndex = 4
        '
        'label16
        '
        Me.label16.Location = New System.Drawing.Point(15, 100)
        Me.label16.Name = "label16"
        Me.label16.Size = New System.Drawing.Size(55, 20)
        Me.label16.TabIndex = 5
        Me.label16.Text = "Condition"
        Me.label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'comboCondition
        '
        Me.comboCondition.BackColor = System.Drawing.SystemColors.Window
        Me.comboCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboCondition.Location = New System.Drawing.Point(72, 100)
        Me.comboCondition.Name = "comboCondition"
        Me.comboCondition.Size = New System.Drawing.Size(85, 20)
        Me.comboCondition.TabIndex = 6
        '
        'menuHelpUpdateCheck
        '
        Me.menuHelpUpdateCheck.Name = "menuHelpUpdateCheck"
        Me.menuHelpUpdateCheck.Size = New System.Drawing.Size(432, 22)
        Me.menuHelpUpdateCheck.Text = "&Check Latest Release"
        '
        'menuHelpReadme
        '
        Me.menuHelpReadme.Name = "menuHelpReadme"
        Me.menuHelpReadme.Size = New System.Drawing.Size(432, 22)
        Me.menuHelpReadme.Text = "&Readme"
        '
        'menuFileExit
        '
        Me.menuFileExit.Name = "menuFileExit"
        Me.menuFileExit.Size = New System.Drawing.Size(395, 22)
        Me.menuFileExit.Text = "E&xit"
        '
        'menuHelp
        '
        Me.menuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuHelpReadme, Me.menuHelpUpdateCheck, Me.menuHelpWebsite, Me.menuHelpAbout})
        Me.menuHelp.Name = "menuHelp"
        Me.menuHelp.Size = New System.Drawing.Size(211, 20)
        Me.menuHelp.Text = "&Help"
        '
        'menuHelpWebsite
        '
        Me.menuHelpWebsite.Name = "menuHelpWebsite"
        Me.menuHelpWebsite.Size = New System.Drawing.Size(432, 22)
        Me.menuHelpWebsite.Text = "&Serialtools"
        '
        'menuHelpAbout
        '
        Me.menuHelpAbout.Name = "menuHelpAbout"
        Me.menuHelpAbout.Size = New System.Drawing.Size(432, 22)
        Me.menuHelpAbout.Text = "&About"
        '
        'panel1
        '
        Me.panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panel1.Controls.Add(Me.checkConnect)
        Me.panel1.Controls.Add(Me.labelLine1)
        Me.panel1.Controls.Add(Me.label6)
        Me.panel1.Controls.Add(Me.labelLine2)
        Me.panel1.Controls.Add(Me.comboParity)
        Me.panel1.Controls.Add(Me.label7)
        Me.panel1.Controls.Add(Me.comboDataBits)
        Me.panel1.Controls.Add(Me.comboStopBits)
        Me.panel1.Controls.Add(Me.checkRts)
        Me.panel1.Controls.Add(Me.checkDtr)
        Me.panel1.Controls.Add(Me.comboHandShake)
        Me.panel1.Controls.Add(Me.label1)
        Me.panel1.Controls.Add(Me.labelCts)
        Me.panel1.Controls.Add(Me.labelSection1)
        Me.panel1.Controls.Add(Me.labelSection2)
        Me.panel1.Controls.Add(Me.labelDsr)
        Me.panel1.Controls.Add(Me.label2)
        Me.panel1.Controls.Add(Me.label3)
        Me.panel1.Controls.Add(Me.comboPort)
        Me.panel1.Controls.Add(Me.label4)
        Me.panel1.Controls.Add(Me.comboBaudRate)
        Me.panel1.Controls.Add(Me.comboTimeOut)
        Me.panel1.Controls.Add(Me.label5)
        Me.panel1.Controls.Add(Me.label8)
        Me.panel1.Controls.Add(Me.comboThread)
        Me.panel1.Location = New System.Drawing.Point(2, 26)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(175, 550)
        Me.panel1.TabIndex = 1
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
        'labelLine2
        '
        Me.labelLine2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelLine2.Location = New System.Drawing.Point(15, 315)
        Me.labelLine2.Name = "labelLine2"
        Me.labelLine2.Size = New System.Drawing.Size(142, 2)
        Me.labelLine2.TabIndex = 19
        Me.labelLine2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'comboTimeOut
        '
        Me.comboTimeOut.BackColor = System.Drawing.SystemColors.Window
        Me.comboTimeOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboTimeOut.Location = New System.Drawing.Point(80, 250)
        Me.comboTimeOut.Name = "comboTimeOut"
        Me.comboTimeOut.Size = New System.Drawing.Size(77, 20)
        Me.comboTimeOut.TabIndex = 16
        '
        'menuStrip1
        '
        Me.menuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.menuHelp})
        Me.menuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.menuStrip1.Name = "menuStrip1"
        Me.menuStrip1.Size = New System.Drawing.Size(754, 24)
        Me.menuStrip1.TabIndex = 0
        Me.menuStrip1.Text = "menuStrip1"
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFileOpenW, Me.menuFileSaveW, Me.menuLine1, Me.menuFileOpenR, Me.menuFileSaveR, Me.menuLine2, Me.menuFileExit})
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Size = New System.Drawing.Size(211, 20)
        Me.menuFile.Text = "&File"
        '
        'menuFileOpenW
        '
        Me.menuFileOpenW.Name = "menuFileOpenW"
        Me.menuFileOpenW.Size = New System.Drawing.Size(395, 22)
        Me.menuFileOpenW.Text = "&Load Send Data"
        '
        'panel2
        '
        Me.panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panel2.Controls.Add(Me.buttonUpdateR)
        Me.panel2.Controls.Add(Me.labelBytesR)
        Me.panel2.Controls.Add(Me.checkAutoUpdateR)
        Me.panel2.Controls.Add(Me.textDataR)
        Me.panel2.Controls.Add(Me.buttonFormatR)
        Me.panel2.Controls.Add(Me.buttonClearW)
        Me.panel2.Controls.Add(Me.textDataW)
        Me.panel2.Controls.Add(Me.buttonFormatW)
        Me.panel2.Controls.Add(Me.comboModeW)
        Me.panel2.Controls.Add(Me.buttonWrite)
        Me.panel2.Controls.Add(Me.comboModeR)
        Me.panel2.Controls.Add(Me.buttonClearR)
        Me.panel2.Controls.Add(Me.labelSection4)
        Me.panel2.Controls.Add(Me.label9)
        Me.panel2.Controls.Add(Me.label12)
        Me.panel2.Controls.Add(Me.labelBytesW)
        Me.panel2.Controls.Add(Me.labelSection3)
        Me.panel2.Controls.Add(Me.label11)
        Me.panel2.Controls.Add(Me.label13)
        Me.panel2.Controls.Add(Me.label10)
        Me.panel2.Controls.Add(Me.comboDelimiter)
        Me.panel2.Location = New System.Drawing.Point(178, 26)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(399, 550)
        Me.panel2.TabIndex = 2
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
        'FormMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(754, 578)
        Me.Controls.Add(Me.panel3)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.menuStrip1)
        Me.Controls.Add(Me.panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menuStrip1
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Serial Communication Checker"
        Me.panel3.ResumeLayout(False)
        Me.panel1.ResumeLayout(False)
        Me.menuStrip1.ResumeLayout(False)
        Me.menuStrip1.PerformLayout()
        Me.panel2.ResumeLayout(False)
        Me.panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents buttonUpdateR As System.Windows.Forms.Button
    Private WithEvents comboParity As System.Windows.Forms.ComboBox
    Private WithEvents comboStopBits As System.Windows.Forms.ComboBox
    Private WithEvents checkRts As System.Windows.Forms.CheckBox
    Private WithEvents labelBytesR As System.Windows.Forms.Label
    Private WithEvents comboDataBits As System.Windows.Forms.ComboBox
    Private WithEvents checkAutoUpdateR As System.Windows.Forms.CheckBox
    Private WithEvents buttonFormatR As System.Windows.Forms.Button
    Private WithEvents checkConnect As System.Windows.Forms.CheckBox
    Private WithEvents label13 As System.Windows.Forms.Label
    Private WithEvents label10 As System.Windows.Forms.Label
    Private WithEvents label6 As System.Windows.Forms.Label
    Private WithEvents textDataR As System.Windows.Forms.TextBox
    Private WithEvents checkDtr As System.Windows.Forms.CheckBox
    Private WithEvents comboHandShake As System.Windows.Forms.ComboBox
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents comboBaudRate As System.Windows.Forms.ComboBox
    Private WithEvents label8 As System.Windows.Forms.Label
    Private WithEvents comboThread As System.Windows.Forms.ComboBox
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents buttonClearW As System.Windows.Forms.Button
    Private WithEvents buttonClearR As System.Windows.Forms.Button
    Private WithEvents labelSection3 As System.Windows.Forms.Label
    Private WithEvents comboDelimiter As System.Windows.Forms.ComboBox
    Private WithEvents textDataW As System.Windows.Forms.TextBox
    Private WithEvents comboModeW As System.Windows.Forms.ComboBox
    Private WithEvents labelCts As System.Windows.Forms.Label
    Private WithEvents comboPort As System.Windows.Forms.ComboBox
    Private WithEvents buttonWrite As System.Windows.Forms.Button
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents labelDsr As System.Windows.Forms.Label
    Private WithEvents comboModeR As System.Windows.Forms.ComboBox
    Private WithEvents label5 As System.Windows.Forms.Label
    Private WithEvents label11 As System.Windows.Forms.Label
    Private WithEvents menuFileOpenR As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuFileSaveR As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuLine1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents label15 As System.Windows.Forms.Label
    Private WithEvents menuFileSaveW As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuLine2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents panel3 As System.Windows.Forms.Panel
    Private WithEvents checkContinuous As System.Windows.Forms.CheckBox
    Private WithEvents labelSection5 As System.Windows.Forms.Label
    Private WithEvents label14 As System.Windows.Forms.Label
    Private WithEvents comboMin As System.Windows.Forms.ComboBox
    Private WithEvents comboMax As System.Windows.Forms.ComboBox
    Private WithEvents label16 As System.Windows.Forms.Label
    Private WithEvents comboCondition As System.Windows.Forms.ComboBox
    Private WithEvents menuHelpUpdateCheck As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuHelpReadme As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuFileExit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuHelp As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuHelpWebsite As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents panel1 As System.Windows.Forms.Panel
    Private WithEvents labelLine1 As System.Windows.Forms.Label
    Private WithEvents labelLine2 As System.Windows.Forms.Label
    Private WithEvents label7 As System.Windows.Forms.Label
    Private WithEvents labelSection1 As System.Windows.Forms.Label
    Private WithEvents labelSection2 As System.Windows.Forms.Label
    Private WithEvents comboTimeOut As System.Windows.Forms.ComboBox
    Private WithEvents menuStrip1 As System.Windows.Forms.MenuStrip
    Private WithEvents menuFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuFileOpenW As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents panel2 As System.Windows.Forms.Panel
    Private WithEvents buttonFormatW As System.Windows.Forms.Button
    Private WithEvents labelSection4 As System.Windows.Forms.Label
    Private WithEvents label9 As System.Windows.Forms.Label
    Private WithEvents label12 As System.Windows.Forms.Label
    Private WithEvents labelBytesW As System.Windows.Forms.Label
End Class
