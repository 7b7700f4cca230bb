''' <summary>
''' Built-in antonym list. Each item pairs a clue word with a word of opposite meaning.
''' </summary>
Friend Module Antonyms

#Region "Data acquisition"
	''' <summary>
	''' Builds all 45 antonym items and marks the first activeItems as active. Zero or less activates
	''' none, and 45 or more activates all. For example, 10 activates the first ten pairs in
	''' LoadData order, "hot" through "full".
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
	''' Writes one word and antonym pair into each item in turn, advancing n by one after each
	''' pair. The order here decides which words are active.
	''' </summary>
	Private Function LoadData(ByVal datacollection As GameDataCollection) As GameDataCollection

		' An Integer starts at zero without an initializer, so "hot" lands at index 0.
		Dim n As Integer

		datacollection(n).Clue = "hot"
		datacollection(n).Answer = "cold"

		n += 1
		datacollection(n).Clue = "up"
		datacollection(n).Answer = "down"

		n += 1
		datacollection(n).Clue = "big"
		datacollection(n).Answer = "little"

		n += 1
		datacollection(n).Clue = "happy"
		datacollection(n).Answer = "sad"

		n += 1
		datacollection(n).Clue = "fast"
		datacollection(n).Answer = "slow"

		n += 1
		datacollection(n).Clue = "open"
		datacollection(n).Answer = "closed"

		n += 1
		datacollection(n).Clue = "light"
		datacollection(n).Answer = "dark"

		n += 1
		datacollection(n).Clue = "day"
		datacollection(n).Answer = "night"

		n += 1
		datacollection(n).Clue = "early"
		datacollection(n).Answer = "late"

		n += 1
		datacollection(n).Clue = "full"
		datacollection(n).Answer = "empty"

		n += 1
		datacollection(n).Clue = "hard"
		datacollection(n).Answer = "soft"

		n += 1
		datacollection(n).Clue = "high"
		datacollection(n).Answer = "low"

		n += 1
		datacollection(n).Clue = "inside"
		datacollection(n).Answer = "outside"

		n += 1
		datacollection(n).Clue = "left"
		datacollection(n).Answer = "right"

		n += 1
		datacollection(n).Clue = "long"
		datacollection(n).Answer = "short"

		n += 1
		datacollection(n).Clue = "loud"
		datacollection(n).Answer = "quiet"

		n += 1
		datacollection(n).Clue = "new"
		datacollection(n).Answer = "old"

		n += 1
		datacollection(n).Clue = "push"
		datacollection(n).Answer = "pull"

		n += 1
		datacollection(n).Clue = "rich"
		datacollection(n).Answer = "poor"

		n += 1
		datacollection(n).Clue = "strong"
		datacollection(n).Answer = "weak"

		n += 1
		datacollection(n).Clue = "thick"
		datacollection(n).Answer = "thin"

		n += 1
		datacollection(n).Clue = "wet"
		datacollection(n).Answer = "dry"

		n += 1
		datacollection(n).Clue = "win"
		datacollection(n).Answer = "lose"

		n += 1
		datacollection(n).Clue = "above"
		datacollection(n).Answer = "below"

		n += 1
		datacollection(n).Clue = "buy"
		datacollection(n).Answer = "sell"

		n += 1
		datacollection(n).Clue = "first"
		datacollection(n).Answer = "last"

		n += 1
		datacollection(n).Clue = "give"
		datacollection(n).Answer = "take"

		n += 1
		datacollection(n).Clue = "laugh"
		datacollection(n).Answer = "cry"

		n += 1
		datacollection(n).Clue = "love"
		datacollection(n).Answer = "hate"

		n += 1
		datacollection(n).Clue = "near"
		datacollection(n).Answer = "far"

		n += 1
		datacollection(n).Clue = "always"
		datacollection(n).Answer = "never"

		n += 1
		datacollection(n).Clue = "begin"
		datacollection(n).Answer = "end"

		n += 1
		datacollection(n).Clue = "clean"
		datacollection(n).Answer = "dirty"

		n += 1
		datacollection(n).Clue = "asleep"
		datacollection(n).Answer = "awake"

		n += 1
		datacollection(n).Clue = "sweet"
		datacollection(n).Answer = "sour"

		n += 1
		datacollection(n).Clue = "true"
		datacollection(n).Answer = "false"

		n += 1
		datacollection(n).Clue = "top"
		datacollection(n).Answer = "bottom"

		n += 1
		datacollection(n).Clue = "question"
		datacollection(n).Answer = "answer"

		n += 1
		datacollection(n).Clue = "friend"
		datacollection(n).Answer = "enemy"

		n += 1
		datacollection(n).Clue = "remember"
		datacollection(n).Answer = "forget"

		n += 1
		datacollection(n).Clue = "arrive"
		datacollection(n).Answer = "depart"

		n += 1
		datacollection(n).Clue = "brave"
		datacollection(n).Answer = "cowardly"

		n += 1
		datacollection(n).Clue = "accept"
		datacollection(n).Answer = "refuse"

		n += 1
		datacollection(n).Clue = "ancient"
		datacollection(n).Answer = "modern"

		n += 1
		' This is the forty-fifth pair, at index 44, which fills the last item AcquireData creates.
		datacollection(n).Clue = "generous"
		datacollection(n).Answer = "selfish"

		Return datacollection

	End Function

#End Region

End Module
