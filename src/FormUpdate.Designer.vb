<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUpdate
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
        Me.LabelVersion = New System.Windows.Forms.Label
        Me.LabelUpdates = New System.Windows.Forms.Label
        Me.ButtonWebsite = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LabelVersion
        '
        Me.LabelVersion.Location = New System.Drawing.Point(12, 12)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(360, 20)
        Me.LabelVersion.TabIndex = 0
        Me.LabelVersion.Text = "Installed version:"
        '
        'LabelUpdates
        '
        Me.LabelUpdates.Location = New System.Drawing.Point(12, 40)
        Me.LabelUpdates.Name = "LabelUpdates"
        Me.LabelUpdates.Size = New System.Drawing.Size(360, 48)
        Me.LabelUpdates.TabIndex = 1
        Me.LabelUpdates.Text = "Updates are published on the Schoolhouse Bingo website. Visit it to see whether a newer version is available."
        '
        'ButtonWebsite
        '
        Me.ButtonWebsite.Location = New System.Drawing.Point(176, 98)
        Me.ButtonWebsite.Name = "ButtonWebsite"
        Me.ButtonWebsite.Size = New System.Drawing.Size(115, 23)
        Me.ButtonWebsite.TabIndex = 2
        Me.ButtonWebsite.Text = "Visit the Website"
        Me.ButtonWebsite.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(297, 98)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(75, 23)
        Me.ButtonClose.TabIndex = 3
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'FormUpdate
        '
        Me.AcceptButton = Me.ButtonWebsite
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(384, 133)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonWebsite)
        Me.Controls.Add(Me.LabelUpdates)
        Me.Controls.Add(Me.LabelVersion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormUpdate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Check for Updates"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelUpdates As System.Windows.Forms.Label
    Friend WithEvents ButtonWebsite As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
End Class
