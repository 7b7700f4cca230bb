''' <summary>
''' Tests of the built-in vocabulary lists, reached through VocabularyGame as the data view reaches them.
''' </summary>
Public Class VocabularyTests

    ''' <summary>
    ''' Every list the game chooser offers loads enough filled items for a 25-item card, the first
    ''' activeItems of them active and the rest not, with no pair repeated; an unknown name gives Nothing.
    ''' </summary>
    <Fact>
    Public Sub AcquireDataLoadsEveryList()
        Dim names() As String = {"Literary Terms", "Antonyms", "Synonyms", "French - English",
            "Countries and Capitals", "Dolch Sight Words", "Periodic Table", "States and Capitals",
            "Past Tense", "Plurals", "Rhyming Words", "Phonetic Alphabet"}
        Dim game As New VocabularyGame
        Const activeItems As Integer = 25

        For Each name As String In names
            Dim data As GameDataCollection = game.AcquireData(name, activeItems)
            Assert.True(data IsNot Nothing, name)
            Assert.True(data.Count >= If(name = "Phonetic Alphabet", 26, 30), name & ": " & data.Count)

            ' Rhyming Words holds the clue "away" twice with different answers, so pairs are compared.
            Dim pairs As New HashSet(Of String)
            For i As Integer = 0 To data.Count - 1
                Dim item As GameDataItem = data(i)
                Assert.True(item.Active = (i < activeItems), name & " item " & i)
                Assert.False(String.IsNullOrWhiteSpace(item.Clue) OrElse String.IsNullOrWhiteSpace(item.Answer),
                    name & " item " & i & " is blank")
                Assert.True(pairs.Add(item.Clue & "|" & item.Answer), name & " repeats " & item.Clue)
            Next
        Next

        Assert.Null(game.AcquireData("Spelling Words", activeItems))
    End Sub

End Class
