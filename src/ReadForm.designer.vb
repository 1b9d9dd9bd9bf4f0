<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReadForm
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
        Me.LabelCount = New System.Windows.Forms.Label
        Me.NumCount = New System.Windows.Forms.NumericUpDown
        Me.LabelInterval = New System.Windows.Forms.Label
        Me.NumInterval = New System.Windows.Forms.NumericUpDown
        Me.ButtonRead = New System.Windows.Forms.Button
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnNo = New System.Windows.Forms.ColumnHeader
        Me.ColumnTime = New System.Windows.Forms.ColumnHeader
        Me.ColumnVolt = New System.Windows.Forms.ColumnHeader
        Me.ColumnCurr = New System.Windows.Forms.ColumnHeader
        Me.ButtonSave = New System.Windows.Forms.Button
        CType(Me.NumCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelCount
        '
        Me.LabelCount.AutoSize = True
        Me.LabelCount.Location = New System.Drawing.Point(12, 16)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Text = "Count :"
        '
        'NumCount
        '
        Me.NumCount.Location = New System.Drawing.Point(60, 14)
        Me.NumCount.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumCount.Name = "NumCount"
        Me.NumCount.Size = New System.Drawing.Size(70, 21)
        Me.NumCount.TabIndex = 0
        Me.NumCount.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'LabelInterval
        '
        Me.LabelInterval.AutoSize = True
        Me.LabelInterval.Location = New System.Drawing.Point(140, 16)
        Me.LabelInterval.Name = "LabelInterval"
        Me.LabelInterval.Text = "Interval(ms) :"
        '
        'NumInterval
        '
        Me.NumInterval.Location = New System.Drawing.Point(226, 14)
        Me.NumInterval.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.NumInterval.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumInterval.Name = "NumInterval"
        Me.NumInterval.Size = New System.Drawing.Size(70, 21)
        Me.NumInterval.TabIndex = 1
        Me.NumInterval.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'ButtonRead
        '
        Me.ButtonRead.Location = New System.Drawing.Point(310, 13)
        Me.ButtonRead.Name = "ButtonRead"
        Me.ButtonRead.Size = New System.Drawing.Size(60, 23)
        Me.ButtonRead.TabIndex = 2
        Me.ButtonRead.Text = "Read"
        Me.ButtonRead.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnNo, Me.ColumnTime, Me.ColumnVolt, Me.ColumnCurr})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(12, 46)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(358, 280)
        Me.ListView1.TabIndex = 3
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnNo
        '
        Me.ColumnNo.Text = "No"
        Me.ColumnNo.Width = 50
        '
        'ColumnTime
        '
        Me.ColumnTime.Text = "Time(s)"
        Me.ColumnTime.Width = 90
        '
        'ColumnVolt
        '
        Me.ColumnVolt.Text = "Voltage(V)"
        Me.ColumnVolt.Width = 100
        '
        'ColumnCurr
        '
        Me.ColumnCurr.Text = "Current(A)"
        Me.ColumnCurr.Width = 100
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(300, 334)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(70, 23)
        Me.ButtonSave.TabIndex = 4
        Me.ButtonSave.Text = "Save"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'ReadForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(382, 369)
        Me.Controls.Add(Me.LabelCount)
        Me.Controls.Add(Me.NumCount)
        Me.Controls.Add(Me.LabelInterval)
        Me.Controls.Add(Me.NumInterval)
        Me.Controls.Add(Me.ButtonRead)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.ButtonSave)
        Me.MaximizeBox = False
        Me.Name = "ReadForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save V AND I"
        CType(Me.NumCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents NumCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelInterval As System.Windows.Forms.Label
    Friend WithEvents NumInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonRead As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnVolt As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnCurr As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
End Class
