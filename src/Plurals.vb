''' <summary>
''' Built-in plural list. Each item pairs a noun as the clue with its plural as the answer.
''' </summary>
Friend Module Plurals

#Region "Data acquisition"
	''' <summary>
	''' Builds all 45 noun items and marks the first activeItems as active. Zero or less activates
	''' none, and 45 or more activates all. For example, 10 activates the first ten nouns in
	''' LoadData order, "child" through "sheep".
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
	''' Writes one noun and plural pair into each item in turn, advancing n by one after each
	''' pair. The order here decides which nouns are active.
	''' </summary>
	Private Function LoadData(ByVal datacollection As GameDataCollection) As GameDataCollection

		' An Integer starts at zero without an initializer, so "child" lands at index 0.
		Dim n As Integer

		datacollection(n).Clue = "child"
		datacollection(n).Answer = "children"

		n += 1
		datacollection(n).Clue = "man"
		datacollection(n).Answer = "men"

		n += 1
		datacollection(n).Clue = "woman"
		datacollection(n).Answer = "women"

		n += 1
		datacollection(n).Clue = "mouse"
		datacollection(n).Answer = "mice"

		n += 1
		datacollection(n).Clue = "goose"
		datacollection(n).Answer = "geese"

		n += 1
		datacollection(n).Clue = "tooth"
		datacollection(n).Answer = "teeth"

		n += 1
		datacollection(n).Clue = "foot"
		datacollection(n).Answer = "feet"

		n += 1
		datacollection(n).Clue = "ox"
		datacollection(n).Answer = "oxen"

		n += 1
		datacollection(n).Clue = "person"
		datacollection(n).Answer = "people"

		n += 1
		datacollection(n).Clue = "sheep"
		datacollection(n).Answer = "sheep"

		n += 1
		datacollection(n).Clue = "deer"
		datacollection(n).Answer = "deer"

		n += 1
		datacollection(n).Clue = "box"
		datacollection(n).Answer = "boxes"

		n += 1
		datacollection(n).Clue = "bus"
		datacollection(n).Answer = "buses"

		n += 1
		datacollection(n).Clue = "dish"
		datacollection(n).Answer = "dishes"

		n += 1
		datacollection(n).Clue = "church"
		datacollection(n).Answer = "churches"

		n += 1
		datacollection(n).Clue = "fox"
		datacollection(n).Answer = "foxes"

		n += 1
		datacollection(n).Clue = "glass"
		datacollection(n).Answer = "glasses"

		n += 1
		datacollection(n).Clue = "baby"
		datacollection(n).Answer = "babies"

		n += 1
		datacollection(n).Clue = "city"
		datacollection(n).Answer = "cities"

		n += 1
		datacollection(n).Clue = "lady"
		datacollection(n).Answer = "ladies"

		n += 1
		datacollection(n).Clue = "party"
		datacollection(n).Answer = "parties"

		n += 1
		datacollection(n).Clue = "story"
		datacollection(n).Answer = "stories"

		n += 1
		datacollection(n).Clue = "puppy"
		datacollection(n).Answer = "puppies"

		n += 1
		datacollection(n).Clue = "key"
		datacollection(n).Answer = "keys"

		n += 1
		datacollection(n).Clue = "boy"
		datacollection(n).Answer = "boys"

		n += 1
		datacollection(n).Clue = "toy"
		datacollection(n).Answer = "toys"

		n += 1
		datacollection(n).Clue = "leaf"
		datacollection(n).Answer = "leaves"

		n += 1
		datacollection(n).Clue = "knife"
		datacollection(n).Answer = "knives"

		n += 1
		datacollection(n).Clue = "wife"
		datacollection(n).Answer = "wives"

		n += 1
		datacollection(n).Clue = "wolf"
		datacollection(n).Answer = "wolves"

		n += 1
		datacollection(n).Clue = "half"
		datacollection(n).Answer = "halves"

		n += 1
		datacollection(n).Clue = "life"
		datacollection(n).Answer = "lives"

		n += 1
		datacollection(n).Clue = "shelf"
		datacollection(n).Answer = "shelves"

		n += 1
		datacollection(n).Clue = "loaf"
		datacollection(n).Answer = "loaves"

		n += 1
		datacollection(n).Clue = "potato"
		datacollection(n).Answer = "potatoes"

		n += 1
		datacollection(n).Clue = "tomato"
		datacollection(n).Answer = "tomatoes"

		n += 1
		datacollection(n).Clue = "hero"
		datacollection(n).Answer = "heroes"

		n += 1
		datacollection(n).Clue = "piano"
		datacollection(n).Answer = "pianos"

		n += 1
		datacollection(n).Clue = "photo"
		datacollection(n).Answer = "photos"

		n += 1
		datacollection(n).Clue = "cactus"
		datacollection(n).Answer = "cacti"

		n += 1
		datacollection(n).Clue = "fungus"
		datacollection(n).Answer = "fungi"

		n += 1
		datacollection(n).Clue = "crisis"
		datacollection(n).Answer = "crises"

		n += 1
		datacollection(n).Clue = "roof"
		datacollection(n).Answer = "roofs"

		n += 1
		datacollection(n).Clue = "chief"
		datacollection(n).Answer = "chiefs"

		n += 1
		' This is the forty-fifth pair, at index 44, which fills the last item AcquireData creates.
		datacollection(n).Clue = "book"
		datacollection(n).Answer = "books"

		Return datacollection

	End Function

#End Region

End Module
