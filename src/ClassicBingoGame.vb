' Produces 105 items numbered 1 to 105, each number serving as both clue and answer, laid out 15
' per column across seven columns; items 1 to 75 are active and activeItems is not consulted.
Imports ZallaLor.RalraBex.Enumerations

Public Class ClassicBingoGame
  Inherits Game

#Region "Overrides"

  Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

    Dim gameData As New GameDataCollection
    Dim column As Integer = 1
    Dim row As Integer

    For i As Integer = 1 To 105
      Dim item As New GameDataItem
      If i < 76 Then item.Active = True
      item.Answer = i
      item.Clue = i
      If row > 14 Then
        row = 0
        column += 1
      End If
      row += 1
      item.SelectedColumn = column
      gameData.Add(item)
    Next
    Return gameData
  End Function

#End Region

End Class
