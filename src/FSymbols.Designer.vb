<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FSymbols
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
        Me.FlowLayoutPanelSymbols = New System.Windows.Forms.FlowLayoutPanel
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'FlowLayoutPanelSymbols
        '
        Me.FlowLayoutPanelSymbols.AutoScroll = True
        Me.FlowLayoutPanelSymbols.Location = New System.Drawing.Point(12, 12)
        Me.FlowLayoutPanelSymbols.Name = "FlowLayoutPanelSymbols"
        Me.FlowLayoutPanelSymbols.Size = New System.Drawing.Size(480, 240)
        Me.FlowLayoutPanelSymbols.TabIndex = 0
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(417, 262)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'FSymbols
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(504, 297)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.FlowLayoutPanelSymbols)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FSymbols"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Symbols"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanelSymbols As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
