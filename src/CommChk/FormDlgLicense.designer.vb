Namespace CommChk
    Partial Class FormDlgLicense
        ''' <summary> 
        ''' Required designer variable.
        ''' </summary>
        Private components As System.ComponentModel.IContainer

        ''' <summary> 
        ''' Clean up any resources being used.
        ''' </summary>
        ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso (Not components Is Nothing) Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

#Region "Windows Form デザイナで生成されたコード "

        ''' <summary> 
        ''' デザイナ サポートに必要なメソッドです。このメソッドの内容を 
        ''' コード エディタで変更しないでください。 
        ''' </summary>
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.buttonExit = New System.Windows.Forms.Button()
            Me.panel1 = New System.Windows.Forms.Panel()
            Me.textInfo = New System.Windows.Forms.TextBox()
            Me.label2 = New System.Windows.Forms.Label()
            Me.textLicenseKey = New System.Windows.Forms.TextBox()
            Me.label1 = New System.Windows.Forms.Label()
            Me.buttonTry = New System.Windows.Forms.Button()
            Me.buttonRegister = New System.Windows.Forms.Button()
            Me.panel1.SuspendLayout()
            Me.SuspendLayout()
            '
            'buttonExit
            '
            Me.buttonExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.buttonExit.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.buttonExit.Location = New System.Drawing.Point(485, 250)
            Me.buttonExit.Name = "buttonExit"
            Me.buttonExit.Size = New System.Drawing.Size(90, 23)
            Me.buttonExit.TabIndex = 6
            Me.buttonExit.Text = "Exit"
            '
            'panel1
            '
            Me.panel1.BackColor = System.Drawing.SystemColors.Window
            Me.panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.textInfo})
            Me.panel1.Location = New System.Drawing.Point(20, 20)
            Me.panel1.Name = "panel1"
            Me.panel1.Size = New System.Drawing.Size(555, 155)
            Me.panel1.TabIndex = 0
            '
            'textInfo
            '
            Me.textInfo.BackColor = System.Drawing.SystemColors.Window
            Me.textInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.textInfo.Location = New System.Drawing.Point(10, 10)
            Me.textInfo.Multiline = True
            Me.textInfo.Name = "textInfo"
            Me.textInfo.ReadOnly = True
            Me.textInfo.Size = New System.Drawing.Size(533, 133)
            Me.textInfo.TabIndex = 0
            Me.textInfo.TabStop = False
            Me.textInfo.Text = ""
            '
            'label2
            '
            Me.label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.label2.Location = New System.Drawing.Point(20, 230)
            Me.label2.Name = "label2"
            Me.label2.Size = New System.Drawing.Size(555, 2)
            Me.label2.TabIndex = 3
            '
            'textLicenseKey
            '
            Me.textLicenseKey.Location = New System.Drawing.Point(100, 195)
            Me.textLicenseKey.Name = "textLicenseKey"
            Me.textLicenseKey.Size = New System.Drawing.Size(475, 19)
            Me.textLicenseKey.TabIndex = 2
            Me.textLicenseKey.Text = ""
            '
            'label1
            '
            Me.label1.Location = New System.Drawing.Point(20, 194)
            Me.label1.Name = "label1"
            Me.label1.Size = New System.Drawing.Size(80, 20)
            Me.label1.TabIndex = 1
            Me.label1.Text = "License Key"
            Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'buttonTry
            '
            Me.buttonTry.DialogResult = System.Windows.Forms.DialogResult.No
            Me.buttonTry.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.buttonTry.Location = New System.Drawing.Point(385, 250)
            Me.buttonTry.Name = "buttonTry"
            Me.buttonTry.Size = New System.Drawing.Size(90, 23)
            Me.buttonTry.TabIndex = 5
            Me.buttonTry.Text = "Try"
            '
            'buttonRegister
            '
            Me.buttonRegister.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.buttonRegister.Location = New System.Drawing.Point(285, 250)
            Me.buttonRegister.Name = "buttonRegister"
            Me.buttonRegister.Size = New System.Drawing.Size(90, 23)
            Me.buttonRegister.TabIndex = 4
            Me.buttonRegister.Text = "Register"
            '
            'FormDlgLicense
            '
            Me.AcceptButton = Me.buttonTry
            Me.AutoScale = False
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
            Me.CancelButton = Me.buttonExit
            Me.ClientSize = New System.Drawing.Size(594, 290)
            Me.ControlBox = False
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonExit, Me.panel1, Me.label2, Me.textLicenseKey, Me.label1, Me.buttonTry, Me.buttonRegister})
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Name = "FormDlgLicense"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Software Information"
            Me.panel1.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

#End Region

        Private WithEvents buttonExit As System.Windows.Forms.Button
        Private WithEvents panel1 As System.Windows.Forms.Panel
        Private WithEvents textLicenseKey As System.Windows.Forms.TextBox
        Private WithEvents label2 As System.Windows.Forms.Label
        Private WithEvents buttonTry As System.Windows.Forms.Button
        Private WithEvents buttonRegister As System.Windows.Forms.Button
        Private WithEvents textInfo As System.Windows.Forms.TextBox
        Private WithEvents label1 As System.Windows.Forms.Label
    End Class
End Namespace
