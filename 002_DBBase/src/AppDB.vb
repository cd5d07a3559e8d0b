''' <summary>
''' The program's data access. Each value handed to AddNew and UpdateData is "field〓value".
''' </summary>
Public NotInheritable Class AppDB
    Private Sub New()
    End Sub

    Private Const FIELD_SPLIT As String = "〓"

    ''' <summary>
    ''' Runs a query on sysParams(2): straight to the database when sysParams(6) is "0", else
    ''' through the web service at sysParams(7).
    ''' </summary>
    Public Shared Function getDataSet(ByVal sysParams() As String, ByVal sql As String) As DataSet
        Select Case sysParams(6)
            Case "0" '直接访问数据库
                Return DbUtil.GetDataSetSql(sysParams, sql)
            Case Else '通过webService
                My.Settings.DBBase_localhost_WebService = sysParams(7)
                Return New localhost.WebService().GetDataSetSql(sysParams, sql)
        End Select
    End Function

    ''' <summary>
    ''' Runs a statement by the same route as getDataSet; returns the number of rows affected.
    ''' </summary>
    Public Shared Function ExecuteSql(ByVal sysParams() As String, ByVal sql As String) As Integer
        Select Case sysParams(6)
            Case "0" '直接访问数据库
                Return DbUtil.ExecuteSql(sysParams, sql)
            Case Else '通过webService
                My.Settings.DBBase_localhost_WebService = sysParams(7)
                Return New localhost.WebService().ExecuteSql(sysParams, sql)
        End Select
    End Function

    ''' <summary>
    ''' Inserts one row. With autoID True and keyField not among the values, the key is made by
    ''' IDGenerator.GenerateID(sysParams, keyField). Returns the row written.
    ''' </summary>
    Public Shared Function AddNew(ByVal sysParams() As String, ByVal table As String, ByVal keyField As String, ByVal values() As String, ByVal autoID As Boolean) As DataSet
        Dim names As New List(Of String)
        Dim prms As New List(Of Object)
        SplitValues(values, names, prms)
        If autoID AndAlso keyField <> "" AndAlso IndexOfField(names, keyField) < 0 Then
            names.Add(keyField)
            prms.Add(IDGenerator.GenerateID(sysParams, keyField))
        End If

        Dim marks As New List(Of String)
        For i As Integer = 0 To names.Count - 1
            marks.Add("@p" & i)
        Next
        DbUtil.ExecuteSql(sysParams, "INSERT INTO " & table & " (" & String.Join(", ", names.ToArray) & ") VALUES (" & String.Join(", ", marks.ToArray) & ")", prms.ToArray)

        If keyField <> "" AndAlso IndexOfField(names, keyField) >= 0 Then
            Return ReadRows(sysParams, table, New String() {keyField}, New Object() {prms(IndexOfField(names, keyField))})
        End If
        Return ReadRows(sysParams, table, names.ToArray, prms.ToArray)
    End Function

    ''' <summary>
    ''' Updates the row whose keyField equals keyValue. With addWhenMissing True and no such row,
    ''' the row is added with that key instead. Returns the row written.
    ''' </summary>
    Public Shared Function UpdateData(ByVal sysParams() As String, ByVal table As String, ByVal keyField As String, ByVal keyValue As String, ByVal addWhenMissing As Boolean, ByVal values() As String) As DataSet
        Dim names As New List(Of String)
        Dim prms As New List(Of Object)
        SplitValues(values, names, prms)

        Dim sets As New List(Of String)
        For i As Integer = 0 To names.Count - 1
            sets.Add(names(i) & " = @p" & i)
        Next
        prms.Add(keyValue)
        Dim count As Integer = DbUtil.ExecuteSql(sysParams, "UPDATE " & table & " SET " & String.Join(", ", sets.ToArray) & " WHERE " & keyField & " = @p" & names.Count, prms.ToArray)
        If count = 0 AndAlso addWhenMissing Then
            Dim row As New List(Of String)(values)
            If IndexOfField(names, keyField) < 0 Then row.Add(keyField & FIELD_SPLIT & keyValue)
            Return AddNew(sysParams, table, keyField, row.ToArray, False)
        End If
        Return ReadRows(sysParams, table, New String() {keyField}, New Object() {keyValue})
    End Function

    Private Shared Sub SplitValues(ByVal values() As String, ByVal names As List(Of String), ByVal prms As List(Of Object))
        For Each value As String In values
            Dim pos As Integer = value.IndexOf(FIELD_SPLIT)
            names.Add(value.Substring(0, pos).Trim)
            prms.Add(value.Substring(pos + FIELD_SPLIT.Length))
        Next
    End Sub

    Private Shared Function IndexOfField(ByVal names As List(Of String), ByVal field As String) As Integer
        Return names.FindIndex(Function(n) String.Compare(n, field, True) = 0)
    End Function

    Private Shared Function ReadRows(ByVal sysParams() As String, ByVal table As String, ByVal names() As String, ByVal prms() As Object) As DataSet
        Dim wheres As New List(Of String)
        For i As Integer = 0 To names.Length - 1
            wheres.Add(names(i) & " = @p" & i)
        Next
        Return DbUtil.GetDataSetSql(sysParams, "SELECT * FROM " & table & " WHERE " & String.Join(" AND ", wheres.ToArray), prms)
    End Function
End Class
