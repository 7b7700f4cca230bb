''' <summary>
''' Built-in country list. Each item pairs a country as the clue with its capital as the answer.
''' </summary>
Friend Module CountriesCapitals

#Region "Data acquisition"
	''' <summary>
	''' Builds all 45 country items and marks the first activeItems as active. Zero or less activates
	''' none, and 45 or more activates all. For example, 10 activates the first ten countries in
	''' LoadData order, France through Finland.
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
	''' Writes one country and capital pair into each item in turn, advancing n by one after each
	''' pair. The order here decides which countries are active.
	''' </summary>
	Private Function LoadData(ByVal datacollection As GameDataCollection) As GameDataCollection

		' An Integer starts at zero without an initializer, so France lands at index 0.
		Dim n As Integer

		datacollection(n).Clue = "France"
		datacollection(n).Answer = "Paris"

		n += 1
		datacollection(n).Clue = "Germany"
		datacollection(n).Answer = "Berlin"

		n += 1
		datacollection(n).Clue = "Italy"
		datacollection(n).Answer = "Rome"

		n += 1
		datacollection(n).Clue = "Spain"
		datacollection(n).Answer = "Madrid"

		n += 1
		datacollection(n).Clue = "Portugal"
		datacollection(n).Answer = "Lisbon"

		n += 1
		datacollection(n).Clue = "United Kingdom"
		datacollection(n).Answer = "London"

		n += 1
		datacollection(n).Clue = "Ireland"
		datacollection(n).Answer = "Dublin"

		n += 1
		datacollection(n).Clue = "Norway"
		datacollection(n).Answer = "Oslo"

		n += 1
		datacollection(n).Clue = "Sweden"
		datacollection(n).Answer = "Stockholm"

		n += 1
		datacollection(n).Clue = "Finland"
		datacollection(n).Answer = "Helsinki"

		n += 1
		datacollection(n).Clue = "Denmark"
		datacollection(n).Answer = "Copenhagen"

		n += 1
		datacollection(n).Clue = "Poland"
		datacollection(n).Answer = "Warsaw"

		n += 1
		datacollection(n).Clue = "Greece"
		datacollection(n).Answer = "Athens"

		n += 1
		datacollection(n).Clue = "Austria"
		datacollection(n).Answer = "Vienna"

		n += 1
		datacollection(n).Clue = "Russia"
		datacollection(n).Answer = "Moscow"

		n += 1
		datacollection(n).Clue = "Hungary"
		datacollection(n).Answer = "Budapest"

		n += 1
		datacollection(n).Clue = "Czech Republic"
		datacollection(n).Answer = "Prague"

		n += 1
		datacollection(n).Clue = "Belgium"
		datacollection(n).Answer = "Brussels"

		n += 1
		datacollection(n).Clue = "Canada"
		datacollection(n).Answer = "Ottawa"

		n += 1
		datacollection(n).Clue = "Mexico"
		datacollection(n).Answer = "Mexico City"

		n += 1
		datacollection(n).Clue = "Brazil"
		datacollection(n).Answer = "Brasília"

		n += 1
		datacollection(n).Clue = "Argentina"
		datacollection(n).Answer = "Buenos Aires"

		n += 1
		datacollection(n).Clue = "Peru"
		datacollection(n).Answer = "Lima"

		n += 1
		datacollection(n).Clue = "Chile"
		datacollection(n).Answer = "Santiago"

		n += 1
		datacollection(n).Clue = "Colombia"
		datacollection(n).Answer = "Bogotá"

		n += 1
		datacollection(n).Clue = "Cuba"
		datacollection(n).Answer = "Havana"

		n += 1
		datacollection(n).Clue = "Egypt"
		datacollection(n).Answer = "Cairo"

		n += 1
		datacollection(n).Clue = "Kenya"
		datacollection(n).Answer = "Nairobi"

		n += 1
		datacollection(n).Clue = "Nigeria"
		datacollection(n).Answer = "Abuja"

		n += 1
		datacollection(n).Clue = "Ghana"
		datacollection(n).Answer = "Accra"

		n += 1
		datacollection(n).Clue = "Morocco"
		datacollection(n).Answer = "Rabat"

		n += 1
		datacollection(n).Clue = "Ethiopia"
		datacollection(n).Answer = "Addis Ababa"

		n += 1
		datacollection(n).Clue = "China"
		datacollection(n).Answer = "Beijing"

		n += 1
		datacollection(n).Clue = "Japan"
		datacollection(n).Answer = "Tokyo"

		n += 1
		datacollection(n).Clue = "India"
		datacollection(n).Answer = "New Delhi"

		n += 1
		datacollection(n).Clue = "South Korea"
		datacollection(n).Answer = "Seoul"

		n += 1
		datacollection(n).Clue = "Thailand"
		datacollection(n).Answer = "Bangkok"

		n += 1
		datacollection(n).Clue = "Vietnam"
		datacollection(n).Answer = "Hanoi"

		n += 1
		datacollection(n).Clue = "Philippines"
		datacollection(n).Answer = "Manila"

		n += 1
		datacollection(n).Clue = "Turkey"
		datacollection(n).Answer = "Ankara"

		n += 1
		datacollection(n).Clue = "Iran"
		datacollection(n).Answer = "Tehran"

		n += 1
		datacollection(n).Clue = "Saudi Arabia"
		datacollection(n).Answer = "Riyadh"

		n += 1
		datacollection(n).Clue = "Australia"
		datacollection(n).Answer = "Canberra"

		n += 1
		datacollection(n).Clue = "New Zealand"
		datacollection(n).Answer = "Wellington"

		n += 1
		' This is the forty-fifth pair, at index 44, which fills the last item AcquireData creates.
		datacollection(n).Clue = "Pakistan"
		datacollection(n).Answer = "Islamabad"

		Return datacollection

	End Function

#End Region

End Module
