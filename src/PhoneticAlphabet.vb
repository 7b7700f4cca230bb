''' <summary>
''' Built-in phonetic alphabet list. Each item pairs a letter as the clue with its NATO phonetic
''' alphabet code word as the answer.
''' </summary>
Friend Module PhoneticAlphabet

#Region "Data acquisition"
	''' <summary>
	''' Builds all 26 letter items and marks the first activeItems as active. Zero or less activates
	''' none, and 26 or more activates all. For example, 10 activates the first ten letters in
	''' LoadData order, A through J.
	''' </summary>
	Public Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

		Dim datacollection As New GameDataCollection
		Dim item As GameDataItem
		' This upper bound must match the 26 pairs LoadData writes (indices 0 to 25), because
		' LoadData only writes into items created here.
		For n As Integer = 0 To 25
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
	''' Writes one letter and code word pair into each item in turn, advancing n by one after each
	''' pair. The order here decides which letters are active.
	''' </summary>
	Private Function LoadData(ByVal datacollection As GameDataCollection) As GameDataCollection

		' An Integer starts at zero without an initializer, so A lands at index 0.
		Dim n As Integer

		datacollection(n).Clue = "A"
		datacollection(n).Answer = "Alfa"

		n += 1
		datacollection(n).Clue = "B"
		datacollection(n).Answer = "Bravo"

		n += 1
		datacollection(n).Clue = "C"
		datacollection(n).Answer = "Charlie"

		n += 1
		datacollection(n).Clue = "D"
		datacollection(n).Answer = "Delta"

		n += 1
		datacollection(n).Clue = "E"
		datacollection(n).Answer = "Echo"

		n += 1
		datacollection(n).Clue = "F"
		datacollection(n).Answer = "Foxtrot"

		n += 1
		datacollection(n).Clue = "G"
		datacollection(n).Answer = "Golf"

		n += 1
		datacollection(n).Clue = "H"
		datacollection(n).Answer = "Hotel"

		n += 1
		datacollection(n).Clue = "I"
		datacollection(n).Answer = "India"

		n += 1
		datacollection(n).Clue = "J"
		datacollection(n).Answer = "Juliett"

		n += 1
		datacollection(n).Clue = "K"
		datacollection(n).Answer = "Kilo"

		n += 1
		datacollection(n).Clue = "L"
		datacollection(n).Answer = "Lima"

		n += 1
		datacollection(n).Clue = "M"
		datacollection(n).Answer = "Mike"

		n += 1
		datacollection(n).Clue = "N"
		datacollection(n).Answer = "November"

		n += 1
		datacollection(n).Clue = "O"
		datacollection(n).Answer = "Oscar"

		n += 1
		datacollection(n).Clue = "P"
		datacollection(n).Answer = "Papa"

		n += 1
		datacollection(n).Clue = "Q"
		datacollection(n).Answer = "Quebec"

		n += 1
		datacollection(n).Clue = "R"
		datacollection(n).Answer = "Romeo"

		n += 1
		datacollection(n).Clue = "S"
		datacollection(n).Answer = "Sierra"

		n += 1
		datacollection(n).Clue = "T"
		datacollection(n).Answer = "Tango"

		n += 1
		datacollection(n).Clue = "U"
		datacollection(n).Answer = "Uniform"

		n += 1
		datacollection(n).Clue = "V"
		datacollection(n).Answer = "Victor"

		n += 1
		datacollection(n).Clue = "W"
		datacollection(n).Answer = "Whiskey"

		n += 1
		datacollection(n).Clue = "X"
		datacollection(n).Answer = "X-ray"

		n += 1
		datacollection(n).Clue = "Y"
		datacollection(n).Answer = "Yankee"

		n += 1
		' This is the twenty-sixth pair, at index 25, which fills the last item AcquireData creates.
		datacollection(n).Clue = "Z"
		datacollection(n).Answer = "Zulu"

		Return datacollection

	End Function

#End Region

End Module
