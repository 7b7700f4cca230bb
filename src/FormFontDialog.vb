''' <summary>
''' Picks a font: its family, a size from 1 to 99 points and its style, with a sample of the
''' result. Set MyFont before ShowDialog; after OK it holds the chosen font.
''' </summary>
Public Class FormFontDialog
    Inherits System.Windows.Forms.Form

    Private ReadOnly ListBoxFamily As New ListBox
    Private ReadOnly NumericUpDownSize As New NumericUpDown
    Private ReadOnly CheckBoxBold As New CheckBox
    Private ReadOnly CheckBoxItalic As New CheckBox
    Private ReadOnly CheckBoxUnderline As New CheckBox
    Private ReadOnly CheckBoxStrikeout As New CheckBox
    Private ReadOnly LabelSample As New Label
    Private ReadOnly ButtonOk As New Button
    Private ReadOnly ButtonCancel As New Button

    Private _myFont As Font = SystemFonts.DefaultFont
    Private _hideColorOption As Boolean
    ''' <summary>
    ''' While True, the MyFont setter is writing a font into the controls, and Choice_Changed
    ''' ignores the events those writes raise. Without it, each write would rebuild _myFont from
    ''' half-updated controls, such as the new family with the old size and styles.
    ''' </summary>
    Private _loading As Boolean

    ''' <summary>
    ''' This dialog offers no colour choice: every caller picks colours elsewhere, so there is
    ''' nothing to hide.
    ''' </summary>
    Public Property HideColorOption() As Boolean
        Get
            Return _hideColorOption
        End Get
        Set(ByVal value As Boolean)
            _hideColorOption = value
        End Set
    End Property

    Public Property MyFont() As Font
        Get
            Return _myFont
        End Get
        Set(ByVal value As Font)
            ' Nothing becomes the default font, so MyFont never returns Nothing.
            If value Is Nothing Then value = SystemFonts.DefaultFont
            _myFont = value
            _loading = True
            ListBoxFamily.SelectedItem = value.FontFamily.Name
            ' NumericUpDown throws on a value outside Minimum to Maximum, so the size is rounded
            ' and then clamped. With the default banker's rounding, 8.25 becomes 8 and 10.5
            ' becomes 10. A size of 0.4 rounds to 0 and is raised to 1, and 120 is lowered to 99.
            NumericUpDownSize.Value = System.Math.Min(99D, System.Math.Max(1D, CDec(System.Math.Round(value.SizeInPoints))))
            CheckBoxBold.Checked = value.Bold
            CheckBoxItalic.Checked = value.Italic
            CheckBoxUnderline.Checked = value.Underline
            CheckBoxStrikeout.Checked = value.Strikeout
            _loading = False
            ' The sample shows the font exactly as given, not the rounded size. _myFont also keeps
            ' that exact font until a control changes.
            LabelSample.Font = value
        End Set
    End Property

    Public Sub New()
        Me.Text = "Font"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(400, 300)

        ListBoxFamily.SetBounds(10, 10, 220, 180)
        ListBoxFamily.Sorted = True
        ' The list is keyed by name: a name that is already listed is skipped, and Sorted keeps
        ' the names in alphabetical order.
        For Each family As FontFamily In FontFamily.Families
            If Not ListBoxFamily.Items.Contains(family.Name) Then ListBoxFamily.Items.Add(family.Name)
        Next

        NumericUpDownSize.SetBounds(240, 10, 70, 22)
        ' The options grid's font rows allow at most 99 points.
        NumericUpDownSize.Minimum = 1
        NumericUpDownSize.Maximum = 99
        ' This size shows until MyFont is set.
        NumericUpDownSize.Value = 10

        CheckBoxBold.Text = "Bold"
        CheckBoxBold.SetBounds(240, 40, 150, 22)
        CheckBoxItalic.Text = "Italic"
        CheckBoxItalic.SetBounds(240, 64, 150, 22)
        CheckBoxUnderline.Text = "Underline"
        CheckBoxUnderline.SetBounds(240, 88, 150, 22)
        CheckBoxStrikeout.Text = "Strikeout"
        CheckBoxStrikeout.SetBounds(240, 112, 150, 22)

        LabelSample.Text = "AaBbYyZz 123"
        LabelSample.TextAlign = ContentAlignment.MiddleCenter
        LabelSample.BorderStyle = BorderStyle.FixedSingle
        LabelSample.SetBounds(10, 198, 380, 60)

        ButtonOk.Text = "OK"
        ' Because the buttons carry a DialogResult, clicking one closes the dialog shown by
        ' ShowDialog with that result. Enter and Esc do the same through AcceptButton and
        ' CancelButton.
        ButtonOk.DialogResult = DialogResult.OK
        ButtonOk.SetBounds(234, 266, 75, 24)
        ButtonCancel.Text = "Cancel"
        ButtonCancel.DialogResult = DialogResult.Cancel
        ButtonCancel.SetBounds(315, 266, 75, 24)
        Me.AcceptButton = ButtonOk
        Me.CancelButton = ButtonCancel

        Me.Controls.AddRange(New Control() {ListBoxFamily, NumericUpDownSize, CheckBoxBold, CheckBoxItalic, _
            CheckBoxUnderline, CheckBoxStrikeout, LabelSample, ButtonOk, ButtonCancel})

        ' Every control feeds the same handler, so any change rebuilds the whole font from all the
        ' current choices.
        AddHandler ListBoxFamily.SelectedIndexChanged, AddressOf Choice_Changed
        AddHandler NumericUpDownSize.ValueChanged, AddressOf Choice_Changed
        AddHandler CheckBoxBold.CheckedChanged, AddressOf Choice_Changed
        AddHandler CheckBoxItalic.CheckedChanged, AddressOf Choice_Changed
        AddHandler CheckBoxUnderline.CheckedChanged, AddressOf Choice_Changed
        AddHandler CheckBoxStrikeout.CheckedChanged, AddressOf Choice_Changed
    End Sub

    ''' <summary>
    ''' Makes MyFont from the choices. A family that lacks the chosen style keeps the last font
    ''' that could be made.
    ''' </summary>
    Private Sub Choice_Changed(ByVal sender As Object, ByVal e As EventArgs)
        ' With no family selected there is nothing to build, and _myFont stays as it was.
        If _loading OrElse ListBoxFamily.SelectedItem Is Nothing Then Exit Sub
        ' The flags are combined: Bold and Underline checked gives FontStyle.Bold Or
        ' FontStyle.Underline.
        Dim style As FontStyle = FontStyle.Regular
        If CheckBoxBold.Checked Then style = style Or FontStyle.Bold
        If CheckBoxItalic.Checked Then style = style Or FontStyle.Italic
        If CheckBoxUnderline.Checked Then style = style Or FontStyle.Underline
        If CheckBoxStrikeout.Checked Then style = style Or FontStyle.Strikeout
        Try
            ' The size is given in points, the same unit the setter reads from SizeInPoints.
            _myFont = New Font(CStr(ListBoxFamily.SelectedItem), CSng(NumericUpDownSize.Value), style, GraphicsUnit.Point)
        Catch ex As ArgumentException
            Exit Sub
        End Try
        ' The sample changes only after a font has been built, so it always shows the current
        ' _myFont.
        LabelSample.Font = _myFont
    End Sub

End Class
