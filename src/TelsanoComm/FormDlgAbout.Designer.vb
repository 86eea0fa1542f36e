<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDlgAbout
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.labelProduct = New System.Windows.Forms.Label()
        Me.labelVersion = New System.Windows.Forms.Label()
        Me.labelEdition = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.buttonOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'labelProduct
        '
        Me.labelProduct.Location = New System.Drawing.Point(20, 20)
        Me.labelProduct.Name = "labelProduct"
        Me.labelProduct.Size = New System.Drawing.Size(300, 20)
        Me.labelProduct.TabIndex = 0
        '
        'labelVersion
        '
        Me.labelVersion.Location = New System.Drawing.Point(20, 45)
        Me.labelVersion.Name = "labelVersion"
        Me.labelVersion.Size = New System.Drawing.Size(300, 20)
        Me.labelVersion.TabIndex = 1
        '
        'labelEdition
        '
        Me.labelEdition.Location = New System.Drawing.Point(20, 70)
        Me.labelEdition.Name = "labelEdition"
        Me.labelEdition.Size = New System.Drawing.Size(300, 20)
        Me.labelEdition.TabIndex = 2
        '
        'label2
        '
        Me.label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.label2.Location = New System.Drawing.Point(20, 100)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(300, 2)
        Me.label2.TabIndex = 3
        '
        'buttonOK
        '
        Me.buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buttonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonOK.Location = New System.Drawing.Point(230, 115)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.Size = New System.Drawing.Size(90, 23)
        Me.buttonOK.TabIndex = 4
        Me.buttonOK.Text = "OK"
        '
        'FormDlgAbout
        '
        Me.AcceptButton = Me.buttonOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.buttonOK
        Me.ClientSize = New System.Drawing.Size(340, 155)
        Me.Controls.Add(Me.labelProduct)
        Me.Controls.Add(Me.labelVersion)
        Me.Controls.Add(Me.labelEdition)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.buttonOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDlgAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents labelProduct As System.Windows.Forms.Label
    Private WithEvents labelVersion As System.Windows.Forms.Label
    Private WithEvents labelEdition As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents buttonOK As System.Windows.Forms.Button

End Class
