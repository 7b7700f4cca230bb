<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPrintDialog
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
        Me.GroupBoxCallSheets = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.NumericUpDownCallSheets = New System.Windows.Forms.NumericUpDown
        Me.ButtonCallSheetPrinterProperties = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBoxCallSheetPrinters = New System.Windows.Forms.ComboBox
        Me.LabelNumberOfDocs = New System.Windows.Forms.Label
        Me.NumericUpDownCardSheets = New System.Windows.Forms.NumericUpDown
        Me.ButtonPrint = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.GroupBoxCardSheets = New System.Windows.Forms.GroupBox
        Me.ButtonCardSheetPrinterProperties = New System.Windows.Forms.Button
        Me.LabelName = New System.Windows.Forms.Label
        Me.ComboBoxCardSheetPrinters = New System.Windows.Forms.ComboBox
        Me.ButtonApply = New System.Windows.Forms.Button
        Me.LabelNote1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBoxCallSheets.SuspendLayout()
        CType(Me.NumericUpDownCallSheets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownCardSheets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxCardSheets.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxCallSheets
        '
        Me.GroupBoxCallSheets.Controls.Add(Me.Label3)
        Me.GroupBoxCallSheets.Controls.Add(Me.Label1)
        Me.GroupBoxCallSheets.Controls.Add(Me.NumericUpDownCallSheets)
        Me.GroupBoxCallSheets.Controls.Add(Me.ButtonCallSheetPrinterProperties)
        Me.GroupBoxCallSheets.Controls.Add(Me.Label2)
        Me.GroupBoxCallSheets.Controls.Add(Me.ComboBoxCallSheetPrinters)
        Me.GroupBoxCallSheets.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxCallSheets.Location = New System.Drawing.Point(12, 146)
        Me.GroupBoxCallSheets.Name = "GroupBoxCallSheets"
        Me.GroupBoxCallSheets.Size = New System.Drawing.Size(536, 120)
        Me.GroupBoxCallSheets.TabIndex = 1
        Me.GroupBoxCallSheets.TabStop = False
        Me.GroupBoxCallSheets.Text = "Call Sheets"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(11, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Number of call sheets:"
        '
        'NumericUpDownCallSheets
        '
        Me.NumericUpDownCallSheets.Location = New System.Drawing.Point(177, 71)
        Me.NumericUpDownCallSheets.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NumericUpDownCallSheets.Name = "NumericUpDownCallSheets"
        Me.NumericUpDownCallSheets.Size = New System.Drawing.Size(57, 20)
        Me.NumericUpDownCallSheets.TabIndex = 4
        Me.NumericUpDownCallSheets.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ButtonCallSheetPrinterProperties
        '
        Me.ButtonCallSheetPrinterProperties.Location = New System.Drawing.Point(448, 32)
        Me.ButtonCallSheetPrinterProperties.Name = "ButtonCallSheetPrinterProperties"
        Me.ButtonCallSheetPrinterProperties.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCallSheetPrinterProperties.TabIndex = 2
        Me.ButtonCallSheetPrinterProperties.Text = "P&roperties..."
        Me.ButtonCallSheetPrinterProperties.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(11, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Call sheet printer:"
        '
        'ComboBoxCallSheetPrinters
        '
        Me.ComboBoxCallSheetPrinters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCallSheetPrinters.Location = New System.Drawing.Point(110, 33)
        Me.ComboBoxCallSheetPrinters.Name = "ComboBoxCallSheetPrinters"
        Me.ComboBoxCallSheetPrinters.Size = New System.Drawing.Size(332, 21)
        Me.ComboBoxCallSheetPrinters.TabIndex = 1
        '
        'LabelNumberOfDocs
        '
        Me.LabelNumberOfDocs.AutoSize = True
        Me.LabelNumberOfDocs.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelNumberOfDocs.Location = New System.Drawing.Point(11, 73)
        Me.LabelNumberOfDocs.Name = "LabelNumberOfDocs"
        Me.LabelNumberOfDocs.Size = New System.Drawing.Size(160, 13)
        Me.LabelNumberOfDocs.TabIndex = 3
        Me.LabelNumberOfDocs.Text = "Number of SETS of card sheets:"
        '
        'NumericUpDownCardSheets
        '
        Me.NumericUpDownCardSheets.Location = New System.Drawing.Point(177, 71)
        Me.NumericUpDownCardSheets.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NumericUpDownCardSheets.Name = "NumericUpDownCardSheets"
        Me.NumericUpDownCardSheets.Size = New System.Drawing.Size(57, 20)
        Me.NumericUpDownCardSheets.TabIndex = 4
        Me.NumericUpDownCardSheets.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ButtonPrint
        '
        Me.ButtonPrint.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonPrint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonPrint.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPrint.Location = New System.Drawing.Point(311, 286)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.Size = New System.Drawing.Size(75, 23)
        Me.ButtonPrint.TabIndex = 2
        Me.ButtonPrint.Text = "&Print"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonCancel.Location = New System.Drawing.Point(392, 286)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "&Cancel"
        '
        'GroupBoxCardSheets
        '
        Me.GroupBoxCardSheets.Controls.Add(Me.LabelNote1)
        Me.GroupBoxCardSheets.Controls.Add(Me.LabelNumberOfDocs)
        Me.GroupBoxCardSheets.Controls.Add(Me.NumericUpDownCardSheets)
        Me.GroupBoxCardSheets.Controls.Add(Me.ButtonCardSheetPrinterProperties)
        Me.GroupBoxCardSheets.Controls.Add(Me.LabelName)
        Me.GroupBoxCardSheets.Controls.Add(Me.ComboBoxCardSheetPrinters)
        Me.GroupBoxCardSheets.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxCardSheets.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxCardSheets.Name = "GroupBoxCardSheets"
        Me.GroupBoxCardSheets.Size = New System.Drawing.Size(536, 120)
        Me.GroupBoxCardSheets.TabIndex = 0
        Me.GroupBoxCardSheets.TabStop = False
        Me.GroupBoxCardSheets.Text = "Card Sheets"
        '
        'ButtonCardSheetPrinterProperties
        '
        Me.ButtonCardSheetPrinterProperties.Location = New System.Drawing.Point(448, 32)
        Me.ButtonCardSheetPrinterProperties.Name = "ButtonCardSheetPrinterProperties"
        Me.ButtonCardSheetPrinterProperties.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCardSheetPrinterProperties.TabIndex = 2
        Me.ButtonCardSheetPrinterProperties.Text = "P&roperties..."
        Me.ButtonCardSheetPrinterProperties.UseVisualStyleBackColor = True
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelName.Location = New System.Drawing.Point(11, 36)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(93, 13)
        Me.LabelName.TabIndex = 0
        Me.LabelName.Text = "Card sheet printer:"
        '
        'ComboBoxCardSheetPrinters
        '
        Me.ComboBoxCardSheetPrinters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCardSheetPrinters.Location = New System.Drawing.Point(110, 33)
        Me.ComboBoxCardSheetPrinters.Name = "ComboBoxCardSheetPrinters"
        Me.ComboBoxCardSheetPrinters.Size = New System.Drawing.Size(332, 21)
        Me.ComboBoxCardSheetPrinters.TabIndex = 1
        '
        'ButtonApply
        '
        Me.ButtonApply.Enabled = False
        Me.ButtonApply.Location = New System.Drawing.Point(473, 286)
        Me.ButtonApply.Name = "ButtonApply"
        Me.ButtonApply.Size = New System.Drawing.Size(75, 23)
        Me.ButtonApply.TabIndex = 4
        Me.ButtonApply.Text = "Apply"
        Me.ButtonApply.UseVisualStyleBackColor = True
        '
        'LabelNote1
        '
        Me.LabelNote1.Location = New System.Drawing.Point(247, 70)
        Me.LabelNote1.Name = "LabelNote1"
        Me.LabelNote1.Size = New System.Drawing.Size(283, 55)
        Me.LabelNote1.TabIndex = 5
        Me.LabelNote1.Text = "The number of card sheets is set in the card sheet view. Only change this value if" & _
            " you wish to print more than one SET of card sheets."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(247, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(283, 37)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Normally, only one call sheet is required."
        '
        'FormPrintDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(560, 321)
        Me.Controls.Add(Me.GroupBoxCallSheets)
        Me.Controls.Add(Me.GroupBoxCardSheets)
        Me.Controls.Add(Me.ButtonApply)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonPrint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPrintDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print"
        Me.GroupBoxCallSheets.ResumeLayout(False)
        Me.GroupBoxCallSheets.PerformLayout()
        CType(Me.NumericUpDownCallSheets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownCardSheets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxCardSheets.ResumeLayout(False)
        Me.GroupBoxCardSheets.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxCallSheets As System.Windows.Forms.GroupBox
    Friend WithEvents LabelNumberOfDocs As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownCardSheets As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonPrint As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBoxCardSheets As System.Windows.Forms.GroupBox
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCardSheetPrinters As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonCardSheetPrinterProperties As System.Windows.Forms.Button
    Friend WithEvents ButtonApply As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownCallSheets As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonCallSheetPrinterProperties As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCallSheetPrinters As System.Windows.Forms.ComboBox
    Friend WithEvents LabelNote1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
