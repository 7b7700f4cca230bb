Imports System.ComponentModel
Imports System.Globalization
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.RalraBex.Enumerations

''' <summary>
''' Telling time bingo game. Each item is a time: the clue and the answer are its text, such as
''' "3:15" (or "3:15 PM" with ShowAmPm), and its Tag is the clock that cards draw in place of
''' the answer, "&lt;clock&gt;hour|minutes|style|timestyle&lt;/clock&gt;" as read by
''' CardTableCell.DrawClock: the hour 0 to 23, the minutes, the face (1 standard, 2 minimal,
''' 4 Roman, 8 no numbers) and 1 to show AM or PM on the face, 0 not to.
''' </summary>
Public Class TellingTimeGame
    Inherits Game

#Region "Private Members"

    Private _numberOfQuestions As Integer = 50
    Private _clockStyle As ClockStyleEnumeration = ClockStyleEnumeration.Standard
    Private _showAmPm As Boolean
    Private _rangeHigh As Integer = 12
    Private _rangeLow As Integer = 1
    Private _minuteInterval As Integer = 5

#End Region

#Region "Public Properties"

    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 10, 100)> _
    Public Property NumberOfQuestions() As Integer
        Get
            Return _numberOfQuestions
        End Get
        Set(ByVal value As Integer)
            _numberOfQuestions = value
        End Set
    End Property

    <Browsable(True), PropertyValueDisplayedAs("Standard", "Minimal", "Roman", "No Numbers")> _
    Public Property ClockStyle() As ClockStyleEnumeration
        Get
            Return _clockStyle
        End Get
        Set(ByVal value As ClockStyleEnumeration)
            _clockStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Shows AM or PM on the clocks and in the times. Without it, hours 13 to 23 read as 1 to
    ''' 11, so 3:15 and 15:15 are the same time.
    ''' </summary>
    <Browsable(True), PropertyValueDisplayedAs("", "")> _
    Public Property ShowAmPm() As Boolean
        Get
            Return _showAmPm
        End Get
        Set(ByVal value As Boolean)
            _showAmPm = value
        End Set
    End Property

    ''' <summary>
    ''' The hours are counted 0 to 23 from midnight.
    ''' </summary>
    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 23)> _
    Public Property RangeHigh() As Integer
        Get
            Return _rangeHigh
        End Get
        Set(ByVal value As Integer)
            _rangeHigh = value
        End Set
    End Property

    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 23)> _
    Public Property RangeLow() As Integer
        Get
            Return _rangeLow
        End Get
        Set(ByVal value As Integer)
            _rangeLow = value
        End Set
    End Property

    ''' <summary>
    ''' The minutes are multiples of this: 5 gives 0, 5, 10 ... 55, and 60 gives whole hours.
    ''' </summary>
    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 60)> _
    Public Property MinuteInterval() As Integer
        Get
            Return _minuteInterval
        End Get
        Set(ByVal value As Integer)
            _minuteInterval = value
        End Set
    End Property

#End Region

#Region "Methods"

    Public Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim categoryEnum As PropertyEnumerator = Nothing
        Dim propertyEnum As PropertyEnumerator = Nothing

        categoryEnum = propGrid.AppendRootCategory(1, "Telling Time Options")
        categoryEnum.Property.Tag = PropertyTagEnumeration.Category

        propertyEnum = propGrid.AppendProperty(categoryEnum, 4, "Number of Items", Me, "NumberOfQuestions", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Sets the number of generated items for the data set. Range 10 to 100."

        propertyEnum = propGrid.AppendProperty(categoryEnum, 3, "Clock Style", Me, "ClockStyle", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        propertyEnum.Property.Value.Look = New PropertyRadioButtonLook
        propertyEnum.Property.HeightMultiplier = propertyEnum.Property.Value.GetDisplayedValues.Length
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Sets the face of the clocks drawn on the cards."

        propertyEnum = propGrid.AppendProperty(categoryEnum, 2, "Show AM/PM", Me, "ShowAmPm", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propertyEnum.Property.Value.Look = New PropertyCheckboxLook
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Determines whether the times and the clocks show AM or PM."

        propertyEnum = propGrid.AppendProperty(categoryEnum, 1, "Hour Range High", Me, "RangeHigh", "")
        propertyEnum.Property.Comment = "Sets the latest hour, counted from midnight. Valid values: 0 to 23"
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate

        propertyEnum = propGrid.AppendProperty(categoryEnum, 1, "Hour Range Low", Me, "RangeLow", "")
        propertyEnum.Property.Comment = "Sets the earliest hour, counted from midnight. Valid values: 0 to 23"
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate

        propertyEnum = propGrid.AppendProperty(categoryEnum, 4, "Minute Interval", Me, "MinuteInterval", "")
        propertyEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propertyEnum.Property.Tag = PropertyTagEnumeration.Generate
        propertyEnum.Property.Comment = "Sets the step of the minutes: 5 gives times such as 3:05 and 3:10. Valid values: 1 to 60"
    End Sub

    Public Sub New()
        MyBase.New()
        Me.HasOptions = True
        Me.OptionsFileName = "tellingtime"
    End Sub

    ''' <summary>
    ''' Generates NumberOfQuestions items; the first activeItems of them are active.
    ''' </summary>
    Public Overrides Function AcquireData(ByVal activeItems As Integer) As GameDataCollection
        Dim times As List(Of Integer()) = Me.GenerateData(Me.NumberOfQuestions)
        Dim gameData As New GameDataCollection
        Dim faceStyle As Integer = 1 << CInt(Me.ClockStyle)
        For i As Integer = 0 To times.Count - 1
            Dim item As New GameDataItem
            If i < activeItems Then item.Active = True
            item.Answer = Me.GetTimeText(times(i)(0), times(i)(1))
            item.Clue = item.Answer
            item.Tag = "<clock>" & times(i)(0).ToString(CultureInfo.InvariantCulture) & "|" & _
                times(i)(1).ToString(CultureInfo.InvariantCulture) & "|" & _
                faceStyle.ToString(CultureInfo.InvariantCulture) & "|" & If(Me.ShowAmPm, "1", "0") & "</clock>"
            gameData.Add(item)
        Next
        Return gameData
    End Function

    ''' <summary>
    ''' The time as text: 15 and 5 give "3:05", or "3:05 PM" with ShowAmPm; 0 gives 12.
    ''' </summary>
    Private Function GetTimeText(ByVal hour As Integer, ByVal minutes As Integer) As String
        Dim dialHour As Integer = hour Mod 12
        If dialHour = 0 Then dialHour = 12
        Dim text As String = dialHour.ToString(CultureInfo.CurrentCulture) & ":" & minutes.ToString("00", CultureInfo.CurrentCulture)
        If Me.ShowAmPm Then text &= If(hour < 12, " AM", " PM")
        Return text
    End Function

    ''' <summary>
    ''' Draws numberOfItems times {hour, minutes}, the hour in the range and the minutes a
    ''' multiple of MinuteInterval. A time is redrawn up to 1000 times while its text repeats an
    ''' earlier one; a repeat left after that is kept and sets HasDuplicates.
    ''' </summary>
    Private Function GenerateData(ByVal numberOfItems As Integer) As List(Of Integer())
        Dim times As New List(Of Integer())
        Dim texts As New List(Of String)
        Dim high As Long = Me.RangeHigh
        Dim low As Long = Math.NumberSet.CheckMinValue(Me.RangeLow, high)
        Dim interval As Integer = System.Math.Max(Me.MinuteInterval, 1)
        Dim steps As Integer = 59 \ interval + 1
        Dim duplicates As Integer

        For i As Integer = 0 To numberOfItems - 1
            Dim time As Integer() = Nothing
            Dim text As String = String.Empty
            For attempt As Integer = 0 To 1000
                time = New Integer() {CInt(Math.Utilities.GetRandomLong(low, high, DistributionEnumeration.Normal, Nothing)), _
                    interval * Math.Utilities.GetRandomInteger(0, steps)}
                text = Me.GetTimeText(time(0), time(1))
                If Not texts.Contains(text) Then Exit For
                If attempt = 1000 Then duplicates += 1
            Next
            times.Add(time)
            texts.Add(text)
        Next

        Me.HasDuplicates = duplicates > 0
        Return times
    End Function

    ''' <summary>
    ''' Writes the options inside a TellingTimeOptions element, which ReadProperties looks up.
    ''' </summary>
    Public Overrides Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer IsNot Nothing Then
            writer.WriteStartElement("TellingTimeOptions", "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            writer.WriteEndElement()
        End If
        Return writer
    End Function

    Public Overrides Sub ReadProperties(ByVal iterator As XPathNodeIterator)
        XmlUtilities.ReadProperties(iterator, Me, "TellingTimeOptions")
    End Sub

#End Region

End Class

Namespace Enumerations

    ''' <summary>
    ''' The faces of the Telling Time clocks, in the order the options grid shows them. The tag
    ''' read by CardTableCell.DrawClock holds 1, 2, 4 or 8 for them.
    ''' </summary>
    Public Enum ClockStyleEnumeration
        Standard = 0
        Minimal = 1
        Roman = 2
        NoNumbers = 3
    End Enum

End Namespace
