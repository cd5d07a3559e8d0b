''' <summary>
''' Pairs a table name with a FieldCollection and keeps a list of those pairs in CheckedCollection,
''' which wraps an ArrayList. Neither class checks or copies what it is given, so properties and
''' Item store and return the same references the caller passes.
''' </summary>
<Serializable()> _
Public Class CheckedField

    Private m_tableName As String
    Private m_fc As FieldCollection

    Public Property TableName() As String
        Get
            Return m_tableName
        End Get
        Set(ByVal Value As String)
            m_tableName = Value
        End Set
    End Property

    Public Property Fields() As FieldCollection
        Get
            Return m_fc
        End Get
        Set(ByVal Value As FieldCollection)
            m_fc = Value
        End Set
    End Property

End Class


''' <summary>
''' Someone table's fields
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class CheckedCollection

    ''' <summary>
    ''' Typed only through the public members, so every element added through them is a CheckedField
    ''' or Nothing.
    ''' </summary>
    Private al As ArrayList

    Public Sub New()
        al = New ArrayList
    End Sub

    Public Sub Add(ByVal cf As CheckedField)
        al.Add(cf)
    End Sub

    ''' <summary>
    ''' ArrayList.Remove drops only the first element equal to cf and does nothing if there is none.
    ''' </summary>
    Public Sub Remove(ByVal cf As CheckedField)
        al.Remove(cf)
    End Sub

    Public Function Count() As Integer
        Return al.Count
    End Function

    ''' <summary>
    ''' An index below zero or at or past Count throws ArgumentOutOfRangeException from the
    ''' ArrayList.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As CheckedField
        Get
            Return CType(al.Item(index), CheckedField)
        End Get
        Set(ByVal Value As CheckedField)
            al.Item(index) = Value
        End Set
    End Property
    Public Sub Clear()
        al.Clear()
    End Sub
    ''' <summary>
    ''' For Each over this collection uses this method, so loops see the ArrayList's order and fail
    ''' if the list changes mid-loop.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator
        Return al.GetEnumerator
    End Function

End Class
