''' <summary>
''' Built-in Dolch list. Each item holds one of the 40 pre-primer Dolch sight words, which is
''' both the clue and the answer.
''' </summary>
Friend Module DolchSightWords

#Region "Data acquisition"
	''' <summary>
	''' Builds all 40 sight word items and marks the first activeItems as active. Zero or less activates
	''' none, and 40 or more activates all. For example, 10 activates the first ten words in
	''' LoadData order, "a" through "for".
	''' </summary>
	Public Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

		Dim datacollection As New GameDataCollection
		Dim item As GameDataItem
		' This upper bound must match the 40 words LoadData writes (indices 0 to 39), because
		' LoadData only writes into items created here.
		For n As Integer = 0 To 39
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
	''' Writes one sight word into each item in turn, as both clue and answer, advancing n by one
	''' after each word. The order here decides which words are active.
	''' </summary>
	Private Function LoadData(ByVal datacollection As GameDataCollection) As GameDataCollection

		' An Integer starts at zero without an initializer, so "a" lands at index 0.
		Dim n As Integer

		datacollection(n).Clue = "a"
		datacollection(n).Answer = "a"

		n += 1
		datacollection(n).Clue = "and"
		datacollection(n).Answer = "and"

		n += 1
		datacollection(n).Clue = "away"
		datacollection(n).Answer = "away"

		n += 1
		datacollection(n).Clue = "big"
		datacollection(n).Answer = "big"

		n += 1
		datacollection(n).Clue = "blue"
		datacollection(n).Answer = "blue"

		n += 1
		datacollection(n).Clue = "can"
		datacollection(n).Answer = "can"

		n += 1
		datacollection(n).Clue = "come"
		datacollection(n).Answer = "come"

		n += 1
		datacollection(n).Clue = "down"
		datacollection(n).Answer = "down"

		n += 1
		datacollection(n).Clue = "find"
		datacollection(n).Answer = "find"

		n += 1
		datacollection(n).Clue = "for"
		datacollection(n).Answer = "for"

		n += 1
		datacollection(n).Clue = "funny"
		datacollection(n).Answer = "funny"

		n += 1
		datacollection(n).Clue = "go"
		datacollection(n).Answer = "go"

		n += 1
		datacollection(n).Clue = "help"
		datacollection(n).Answer = "help"

		n += 1
		datacollection(n).Clue = "here"
		datacollection(n).Answer = "here"

		n += 1
		datacollection(n).Clue = "I"
		datacollection(n).Answer = "I"

		n += 1
		datacollection(n).Clue = "in"
		datacollection(n).Answer = "in"

		n += 1
		datacollection(n).Clue = "is"
		datacollection(n).Answer = "is"

		n += 1
		datacollection(n).Clue = "it"
		datacollection(n).Answer = "it"

		n += 1
		datacollection(n).Clue = "jump"
		datacollection(n).Answer = "jump"

		n += 1
		datacollection(n).Clue = "little"
		datacollection(n).Answer = "little"

		n += 1
		datacollection(n).Clue = "look"
		datacollection(n).Answer = "look"

		n += 1
		datacollection(n).Clue = "make"
		datacollection(n).Answer = "make"

		n += 1
		datacollection(n).Clue = "me"
		datacollection(n).Answer = "me"

		n += 1
		datacollection(n).Clue = "my"
		datacollection(n).Answer = "my"

		n += 1
		datacollection(n).Clue = "not"
		datacollection(n).Answer = "not"

		n += 1
		datacollection(n).Clue = "one"
		datacollection(n).Answer = "one"

		n += 1
		datacollection(n).Clue = "play"
		datacollection(n).Answer = "play"

		n += 1
		datacollection(n).Clue = "red"
		datacollection(n).Answer = "red"

		n += 1
		datacollection(n).Clue = "run"
		datacollection(n).Answer = "run"

		n += 1
		datacollection(n).Clue = "said"
		datacollection(n).Answer = "said"

		n += 1
		datacollection(n).Clue = "see"
		datacollection(n).Answer = "see"

		n += 1
		datacollection(n).Clue = "the"
		datacollection(n).Answer = "the"

		n += 1
		datacollection(n).Clue = "three"
		datacollection(n).Answer = "three"

		n += 1
		datacollection(n).Clue = "to"
		datacollection(n).Answer = "to"

		n += 1
		datacollection(n).Clue = "two"
		datacollection(n).Answer = "two"

		n += 1
		datacollection(n).Clue = "up"
		datacollection(n).Answer = "up"

		n += 1
		datacollection(n).Clue = "we"
		datacollection(n).Answer = "we"

		n += 1
		datacollection(n).Clue = "where"
		datacollection(n).Answer = "where"

		n += 1
		datacollection(n).Clue = "yellow"
		datacollection(n).Answer = "yellow"

		n += 1
		' This is the fortieth word, at index 39, which fills the last item AcquireData creates.
		datacollection(n).Clue = "you"
		datacollection(n).Answer = "you"

		Return datacollection

	End Function

#End Region

End Module
