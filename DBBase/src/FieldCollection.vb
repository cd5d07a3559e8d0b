''' <summary>
''' Keeps an ordered list of Field objects in an ArrayList. Fields can be reached by position, by
''' exact name, or by the Field object itself. ContainsField compares more loosely, using name
''' without regard to case plus data type. The setters only replace elements already in the list;
''' Add is the only member that makes it longer.
''' </summary>
<Serializable()> _
Public Class FieldCollection

    Private al As ArrayList

    Public Sub New()
        al = New ArrayList
    End Sub

    Public Function Add(ByVal field As Field) As Integer
        Return al.Add(field)
    End Function

    Public Sub Remove(ByVal field As Field)
        al.Remove(field)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return al.Count
        End Get
    End Property

    Default Public Property Item(ByVal index As Integer) As Field
        Get
            Return CType(al.Item(index), Field)
        End Get
        Set(ByVal Value As Field)
            al.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The name match is case-sensitive and returns the first field found. For example, a stored
    ''' "Id" is not found by "ID" and throws IndexOutOfRangeException.
    ''' </summary>
    Default Public Property Item(ByVal index As String) As Field
        Get
            For Each obj As Object In al
                If CType(obj, Field).FldName = index Then
                    Return CType(obj, Field)
                End If
            Next
            Throw New IndexOutOfRangeException
        End Get
        Set(ByVal Value As Field)
            ' The setter only replaces an existing field with that name. It never adds one, so an
            ' unknown name throws.
            For pos As Integer = 0 To al.Count - 1
                If CType(al.Item(pos), Field).FldName = index Then
                    al.Item(pos) = Value
                    Exit Property
                End If
            Next
            Throw New IndexOutOfRangeException
        End Set
    End Property

    ''' <summary>
    ''' Field does not override Equals here, so this finds the very same object and not a field with
    ''' equal contents.
    ''' </summary>
    Default Public Property Item(ByVal index As Field) As Field
        Get
            For Each obj As Object In al
                If obj.Equals(index) Then
                    Return CType(obj, Field)
                End If
            Next
            Throw New IndexOutOfRangeException
        End Get
        Set(ByVal Value As Field)
            Dim pos As Integer = al.IndexOf(index)
            If pos < 0 Then Throw New IndexOutOfRangeException
            al.Item(pos) = Value
        End Set
    End Property

    Public Sub Clear()
        al.Clear()
    End Sub

    ''' <summary>
    ''' Two fields match when their names are equal after ToUpper and their FldDataType values are
    ''' the same. For example, "id" of one type matches "ID" of that type, but not "ID" of another
    ''' type. A Nothing argument returns False.
    ''' </summary>
    Public Function ContainsField(ByVal field As Field) As Boolean
        If field Is Nothing Then
            Return False
        End If

        ' For Each over Me works through GetEnumerator below.
        For Each fld As Field In Me
            If fld.FldName.ToUpper = field.FldName.ToUpper AndAlso fld.FldDataType = field.FldDataType Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator
        Return al.GetEnumerator
    End Function

End Class
