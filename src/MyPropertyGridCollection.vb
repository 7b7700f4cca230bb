Imports System.ComponentModel
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.RalraBex.Enumerations
Imports ZallaLor.RalraBex.EventArguments

''' <summary>
''' The options grid of a data view, and of the card sheet and call sheet views. It is filled by
''' the options objects' GetProperties(grid) and tells its view, through OnGenerate and OnRefresh,
''' when the user changed a row tagged Generate or Refresh.
''' </summary>
Public Class MyPropertyGridCollection
    Inherits PropertyGrid

    ''' <summary>
    ''' Raised after the user changed a row tagged PropertyTagEnumeration.Generate: the view
    ''' makes its items (or cards) again.
    ''' </summary>
    Public Event OnGenerate(ByVal sender As Object, ByVal e As MyEventArgs)

    ''' <summary>
    ''' Raised after the user changed a row tagged PropertyTagEnumeration.Refresh: the view draws
    ''' again what it shows.
    ''' </summary>
    Public Event OnRefresh(ByVal sender As Object, ByVal e As MyEventArgs)

    ''' <summary>
    ''' Shows the options of game, with each category expanded or collapsed as its
    ''' GameOptionsExpansion says.
    ''' </summary>
    Public Sub LoadProperties(ByVal game As Game)
        If game Is Nothing Then Throw New ArgumentNullException("game")
        Me.Clear()
        game.GetProperties(Me)
        RestoreOptionsExpansion(game.GameOptionsExpansion)
    End Sub

    Public Sub Setup()
        Me.Dock = DockStyle.Fill
    End Sub

    Public Sub ExpandAllProperties(ByVal expand As Boolean)
        For Each category As PropertyEnumerator In Me.Categories
            Me.ExpandProperty(category, expand)
        Next
    End Sub

    ''' <summary>
    ''' Keeps the expanded state of every category shown in expansion.
    ''' </summary>
    Public Sub SaveOptionsExpansion(ByVal expansion As OptionsExpansion)
        If expansion Is Nothing Then Throw New ArgumentNullException("expansion")
        For Each category As PropertyEnumerator In Me.Categories
            expansion.Expanded(CategoryPath(category)) = category.Property.Expanded
        Next
    End Sub

    ''' <summary>
    ''' Expands or collapses every category shown as expansion says.
    ''' </summary>
    Public Sub RestoreOptionsExpansion(ByVal expansion As OptionsExpansion)
        If expansion Is Nothing Then Throw New ArgumentNullException("expansion")
        For Each category As PropertyEnumerator In Me.Categories
            Me.ExpandProperty(category, expansion.Expanded(CategoryPath(category)))
        Next
    End Sub

    Private Shared Function CategoryPath(ByVal category As PropertyEnumerator) As String
        Dim path As String = category.Property.DisplayName
        Dim parent As PropertyEnumerator = category.Parent
        Do While parent IsNot Nothing
            path = parent.Property.DisplayName & "/" & path
            parent = parent.Parent
        Loop
        Return path
    End Function

    Private Sub MyPropertyGridCollection_PropertyValueChanged(ByVal sender As Object, ByVal e As PropertyGridEventArgs) Handles Me.PropertyValueChanged
        RaiseTagEvent(e.PropertyEnum)
    End Sub

    Private Sub RaiseTagEvent(ByVal propEnum As PropertyEnumerator)
        If Not TypeOf propEnum.Property.Tag Is PropertyTagEnumeration Then Exit Sub
        Select Case CType(propEnum.Property.Tag, PropertyTagEnumeration)
            Case PropertyTagEnumeration.Generate
                RaiseEvent OnGenerate(Me, New MyEventArgs)
            Case PropertyTagEnumeration.Refresh
                RaiseEvent OnRefresh(Me, New MyEventArgs)
        End Select
    End Sub

    ''' <summary>
    ''' The Font rows show the text of a font (EditItemFont, EditCardHeaderFont); their button
    ''' picks the font itself, the Browsable Font member of the same object, whose setter
    ''' writes that text.
    ''' </summary>
    Private Sub MyPropertyGridCollection_PropertyButtonClicked(ByVal sender As Object, ByVal e As PropertyGridEventArgs) Handles Me.PropertyButtonClicked
        If e.PropertyEnum.Property.Id <> PropertyIdEnumeration.Font Then Exit Sub
        Dim target As Object = e.PropertyEnum.Property.Value.TargetInstance
        Dim fontMember As Reflection.PropertyInfo = Nothing
        For Each member As Reflection.PropertyInfo In target.GetType().GetProperties()
            If member.PropertyType Is GetType(Font) AndAlso Attribute.IsDefined(member, GetType(BrowsableAttribute)) Then fontMember = member
        Next
        If fontMember Is Nothing Then Exit Sub

        Using dialog As New FormFontDialog
            dialog.HideColorOption = True
            dialog.MyFont = CType(fontMember.GetValue(target, Nothing), Font)
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                fontMember.SetValue(target, dialog.MyFont, Nothing)
                Me.RefreshValues()
                RaiseTagEvent(e.PropertyEnum)
            End If
        End Using
    End Sub

End Class
