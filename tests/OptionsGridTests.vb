''' <summary>
''' Tests of the options grid (MyPropertyGridCollection on the SmartPropertyGrid stand-in) as the data
''' view and the card sheet options use it. The rows are worked through their editor controls, as a user
''' works them. The options files go to a temporary application data folder.
''' </summary>
Public Class OptionsGridTests
    Inherits TestEnvironment

    ''' <summary>
    ''' The first editor control of type T in the grid row whose label is label.
    ''' </summary>
    Private Shared Function FindEditor(Of T As Control)(ByVal parent As Control, ByVal label As String) As T
        For Each child As Control In parent.Controls
            If TypeOf child Is Label AndAlso child.Text = label Then Return FindControl(Of T)(child.Parent)
            Dim found As T = FindEditor(Of T)(child, label)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Function FindControl(Of T As Control)(ByVal parent As Control) As T
        For Each child As Control In parent.Controls
            If TypeOf child Is T Then Return DirectCast(child, T)
            Dim found As T = FindControl(Of T)(child)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The items the data view shows: its grid's rows, less the new-row placeholder.
    ''' </summary>
    Private Shared Function ItemCount(ByVal view As UDataView) As Integer
        Dim count As Integer = 0
        For Each row As DataGridViewRow In FindControl(Of DataGridView)(view).Rows
            If Not row.IsNewRow Then count += 1
        Next
        Return count
    End Function

    ''' <summary>
    ''' A Basic Addition data view regenerates its items when Number of Items changes, as many as asked.
    ''' A value outside the row's range 10 to 100 is refused: the option keeps its value and nothing is
    ''' generated.
    ''' </summary>
    <Fact>
    Public Sub NumberOfItemsRegeneratesOrIsRefused()
        Using view As New UDataView("Basic Addition", "math", 25)
            Dim game As AdditionGame = DirectCast(view.GameGenerator, AdditionGame)
            Dim upDown As NumericUpDown = FindEditor(Of NumericUpDown)(view.MyPropertyGrid, "Number of Items")
            Assert.Equal(50D, upDown.Value)

            upDown.Value = 20
            Assert.Equal(20, game.NumberOfQuestions)
            Assert.Equal(20, ItemCount(view))

            upDown.Value = 500
            Assert.Equal(20, game.NumberOfQuestions)
            Assert.Equal(20D, upDown.Value)
            Assert.Equal(20, ItemCount(view))
        End Using
    End Sub

    ''' <summary>
    ''' A row tagged Refresh raises OnRefresh and one tagged Generate raises OnGenerate, once each.
    ''' </summary>
    <Fact>
    Public Sub RowTagsChooseTheEvent()
        Using grid As New MyPropertyGridCollection
            Dim header As New CardHeaderProperties
            header.GetProperties(grid, Nothing)
            Dim events As New List(Of String)
            AddHandler grid.OnGenerate, Sub(sender, e) events.Add("Generate")
            AddHandler grid.OnRefresh, Sub(sender, e) events.Add("Refresh")

            FindEditor(Of CheckBox)(grid, "Visible").Checked = False
            Assert.False(header.Visible)
            For Each radio As RadioButton In FindEditor(Of RadioButton)(grid, "Numbering").Parent.Controls
                If radio.Text = "Continuous" Then radio.Checked = True
            Next
            Assert.Equal(Enumerations.NumberingEnumeration.Continuous, header.Numbering)

            Assert.Equal(New String() {"Refresh", "Generate"}, events.ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' After Collapse All and a new number of items, closing the data view saves the options, and a
    ''' Basic Addition game made again shows that number and its categories collapsed; Expand All opens
    ''' them again.
    ''' </summary>
    <Fact>
    Public Sub OptionsAndExpansionComeBack()
        Using view As New UDataView("Basic Addition", "math", 25)
            FindEditor(Of NumericUpDown)(view.MyPropertyGrid, "Number of Items").Value = 30
            view.MyPropertyGrid.ExpandAllProperties(False)
            view.Close()
        End Using

        Using view As New UDataView("Basic Addition", "math", 25)
            Dim grid As MyPropertyGridCollection = view.MyPropertyGrid
            Assert.Equal(30D, FindEditor(Of NumericUpDown)(grid, "Number of Items").Value)
            Assert.Equal(4, grid.Categories.Length)
            For Each category As VisualHint.SmartPropertyGrid.PropertyEnumerator In grid.Categories
                Assert.False(category.Property.Expanded, category.Property.DisplayName)
            Next

            grid.ExpandAllProperties(True)
            For Each category As VisualHint.SmartPropertyGrid.PropertyEnumerator In grid.Categories
                Assert.True(category.Property.Expanded, category.Property.DisplayName)
            Next
        End Using
    End Sub

End Class
