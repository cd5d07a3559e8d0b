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
        Dim mNames As New List(Of String)
        Dim mPrms As New List(Of Object)
        SplitValues(values, mNames, mPrms)
        If autoID AndAlso keyField <> "" AndAlso IndexOfField(mNames, keyField) < 0 Then
            mNames.Add(keyField)
            mPrms.Add(IDGenerator.GenerateID(sysParams, keyField))
        End If

        Dim mMarks As New List(Of String)
        For i As Integer = 0 To mNames.Count - 1
            mMarks.Add("@p" & i)
        Next
        DbUtil.ExecuteSql(sysParams, "INSERT INTO " & table & " (" & String.Join(", ", mNames.ToArray) & ") VALUES (" & String.Join(", ", mMarks.ToArray) & ")", mPrms.ToArray)

        If keyField <> "" AndAlso IndexOfField(mNames, keyField) >= 0 Then
            Return ReadRows(sysParams, table, New String() {keyField}, New Object() {mPrms(IndexOfField(mNames, keyField))})
        End If
        Return ReadRows(sysParams, table, mNames.ToArray, mPrms.ToArray)
    End Function

    ''' <summary>
    ''' Updates the row whose keyField equals keyValue. With addWhenMissing True and no such row,
    ''' the row is added with that key instead. Returns the row written.
    ''' </summary>
    Public Shared Function UpdateData(ByVal sysParams() As String, ByVal table As String, ByVal keyField As String, ByVal keyValue As String, ByVal addWhenMissing As Boolean, ByVal values() As String) As DataSet
        Dim mNames As New List(Of String)
        Dim mPrms As New List(Of Object)
        SplitValues(values, mNames, mPrms)

        Dim mSets As New List(Of String)
        For i As Integer = 0 To mNames.Count - 1
            mSets.Add(mNames(i) & " = @p" & i)
        Next
        mPrms.Add(keyValue)
        Dim intCount As Integer = DbUtil.ExecuteSql(sysParams, "UPDATE " & table & " SET " & String.Join(", ", mSets.ToArray) & " WHERE " & keyField & " = @p" & mNames.Count, mPrms.ToArray)
        If intCount = 0 AndAlso addWhenMissing Then
            Dim mRow As New List(Of String)(values)
            If IndexOfField(mNames, keyField) < 0 Then mRow.Add(keyField & FIELD_SPLIT & keyValue)
            Return AddNew(sysParams, table, keyField, mRow.ToArray, False)
        End If
        Return ReadRows(sysParams, table, New String() {keyField}, New Object() {keyValue})
    End Function

    Private Shared Sub SplitValues(ByVal values() As String, ByVal mNames As List(Of String), ByVal mPrms As List(Of Object))
        For Each strValue As String In values
            Dim intPos As Integer = strValue.IndexOf(FIELD_SPLIT)
            mNames.Add(strValue.Substring(0, intPos).Trim)
            mPrms.Add(strValue.Substring(intPos + FIELD_SPLIT.Length))
        Next
    End Sub

    Private Shared Function IndexOfField(ByVal mNames As List(Of String), ByVal field As String) As Integer
        Dim intIndex As Integer = -1
        For i As Integer = 0 To mNames.Count - 1
            If String.Compare(mNames(i), field, True) = 0 Then
                intIndex = i
                Exit For
            End If
        Next
        Return intIndex
    End Function

    Private Shared Function ReadRows(ByVal sysParams() As String, ByVal table As String, ByVal mNames() As String, ByVal mPrms() As Object) As DataSet
        Dim mWheres As New List(Of String)
        For i As Integer = 0 To mNames.Length - 1
            mWheres.Add(mNames(i) & " = @p" & i)
        Next
        Return DbUtil.GetDataSetSql(sysParams, "SELECT * FROM " & table & " WHERE " & String.Join(" AND ", mWheres.ToArray), mPrms)
    End Function
End Class
