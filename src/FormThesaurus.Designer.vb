<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormThesaurus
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
        Me.components = New System.ComponentModel.Container
        Me.Thesaurus1 = New Keyoti.Thesaurus.Windows.Thesaurus(Me.components)
        Me.LabelWord = New System.Windows.Forms.Label
        Me.TextBoxWord = New System.Windows.Forms.TextBox
        Me.ButtonLookUp = New System.Windows.Forms.Button
        Me.LabelSynonyms = New System.Windows.Forms.Label
        Me.ListBoxSynonyms = New System.Windows.Forms.ListBox
        Me.ButtonReplace = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LabelWord
        '
        Me.LabelWord.AutoSize = True
        Me.LabelWord.Location = New System.Drawing.Point(12, 15)
        Me.LabelWord.Name = "LabelWord"
        Me.LabelWord.Size = New System.Drawing.Size(36, 13)
        Me.LabelWord.TabIndex = 0
        Me.LabelWord.Text = "Word:"
        '
        'TextBoxWord
        '
        Me.TextBoxWord.Location = New System.Drawing.Point(60, 12)
        Me.TextBoxWord.Name = "TextBoxWord"
        Me.TextBoxWord.Size = New System.Drawing.Size(200, 20)
        Me.TextBoxWord.TabIndex = 1
        '
        'ButtonLookUp
        '
        Me.ButtonLookUp.Location = New System.Drawing.Point(266, 10)
        Me.ButtonLookUp.Name = "ButtonLookUp"
        Me.ButtonLookUp.Size = New System.Drawing.Size(75, 23)
        Me.ButtonLookUp.TabIndex = 2
        Me.ButtonLookUp.Text = "&Look Up"
        Me.ButtonLookUp.UseVisualStyleBackColor = True
        '
        'LabelSynonyms
        '
        Me.LabelSynonyms.AutoSize = True
        Me.LabelSynonyms.Location = New System.Drawing.Point(12, 45)
        Me.LabelSynonyms.Name = "LabelSynonyms"
        Me.LabelSynonyms.Size = New System.Drawing.Size(57, 13)
        Me.LabelSynonyms.TabIndex = 3
        Me.LabelSynonyms.Text = "Synonyms:"
        '
        'ListBoxSynonyms
        '
        Me.ListBoxSynonyms.Location = New System.Drawing.Point(12, 64)
        Me.ListBoxSynonyms.Name = "ListBoxSynonyms"
        Me.ListBoxSynonyms.Size = New System.Drawing.Size(248, 160)
        Me.ListBoxSynonyms.TabIndex = 4
        '
        'ButtonReplace
        '
        Me.ButtonReplace.Location = New System.Drawing.Point(266, 64)
        Me.ButtonReplace.Name = "ButtonReplace"
        Me.ButtonReplace.Size = New System.Drawing.Size(75, 23)
        Me.ButtonReplace.TabIndex = 5
        Me.ButtonReplace.Text = "&Replace"
        Me.ButtonReplace.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(266, 201)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(75, 23)
        Me.ButtonClose.TabIndex = 6
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'FormThesaurus
        '
        Me.AcceptButton = Me.ButtonLookUp
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(353, 236)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonReplace)
        Me.Controls.Add(Me.ListBoxSynonyms)
        Me.Controls.Add(Me.LabelSynonyms)
        Me.Controls.Add(Me.ButtonLookUp)
        Me.Controls.Add(Me.TextBoxWord)
        Me.Controls.Add(Me.LabelWord)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormThesaurus"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Thesaurus"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Thesaurus1 As Keyoti.Thesaurus.Windows.Thesaurus
    Friend WithEvents LabelWord As System.Windows.Forms.Label
    Friend WithEvents TextBoxWord As System.Windows.Forms.TextBox
    Friend WithEvents ButtonLookUp As System.Windows.Forms.Button
    Friend WithEvents LabelSynonyms As System.Windows.Forms.Label
    Friend WithEvents ListBoxSynonyms As System.Windows.Forms.ListBox
    Friend WithEvents ButtonReplace As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
End Class
