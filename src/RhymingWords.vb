''' <summary>
''' Builds a fixed set of 100 clue and answer word pairs, where each answer rhymes with its clue.
''' AcquireData creates a GameDataCollection of 100 GameDataItem entries and marks the first
''' activeItems of them Active. It then hands that collection to LoadData, which writes a clue word
''' and its answer into each position from 0 to 99 in a fixed order. The two steps must run in that
''' order, because LoadData only fills items that AcquireData has already added and creates none
''' itself. Which pairs are active therefore depends only on their position in the list, never on
''' the words.
''' </summary>
Friend Module RhymingWords
#Region "Data acquisition"
	''' <summary>
	''' Returns a new collection of exactly 100 items with Clue and Answer filled in. activeItems
	''' sets how many leading items are Active: 0 or less leaves none active, and 100 or more makes
	''' all active. A value of 10, for example, activates indices 0 to 9, which receive the pairs
	''' bat/cat through coat/boat.
	''' </summary>
	Public Function AcquireData(ByVal activeItems As Integer) As GameDataCollection

		Dim datacollection As New GameDataCollection
		Dim item As GameDataItem
		' The upper bound of 99 must match the last index LoadData writes. With fewer items, its
		' later assignments would refer to items that were never added. With more, the extra items
		' would keep whatever Clue and Answer a new GameDataItem starts with.
		For n As Integer = 0 To 99
			item = New GameDataItem
			' The Active flag is decided here, before any words are loaded, purely by position in
			' the loop.
			If n < activeItems Then
				item.Active = True
			End If
			datacollection.Add(item)
		Next

		' LoadData fills the existing items and returns the same collection it received, so this
		' reassignment leaves the reference unchanged.
		datacollection = LoadData(datacollection)

		Return datacollection

	End Function

	''' <summary>
	''' Writes Clue and Answer into indices 0 to 99 by hand, one pair per index, and leaves Active
	''' untouched. It expects a collection that already holds at least 100 items.
	''' </summary>
	Private Function LoadData(ByVal datacollection As GameDataCollection) As GameDataCollection

		' n is never assigned before use, so it starts at the Integer default of 0 and the first
		' pair goes to index 0.
		Dim n As Integer

		datacollection(n).Clue = "bat"
		datacollection(n).Answer = "cat"

		' Each later pair is preceded by n += 1, so pairs land on consecutive indices in the order
		' they appear. Inserting or removing a pair shifts every later pair to a new index and
		' changes which words the Active flags cover.
		n += 1
		datacollection(n).Clue = "see"
		datacollection(n).Answer = "me"

		n += 1
		datacollection(n).Clue = "tote"
		datacollection(n).Answer = "note"

		n += 1
		datacollection(n).Clue = "tree"
		datacollection(n).Answer = "three"
		n += 1
		datacollection(n).Clue = "gale"
		datacollection(n).Answer = "male"

		n += 1
		datacollection(n).Clue = "nap"
		datacollection(n).Answer = "cap"

		n += 1
		datacollection(n).Clue = "pen"
		datacollection(n).Answer = "men"

		n += 1
		datacollection(n).Clue = "claw"
		datacollection(n).Answer = "saw"

		n += 1
		datacollection(n).Clue = "thin"
		datacollection(n).Answer = "spin"

		n += 1
		datacollection(n).Clue = "coat"
		datacollection(n).Answer = "boat"

		n += 1
		datacollection(n).Clue = "proof"
		datacollection(n).Answer = "roof"

		n += 1
		datacollection(n).Clue = "spice"
		datacollection(n).Answer = "ice"

		n += 1
		datacollection(n).Clue = "about"
		datacollection(n).Answer = "out"

		n += 1
		datacollection(n).Clue = "fiddle"
		datacollection(n).Answer = "diddle"

		n += 1
		datacollection(n).Clue = "thorn"
		datacollection(n).Answer = "corn"

		n += 1
		' Answers need not be unique: "out" is also the answer at an earlier index, for the clue
		' "about".
		datacollection(n).Clue = "shout"
		datacollection(n).Answer = "out"

		n += 1
		datacollection(n).Clue = "mug"
		datacollection(n).Answer = "bug"

		n += 1
		datacollection(n).Clue = "tails"
		datacollection(n).Answer = "snails"

		n += 1
		datacollection(n).Clue = "money"
		datacollection(n).Answer = "honey"

		n += 1
		datacollection(n).Clue = "living"
		datacollection(n).Answer = "giving"

		n += 1
		datacollection(n).Clue = "ring"
		datacollection(n).Answer = "sing"

		n += 1
		datacollection(n).Clue = "dad"
		datacollection(n).Answer = "sad"

		n += 1
		datacollection(n).Clue = "stream"
		datacollection(n).Answer = "dream"

		n += 1
		datacollection(n).Clue = "back"
		datacollection(n).Answer = "track"

		n += 1
		datacollection(n).Clue = "tall"
		datacollection(n).Answer = "wall"

		n += 1
		datacollection(n).Clue = "cash"
		datacollection(n).Answer = "rash"

		n += 1
		datacollection(n).Clue = "spell"
		datacollection(n).Answer = "dwell"

		n += 1
		datacollection(n).Clue = "plate"
		datacollection(n).Answer = "mate"

		n += 1
		datacollection(n).Clue = "nine"
		datacollection(n).Answer = "mine"

		n += 1
		datacollection(n).Clue = "oil"
		datacollection(n).Answer = "boil"

		n += 1
		datacollection(n).Clue = "took"
		datacollection(n).Answer = "book"

		n += 1
		datacollection(n).Clue = "five"
		datacollection(n).Answer = "alive"

		n += 1
		datacollection(n).Clue = "peep"
		datacollection(n).Answer = "creep"

		n += 1
		datacollection(n).Clue = "noon"
		datacollection(n).Answer = "soon"

		n += 1
		datacollection(n).Clue = "shot"
		datacollection(n).Answer = "not"

		n += 1
		datacollection(n).Clue = "how"
		datacollection(n).Answer = "cow"

		n += 1
		datacollection(n).Clue = "jump"
		datacollection(n).Answer = "bump"

		n += 1
		datacollection(n).Clue = "nice"
		datacollection(n).Answer = "spice"

		n += 1
		datacollection(n).Clue = "tub"
		datacollection(n).Answer = "dub"

		n += 1
		datacollection(n).Clue = "knee"
		datacollection(n).Answer = "key"

		n += 1
		datacollection(n).Clue = "block"
		datacollection(n).Answer = "lock"

		n += 1
		datacollection(n).Clue = "hall"
		datacollection(n).Answer = "fall"

		n += 1
		datacollection(n).Clue = "sink"
		datacollection(n).Answer = "drink"

		n += 1
		datacollection(n).Clue = "mail"
		datacollection(n).Answer = "jail"

		n += 1
		datacollection(n).Clue = "ham"
		datacollection(n).Answer = "jam"

		n += 1
		datacollection(n).Clue = "wide"
		datacollection(n).Answer = "ride"

		n += 1
		datacollection(n).Clue = "sheep"
		datacollection(n).Answer = "steep"

		n += 1
		datacollection(n).Clue = "wife"
		datacollection(n).Answer = "life"

		n += 1
		datacollection(n).Clue = "swing"
		datacollection(n).Answer = "cling"

		n += 1
		datacollection(n).Clue = "stroke"
		datacollection(n).Answer = "joke"

		n += 1
		datacollection(n).Clue = "room"
		datacollection(n).Answer = "bloom"

		n += 1
		datacollection(n).Clue = "hen"
		datacollection(n).Answer = "ten"

		n += 1
		datacollection(n).Clue = "best"
		datacollection(n).Answer = "west"

		n += 1
		datacollection(n).Clue = "shoot"
		datacollection(n).Answer = "boot"

		n += 1
		datacollection(n).Clue = "fought"
		datacollection(n).Answer = "brought"

		n += 1
		datacollection(n).Clue = "throw"
		datacollection(n).Answer = "row"

		n += 1
		datacollection(n).Clue = "trunk"
		datacollection(n).Answer = "sunk"

		n += 1
		datacollection(n).Clue = "rattle"
		datacollection(n).Answer = "battle"

		n += 1
		datacollection(n).Clue = "well"
		datacollection(n).Answer = "shell"

		n += 1
		datacollection(n).Clue = "mellow"
		datacollection(n).Answer = "yellow"

		n += 1
		datacollection(n).Clue = "beat"
		datacollection(n).Answer = "eat"

		n += 1
		datacollection(n).Clue = "fad"
		datacollection(n).Answer = "glad"

		n += 1
		datacollection(n).Clue = "need"
		datacollection(n).Answer = "lead"

		n += 1
		datacollection(n).Clue = "train"
		datacollection(n).Answer = "brain"

		n += 1
		datacollection(n).Clue = "game"
		datacollection(n).Answer = "came"

		n += 1
		datacollection(n).Clue = "trick"
		datacollection(n).Answer = "kick"

		n += 1
		datacollection(n).Clue = "heel"
		datacollection(n).Answer = "wheel"

		n += 1
		datacollection(n).Clue = "light"
		datacollection(n).Answer = "bright"

		n += 1
		datacollection(n).Clue = "ink"
		datacollection(n).Answer = "blink"

		n += 1
		datacollection(n).Clue = "boo"
		datacollection(n).Answer = "zoo"

		n += 1
		datacollection(n).Clue = "mood"
		datacollection(n).Answer = "food"

		n += 1
		datacollection(n).Clue = "snow"
		datacollection(n).Answer = "blow"

		n += 1
		datacollection(n).Clue = "stick"
		datacollection(n).Answer = "quick"

		n += 1
		datacollection(n).Clue = "top"
		datacollection(n).Answer = "crop"

		n += 1
		datacollection(n).Clue = "would"
		datacollection(n).Answer = "could"

		n += 1
		datacollection(n).Clue = "crown"
		datacollection(n).Answer = "brown"

		n += 1
		datacollection(n).Clue = "away"
		datacollection(n).Answer = "may"

		n += 1
		datacollection(n).Clue = "mitten"
		datacollection(n).Answer = "kitten"

		n += 1
		datacollection(n).Clue = "twelve"
		datacollection(n).Answer = "delve"

		n += 1
		datacollection(n).Clue = "pioneer"
		datacollection(n).Answer = "engineer"

		n += 1
		datacollection(n).Clue = "risk"
		datacollection(n).Answer = "disk"

		n += 1
		datacollection(n).Clue = "blow"
		datacollection(n).Answer = "glow"

		n += 1
		datacollection(n).Clue = "head"
		datacollection(n).Answer = "dead"

		n += 1
		datacollection(n).Clue = "lake"
		datacollection(n).Answer = "cake"

		n += 1
		datacollection(n).Clue = "tan"
		datacollection(n).Answer = "ran"

		n += 1
		datacollection(n).Clue = "quest"
		datacollection(n).Answer = "best"

		n += 1
		' Clues may repeat as well: "away" is used as a clue earlier, paired with "may", and
		' appears as an answer further down.
		datacollection(n).Clue = "away"
		datacollection(n).Answer = "tray"

		n += 1
		datacollection(n).Clue = "smile"
		datacollection(n).Answer = "mile"

		n += 1
		datacollection(n).Clue = "pit"
		datacollection(n).Answer = "sit"

		n += 1
		datacollection(n).Clue = "good"
		datacollection(n).Answer = "wood"

		n += 1
		datacollection(n).Clue = "pool"
		datacollection(n).Answer = "cool"

		n += 1
		datacollection(n).Clue = "day"
		datacollection(n).Answer = "away"

		n += 1
		datacollection(n).Clue = "log"
		datacollection(n).Answer = "frog"

		n += 1
		datacollection(n).Clue = "more"
		datacollection(n).Answer = "bore"

		n += 1
		datacollection(n).Clue = "mouse"
		datacollection(n).Answer = "house"

		n += 1
		datacollection(n).Clue = "puck"
		datacollection(n).Answer = "duck"

		n += 1
		datacollection(n).Clue = "dandy"
		datacollection(n).Answer = "handy"

		n += 1
		datacollection(n).Clue = "fear"
		datacollection(n).Answer = "dear"

		n += 1
		datacollection(n).Clue = "glass"
		datacollection(n).Answer = "brass"
		
		n += 1
		' This is the 100th pair, at index 99, the last item AcquireData creates. Adding a pair
		' after it also requires raising that loop bound.
		datacollection(n).Clue = "meter"
		datacollection(n).Answer = "liter"

		Return datacollection

	End Function

#End Region

End Module
