<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelTestTime = New System.Windows.Forms.Label
        Me.NumTestTime = New System.Windows.Forms.NumericUpDown
        Me.LabelCycleTime = New System.Windows.Forms.Label
        Me.NumCycleTime = New System.Windows.Forms.NumericUpDown
        Me.LabelMaxY = New System.Windows.Forms.Label
        Me.NumMaxY = New System.Windows.Forms.NumericUpDown
        Me.LabelMinY = New System.Windows.Forms.Label
        Me.NumMinY = New System.Windows.Forms.NumericUpDown
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        CType(Me.NumTestTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumCycleTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumMaxY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumMinY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelTestTime
        '
        Me.LabelTestTime.AutoSize = True
        Me.LabelTestTime.Location = New System.Drawing.Point(16, 16)
        Me.LabelTestTime.Name = "LabelTestTime"
        Me.LabelTestTime.Text = "TestTime(s) :"
        '
        'NumTestTime
        '
        Me.NumTestTime.DecimalPlaces = 1
        Me.NumTestTime.Location = New System.Drawing.Point(120, 14)
        Me.NumTestTime.Maximum = New Decimal(New Integer() {3600000, 0, 0, 0})
        Me.NumTestTime.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumTestTime.Name = "NumTestTime"
        Me.NumTestTime.Size = New System.Drawing.Size(100, 21)
        Me.NumTestTime.TabIndex = 0
        '
        'LabelCycleTime
        '
        Me.LabelCycleTime.AutoSize = True
        Me.LabelCycleTime.Location = New System.Drawing.Point(16, 44)
        Me.LabelCycleTime.Name = "LabelCycleTime"
        Me.LabelCycleTime.Text = "CycleTime(ms) :"
        '
        'NumCycleTime
        '
        Me.NumCycleTime.Location = New System.Drawing.Point(120, 42)
        Me.NumCycleTime.Maximum = New Decimal(New Integer() {3600000, 0, 0, 0})
        Me.NumCycleTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumCycleTime.Name = "NumCycleTime"
        Me.NumCycleTime.Size = New System.Drawing.Size(100, 21)
        Me.NumCycleTime.TabIndex = 1
        '
        'LabelMaxY
        '
        Me.LabelMaxY.AutoSize = True
        Me.LabelMaxY.Location = New System.Drawing.Point(16, 72)
        Me.LabelMaxY.Name = "LabelMaxY"
        Me.LabelMaxY.Text = "MaxY(mA) :"
        '
        'NumMaxY
        '
        Me.NumMaxY.DecimalPlaces = 1
        Me.NumMaxY.Location = New System.Drawing.Point(120, 70)
        Me.NumMaxY.Maximum = New Decimal(New Integer() {6000, 0, 0, 0})
        Me.NumMaxY.Minimum = New Decimal(New Integer() {6000, 0, 0, -2147483648})
        Me.NumMaxY.Name = "NumMaxY"
        Me.NumMaxY.Size = New System.Drawing.Size(100, 21)
        Me.NumMaxY.TabIndex = 2
        '
        'LabelMinY
        '
        Me.LabelMinY.AutoSize = True
        Me.LabelMinY.Location = New System.Drawing.Point(16, 100)
        Me.LabelMinY.Name = "LabelMinY"
        Me.LabelMinY.Text = "MinY(mA) :"
        '
        'NumMinY
        '
        Me.NumMinY.DecimalPlaces = 1
        Me.NumMinY.Location = New System.Drawing.Point(120, 98)
        Me.NumMinY.Maximum = New Decimal(New Integer() {6000, 0, 0, 0})
        Me.NumMinY.Minimum = New Decimal(New Integer() {6000, 0, 0, -2147483648})
        Me.NumMinY.Name = "NumMinY"
        Me.NumMinY.Size = New System.Drawing.Size(100, 21)
        Me.NumMinY.TabIndex = 3
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(168, 134)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(52, 21)
        Me.ButtonOK.TabIndex = 4
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(100, 134)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(52, 21)
        Me.ButtonCancel.TabIndex = 5
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'SettingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(240, 168)
        Me.Controls.Add(Me.LabelTestTime)
        Me.Controls.Add(Me.NumTestTime)
        Me.Controls.Add(Me.LabelCycleTime)
        Me.Controls.Add(Me.NumCycleTime)
        Me.Controls.Add(Me.LabelMaxY)
        Me.Controls.Add(Me.NumMaxY)
        Me.Controls.Add(Me.LabelMinY)
        Me.Controls.Add(Me.NumMinY)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.MaximizeBox = False
        Me.Name = "SettingForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Setting"
        CType(Me.NumTestTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumCycleTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumMaxY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumMinY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelTestTime As System.Windows.Forms.Label
    Friend WithEvents NumTestTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelCycleTime As System.Windows.Forms.Label
    Friend WithEvents NumCycleTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelMaxY As System.Windows.Forms.Label
    Friend WithEvents NumMaxY As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelMinY As System.Windows.Forms.Label
    Friend WithEvents NumMinY As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
