''' <summary>
''' Built-in literary terms list. Each item pairs a literary term as the clue with a short
''' definition of it as the answer.
''' </summary>
Friend Module LiteraryTerms

#Region "Data acquisition"
	''' <summary>
	''' Builds all 42 term items and marks the first activeItems as active. Zero or less activates
	''' none, and 42 or more activates all. For example, 10 activates the first ten terms in
	''' LoadData order, "alliteration" through "protagonist".
	''' </summary>
	Public Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

		Dim datacollection As New GameDataCollection
		Dim item As GameDataItem
		' This upper bound must match the 42 pairs LoadData writes (indices 0 to 41), because
		' LoadData only writes into items created here.
		For n As Integer = 0 To 41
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
	''' Writes one term and definition pair into each item in turn, advancing n by one after each
	''' pair. The order here decides which terms are active.
	''' </summary>
	Private Function LoadData(ByVal datacollection As GameDataCollection) As GameDataCollection

		' An Integer starts at zero without an initializer, so "alliteration" lands at index 0.
		Dim n As Integer

		datacollection(n).Clue = "alliteration"
		datacollection(n).Answer = "repeated first consonant sounds"

		n += 1
		datacollection(n).Clue = "simile"
		datacollection(n).Answer = "comparison using like or as"

		n += 1
		datacollection(n).Clue = "metaphor"
		datacollection(n).Answer = "comparison without like or as"

		n += 1
		datacollection(n).Clue = "personification"
		datacollection(n).Answer = "human traits given to nonhuman things"

		n += 1
		datacollection(n).Clue = "hyperbole"
		datacollection(n).Answer = "extreme exaggeration"

		n += 1
		datacollection(n).Clue = "onomatopoeia"
		datacollection(n).Answer = "word that imitates a sound"

		n += 1
		datacollection(n).Clue = "irony"
		datacollection(n).Answer = "contrast between expectation and reality"

		n += 1
		datacollection(n).Clue = "foreshadowing"
		datacollection(n).Answer = "hints of events to come"

		n += 1
		datacollection(n).Clue = "flashback"
		datacollection(n).Answer = "scene from an earlier time"

		n += 1
		datacollection(n).Clue = "protagonist"
		datacollection(n).Answer = "main character of a story"

		n += 1
		datacollection(n).Clue = "antagonist"
		datacollection(n).Answer = "character who opposes the main character"

		n += 1
		datacollection(n).Clue = "setting"
		datacollection(n).Answer = "time and place of a story"

		n += 1
		datacollection(n).Clue = "plot"
		datacollection(n).Answer = "sequence of events in a story"

		n += 1
		datacollection(n).Clue = "climax"
		datacollection(n).Answer = "turning point of a story"

		n += 1
		datacollection(n).Clue = "theme"
		datacollection(n).Answer = "central message of a work"

		n += 1
		datacollection(n).Clue = "conflict"
		datacollection(n).Answer = "struggle between opposing forces"

		n += 1
		datacollection(n).Clue = "resolution"
		datacollection(n).Answer = "outcome of the conflict"

		n += 1
		datacollection(n).Clue = "exposition"
		datacollection(n).Answer = "introduction of characters and setting"

		n += 1
		datacollection(n).Clue = "point of view"
		datacollection(n).Answer = "perspective a story is told from"

		n += 1
		datacollection(n).Clue = "narrator"
		datacollection(n).Answer = "the teller of a story"

		n += 1
		datacollection(n).Clue = "symbol"
		datacollection(n).Answer = "thing that stands for something else"

		n += 1
		datacollection(n).Clue = "imagery"
		datacollection(n).Answer = "language that appeals to the senses"

		n += 1
		datacollection(n).Clue = "mood"
		datacollection(n).Answer = "feeling a work creates in the reader"

		n += 1
		datacollection(n).Clue = "tone"
		datacollection(n).Answer = "author's attitude toward the subject"

		n += 1
		datacollection(n).Clue = "dialogue"
		datacollection(n).Answer = "conversation between characters"

		n += 1
		datacollection(n).Clue = "stanza"
		datacollection(n).Answer = "group of lines in a poem"

		n += 1
		datacollection(n).Clue = "rhyme"
		datacollection(n).Answer = "words with matching end sounds"

		n += 1
		datacollection(n).Clue = "oxymoron"
		datacollection(n).Answer = "pairing of contradictory words"

		n += 1
		datacollection(n).Clue = "allusion"
		datacollection(n).Answer = "reference to a well-known person or work"

		n += 1
		datacollection(n).Clue = "idiom"
		datacollection(n).Answer = "expression not meant literally"

		n += 1
		datacollection(n).Clue = "satire"
		datacollection(n).Answer = "humor that mocks or criticizes"

		n += 1
		datacollection(n).Clue = "sonnet"
		datacollection(n).Answer = "fourteen-line poem"

		n += 1
		datacollection(n).Clue = "haiku"
		datacollection(n).Answer = "three-line poem of 5, 7 and 5 syllables"

		n += 1
		datacollection(n).Clue = "limerick"
		datacollection(n).Answer = "humorous five-line poem"

		n += 1
		datacollection(n).Clue = "autobiography"
		datacollection(n).Answer = "story of one's own life"

		n += 1
		datacollection(n).Clue = "biography"
		datacollection(n).Answer = "life story written by another person"

		n += 1
		datacollection(n).Clue = "fable"
		datacollection(n).Answer = "short tale that teaches a moral"

		n += 1
		datacollection(n).Clue = "myth"
		datacollection(n).Answer = "traditional tale explaining nature"

		n += 1
		datacollection(n).Clue = "pun"
		datacollection(n).Answer = "humorous play on words"

		n += 1
		datacollection(n).Clue = "suspense"
		datacollection(n).Answer = "tension about what will happen"

		n += 1
		datacollection(n).Clue = "prose"
		datacollection(n).Answer = "ordinary written language, not verse"

		n += 1
		' This is the forty-second pair, at index 41, which fills the last item AcquireData creates.
		datacollection(n).Clue = "free verse"
		datacollection(n).Answer = "poetry without regular rhyme or meter"

		Return datacollection

	End Function

#End Region

End Module
