<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDlgLicense
    Inherits System.Windows.Forms.Form

    #Region "Windows Form Designer generated code"

    'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Me.buttonTry = New System.Windows.Forms.Button()
        Me.buttonRegister = New System.Windows.Forms.Button()
        Me.textLicenseKey = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.buttonExit = New System.Windows.Forms.Button()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.textInfo = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.panel1.SuspendLayout()
        Me.SuspendLayout()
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
        'textLicenseKey
        '
        Me.textLicenseKey.Location = New System.Drawing.Point(100, 195)
        Me.textLicenseKey.Name = "textLicenseKey"
        Me.textLicenseKey.Size = New System.Drawing.Size(475, 19)
        Me.textLicenseKey.TabIndex = 2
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
        Me.panel1.Controls.Add(Me.textInfo)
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
        '
        'label2
        '
        Me.label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.label2.Location = New System.Drawing.Point(20, 230)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(555, 2)
        Me.label2.TabIndex = 3
        '
        'FormDlgLicense
        '
        Me.AcceptButton = Me.buttonTry
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.buttonExit
        Me.ClientSize = New System.Drawing.Size(594, 290)
        Me.ControlBox = False
        Me.Controls.Add(Me.buttonTry)
        Me.Controls.Add(Me.buttonRegister)
        Me.Controls.Add(Me.textLicenseKey)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.buttonExit)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDlgLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Software Information"
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents buttonTry As System.Windows.Forms.Button
    Private WithEvents buttonRegister As System.Windows.Forms.Button
    Private WithEvents textLicenseKey As System.Windows.Forms.TextBox
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents buttonExit As System.Windows.Forms.Button
    Private WithEvents panel1 As System.Windows.Forms.Panel
    Private WithEvents textInfo As System.Windows.Forms.TextBox
    Private WithEvents label2 As System.Windows.Forms.Label

#End Region
End Class
