''' <summary>
''' Built-in synonym list. Each item pairs a clue word with a word of the same meaning.
''' </summary>
Friend Module Synonyms

#Region "Data acquisition"
	''' <summary>
	''' Builds all 45 synonym items and marks the first activeItems as active. Zero or less activates
	''' none, and 45 or more activates all. For example, 10 activates the first ten pairs in
	''' LoadData order, "big" through "smart".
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
	''' Writes one word and synonym pair into each item in turn, advancing n by one after each
	''' pair. The order here decides which words are active.
	''' </summary>
	Private Function LoadData(ByVal datacollection As GameDataCollection) As GameDataCollection

		' An Integer starts at zero without an initializer, so "big" lands at index 0.
		Dim n As Integer

		datacollection(n).Clue = "big"
		datacollection(n).Answer = "large"

		n += 1
		datacollection(n).Clue = "small"
		datacollection(n).Answer = "tiny"

		n += 1
		datacollection(n).Clue = "happy"
		datacollection(n).Answer = "glad"

		n += 1
		datacollection(n).Clue = "sad"
		datacollection(n).Answer = "unhappy"

		n += 1
		datacollection(n).Clue = "fast"
		datacollection(n).Answer = "quick"

		n += 1
		datacollection(n).Clue = "begin"
		datacollection(n).Answer = "start"

		n += 1
		datacollection(n).Clue = "end"
		datacollection(n).Answer = "finish"

		n += 1
		datacollection(n).Clue = "shut"
		datacollection(n).Answer = "close"

		n += 1
		datacollection(n).Clue = "angry"
		datacollection(n).Answer = "mad"

		n += 1
		datacollection(n).Clue = "smart"
		datacollection(n).Answer = "clever"

		n += 1
		datacollection(n).Clue = "easy"
		datacollection(n).Answer = "simple"

		n += 1
		datacollection(n).Clue = "loud"
		datacollection(n).Answer = "noisy"

		n += 1
		datacollection(n).Clue = "scared"
		datacollection(n).Answer = "afraid"

		n += 1
		datacollection(n).Clue = "pretty"
		datacollection(n).Answer = "beautiful"

		n += 1
		datacollection(n).Clue = "rich"
		datacollection(n).Answer = "wealthy"

		n += 1
		datacollection(n).Clue = "hard"
		datacollection(n).Answer = "difficult"

		n += 1
		datacollection(n).Clue = "gift"
		datacollection(n).Answer = "present"

		n += 1
		datacollection(n).Clue = "shout"
		datacollection(n).Answer = "yell"

		n += 1
		datacollection(n).Clue = "jump"
		datacollection(n).Answer = "leap"

		n += 1
		datacollection(n).Clue = "stone"
		datacollection(n).Answer = "rock"

		n += 1
		datacollection(n).Clue = "sick"
		datacollection(n).Answer = "ill"

		n += 1
		datacollection(n).Clue = "right"
		datacollection(n).Answer = "correct"

		n += 1
		datacollection(n).Clue = "error"
		datacollection(n).Answer = "mistake"

		n += 1
		datacollection(n).Clue = "center"
		datacollection(n).Answer = "middle"

		n += 1
		datacollection(n).Clue = "look"
		datacollection(n).Answer = "see"

		n += 1
		datacollection(n).Clue = "speak"
		datacollection(n).Answer = "talk"

		n += 1
		datacollection(n).Clue = "help"
		datacollection(n).Answer = "assist"

		n += 1
		datacollection(n).Clue = "choose"
		datacollection(n).Answer = "pick"

		n += 1
		datacollection(n).Clue = "street"
		datacollection(n).Answer = "road"

		n += 1
		datacollection(n).Clue = "buy"
		datacollection(n).Answer = "purchase"

		n += 1
		datacollection(n).Clue = "chilly"
		datacollection(n).Answer = "cold"

		n += 1
		datacollection(n).Clue = "damp"
		datacollection(n).Answer = "wet"

		n += 1
		datacollection(n).Clue = "giggle"
		datacollection(n).Answer = "laugh"

		n += 1
		datacollection(n).Clue = "brave"
		datacollection(n).Answer = "courageous"

		n += 1
		datacollection(n).Clue = "odd"
		datacollection(n).Answer = "strange"

		n += 1
		datacollection(n).Clue = "tired"
		datacollection(n).Answer = "weary"

		n += 1
		datacollection(n).Clue = "quiet"
		datacollection(n).Answer = "silent"

		n += 1
		datacollection(n).Clue = "story"
		datacollection(n).Answer = "tale"

		n += 1
		datacollection(n).Clue = "enormous"
		datacollection(n).Answer = "huge"

		n += 1
		datacollection(n).Clue = "famous"
		datacollection(n).Answer = "well-known"

		n += 1
		datacollection(n).Clue = "shy"
		datacollection(n).Answer = "timid"

		n += 1
		datacollection(n).Clue = "neat"
		datacollection(n).Answer = "tidy"

		n += 1
		datacollection(n).Clue = "sleep"
		datacollection(n).Answer = "slumber"

		n += 1
		datacollection(n).Clue = "friend"
		datacollection(n).Answer = "pal"

		n += 1
		' This is the forty-fifth pair, at index 44, which fills the last item AcquireData creates.
		datacollection(n).Clue = "answer"
		datacollection(n).Answer = "reply"

		Return datacollection

	End Function

#End Region

End Module
