''' <summary>
''' Picks one symbol to insert into the text being edited. Symbols is the symbol clicked, or an
''' empty string when the dialog is closed without one.
''' </summary>
Public Class FSymbols

    ''' <summary>
    ''' Marks, letters and signs that are hard to type: math, accented letters, currency, arrows.
    ''' </summary>
    Private Const SymbolSet As String = "±×÷≠≈≤≥°½¼¾²³√∞πΩµ∑∆∠⊥∥%‰" &
        "áàâäãåçéèêëíìîïñóòôöõúùûüýÿßæœÁÀÂÄÇÉÈÊËÍÎÏÑÓÔÖÚÙÛÜ" &
        "¿¡«»“”‘’–—…•·§¶©®™€£¥¢←→↑↓↔♠♣♥♦★☆✓"

    Private _symbols As String = String.Empty

    Public ReadOnly Property Symbols() As String
        Get
            Return _symbols
        End Get
    End Property

    Private Sub FSymbols_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Font = FormWorkspace.Font
        For Each symbol As Char In SymbolSet
            Dim button As New Button
            button.Text = symbol
            button.Size = New Size(32, 32)
            button.Margin = New Padding(1)
            button.Font = New Font(Me.Font.FontFamily, 12)
            AddHandler button.Click, AddressOf SymbolButton_Click
            Me.FlowLayoutPanelSymbols.Controls.Add(button)
        Next
    End Sub

    Private Sub SymbolButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        _symbols = DirectCast(sender, Button).Text
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
