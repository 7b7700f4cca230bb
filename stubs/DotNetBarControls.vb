' Stand-in for the DevComponents DotNetBar library (namespaces DevComponents.DotNetBar.Controls
' and DevComponents.Editors): the combo box with its items, the grid, and the grid's combo box
' column that the program's designer files set and its code calls. Written from those callers only.

Namespace DevComponents.DotNetBar.Controls

    ''' <summary>
    ''' A combo box that draws its own items when DrawMode asks for it, each by its display text.
    ''' </summary>
    Public Class ComboBoxEx
        Inherits ComboBox

        Public Property Style As DevComponents.DotNetBar.eDotNetBarStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 AndAlso e.Index < Me.Items.Count Then
                Dim textColor As Color = If((e.State And DrawItemState.Selected) = DrawItemState.Selected,
                                            SystemColors.HighlightText, e.ForeColor)
                TextRenderer.DrawText(e.Graphics, GetItemText(Me.Items(e.Index)), e.Font, e.Bounds, textColor,
                                      TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub
    End Class

    Public Class DataGridViewX
        Inherits DataGridView

        ''' <summary>
        ''' An image cell without a value shows its column's Image, as the grid does on Windows
        ''' (Mono would show its error image).
        ''' </summary>
        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            If e.ColumnIndex < 0 OrElse e.Value IsNot Nothing Then Return
            Dim imageColumn As DataGridViewImageColumn = TryCast(Me.Columns(e.ColumnIndex), DataGridViewImageColumn)
            If imageColumn IsNot Nothing AndAlso imageColumn.Image IsNot Nothing Then
                e.Value = imageColumn.Image
                e.FormattingApplied = True
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A combo box column whose cells are edited in a ComboBoxEx that also takes typed text.
    ''' </summary>
    Public Class DataGridViewComboBoxExColumn
        Inherits DataGridViewComboBoxColumn

        Private _displayMember As String = String.Empty

        Public Sub New()
            MyBase.New()
            Me.CellTemplate = New DataGridViewComboBoxExCell
        End Sub

        ''' <summary>
        ''' The property shown of items that have it; other items (such as strings) show
        ''' themselves.
        ''' </summary>
        Public Shadows Property DisplayMember() As String
            Get
                Return _displayMember
            End Get
            Set(ByVal value As String)
                _displayMember = If(value, String.Empty)
            End Set
        End Property

        Public Property DropDownHeight As Integer = 106
        Public Property IntegralHeight As Boolean = True
        Public Property ItemHeight As Integer = 13
        Public Property ImeMode As ImeMode = ImeMode.NoControl
        Public Property RightToLeft As RightToLeft = RightToLeft.No
        Public Property Style As DevComponents.DotNetBar.eDotNetBarStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
    End Class

    ''' <summary>
    ''' A combo box cell edited in a DataGridViewComboBoxExEditingControl. Any value is shown as
    ''' its text, whether or not it is one of the items.
    ''' </summary>
    Public Class DataGridViewComboBoxExCell
        Inherits DataGridViewComboBoxCell

        Public Overrides ReadOnly Property EditType() As Type
            Get
                Return GetType(DataGridViewComboBoxExEditingControl)
            End Get
        End Property

        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer,
                ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter,
                ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter,
                ByVal context As DataGridViewDataErrorContexts) As Object
            If value Is Nothing OrElse value Is DBNull.Value Then Return String.Empty
            Return value.ToString()
        End Function

        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle,
                ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter,
                ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
            If formattedValue Is Nothing Then Return String.Empty
            Return formattedValue.ToString()
        End Function

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object,
                                                      ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            Dim editor As DataGridViewComboBoxExEditingControl = TryCast(Me.DataGridView.EditingControl, DataGridViewComboBoxExEditingControl)
            If editor Is Nothing Then
                MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
                Return
            End If
            editor.BeginInitialize()
            Try
                ' The base fills the list from Items; the text box then takes any text.
                MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
                editor.DropDownStyle = ComboBoxStyle.DropDown
                Dim column As DataGridViewComboBoxExColumn = TryCast(Me.OwningColumn, DataGridViewComboBoxExColumn)
                If column IsNot Nothing Then
                    editor.DisplayMember = column.DisplayMember
                    editor.DropDownHeight = System.Math.Max(1, column.DropDownHeight)
                    editor.IntegralHeight = column.IntegralHeight
                    editor.Style = column.Style
                End If
                editor.Text = If(initialFormattedValue Is Nothing, String.Empty, initialFormattedValue.ToString())
            Finally
                editor.EndInitialize()
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' The ComboBoxEx that edits a DataGridViewComboBoxExCell. Text typed or an item chosen marks
    ''' the cell changed; the cell's new value is the text.
    ''' </summary>
    Public Class DataGridViewComboBoxExEditingControl
        Inherits ComboBoxEx
        Implements IDataGridViewEditingControl

        Private _dataGridView As DataGridView
        Private _rowIndex As Integer
        Private _valueChanged As Boolean
        Private _initializing As Boolean

        Friend Sub BeginInitialize()
            _initializing = True
        End Sub

        Friend Sub EndInitialize()
            _initializing = False
            _valueChanged = False
        End Sub

        Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
            Get
                Return _dataGridView
            End Get
            Set(ByVal value As DataGridView)
                _dataGridView = value
            End Set
        End Property

        Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return Me.Text
            End Get
            Set(ByVal value As Object)
                Me.Text = If(value Is Nothing, String.Empty, value.ToString())
            End Set
        End Property

        Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
            Get
                Return _rowIndex
            End Get
            Set(ByVal value As Integer)
                _rowIndex = value
            End Set
        End Property

        Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return _valueChanged
            End Get
            Set(ByVal value As Boolean)
                _valueChanged = value
            End Set
        End Property

        Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return Cursors.Default
            End Get
        End Property

        Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property

        Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Me.Font = dataGridViewCellStyle.Font
            Me.ForeColor = dataGridViewCellStyle.ForeColor
            If dataGridViewCellStyle.BackColor.A = 255 Then Me.BackColor = dataGridViewCellStyle.BackColor
        End Sub

        ''' <summary>
        ''' The text box keeps the keys that move within the text; the list keeps the arrow keys
        ''' while it is open.
        ''' </summary>
        Public Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.Delete, Keys.Back
                    Return True
                Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Enter, Keys.Escape
                    Return Me.DroppedDown
                Case Keys.F4
                    Return True
            End Select
            Return Not dataGridViewWantsInputKey
        End Function

        Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return Me.Text
        End Function

        Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            If selectAll Then Me.SelectAll()
        End Sub

        Private Sub NotifyChanged()
            ' Once the edit has ended, changes (such as a Leave handler's) belong to no cell.
            If _initializing OrElse _dataGridView Is Nothing OrElse _dataGridView.EditingControl IsNot Me Then Return
            If Not _valueChanged Then
                _valueChanged = True
                _dataGridView.NotifyCurrentCellDirty(True)
            End If
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            NotifyChanged()
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            NotifyChanged()
        End Sub
    End Class

End Namespace

Namespace DevComponents.Editors

    ''' <summary>
    ''' An item of a ComboBoxEx, shown by its Text.
    ''' </summary>
    Public Class ComboItem
        Public Property Text As String = String.Empty

        Public Overrides Function ToString() As String
            Return Me.Text
        End Function
    End Class

End Namespace
