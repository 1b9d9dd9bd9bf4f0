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
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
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
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(103, 31)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(91, 20)
        Me.ComboBox1.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Label1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(217, 59)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(52, 21)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(145, 59)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(52, 21)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Cancle"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(103, 32)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(136, 21)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.Text = "172.16.131.170"
        '
        'ConnectForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(285, 93)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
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
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
