''' <summary>
''' Built-in French list. Each item pairs a French word as the clue with its English meaning as
''' the answer.
''' </summary>
Friend Module French

#Region "Data acquisition"
	''' <summary>
	''' Builds all 45 French word items and marks the first activeItems as active. Zero or less activates
	''' none, and 45 or more activates all. For example, 10 activates the first ten words in
	''' LoadData order, "bonjour" through "pomme".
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
	''' Writes one French word and English meaning pair into each item in turn, advancing n by one after each
	''' pair. The order here decides which words are active.
	''' </summary>
	Private Function LoadData(ByVal datacollection As GameDataCollection) As GameDataCollection

		' An Integer starts at zero without an initializer, so "bonjour" lands at index 0.
		Dim n As Integer

		datacollection(n).Clue = "bonjour"
		datacollection(n).Answer = "hello"

		n += 1
		datacollection(n).Clue = "merci"
		datacollection(n).Answer = "thank you"

		n += 1
		datacollection(n).Clue = "oui"
		datacollection(n).Answer = "yes"

		n += 1
		datacollection(n).Clue = "non"
		datacollection(n).Answer = "no"

		n += 1
		datacollection(n).Clue = "chat"
		datacollection(n).Answer = "cat"

		n += 1
		datacollection(n).Clue = "chien"
		datacollection(n).Answer = "dog"

		n += 1
		datacollection(n).Clue = "maison"
		datacollection(n).Answer = "house"

		n += 1
		datacollection(n).Clue = "livre"
		datacollection(n).Answer = "book"

		n += 1
		datacollection(n).Clue = "école"
		datacollection(n).Answer = "school"

		n += 1
		datacollection(n).Clue = "pomme"
		datacollection(n).Answer = "apple"

		n += 1
		datacollection(n).Clue = "eau"
		datacollection(n).Answer = "water"

		n += 1
		datacollection(n).Clue = "pain"
		datacollection(n).Answer = "bread"

		n += 1
		datacollection(n).Clue = "lait"
		datacollection(n).Answer = "milk"

		n += 1
		datacollection(n).Clue = "fromage"
		datacollection(n).Answer = "cheese"

		n += 1
		datacollection(n).Clue = "rouge"
		datacollection(n).Answer = "red"

		n += 1
		datacollection(n).Clue = "bleu"
		datacollection(n).Answer = "blue"

		n += 1
		datacollection(n).Clue = "vert"
		datacollection(n).Answer = "green"

		n += 1
		datacollection(n).Clue = "jaune"
		datacollection(n).Answer = "yellow"

		n += 1
		datacollection(n).Clue = "noir"
		datacollection(n).Answer = "black"

		n += 1
		datacollection(n).Clue = "blanc"
		datacollection(n).Answer = "white"

		n += 1
		datacollection(n).Clue = "un"
		datacollection(n).Answer = "one"

		n += 1
		datacollection(n).Clue = "deux"
		datacollection(n).Answer = "two"

		n += 1
		datacollection(n).Clue = "trois"
		datacollection(n).Answer = "three"

		n += 1
		datacollection(n).Clue = "quatre"
		datacollection(n).Answer = "four"

		n += 1
		datacollection(n).Clue = "cinq"
		datacollection(n).Answer = "five"

		n += 1
		datacollection(n).Clue = "mère"
		datacollection(n).Answer = "mother"

		n += 1
		datacollection(n).Clue = "père"
		datacollection(n).Answer = "father"

		n += 1
		datacollection(n).Clue = "frère"
		datacollection(n).Answer = "brother"

		n += 1
		datacollection(n).Clue = "sœur"
		datacollection(n).Answer = "sister"

		n += 1
		datacollection(n).Clue = "jour"
		datacollection(n).Answer = "day"

		n += 1
		datacollection(n).Clue = "nuit"
		datacollection(n).Answer = "night"

		n += 1
		datacollection(n).Clue = "soleil"
		datacollection(n).Answer = "sun"

		n += 1
		datacollection(n).Clue = "lune"
		datacollection(n).Answer = "moon"

		n += 1
		datacollection(n).Clue = "arbre"
		datacollection(n).Answer = "tree"

		n += 1
		datacollection(n).Clue = "fleur"
		datacollection(n).Answer = "flower"

		n += 1
		datacollection(n).Clue = "voiture"
		datacollection(n).Answer = "car"

		n += 1
		datacollection(n).Clue = "ami"
		datacollection(n).Answer = "friend"

		n += 1
		datacollection(n).Clue = "main"
		datacollection(n).Answer = "hand"

		n += 1
		datacollection(n).Clue = "tête"
		datacollection(n).Answer = "head"

		n += 1
		datacollection(n).Clue = "porte"
		datacollection(n).Answer = "door"

		n += 1
		datacollection(n).Clue = "fenêtre"
		datacollection(n).Answer = "window"

		n += 1
		datacollection(n).Clue = "garçon"
		datacollection(n).Answer = "boy"

		n += 1
		datacollection(n).Clue = "fille"
		datacollection(n).Answer = "girl"

		n += 1
		datacollection(n).Clue = "homme"
		datacollection(n).Answer = "man"

		n += 1
		' This is the forty-fifth pair, at index 44, which fills the last item AcquireData creates.
		datacollection(n).Clue = "femme"
		datacollection(n).Answer = "woman"

		Return datacollection

	End Function

#End Region

End Module
