''' <summary>
''' Builds a fixed set of 50 clue and answer pairs, each a state name and its capital city.
''' AcquireData creates a GameDataCollection of 50 GameDataItem entries and marks the first
''' activeItems as Active. It then passes the collection to LoadData, which writes a state as Clue
''' and its capital as Answer into indices 0 to 49. LoadData relies on those items already existing,
''' so AcquireData must add them first. Activation goes by list position, so the states listed first
''' are the ones made active.
''' </summary>
Friend Module StatesCapitals

#Region "Data acquisition"
	''' <summary>
	''' Returns a new collection of exactly 50 items. For example, activeItems = 3 activates indices
	''' 0 to 2, whose clues are Alabama, Nevada and Colorado. A value of 0 or less activates none,
	''' and 50 or more activates all.
	''' </summary>
	Public Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

		Dim datacollection As New GameDataCollection
		Dim item As GameDataItem
		' The bound 49 matches the 50 pairs LoadData writes, at indices 0 to 49. Changing one
		' without the other either leaves items unfilled or writes to items that were never added.
		For n As Integer = 0 To 49
			item = New GameDataItem
			If n < activeItems Then
				item.Active = True
			End If
			datacollection.Add(item)
		Next

		datacollection = LoadData(datacollection)

		Return datacollection

	End Function

	''' <summary>
	''' Fills Clue and Answer by position without touching Active. n starts at the Integer default
	''' of 0 and rises by one before each later pair.
	''' </summary>
	Private Function LoadData(ByVal datacollection As GameDataCollection) As GameDataCollection

		Dim n As Integer

		datacollection(n).Clue = "Alabama"
		datacollection(n).Answer = "Montgomery"

		n += 1
		' Several clues, this one included, end with a trailing space that is stored as written.
		' Any exact comparison or display of these clues sees that space, while other clues have
		' none.
		datacollection(n).Clue = "Nevada "
		datacollection(n).Answer = "Carson City"

		n += 1
		datacollection(n).Clue = "Colorado"
		datacollection(n).Answer = "Denver"

		n += 1
		datacollection(n).Clue = "North Carolina "
		datacollection(n).Answer = "Raleigh"

		n += 1
		datacollection(n).Clue = "Hawaii"
		datacollection(n).Answer = "Honolulu"

		n += 1
		datacollection(n).Clue = "Pennsylvania "
		datacollection(n).Answer = "Harrisburg"

		n += 1
		datacollection(n).Clue = "Kansas"
		datacollection(n).Answer = "Topeka"

		n += 1
		datacollection(n).Clue = "Texas "
		datacollection(n).Answer = "Austin"

		n += 1
		datacollection(n).Clue = "Massachusetts"
		datacollection(n).Answer = "Boston"

		n += 1
		datacollection(n).Clue = "West Virginia "
		datacollection(n).Answer = "Charleston"

		n += 1
		datacollection(n).Clue = "Montana "
		datacollection(n).Answer = "Helena"

		n += 1
		datacollection(n).Clue = "Arkansas"
		datacollection(n).Answer = "Little Rock"

		n += 1
		datacollection(n).Clue = "New Mexico "
		datacollection(n).Answer = "Santa Fe"

		n += 1
		datacollection(n).Clue = "Florida"
		datacollection(n).Answer = "Tallahassee"

		n += 1
		datacollection(n).Clue = "Oklahoma "
		datacollection(n).Answer = "Oklahoma City"

		n += 1
		datacollection(n).Clue = "Indiana"
		datacollection(n).Answer = "Indianapolis"

		n += 1
		datacollection(n).Clue = "South Dakota "
		datacollection(n).Answer = "Pierre"

		n += 1
		datacollection(n).Clue = "Maine"
		datacollection(n).Answer = "Augusta"

		n += 1
		datacollection(n).Clue = "Virginia "
		datacollection(n).Answer = "Richmond"

		n += 1
		datacollection(n).Clue = "Mississippi"
		datacollection(n).Answer = "Jackson"

		n += 1
		datacollection(n).Clue = "Alaska"
		datacollection(n).Answer = "Juneau"

		n += 1
		datacollection(n).Clue = "New Hampshire "
		datacollection(n).Answer = "Concord"

		n += 1
		datacollection(n).Clue = "Connecticut"
		datacollection(n).Answer = "Hartford"

		n += 1
		datacollection(n).Clue = "North Dakota "
		datacollection(n).Answer = "Bismarck"

		n += 1
		datacollection(n).Clue = "Idaho"
		datacollection(n).Answer = "Boise"

		n += 1
		datacollection(n).Clue = "Rhode Island "
		datacollection(n).Answer = "Providence"

		n += 1
		datacollection(n).Clue = "Kentucky"
		datacollection(n).Answer = "Frankfort"

		n += 1
		datacollection(n).Clue = "Utah "
		datacollection(n).Answer = "Salt Lake City"

		n += 1
		datacollection(n).Clue = "Michigan"
		datacollection(n).Answer = "Lansing"

		n += 1
		datacollection(n).Clue = "Wisconsin "
		datacollection(n).Answer = "Madison"

		n += 1
		datacollection(n).Clue = "Nebraska "
		datacollection(n).Answer = "Lincoln"

		n += 1
		datacollection(n).Clue = "California"
		datacollection(n).Answer = "Sacramento"

		n += 1
		datacollection(n).Clue = "New York "
		datacollection(n).Answer = "Albany"

		n += 1
		datacollection(n).Clue = "Georgia"
		datacollection(n).Answer = "Atlanta"

		n += 1
		datacollection(n).Clue = "Oregon "
		datacollection(n).Answer = "Salem"

		n += 1
		datacollection(n).Clue = "Iowa"
		datacollection(n).Answer = "Des Moines"

		n += 1
		datacollection(n).Clue = "Tennessee "
		datacollection(n).Answer = "Nashville"

		n += 1
		datacollection(n).Clue = "Maryland"
		datacollection(n).Answer = "Annapolis"

		n += 1
		datacollection(n).Clue = "Washington "
		datacollection(n).Answer = "Olympia"

		n += 1
		datacollection(n).Clue = "Missouri "
		datacollection(n).Answer = "Jefferson City"

		n += 1
		datacollection(n).Clue = "Arizona"
		datacollection(n).Answer = "Phoenix"

		n += 1
		datacollection(n).Clue = "New Jersey "
		datacollection(n).Answer = "Trenton"

		n += 1
		datacollection(n).Clue = "Delaware"
		datacollection(n).Answer = "Dover"

		n += 1
		datacollection(n).Clue = "Ohio "
		datacollection(n).Answer = "Columbus"

		n += 1
		datacollection(n).Clue = "Illinois"
		datacollection(n).Answer = "Springfield"

		n += 1
		datacollection(n).Clue = "South Carolina "
		datacollection(n).Answer = "Columbia"

		n += 1
		datacollection(n).Clue = "Louisiana"
		datacollection(n).Answer = "Baton Rouge"

		n += 1
		datacollection(n).Clue = "Vermont "
		datacollection(n).Answer = "Montpelier"

		n += 1
		datacollection(n).Clue = "Minnesota"
		datacollection(n).Answer = "Saint Paul"

		n += 1
		' Wyoming is the 50th pair, at index 49, the last item AcquireData creates.
		datacollection(n).Clue = "Wyoming"
		datacollection(n).Answer = "Cheyenne"

		' Returns the same collection that was passed in, now with each of its first 50 items
		' filled.
		Return datacollection

	End Function

#End Region

End Module
