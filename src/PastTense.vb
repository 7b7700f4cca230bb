''' <summary>
''' Built-in past tense list. Each item pairs a verb as the clue with its past tense as the answer.
''' </summary>
Friend Module PastTense

#Region "Data acquisition"
	''' <summary>
	''' Builds all 45 verb items and marks the first activeItems as active. Zero or less activates
	''' none, and 45 or more activates all. For example, 10 activates the first ten verbs in
	''' LoadData order, "walk" through "smile".
	''' </summary>
	Public Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

		Dim datacollection As New GameDataCollection
		Dim item As GameDataItem
		' This upper bound must match the 45 pairs LoadData writes (indices 0 to 44), because
		' LoadData only writes into items created here.
		For n As Integer = 0 To 44
			item = New GameDataItem
			If n < activeItems Then
				item.Active = True
			End If
			datacollection.Add(item)
		Next

		' LoadData fills the existing items in place and returns the same collection.
		datacollection = LoadData(datacollection)

		Return datacollection

	End Function

	''' <summary>
	''' Writes one verb and past tense pair into each item in turn, advancing n by one after each
	''' pair. The order here decides which verbs are active.
	''' </summary>
	Private Function LoadData(ByVal datacollection As GameDataCollection) As GameDataCollection

		' An Integer starts at zero without an initializer, so "walk" lands at index 0.
		Dim n As Integer

		datacollection(n).Clue = "walk"
		datacollection(n).Answer = "walked"

		n += 1
		datacollection(n).Clue = "jump"
		datacollection(n).Answer = "jumped"

		n += 1
		datacollection(n).Clue = "play"
		datacollection(n).Answer = "played"

		n += 1
		datacollection(n).Clue = "cry"
		datacollection(n).Answer = "cried"

		n += 1
		datacollection(n).Clue = "try"
		datacollection(n).Answer = "tried"

		n += 1
		datacollection(n).Clue = "stop"
		datacollection(n).Answer = "stopped"

		n += 1
		datacollection(n).Clue = "hop"
		datacollection(n).Answer = "hopped"

		n += 1
		datacollection(n).Clue = "carry"
		datacollection(n).Answer = "carried"

		n += 1
		datacollection(n).Clue = "dance"
		datacollection(n).Answer = "danced"

		n += 1
		datacollection(n).Clue = "smile"
		datacollection(n).Answer = "smiled"

		n += 1
		datacollection(n).Clue = "go"
		datacollection(n).Answer = "went"

		n += 1
		datacollection(n).Clue = "see"
		datacollection(n).Answer = "saw"

		n += 1
		datacollection(n).Clue = "eat"
		datacollection(n).Answer = "ate"

		n += 1
		datacollection(n).Clue = "run"
		datacollection(n).Answer = "ran"

		n += 1
		datacollection(n).Clue = "swim"
		datacollection(n).Answer = "swam"

		n += 1
		datacollection(n).Clue = "sing"
		datacollection(n).Answer = "sang"

		n += 1
		datacollection(n).Clue = "write"
		datacollection(n).Answer = "wrote"

		n += 1
		datacollection(n).Clue = "take"
		datacollection(n).Answer = "took"

		n += 1
		datacollection(n).Clue = "give"
		datacollection(n).Answer = "gave"

		n += 1
		datacollection(n).Clue = "come"
		datacollection(n).Answer = "came"

		n += 1
		datacollection(n).Clue = "make"
		datacollection(n).Answer = "made"

		n += 1
		datacollection(n).Clue = "sit"
		datacollection(n).Answer = "sat"

		n += 1
		datacollection(n).Clue = "stand"
		datacollection(n).Answer = "stood"

		n += 1
		datacollection(n).Clue = "think"
		datacollection(n).Answer = "thought"

		n += 1
		datacollection(n).Clue = "bring"
		datacollection(n).Answer = "brought"

		n += 1
		datacollection(n).Clue = "buy"
		datacollection(n).Answer = "bought"

		n += 1
		datacollection(n).Clue = "catch"
		datacollection(n).Answer = "caught"

		n += 1
		datacollection(n).Clue = "teach"
		datacollection(n).Answer = "taught"

		n += 1
		datacollection(n).Clue = "fly"
		datacollection(n).Answer = "flew"

		n += 1
		datacollection(n).Clue = "draw"
		datacollection(n).Answer = "drew"

		n += 1
		datacollection(n).Clue = "grow"
		datacollection(n).Answer = "grew"

		n += 1
		datacollection(n).Clue = "know"
		datacollection(n).Answer = "knew"

		n += 1
		datacollection(n).Clue = "throw"
		datacollection(n).Answer = "threw"

		n += 1
		datacollection(n).Clue = "drink"
		datacollection(n).Answer = "drank"

		n += 1
		datacollection(n).Clue = "begin"
		datacollection(n).Answer = "began"

		n += 1
		datacollection(n).Clue = "fall"
		datacollection(n).Answer = "fell"

		n += 1
		datacollection(n).Clue = "feel"
		datacollection(n).Answer = "felt"

		n += 1
		datacollection(n).Clue = "keep"
		datacollection(n).Answer = "kept"

		n += 1
		datacollection(n).Clue = "sleep"
		datacollection(n).Answer = "slept"

		n += 1
		datacollection(n).Clue = "find"
		datacollection(n).Answer = "found"

		n += 1
		datacollection(n).Clue = "tell"
		datacollection(n).Answer = "told"

		n += 1
		datacollection(n).Clue = "win"
		datacollection(n).Answer = "won"

		n += 1
		datacollection(n).Clue = "break"
		datacollection(n).Answer = "broke"

		n += 1
		datacollection(n).Clue = "speak"
		datacollection(n).Answer = "spoke"

		n += 1
		' This is the forty-fifth pair, at index 44, which fills the last item AcquireData creates.
		datacollection(n).Clue = "drive"
		datacollection(n).Answer = "drove"

		Return datacollection

	End Function

#End Region

End Module
