<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataForm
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
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnNo = New System.Windows.Forms.ColumnHeader
        Me.ColumnTime = New System.Windows.Forms.ColumnHeader
        Me.ColumnCurr = New System.Windows.Forms.ColumnHeader
        Me.ButtonSave = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnNo, Me.ColumnTime, Me.ColumnCurr})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(12, 12)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(316, 300)
        Me.ListView1.TabIndex = 0
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnNo
        '
        Me.ColumnNo.Text = "No"
        Me.ColumnNo.Width = 60
        '
        'ColumnTime
        '
        Me.ColumnTime.Text = "Time(s)"
        Me.ColumnTime.Width = 110
        '
        'ColumnCurr
        '
        Me.ColumnCurr.Text = "Current(A)"
        Me.ColumnCurr.Width = 120
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(258, 320)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(70, 23)
        Me.ButtonSave.TabIndex = 1
        Me.ButtonSave.Text = "Save"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'DataForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 355)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.ButtonSave)
        Me.MaximizeBox = False
        Me.Name = "DataForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Data"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnCurr As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
End Class
