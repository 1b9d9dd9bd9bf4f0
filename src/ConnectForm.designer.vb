<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConnectForm
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.usbRB = New System.Windows.Forms.RadioButton
        Me.gpibRB = New System.Windows.Forms.RadioButton
        Me.lanRB = New System.Windows.Forms.RadioButton
        Me.cobAddress = New System.Windows.Forms.ComboBox
        Me.LabelAddress = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.TextBoxIP = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'usbRB
        '
        Me.usbRB.AutoSize = True
        Me.usbRB.Location = New System.Drawing.Point(22, 11)
        Me.usbRB.Name = "usbRB"
        Me.usbRB.Size = New System.Drawing.Size(41, 16)
        Me.usbRB.TabIndex = 0
        Me.usbRB.TabStop = True
        Me.usbRB.Text = "USB"
        Me.usbRB.UseVisualStyleBackColor = True
        '
        'gpibRB
        '
        Me.gpibRB.AutoSize = True
        Me.gpibRB.Location = New System.Drawing.Point(108, 11)
        Me.gpibRB.Name = "gpibRB"
        Me.gpibRB.Size = New System.Drawing.Size(47, 16)
        Me.gpibRB.TabIndex = 1
        Me.gpibRB.TabStop = True
        Me.gpibRB.Text = "GPIB"
        Me.gpibRB.UseVisualStyleBackColor = True
        '
        'lanRB
        '
        Me.lanRB.AutoSize = True
        Me.lanRB.Location = New System.Drawing.Point(192, 11)
        Me.lanRB.Name = "lanRB"
        Me.lanRB.Size = New System.Drawing.Size(41, 16)
        Me.lanRB.TabIndex = 2
        Me.lanRB.TabStop = True
        Me.lanRB.Text = "LAN"
        Me.lanRB.UseVisualStyleBackColor = True
        '
        'cobAddress
        '
        Me.cobAddress.FormattingEnabled = True
        Me.cobAddress.Location = New System.Drawing.Point(103, 31)
        Me.cobAddress.Name = "cobAddress"
        Me.cobAddress.Size = New System.Drawing.Size(91, 20)
        Me.cobAddress.TabIndex = 3
        '
        'LabelAddress
        '
        Me.LabelAddress.AutoSize = True
        Me.LabelAddress.Location = New System.Drawing.Point(16, 35)
        Me.LabelAddress.Name = "LabelAddress"
        Me.LabelAddress.Size = New System.Drawing.Size(41, 12)
        Me.LabelAddress.TabIndex = 4
        Me.LabelAddress.Text = "Label1"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(217, 59)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(52, 21)
        Me.ButtonOK.TabIndex = 5
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(145, 59)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(52, 21)
        Me.ButtonCancel.TabIndex = 6
        Me.ButtonCancel.Text = "Cancle"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'TextBoxIP
        '
        Me.TextBoxIP.Location = New System.Drawing.Point(103, 32)
        Me.TextBoxIP.Name = "TextBoxIP"
        Me.TextBoxIP.Size = New System.Drawing.Size(136, 21)
        Me.TextBoxIP.TabIndex = 7
        Me.TextBoxIP.Text = "172.16.131.170"
        '
        'ConnectForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(285, 93)
        Me.Controls.Add(Me.TextBoxIP)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.LabelAddress)
        Me.Controls.Add(Me.cobAddress)
        Me.Controls.Add(Me.lanRB)
        Me.Controls.Add(Me.gpibRB)
        Me.Controls.Add(Me.usbRB)
        Me.MaximizeBox = False
        Me.Name = "ConnectForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Connect"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents usbRB As System.Windows.Forms.RadioButton
    Friend WithEvents gpibRB As System.Windows.Forms.RadioButton
    Friend WithEvents lanRB As System.Windows.Forms.RadioButton
    Friend WithEvents cobAddress As System.Windows.Forms.ComboBox
    Friend WithEvents LabelAddress As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents TextBoxIP As System.Windows.Forms.TextBox
End Class
