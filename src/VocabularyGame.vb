''' <summary>
''' Picks the data source class whose display name matches gameName and returns the collection that
''' class builds for the given number of active items, or Nothing when no name matches.
''' </summary>
Public Class VocabularyGame
    Inherits Game


    Public Overrides Function AcquireData(ByVal gameName As String, ByVal activeItems As Integer) As GameDataCollection
        ' Starting as Nothing matters because the Select has no Case Else: an unrecognised name
        ' falls through every Case and is returned as Nothing.
        Dim result As GameDataCollection = Nothing

        ' gameName must equal a Case label as written; for example "French - English", with its
        ' spaced hyphen, goes to French.
        Select Case gameName
            Case "Literary Terms"
                result = LiteraryTerms.AcquireData(activeItems)
            Case "Antonyms"
                result = Antonyms.AcquireData(activeItems)
            Case "Synonyms"
                result = Synonyms.AcquireData(activeItems)
            Case "French - English"
                result = French.AcquireData(activeItems)
            Case "Countries and Capitals"
                result = CountriesCapitals.AcquireData(activeItems)
            Case "Dolch Sight Words"
                result = DolchSightWords.AcquireData(activeItems)
            Case "Periodic Table"
                result = PeriodicTable.AcquireData(activeItems)
            Case "States and Capitals"
                result = StatesCapitals.AcquireData(activeItems)
            Case "Past Tense"
                result = PastTense.AcquireData(activeItems)
            Case "Plurals"
                result = Plurals.AcquireData(activeItems)
            Case "Rhyming Words"
                result = RhymingWords.AcquireData(activeItems)
            Case "Phonetic Alphabet"
                result = PhoneticAlphabet.AcquireData(activeItems)
        End Select

        Return result

    End Function

End Class
