<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDataSelection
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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButtonOrdered = New System.Windows.Forms.RadioButton
        Me.RadioButtonRandom = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.NumericUpDownSelect = New System.Windows.Forms.NumericUpDown
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDownSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButtonOrdered)
        Me.GroupBox1.Controls.Add(Me.RadioButtonRandom)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.NumericUpDownSelect)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(323, 136)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'RadioButtonOrdered
        '
        Me.RadioButtonOrdered.AutoSize = True
        Me.RadioButtonOrdered.Location = New System.Drawing.Point(17, 87)
        Me.RadioButtonOrdered.Name = "RadioButtonOrdered"
        Me.RadioButtonOrdered.Size = New System.Drawing.Size(112, 17)
        Me.RadioButtonOrdered.TabIndex = 4
        Me.RadioButtonOrdered.Text = "Ordered activation"
        Me.RadioButtonOrdered.UseVisualStyleBackColor = True
        '
        'RadioButtonRandom
        '
        Me.RadioButtonRandom.AutoSize = True
        Me.RadioButtonRandom.Checked = True
        Me.RadioButtonRandom.Location = New System.Drawing.Point(17, 64)
        Me.RadioButtonRandom.Name = "RadioButtonRandom"
        Me.RadioButtonRandom.Size = New System.Drawing.Size(114, 17)
        Me.RadioButtonRandom.TabIndex = 3
        Me.RadioButtonRandom.TabStop = True
        Me.RadioButtonRandom.Text = "Random activation"
        Me.RadioButtonRandom.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Number of active items:"
        '
        'NumericUpDownSelect
        '
        Me.NumericUpDownSelect.Location = New System.Drawing.Point(138, 24)
        Me.NumericUpDownSelect.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDownSelect.Name = "NumericUpDownSelect"
        Me.NumericUpDownSelect.Size = New System.Drawing.Size(57, 20)
        Me.NumericUpDownSelect.TabIndex = 1
        Me.NumericUpDownSelect.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'ButtonOk
        '
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.Location = New System.Drawing.Point(179, 174)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.TabIndex = 1
        Me.ButtonOk.Text = "OK"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(260, 174)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'FormDataSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(347, 209)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDataSelection"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Active Items"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDownSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDownSelect As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadioButtonOrdered As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRandom As System.Windows.Forms.RadioButton
End Class
