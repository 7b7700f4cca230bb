' Stand-in for VisualHint SmartPropertyGrid (namespace VisualHint.SmartPropertyGrid), which cannot be had.
' Written from the program's own calls: a grid of expandable categories and of rows that show and edit
' members of objects by reflection, each row with the editor of its feel, min/max validation, a comment
' area for the selected row and events after a value changes or a row's button is pressed.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Globalization
Imports System.Reflection

Namespace VisualHint.SmartPropertyGrid

#Region "Feels and looks"

    ''' <summary>
    ''' The way a row's value is edited. Got by name from PropertyGrid.GetRegisteredFeel.
    ''' </summary>
    Public Class PropertyFeel

        Private ReadOnly _name As String

        Friend Sub New(ByVal name As String)
            _name = name
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The way a row's value is drawn. This grid always shows the editor of the row's feel, so a
    ''' look is only kept as set.
    ''' </summary>
    Public Class PropertyLook
    End Class

    Public Class PropertyCheckboxLook
        Inherits PropertyLook
    End Class

    Public Class PropertyRadioButtonLook
        Inherits PropertyLook
    End Class

#End Region

#Region "Attributes and validators"

    ''' <summary>
    ''' Names the validator class of a member and the arguments of its constructor, for example
    ''' (GetType(PropertyValidatorMinMax), 10, 100).
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=False)> _
    Public NotInheritable Class PropertyValidatorAttribute
        Inherits Attribute

        Private ReadOnly _validatorType As Type
        Private ReadOnly _arguments As Object()

        Public Sub New(ByVal validatorType As Type, ByVal ParamArray arguments As Object())
            _validatorType = validatorType
            _arguments = arguments
        End Sub

        Public Function CreateValidator() As PropertyValidatorBase
            Return DirectCast(Activator.CreateInstance(_validatorType, _arguments), PropertyValidatorBase)
        End Function

    End Class

    Public MustInherit Class PropertyValidatorBase

        ''' <summary>
        ''' True when the value may be written into the member.
        ''' </summary>
        Public MustOverride Function Check(ByVal value As Object) As Boolean

        ''' <summary>
        ''' Shown in the comment area when a value is refused.
        ''' </summary>
        Public MustOverride ReadOnly Property Message() As String

    End Class

    ''' <summary>
    ''' Accepts numbers from min to max, both included.
    ''' </summary>
    Public Class PropertyValidatorMinMax
        Inherits PropertyValidatorBase

        Private ReadOnly _min As Decimal
        Private ReadOnly _max As Decimal

        Public Sub New(ByVal min As Object, ByVal max As Object)
            _min = Convert.ToDecimal(min, CultureInfo.InvariantCulture)
            _max = Convert.ToDecimal(max, CultureInfo.InvariantCulture)
        End Sub

        Public Overrides Function Check(ByVal value As Object) As Boolean
            Dim number As Decimal
            Try
                number = Convert.ToDecimal(value, CultureInfo.InvariantCulture)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                Return False
            End Try
            Return number >= _min AndAlso number <= _max
        End Function

        Public Overrides ReadOnly Property Message() As String
            Get
                Return "The value must be from " & _min.ToString("N0", CultureInfo.CurrentCulture) & _
                    " to " & _max.ToString("N0", CultureInfo.CurrentCulture) & "."
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The texts shown for the values of a Boolean (False, True), of an enum (in the order of its
    ''' values; for a Flags enum, of its single-bit values) or the choices of a String member.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=False)> _
    Public NotInheritable Class PropertyValueDisplayedAsAttribute
        Inherits Attribute

        Private ReadOnly _displayedValues As String()

        Public Sub New(ByVal ParamArray displayedValues As String())
            _displayedValues = displayedValues
        End Sub

        Public ReadOnly Property DisplayedValues() As String()
            Get
                Return _displayedValues
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The member's value is changed only through its UITypeEditor: its text cannot be typed.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=False)> _
    Public NotInheritable Class ForceEditorAttribute
        Inherits Attribute
    End Class

#End Region

#Region "Property, value and enumerator"

    ''' <summary>
    ''' Points at one category or row of a grid; returned by the Append methods.
    ''' </summary>
    Public Class PropertyEnumerator

        Private ReadOnly _property As [Property]
        Private ReadOnly _parent As PropertyEnumerator

        Friend Sub New(ByVal prop As [Property], ByVal parent As PropertyEnumerator)
            _property = prop
            _parent = parent
        End Sub

        Public ReadOnly Property [Property]() As [Property]
            Get
                Return _property
            End Get
        End Property

        ''' <summary>
        ''' The category this one was appended to; Nothing for a root category.
        ''' </summary>
        Public ReadOnly Property Parent() As PropertyEnumerator
            Get
                Return _parent
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A category or a row of the grid.
    ''' </summary>
    Public Class [Property]

        Private ReadOnly _grid As PropertyGrid
        Private ReadOnly _id As Integer
        Private ReadOnly _displayName As String
        Private ReadOnly _value As PropertyValue
        Private _tag As Object
        Private _feel As PropertyFeel
        Private _comment As String = String.Empty
        Private _heightMultiplier As Integer = 1
        Private _enabled As Boolean = True
        Private _expanded As Boolean = True
        Friend ReadOnly Children As New List(Of PropertyEnumerator)
        Friend Enumerator As PropertyEnumerator
        Friend Row As PropertyRow

        Friend Sub New(ByVal grid As PropertyGrid, ByVal id As Integer, ByVal displayName As String, ByVal target As Object, ByVal memberName As String)
            _grid = grid
            _id = id
            _displayName = displayName
            If target IsNot Nothing Then _value = New PropertyValue(Me, target, memberName)
        End Sub

        Public ReadOnly Property Id() As Integer
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property DisplayName() As String
            Get
                Return _displayName
            End Get
        End Property

        ''' <summary>
        ''' The bound value of a row; Nothing for a category.
        ''' </summary>
        Public ReadOnly Property Value() As PropertyValue
            Get
                Return _value
            End Get
        End Property

        Public ReadOnly Property IsCategory() As Boolean
            Get
                Return _value Is Nothing
            End Get
        End Property

        Public Property Tag() As Object
            Get
                Return _tag
            End Get
            Set(ByVal value As Object)
                _tag = value
            End Set
        End Property

        Public Property Feel() As PropertyFeel
            Get
                Return _feel
            End Get
            Set(ByVal value As PropertyFeel)
                _feel = value
                If Row IsNot Nothing Then Row.BuildEditor()
            End Set
        End Property

        ''' <summary>
        ''' Shown under the grid while the row is selected.
        ''' </summary>
        Public Property Comment() As String
            Get
                Return _comment
            End Get
            Set(ByVal value As String)
                _comment = value
                _grid.CommentChanged(Me)
            End Set
        End Property

        ''' <summary>
        ''' The row is this many lines tall, for example one line per radio button.
        ''' </summary>
        Public Property HeightMultiplier() As Integer
            Get
                Return _heightMultiplier
            End Get
            Set(ByVal value As Integer)
                _heightMultiplier = System.Math.Max(1, value)
                _grid.LayoutRows()
            End Set
        End Property

        ''' <summary>
        ''' Set with PropertyGrid.EnableProperty; a disabled row is greyed and cannot be edited.
        ''' </summary>
        Public ReadOnly Property Enabled() As Boolean
            Get
                Return _enabled
            End Get
        End Property

        Friend Sub SetEnabled(ByVal enable As Boolean)
            _enabled = enable
            If Row IsNot Nothing Then Row.Enabled = enable
        End Sub

        ''' <summary>
        ''' Set with PropertyGrid.ExpandProperty; the rows of a collapsed category are hidden.
        ''' </summary>
        Public ReadOnly Property Expanded() As Boolean
            Get
                Return _expanded
            End Get
        End Property

        Friend Sub SetExpanded(ByVal expand As Boolean)
            _expanded = expand
            If Row IsNot Nothing Then Row.Invalidate()
        End Sub

    End Class

    ''' <summary>
    ''' The member of an object that a row shows and edits, found by name through reflection.
    ''' </summary>
    Public Class PropertyValue

        Private ReadOnly _owner As [Property]
        Private ReadOnly _target As Object
        Private ReadOnly _member As PropertyInfo
        Private ReadOnly _descriptor As PropertyDescriptor
        Private _look As PropertyLook

        Friend Sub New(ByVal owner As [Property], ByVal target As Object, ByVal memberName As String)
            _owner = owner
            _target = target
            _member = target.GetType().GetProperty(memberName)
            If _member Is Nothing Then
                Throw New ArgumentException("No property " & memberName & " on " & target.GetType().Name & ".", "memberName")
            End If
            _descriptor = TypeDescriptor.GetProperties(target).Find(memberName, False)
        End Sub

        Public Property Look() As PropertyLook
            Get
                Return _look
            End Get
            Set(ByVal value As PropertyLook)
                _look = value
            End Set
        End Property

        ''' <summary>
        ''' The object whose member the row is bound to.
        ''' </summary>
        Public ReadOnly Property TargetInstance() As Object
            Get
                Return _target
            End Get
        End Property

        Public ReadOnly Property UnderlyingType() As Type
            Get
                Return _member.PropertyType
            End Get
        End Property

        Public Function GetValue() As Object
            Return _member.GetValue(_target, Nothing)
        End Function

        ''' <summary>
        ''' The texts of the values offered by a check box, radio buttons or a list: the member's
        ''' PropertyValueDisplayedAs texts, or else the names of the values.
        ''' </summary>
        Public Function GetDisplayedValues() As String()
            Dim values As Object() = GetChoiceValues()
            Dim texts As String() = DisplayedAs()
            Dim result(values.Length - 1) As String
            For i As Integer = 0 To values.Length - 1
                If texts IsNot Nothing AndAlso i < texts.Length Then
                    result(i) = texts(i)
                Else
                    result(i) = values(i).ToString()
                End If
            Next
            Return result
        End Function

        Friend ReadOnly Property IsFlags() As Boolean
            Get
                Return UnderlyingType.IsEnum AndAlso UnderlyingType.IsDefined(GetType(FlagsAttribute), False)
            End Get
        End Property

        ''' <summary>
        ''' False and True for a Boolean, the values of an enum (the single-bit ones of a Flags
        ''' enum), the displayed texts of a String; empty for other types.
        ''' </summary>
        Friend Function GetChoiceValues() As Object()
            Dim type As Type = UnderlyingType
            If type Is GetType(Boolean) Then Return New Object() {False, True}
            If type.IsEnum Then
                Dim values As New List(Of Object)
                For Each item As Object In [Enum].GetValues(type)
                    Dim bits As Long = Convert.ToInt64(item, CultureInfo.InvariantCulture)
                    If Not IsFlags OrElse (bits <> 0 AndAlso (bits And (bits - 1)) = 0) Then values.Add(item)
                Next
                Return values.ToArray()
            End If
            If type Is GetType(String) AndAlso DisplayedAs() IsNot Nothing Then
                Return DirectCast(DisplayedAs().Clone(), Object())
            End If
            Return New Object() {}
        End Function

        Private Function DisplayedAs() As String()
            Dim attribute As PropertyValueDisplayedAsAttribute = GetAttribute(Of PropertyValueDisplayedAsAttribute)()
            If attribute Is Nothing Then Return Nothing
            Return attribute.DisplayedValues
        End Function

        Friend Function GetAttribute(Of T As Attribute)() As T
            Return DirectCast(Attribute.GetCustomAttribute(_member, GetType(T)), T)
        End Function

        Friend Function CreateValidator() As PropertyValidatorBase
            Dim attribute As PropertyValidatorAttribute = GetAttribute(Of PropertyValidatorAttribute)()
            If attribute Is Nothing Then Return Nothing
            Return attribute.CreateValidator()
        End Function

        ''' <summary>
        ''' The UITypeEditor named by the member's own Editor attribute, or Nothing.
        ''' </summary>
        Friend Function CreateEditor() As UITypeEditor
            Dim attribute As EditorAttribute = GetAttribute(Of EditorAttribute)()
            If attribute Is Nothing Then Return Nothing
            Dim editorType As Type = Type.GetType(attribute.EditorTypeName)
            If editorType Is Nothing Then Return Nothing
            Return TryCast(Activator.CreateInstance(editorType), UITypeEditor)
        End Function

        Friend ReadOnly Property Converter() As TypeConverter
            Get
                If _descriptor IsNot Nothing Then Return _descriptor.Converter
                Return TypeDescriptor.GetConverter(UnderlyingType)
            End Get
        End Property

        ''' <summary>
        ''' The text shown for the current value.
        ''' </summary>
        Friend Function GetDisplayText() As String
            Dim current As Object = GetValue()
            If current Is Nothing Then Return String.Empty
            Dim values As Object() = GetChoiceValues()
            If values.Length > 0 Then
                Dim texts As String() = GetDisplayedValues()
                If IsFlags Then
                    Dim bits As Long = Convert.ToInt64(current, CultureInfo.InvariantCulture)
                    Dim names As New List(Of String)
                    For i As Integer = 0 To values.Length - 1
                        If (bits And Convert.ToInt64(values(i), CultureInfo.InvariantCulture)) <> 0 Then names.Add(texts(i))
                    Next
                    Return String.Join(", ", names.ToArray())
                End If
                Dim index As Integer = Array.IndexOf(values, current)
                If index >= 0 Then Return texts(index)
            End If
            Return Converter.ConvertToString(Nothing, CultureInfo.CurrentCulture, current)
        End Function

        ''' <summary>
        ''' Turns typed text into a value of the member's type; throws when it cannot.
        ''' </summary>
        Friend Function ParseText(ByVal text As String) As Object
            If UnderlyingType Is GetType(String) Then Return text
            Return Converter.ConvertFromString(Nothing, CultureInfo.CurrentCulture, text)
        End Function

        Friend Function ToMemberType(ByVal value As Object) As Object
            Dim type As Type = UnderlyingType
            If value Is Nothing OrElse type.IsInstanceOfType(value) Then Return value
            If type.IsEnum Then Return [Enum].ToObject(type, value)
            Return Convert.ChangeType(value, type, CultureInfo.InvariantCulture)
        End Function

        Friend Sub SetValue(ByVal value As Object)
            _member.SetValue(_target, value, Nothing)
        End Sub

    End Class

    ''' <summary>
    ''' Tells which category or row an event is about.
    ''' </summary>
    Public Class PropertyGridEventArgs
        Inherits EventArgs

        Private ReadOnly _propertyEnum As PropertyEnumerator

        Public Sub New(ByVal propertyEnum As PropertyEnumerator)
            _propertyEnum = propertyEnum
        End Sub

        Public ReadOnly Property PropertyEnum() As PropertyEnumerator
            Get
                Return _propertyEnum
            End Get
        End Property

    End Class

#End Region

#Region "PropertyGrid"

    ''' <summary>
    ''' Shows categories (click a category to expand or collapse it) and rows (a label and the
    ''' editor of the bound member's value), with the comment of the selected row underneath.
    ''' </summary>
    Public Class PropertyGrid
        Inherits UserControl

        Private ReadOnly _feels As New Dictionary(Of String, PropertyFeel)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _roots As New List(Of PropertyEnumerator)
        Private ReadOnly _rowsPanel As New Panel
        Private ReadOnly _commentPanel As New Panel
        Private ReadOnly _commentTitle As New Label
        Private ReadOnly _commentText As New Label
        Private _selected As [Property]

        ''' <summary>
        ''' Raised after a value that the user changed has been written into the bound member.
        ''' </summary>
        Public Event PropertyValueChanged As EventHandler(Of PropertyGridEventArgs)

        ''' <summary>
        ''' Raised when the button of an "editbutton" row is pressed.
        ''' </summary>
        Public Event PropertyButtonClicked As EventHandler(Of PropertyGridEventArgs)

        Public Sub New()
            For Each name As String In New String() {"editupdown", "checkbox", "radiobutton", "list", "editbutton"}
                _feels.Add(name, New PropertyFeel(name))
            Next

            _rowsPanel.Dock = DockStyle.Fill
            _rowsPanel.AutoScroll = True
            _rowsPanel.BackColor = SystemColors.Window
            AddHandler _rowsPanel.Resize, AddressOf RowsPanel_Resize

            _commentTitle.Dock = DockStyle.Top
            _commentTitle.Height = 18
            _commentTitle.Font = New Font(Me.Font, FontStyle.Bold)
            _commentText.Dock = DockStyle.Fill
            _commentPanel.Dock = DockStyle.Bottom
            _commentPanel.Height = 72
            _commentPanel.Padding = New Padding(4)
            _commentPanel.BorderStyle = BorderStyle.FixedSingle
            _commentPanel.Controls.Add(_commentText)
            _commentPanel.Controls.Add(_commentTitle)

            Me.Controls.Add(_rowsPanel)
            Me.Controls.Add(_commentPanel)
        End Sub

        Public Function GetRegisteredFeel(ByVal name As String) As PropertyFeel
            Dim feel As PropertyFeel = Nothing
            _feels.TryGetValue(name, feel)
            Return feel
        End Function

        Public Function AppendRootCategory(ByVal id As Integer, ByVal name As String) As PropertyEnumerator
            Return Append(Nothing, New [Property](Me, id, name, Nothing, Nothing))
        End Function

        Public Function AppendSubCategory(ByVal parent As PropertyEnumerator, ByVal id As Integer, ByVal name As String) As PropertyEnumerator
            Return Append(parent, New [Property](Me, id, name, Nothing, Nothing))
        End Function

        ''' <summary>
        ''' Appends a row under parent that shows and edits the member memberName of container.
        ''' </summary>
        Public Function AppendProperty(ByVal parent As PropertyEnumerator, ByVal id As Integer, ByVal displayName As String, _
                                       ByVal container As Object, ByVal memberName As String, ByVal comment As String) As PropertyEnumerator
            Dim prop As New [Property](Me, id, displayName, container, memberName)
            Dim result As PropertyEnumerator = Append(parent, prop)
            prop.Comment = comment
            Return result
        End Function

        Private Function Append(ByVal parent As PropertyEnumerator, ByVal prop As [Property]) As PropertyEnumerator
            Dim result As New PropertyEnumerator(prop, parent)
            prop.Enumerator = result
            If parent Is Nothing Then
                _roots.Add(result)
            Else
                parent.Property.Children.Add(result)
            End If
            prop.Row = New PropertyRow(Me, prop, Depth(result))
            _rowsPanel.Controls.Add(prop.Row)
            LayoutRows()
            Return result
        End Function

        Public Sub EnableProperty(ByVal propEnum As PropertyEnumerator, ByVal enable As Boolean)
            propEnum.Property.SetEnabled(enable)
        End Sub

        Public Sub ExpandProperty(ByVal propEnum As PropertyEnumerator, ByVal expand As Boolean)
            propEnum.Property.SetExpanded(expand)
            LayoutRows()
        End Sub

        ''' <summary>
        ''' Every category, parents before their subcategories, in the order they were appended.
        ''' </summary>
        Public ReadOnly Property Categories() As PropertyEnumerator()
            Get
                Dim result As New List(Of PropertyEnumerator)
                For Each pe As PropertyEnumerator In AllEnumerators(_roots)
                    If pe.Property.IsCategory Then result.Add(pe)
                Next
                Return result.ToArray()
            End Get
        End Property

        ''' <summary>
        ''' Removes every category and row.
        ''' </summary>
        Public Sub Clear()
            For Each pe As PropertyEnumerator In AllEnumerators(_roots)
                pe.Property.Row.Dispose()
            Next
            _roots.Clear()
            _selected = Nothing
            _commentTitle.Text = String.Empty
            _commentText.Text = String.Empty
            LayoutRows()
        End Sub

        ''' <summary>
        ''' Shows again the current value of every row's member.
        ''' </summary>
        Public Sub RefreshValues()
            For Each pe As PropertyEnumerator In AllEnumerators(_roots)
                If Not pe.Property.IsCategory Then pe.Property.Row.ShowValue()
            Next
        End Sub

        Private Shared Function AllEnumerators(ByVal nodes As List(Of PropertyEnumerator)) As List(Of PropertyEnumerator)
            Dim result As New List(Of PropertyEnumerator)
            For Each pe As PropertyEnumerator In nodes
                result.Add(pe)
                result.AddRange(AllEnumerators(pe.Property.Children))
            Next
            Return result
        End Function

        Private Shared Function Depth(ByVal pe As PropertyEnumerator) As Integer
            Dim result As Integer = 0
            Do While pe.Parent IsNot Nothing
                result += 1
                pe = pe.Parent
            Loop
            Return result
        End Function

        ''' <summary>
        ''' Writes a value chosen in a row into its member, unless it cannot be converted to the
        ''' member's type or the member's validator refuses it; then the row shows the old value
        ''' again and the comment area tells why.
        ''' </summary>
        Friend Function SetPropertyValue(ByVal prop As [Property], ByVal newValue As Object) As Boolean
            Dim value As PropertyValue = prop.Value
            Dim candidate As Object = newValue
            Try
                If TypeOf candidate Is String Then candidate = value.ParseText(CStr(candidate))
            Catch ex As Exception
                Return Refuse(prop, """" & CStr(newValue) & """ is not a valid value.")
            End Try

            Dim validator As PropertyValidatorBase = value.CreateValidator()
            If validator IsNot Nothing AndAlso Not validator.Check(candidate) Then Return Refuse(prop, validator.Message)

            Try
                candidate = value.ToMemberType(candidate)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                Return Refuse(prop, """" & CStr(newValue) & """ is not a valid value.")
            End Try

            If Object.Equals(candidate, value.GetValue()) Then Return False
            value.SetValue(candidate)
            SelectProperty(prop)
            RefreshValues()
            RaiseEvent PropertyValueChanged(Me, New PropertyGridEventArgs(prop.Enumerator))
            Return True
        End Function

        Private Function Refuse(ByVal prop As [Property], ByVal message As String) As Boolean
            prop.Row.ShowValue()
            SelectProperty(prop)
            _commentText.ForeColor = Color.Firebrick
            _commentText.Text = message
            Return False
        End Function

        ''' <summary>
        ''' Shows the row's UITypeEditor and writes back what it returns.
        ''' </summary>
        Friend Sub EditWithEditor(ByVal prop As [Property], ByVal editor As UITypeEditor)
            SelectProperty(prop)
            Dim current As Object = prop.Value.GetValue()
            Dim edited As Object = editor.EditValue(Nothing, Nothing, current)
            If Not Object.Equals(edited, current) Then SetPropertyValue(prop, edited)
        End Sub

        Friend Sub ButtonClicked(ByVal prop As [Property])
            SelectProperty(prop)
            RaiseEvent PropertyButtonClicked(Me, New PropertyGridEventArgs(prop.Enumerator))
        End Sub

        Friend Sub SelectProperty(ByVal prop As [Property])
            If _selected IsNot prop Then
                Dim previous As [Property] = _selected
                _selected = prop
                If previous IsNot Nothing AndAlso previous.Row IsNot Nothing Then previous.Row.ShowSelected(False)
                prop.Row.ShowSelected(True)
            End If
            _commentTitle.Text = prop.DisplayName
            _commentText.ForeColor = Me.ForeColor
            _commentText.Text = prop.Comment
        End Sub

        Friend Sub CommentChanged(ByVal prop As [Property])
            If prop Is _selected Then _commentText.Text = prop.Comment
        End Sub

        Friend Sub ToggleCategory(ByVal prop As [Property])
            SelectProperty(prop)
            ExpandProperty(prop.Enumerator, Not prop.Expanded)
        End Sub

        Friend ReadOnly Property LineHeight() As Integer
            Get
                Return Me.Font.Height + 10
            End Get
        End Property

        ''' <summary>
        ''' Places the rows one under the other; rows under a collapsed category are hidden.
        ''' </summary>
        Friend Sub LayoutRows()
            Dim shown As New List(Of [Property])
            Dim total As Integer = 0
            CollectShown(_roots, True, shown, total)
            ' Leaves room for the vertical scroll bar when the rows are taller than the panel.
            Dim width As Integer = _rowsPanel.Width
            If total > _rowsPanel.Height Then width -= SystemInformation.VerticalScrollBarWidth
            Dim top As Integer = _rowsPanel.AutoScrollPosition.Y
            _rowsPanel.SuspendLayout()
            For Each prop As [Property] In shown
                Dim height As Integer = LineHeight * prop.HeightMultiplier
                prop.Row.SetBounds(0, top, System.Math.Max(0, width), height)
                top += height
            Next
            _rowsPanel.AutoScrollMinSize = New Size(0, total)
            _rowsPanel.ResumeLayout()
        End Sub

        Private Sub CollectShown(ByVal nodes As List(Of PropertyEnumerator), ByVal visible As Boolean, ByVal shown As List(Of [Property]), ByRef total As Integer)
            For Each pe As PropertyEnumerator In nodes
                pe.Property.Row.Visible = visible
                If visible Then
                    shown.Add(pe.Property)
                    total += LineHeight * pe.Property.HeightMultiplier
                End If
                CollectShown(pe.Property.Children, visible AndAlso pe.Property.Expanded, shown, total)
            Next
        End Sub

        Private Sub RowsPanel_Resize(ByVal sender As Object, ByVal e As EventArgs)
            LayoutRows()
        End Sub

    End Class

#End Region

#Region "Rows"

    ''' <summary>
    ''' The control of one category or row: a category draws its expand box and name; a row holds
    ''' its label and the editor controls of its feel.
    ''' </summary>
    Friend Class PropertyRow
        Inherits Panel

        Private Const IndentWidth As Integer = 14
        Private ReadOnly _grid As PropertyGrid
        Private ReadOnly _prop As [Property]
        Private ReadOnly _depth As Integer
        Private ReadOnly _label As New Label
        Private ReadOnly _editorPanel As New Panel
        Private _editor As UITypeEditor
        Private _textBox As TextBox
        Private _showing As Boolean

        Public Sub New(ByVal grid As PropertyGrid, ByVal prop As [Property], ByVal depth As Integer)
            _grid = grid
            _prop = prop
            _depth = depth
            Me.DoubleBuffered = True
            If prop.IsCategory Then
                Me.BackColor = SystemColors.Control
                Me.Font = New Font(grid.Font, FontStyle.Bold)
            Else
                _label.Text = prop.DisplayName
                _label.TextAlign = ContentAlignment.MiddleLeft
                _label.AutoEllipsis = True
                AddHandler _label.Click, AddressOf Row_Click
                Me.Controls.Add(_label)
                Me.Controls.Add(_editorPanel)
                BuildEditor()
            End If
            AddHandler Me.Click, AddressOf Row_Click
        End Sub

        Private Sub Row_Click(ByVal sender As Object, ByVal e As EventArgs)
            If _prop.IsCategory Then
                _grid.ToggleCategory(_prop)
            Else
                _grid.SelectProperty(_prop)
            End If
        End Sub

        Private Sub Editor_Enter(ByVal sender As Object, ByVal e As EventArgs)
            _grid.SelectProperty(_prop)
        End Sub

        Friend Sub ShowSelected(ByVal selected As Boolean)
            If _prop.IsCategory Then
                Me.BackColor = If(selected, SystemColors.ControlDark, SystemColors.Control)
            Else
                _label.BackColor = If(selected, SystemColors.Highlight, Color.Transparent)
                _label.ForeColor = If(selected, SystemColors.HighlightText, SystemColors.ControlText)
            End If
        End Sub

        ''' <summary>
        ''' Makes the editor controls of the row's feel: up/down for numbers, check boxes, radio
        ''' buttons or a list over the displayed values, a button for a UITypeEditor or an
        ''' "editbutton" feel, a text box otherwise.
        ''' </summary>
        Friend Sub BuildEditor()
            If _prop.IsCategory Then Exit Sub
            For Each old As Control In New ArrayList(_editorPanel.Controls)
                old.Dispose()
            Next
            _textBox = Nothing
            _editor = _prop.Value.CreateEditor()

            Dim value As PropertyValue = _prop.Value
            Dim feelName As String = If(_prop.Feel Is Nothing, String.Empty, _prop.Feel.Name)
            Dim choices As Object() = value.GetChoiceValues()
            Dim texts As String() = value.GetDisplayedValues()

            If feelName = "editupdown" Then
                Dim upDown As New NumericUpDown
                upDown.Dock = DockStyle.Fill
                ' The up/down goes over the whole range of the member's type, so that a value
                ' outside the validator's range reaches the validator and is refused there.
                upDown.Minimum = Long.MinValue
                upDown.Maximum = Long.MaxValue
                If value.UnderlyingType Is GetType(Integer) Then
                    upDown.Minimum = Integer.MinValue
                    upDown.Maximum = Integer.MaxValue
                End If
                AddHandler upDown.ValueChanged, AddressOf UpDown_ValueChanged
                AddEditor(upDown)
            ElseIf (feelName = "checkbox" OrElse (feelName.Length = 0 AndAlso value.UnderlyingType Is GetType(Boolean))) _
                AndAlso (value.UnderlyingType Is GetType(Boolean) OrElse value.IsFlags) Then
                If value.IsFlags Then
                    For i As Integer = choices.Length - 1 To 0 Step -1
                        AddChoice(New CheckBox, texts(i), choices(i))
                    Next
                Else
                    Dim check As New CheckBox
                    check.Dock = DockStyle.Fill
                    AddHandler check.CheckedChanged, AddressOf Check_CheckedChanged
                    AddEditor(check)
                End If
            ElseIf feelName = "radiobutton" AndAlso choices.Length > 0 Then
                For i As Integer = choices.Length - 1 To 0 Step -1
                    AddChoice(New RadioButton, texts(i), choices(i))
                Next
            ElseIf choices.Length > 0 AndAlso _editor Is Nothing AndAlso (feelName = "list" OrElse feelName.Length = 0) Then
                Dim list As New ComboBox
                list.Dock = DockStyle.Fill
                list.DropDownStyle = ComboBoxStyle.DropDownList
                list.Items.AddRange(texts)
                AddHandler list.SelectionChangeCommitted, AddressOf List_SelectionChangeCommitted
                AddEditor(list)
            Else
                If _editor IsNot Nothing OrElse feelName = "editbutton" Then
                    Dim button As New Button
                    button.Text = "..."
                    button.Dock = DockStyle.Right
                    button.Width = 28
                    button.BackColor = SystemColors.Control
                    AddHandler button.Click, AddressOf Button_Click
                    AddEditor(button)
                End If
                _textBox = New TextBox
                _textBox.Dock = DockStyle.Fill
                ' The text of an "editbutton" row or of a member marked ForceEditor changes only
                ' through the button.
                _textBox.ReadOnly = feelName = "editbutton" OrElse (_editor IsNot Nothing AndAlso value.GetAttribute(Of ForceEditorAttribute)() IsNot Nothing)
                AddHandler _textBox.KeyDown, AddressOf TextBox_KeyDown
                AddHandler _textBox.Leave, AddressOf TextBox_Leave
                AddEditor(_textBox)
                _textBox.BringToFront()
            End If
            Me.Enabled = _prop.Enabled
            ShowValue()
        End Sub

        Private Sub AddEditor(ByVal editor As Control)
            AddHandler editor.Enter, AddressOf Editor_Enter
            _editorPanel.Controls.Add(editor)
        End Sub

        ''' <summary>
        ''' Adds one check box or radio button of a value, one per line, in the order of the values.
        ''' </summary>
        Private Sub AddChoice(ByVal button As ButtonBase, ByVal text As String, ByVal choice As Object)
            button.Text = text
            button.Tag = choice
            button.Dock = DockStyle.Top
            button.Height = _grid.LineHeight
            If TypeOf button Is CheckBox Then
                AddHandler DirectCast(button, CheckBox).CheckedChanged, AddressOf FlagCheck_CheckedChanged
            Else
                AddHandler DirectCast(button, RadioButton).CheckedChanged, AddressOf Radio_CheckedChanged
            End If
            AddEditor(button)
        End Sub

        ''' <summary>
        ''' Shows the current value of the bound member in the editor controls.
        ''' </summary>
        Friend Sub ShowValue()
            If _prop.IsCategory Then Exit Sub
            _showing = True
            Try
                Dim value As PropertyValue = _prop.Value
                Dim current As Object = value.GetValue()
                For Each ctl As Control In _editorPanel.Controls
                    If TypeOf ctl Is NumericUpDown Then
                        DirectCast(ctl, NumericUpDown).Value = Convert.ToDecimal(current, CultureInfo.InvariantCulture)
                    ElseIf TypeOf ctl Is CheckBox AndAlso ctl.Tag IsNot Nothing Then
                        Dim bit As Long = Convert.ToInt64(ctl.Tag, CultureInfo.InvariantCulture)
                        DirectCast(ctl, CheckBox).Checked = (Convert.ToInt64(current, CultureInfo.InvariantCulture) And bit) <> 0
                    ElseIf TypeOf ctl Is CheckBox Then
                        DirectCast(ctl, CheckBox).Checked = CBool(current)
                        ctl.Text = value.GetDisplayText()
                    ElseIf TypeOf ctl Is RadioButton Then
                        DirectCast(ctl, RadioButton).Checked = Object.Equals(ctl.Tag, current)
                    ElseIf TypeOf ctl Is ComboBox Then
                        DirectCast(ctl, ComboBox).SelectedIndex = Array.IndexOf(value.GetChoiceValues(), current)
                    ElseIf TypeOf ctl Is TextBox Then
                        ctl.Text = value.GetDisplayText()
                    End If
                Next
            Finally
                _showing = False
            End Try
        End Sub

        Private Sub UpDown_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not _showing Then _grid.SetPropertyValue(_prop, DirectCast(sender, NumericUpDown).Value)
        End Sub

        Private Sub Check_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not _showing Then _grid.SetPropertyValue(_prop, DirectCast(sender, CheckBox).Checked)
        End Sub

        Private Sub FlagCheck_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _showing Then Exit Sub
            Dim bits As Long = Convert.ToInt64(_prop.Value.GetValue(), CultureInfo.InvariantCulture)
            Dim bit As Long = Convert.ToInt64(DirectCast(sender, CheckBox).Tag, CultureInfo.InvariantCulture)
            If DirectCast(sender, CheckBox).Checked Then bits = bits Or bit Else bits = bits And Not bit
            _grid.SetPropertyValue(_prop, [Enum].ToObject(_prop.Value.UnderlyingType, bits))
        End Sub

        Private Sub Radio_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim radio As RadioButton = DirectCast(sender, RadioButton)
            If Not _showing AndAlso radio.Checked Then _grid.SetPropertyValue(_prop, radio.Tag)
        End Sub

        Private Sub List_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs)
            Dim index As Integer = DirectCast(sender, ComboBox).SelectedIndex
            If Not _showing AndAlso index >= 0 Then _grid.SetPropertyValue(_prop, _prop.Value.GetChoiceValues()(index))
        End Sub

        Private Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                CommitText()
                e.SuppressKeyPress = True
            End If
        End Sub

        Private Sub TextBox_Leave(ByVal sender As Object, ByVal e As EventArgs)
            CommitText()
        End Sub

        Private Sub CommitText()
            If _textBox Is Nothing OrElse _textBox.ReadOnly Then Exit Sub
            If _textBox.Text <> _prop.Value.GetDisplayText() Then _grid.SetPropertyValue(_prop, _textBox.Text)
        End Sub

        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
            If _editor IsNot Nothing Then
                _grid.EditWithEditor(_prop, _editor)
            Else
                _grid.ButtonClicked(_prop)
            End If
        End Sub

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            If Not _prop.IsCategory Then
                Dim indent As Integer = IndentWidth * (_depth + 1)
                Dim labelWidth As Integer = System.Math.Max(indent + 20, Me.Width \ 2)
                _label.SetBounds(indent, 0, labelWidth - indent, _grid.LineHeight - 1)
                _editorPanel.SetBounds(labelWidth + 1, 0, System.Math.Max(0, Me.Width - labelWidth - 1), Me.Height - 1)
            End If
            MyBase.OnLayout(levent)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using pen As New Pen(SystemColors.ControlLight)
                e.Graphics.DrawLine(pen, 0, Me.Height - 1, Me.Width, Me.Height - 1)
                If Not _prop.IsCategory Then e.Graphics.DrawLine(pen, Me.Width \ 2, 0, Me.Width \ 2, Me.Height)
            End Using
            If _prop.IsCategory Then
                ' The expand box: "-" when expanded, "+" when collapsed.
                Dim box As New Rectangle(IndentWidth * _depth + 3, (Me.Height - 9) \ 2, 8, 8)
                e.Graphics.FillRectangle(SystemBrushes.Window, box)
                e.Graphics.DrawRectangle(SystemPens.ControlDarkDark, box)
                e.Graphics.DrawLine(SystemPens.ControlText, box.Left + 2, box.Top + 4, box.Right - 2, box.Top + 4)
                If Not _prop.Expanded Then e.Graphics.DrawLine(SystemPens.ControlText, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2)
                TextRenderer.DrawText(e.Graphics, _prop.DisplayName, Me.Font, _
                    New Rectangle(box.Right + 4, 0, Me.Width - box.Right - 4, Me.Height), SystemColors.ControlText, _
                    TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            End If
        End Sub

    End Class

#End Region

End Namespace
