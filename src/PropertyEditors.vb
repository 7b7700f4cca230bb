Imports System.ComponentModel
Imports System.Drawing.Design

' The editors that the options grid opens from a row's button.
'
' The decimal-places text edited by EditorDecimals and EditorDecimalPlaces, and read by
' Math.Utilities.GetDecimalPlaces and AcquireDecimalMultipliers, is a list of numbers of decimal
' places separated by "|", for example "0|1|2" (each item gets one of these counts); "0" is the
' default. The quick facts values edited by EditorQuickFacts are whole numbers in the same form,
' for example "1|2|3|4|5|6|7|8|9".
Namespace PropertyEditors

    ''' <summary>
    ''' Picks the decimal places of the numbers of Advanced Addition, Subtraction, Multiplication
    ''' and Division.
    ''' </summary>
    Public Class EditorDecimals
        Inherits UITypeEditor

        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.Modal
        End Function

        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Return NumberListDialog.Choose("Decimals", "Decimal places of the numbers:", 0, 4, value)
        End Function

    End Class

    ''' <summary>
    ''' Picks the decimal places of the numbers of Expanded Notation.
    ''' </summary>
    Public Class EditorDecimalPlaces
        Inherits UITypeEditor

        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.Modal
        End Function

        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Return NumberListDialog.Choose("Decimal Places", "Decimal places of the numbers:", 0, 4, value)
        End Function

    End Class

    ''' <summary>
    ''' Picks the first or second values of Quick Facts, 0 to 12.
    ''' </summary>
    Public Class EditorQuickFacts
        Inherits UITypeEditor

        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.Modal
        End Function

        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Return NumberListDialog.Choose("Quick Facts Values", "Values used in the facts:", 0, 12, value)
        End Function

    End Class

    ''' <summary>
    ''' Picks a colour with the colour dialog.
    ''' </summary>
    Public Class EditorColorPicker
        Inherits UITypeEditor

        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.Modal
        End Function

        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Using dialog As New ColorDialog
                If TypeOf value Is Color Then dialog.Color = CType(value, Color)
                If dialog.ShowDialog() = DialogResult.OK Then Return dialog.Color
            End Using
            Return value
        End Function

    End Class

    ''' <summary>
    ''' A dialog with one check box per number from first to last, checked for the numbers of a
    ''' "|"-separated list.
    ''' </summary>
    Friend Module NumberListDialog

        ''' <summary>
        ''' Returns the checked numbers as a "|"-separated list in ascending order, or value
        ''' unchanged when the dialog is cancelled or no number is checked.
        ''' </summary>
        Friend Function Choose(ByVal title As String, ByVal caption As String, ByVal first As Integer, ByVal last As Integer, ByVal value As Object) As Object
            Dim current As New List(Of String)(CStr(If(value, String.Empty)).Split("|"c))

            Using dialog As New Form
                dialog.Text = title
                dialog.FormBorderStyle = FormBorderStyle.FixedDialog
                dialog.StartPosition = FormStartPosition.CenterParent
                dialog.MinimizeBox = False
                dialog.MaximizeBox = False
                dialog.ShowInTaskbar = False
                dialog.ClientSize = New Size(260, 180)

                Dim label As New Label
                label.Text = caption
                label.SetBounds(10, 8, 240, 18)

                Dim numbers As New CheckedListBox
                numbers.CheckOnClick = True
                numbers.MultiColumn = True
                numbers.ColumnWidth = 44
                numbers.SetBounds(10, 28, 240, 108)
                For number As Integer = first To last
                    numbers.Items.Add(number, current.Contains(number.ToString(Globalization.CultureInfo.InvariantCulture)))
                Next

                Dim ok As New Button
                ok.Text = "OK"
                ok.DialogResult = DialogResult.OK
                ok.SetBounds(94, 146, 75, 24)
                Dim cancel As New Button
                cancel.Text = "Cancel"
                cancel.DialogResult = DialogResult.Cancel
                cancel.SetBounds(175, 146, 75, 24)

                dialog.Controls.AddRange(New Control() {label, numbers, ok, cancel})
                dialog.AcceptButton = ok
                dialog.CancelButton = cancel

                If dialog.ShowDialog() <> DialogResult.OK OrElse numbers.CheckedItems.Count = 0 Then Return value

                Dim chosen As New List(Of String)
                For Each number As Integer In numbers.CheckedItems
                    chosen.Add(number.ToString(Globalization.CultureInfo.InvariantCulture))
                Next
                Return String.Join("|", chosen.ToArray())
            End Using
        End Function

    End Module

End Namespace
