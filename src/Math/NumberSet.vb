Imports ZallaLor.RalraBex.MyCollections

Namespace Math

    ''' <summary>
    ''' The items of a math game, one NumberGroup each.
    ''' </summary>
    Public Class NumberSet

        Private _groups As New TCollection(Of NumberGroup)

        Public ReadOnly Property Groups() As TCollection(Of NumberGroup)
            Get
                Return _groups
            End Get
        End Property

        ''' <summary>
        ''' Returns True when group repeats one of the groups before it, Groups(0) to
        ''' Groups(index - 1): every number shows the same value with the same decimal places.
        ''' The groups from index on are not yet generated and are not compared.
        ''' </summary>
        Public Function CheckForDuplicates(ByVal index As Integer, ByVal group As NumberGroup) As Boolean
            If group Is Nothing Then Return False
            For i As Integer = 0 To System.Math.Min(index, _groups.Count) - 1
                Dim earlier As NumberGroup = _groups(i)
                If earlier IsNot group AndAlso earlier.Numbers.Count = group.Numbers.Count Then
                    Dim same As Boolean = True
                    For n As Integer = 0 To group.Numbers.Count - 1
                        If Not IsSameNumber(earlier.Numbers(n), group.Numbers(n)) Then
                            same = False
                            Exit For
                        End If
                    Next
                    If same Then Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Returns a low bound no greater than high: low itself, or high when low is above it.
        ''' </summary>
        Public Shared Function CheckMinValue(ByVal low As Long, ByVal high As Long) As Long
            If low > high Then Return high
            Return low
        End Function

        ''' <summary>
        ''' Compares the values as they will be shown: rounded when Rounded is set, with two
        ''' decimal places when Currency is set.
        ''' </summary>
        Private Shared Function IsSameNumber(ByVal first As Number, ByVal second As Number) As Boolean
            Return ShownValue(first) = ShownValue(second) AndAlso ShownPlaces(first) = ShownPlaces(second)
        End Function

        Private Shared Function ShownValue(ByVal value As Number) As Long
            If value.Rounded Then Return Utilities.RoundToHighestValue(value.GeneratedValue)
            Return value.GeneratedValue
        End Function

        Private Shared Function ShownPlaces(ByVal value As Number) As Integer
            If value.Currency Then Return 2
            Return value.DecimalPlaces
        End Function

    End Class

End Namespace
