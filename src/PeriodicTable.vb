''' <summary>
''' Built-in element list. Each item pairs an element's name as the clue with its chemical symbol
''' as the answer.
''' </summary>
Friend Module PeriodicTable

#Region "Data acquisition"
	''' <summary>
	''' Builds all 40 element items and marks the first activeItems as active. Zero or less activates
	''' none, and 40 or more activates all. For example, 10 activates the first ten elements in
	''' LoadData order, Hydrogen through Neon.
	''' </summary>
	Public Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

		Dim datacollection As New GameDataCollection
		Dim item As GameDataItem
		' This upper bound must match the 40 pairs LoadData writes (indices 0 to 39), because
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
	''' Writes one element and symbol pair into each item in turn, advancing n by one after each
	''' pair. The order here decides which elements are active.
	''' </summary>
	Private Function LoadData(ByVal datacollection As GameDataCollection) As GameDataCollection

		' An Integer starts at zero without an initializer, so Hydrogen lands at index 0.
		Dim n As Integer

		datacollection(n).Clue = "Hydrogen"
		datacollection(n).Answer = "H"

		n += 1
		datacollection(n).Clue = "Helium"
		datacollection(n).Answer = "He"

		n += 1
		datacollection(n).Clue = "Lithium"
		datacollection(n).Answer = "Li"

		n += 1
		datacollection(n).Clue = "Beryllium"
		datacollection(n).Answer = "Be"

		n += 1
		datacollection(n).Clue = "Boron"
		datacollection(n).Answer = "B"

		n += 1
		datacollection(n).Clue = "Carbon"
		datacollection(n).Answer = "C"

		n += 1
		datacollection(n).Clue = "Nitrogen"
		datacollection(n).Answer = "N"

		n += 1
		datacollection(n).Clue = "Oxygen"
		datacollection(n).Answer = "O"

		n += 1
		datacollection(n).Clue = "Fluorine"
		datacollection(n).Answer = "F"

		n += 1
		datacollection(n).Clue = "Neon"
		datacollection(n).Answer = "Ne"

		n += 1
		datacollection(n).Clue = "Sodium"
		datacollection(n).Answer = "Na"

		n += 1
		datacollection(n).Clue = "Magnesium"
		datacollection(n).Answer = "Mg"

		n += 1
		datacollection(n).Clue = "Aluminum"
		datacollection(n).Answer = "Al"

		n += 1
		datacollection(n).Clue = "Silicon"
		datacollection(n).Answer = "Si"

		n += 1
		datacollection(n).Clue = "Phosphorus"
		datacollection(n).Answer = "P"

		n += 1
		datacollection(n).Clue = "Sulfur"
		datacollection(n).Answer = "S"

		n += 1
		datacollection(n).Clue = "Chlorine"
		datacollection(n).Answer = "Cl"

		n += 1
		datacollection(n).Clue = "Argon"
		datacollection(n).Answer = "Ar"

		n += 1
		datacollection(n).Clue = "Potassium"
		datacollection(n).Answer = "K"

		n += 1
		datacollection(n).Clue = "Calcium"
		datacollection(n).Answer = "Ca"

		n += 1
		datacollection(n).Clue = "Scandium"
		datacollection(n).Answer = "Sc"

		n += 1
		datacollection(n).Clue = "Titanium"
		datacollection(n).Answer = "Ti"

		n += 1
		datacollection(n).Clue = "Vanadium"
		datacollection(n).Answer = "V"

		n += 1
		datacollection(n).Clue = "Chromium"
		datacollection(n).Answer = "Cr"

		n += 1
		datacollection(n).Clue = "Manganese"
		datacollection(n).Answer = "Mn"

		n += 1
		datacollection(n).Clue = "Iron"
		datacollection(n).Answer = "Fe"

		n += 1
		datacollection(n).Clue = "Cobalt"
		datacollection(n).Answer = "Co"

		n += 1
		datacollection(n).Clue = "Nickel"
		datacollection(n).Answer = "Ni"

		n += 1
		datacollection(n).Clue = "Copper"
		datacollection(n).Answer = "Cu"

		n += 1
		datacollection(n).Clue = "Zinc"
		datacollection(n).Answer = "Zn"

		n += 1
		datacollection(n).Clue = "Krypton"
		datacollection(n).Answer = "Kr"

		n += 1
		datacollection(n).Clue = "Silver"
		datacollection(n).Answer = "Ag"

		n += 1
		datacollection(n).Clue = "Tin"
		datacollection(n).Answer = "Sn"

		n += 1
		datacollection(n).Clue = "Iodine"
		datacollection(n).Answer = "I"

		n += 1
		datacollection(n).Clue = "Xenon"
		datacollection(n).Answer = "Xe"

		n += 1
		datacollection(n).Clue = "Platinum"
		datacollection(n).Answer = "Pt"

		n += 1
		datacollection(n).Clue = "Gold"
		datacollection(n).Answer = "Au"

		n += 1
		datacollection(n).Clue = "Mercury"
		datacollection(n).Answer = "Hg"

		n += 1
		datacollection(n).Clue = "Lead"
		datacollection(n).Answer = "Pb"

		n += 1
		' This is the fortieth pair, at index 39, which fills the last item AcquireData creates.
		datacollection(n).Clue = "Uranium"
		datacollection(n).Answer = "U"

		Return datacollection

	End Function

#End Region

End Module
