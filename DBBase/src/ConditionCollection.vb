''' <summary>
''' Keeps an ordered list of ConditionItem objects in an ArrayList, reachable by position or by the
''' item itself. Add returns the new position, which later integer lookups can use.
''' </summary>
<Serializable()> _
Public Class ConditionCollection

    Private al As ArrayList

    Public Sub New()
        al = New ArrayList
    End Sub

    ''' <summary>
    ''' ArrayList.Add returns the zero-based position of the new item, for example 0 on an empty
    ''' collection.
    ''' </summary>
    Public Function Add(ByVal conditionItem As ConditionItem) As Integer
        Return al.Add(conditionItem)
    End Function

    Public Sub Remove(ByVal conditionItem As ConditionItem)
        al.Remove(conditionItem)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return al.Count
        End Get
    End Property

    Default Public Property Item(ByVal index As Integer) As ConditionItem
        Get
            Return CType(al.Item(index), ConditionItem)
        End Get
        Set(ByVal Value As ConditionItem)
            al.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Finds an element by equality rather than by position. ConditionItem does not override Equals
    ''' here, so this matches the same object only. Both getter and setter throw
    ''' IndexOutOfRangeException when nothing matches.
    ''' </summary>
    Default Public Property Item(ByVal index As ConditionItem) As ConditionItem
        Get
            For Each obj As Object In al
                If obj.Equals(index) Then
                    Return CType(obj, ConditionItem)
                End If
            Next
            Throw New IndexOutOfRangeException
        End Get
        Set(ByVal Value As ConditionItem)
            ' The setter swaps the first matching element in place, so the list keeps its order
            ' and length.
            Dim pos As Integer = al.IndexOf(index)
            If pos < 0 Then Throw New IndexOutOfRangeException
            al.Item(pos) = Value
        End Set
    End Property

    Public Sub Clear()
        al.Clear()
    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator
        Return al.GetEnumerator
    End Function

End Class
