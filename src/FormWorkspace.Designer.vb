<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWorkspace
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then components.Dispose()
                _gameDocuments.Dispose()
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
        Me.MenuStripMain = New System.Windows.Forms.MenuStrip()
        Me.TabControlDocuments = New System.Windows.Forms.TabControl()
        Me.TabPageStart = New System.Windows.Forms.TabPage()
        Me.TabControlDocuments.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStripMain
        '
        Me.MenuStripMain.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripMain.Name = "MenuStripMain"
        Me.MenuStripMain.Size = New System.Drawing.Size(780, 24)
        Me.MenuStripMain.TabIndex = 0
        '
        'TabControlDocuments
        '
        Me.TabControlDocuments.Controls.Add(Me.TabPageStart)
        Me.TabControlDocuments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlDocuments.Location = New System.Drawing.Point(0, 24)
        Me.TabControlDocuments.Name = "TabControlDocuments"
        Me.TabControlDocuments.SelectedIndex = 0
        Me.TabControlDocuments.Size = New System.Drawing.Size(780, 556)
        Me.TabControlDocuments.TabIndex = 1
        '
        'TabPageStart
        '
        Me.TabPageStart.Location = New System.Drawing.Point(4, 22)
        Me.TabPageStart.Name = "TabPageStart"
        Me.TabPageStart.Size = New System.Drawing.Size(772, 530)
        Me.TabPageStart.TabIndex = 0
        Me.TabPageStart.Text = "Start Page"
        Me.TabPageStart.UseVisualStyleBackColor = True
        '
        'FormWorkspace
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 580)
        Me.Controls.Add(Me.TabControlDocuments)
        Me.Controls.Add(Me.MenuStripMain)
        Me.MainMenuStrip = Me.MenuStripMain
        Me.Name = "FormWorkspace"
        Me.Text = "Schoolhouse Bingo"
        Me.TabControlDocuments.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStripMain As System.Windows.Forms.MenuStrip
    Friend WithEvents TabControlDocuments As System.Windows.Forms.TabControl
    Friend WithEvents TabPageStart As System.Windows.Forms.TabPage

End Class
