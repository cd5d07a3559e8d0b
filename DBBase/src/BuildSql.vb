''' <summary>
''' Build sql
''' </summary>
''' <remarks></remarks>
Public Class BuildSql

    ''' <summary>
    ''' Convert string to sql string
    ''' </summary>
    ''' <param name="stringValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SqlStr(ByVal stringValue As String) As String
        ' Doubling each single quote keeps the value inside one SQL literal, so it's becomes
        ' 'it''s'; a Nothing value throws here.
        stringValue = stringValue.Replace("'", "''")
        Return "'" & stringValue & "'"
    End Function

    ''' <summary>
    ''' Quotes the same way as SqlStr and adds no wildcards, so any % or _ must already be in the
    ''' value.
    ''' </summary>
    Public Shared Function SqlLike(ByVal stringValue As String) As String
        Return SqlStr(stringValue)
    End Function

    ''' <summary>
    ''' Returns the text untouched, so the caller supplies the whole parenthesised list that follows
    ''' IN.
    ''' </summary>
    Public Shared Function SqlIn(ByVal stringValue As String) As String
        Return stringValue
    End Function

    ''' <summary>
    ''' Build sql where by codition collection
    ''' </summary>
    ''' <param name="sysParams"></param>
    ''' <param name="conCol"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function BuildSqlByConditionCollection(ByVal sysParams() As String, ByVal conCol As ConditionCollection) As String
        ' Each item's text starts with its own logic operator, so the pieces are joined without
        ' separators and the first operator is cut off afterwards.
        Dim conditionString As String = ""
        Dim WhereString As String = ""

        For Each conItem As ConditionItem In conCol
            WhereString = BuildSqlWhereByConditionItem(sysParams, conItem)
            ' A piece that trims to just "=" has no logic operator, field or value, so it becomes
            ' an always-true test.
            If WhereString.Trim = "=" Then WhereString = " 1=1 "
            conditionString += WhereString
        Next
        '将第一个关系去掉
        If conditionString.Trim <> "" Then
            ' GetLogicString pads OR to five characters like AND, so dropping four characters
            ' removes " AND" or "  OR" from the first item and Length - 5 drops one trailing
            ' space; this needs the first item's operator to be And or Or.
            conditionString = conditionString.Substring(4, conditionString.Length - 5)
        Else
            ' With no items the result is still a valid predicate, so the caller's WHERE clause
            ' never ends up empty.
            conditionString = " 1=1 "
        End If

        Return conditionString
    End Function

    ''' <summary>
    ''' Build sql where by condition item
    ''' </summary>
    ''' <param name="sysParams"></param>
    ''' <param name="conItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function BuildSqlWhereByConditionItem(ByVal sysParams() As String, ByVal conItem As ConditionItem) As String
        ' The piece is built in a fixed order: logic operator, opening brackets, field,
        ' comparison, value, closing brackets.
        Dim strWhere As String

        strWhere = GetLogicString(conItem.LogicOp)
        strWhere += GetLeftBracket(conItem.LeftBracket)
        strWhere += conItem.FldName
        strWhere += GetCompareString(conItem.CompareOp)

        ' Only the four LIKE and IN operators set a format; every other comparison leaves it
        ' empty, and GetFieldValue then quotes the value with SqlStr.
        Dim formatString As String = ""
        If conItem.CompareOp = CompareOp.Like Then formatString = "Like"
        If conItem.CompareOp = CompareOp.NotLike Then formatString = "NotLike"
        If conItem.CompareOp = CompareOp.In Then formatString = "In"
        If conItem.CompareOp = CompareOp.NotIn Then formatString = "NotIn"

        strWhere += GetFieldValue(conItem.FldDataType, conItem.FldValue, formatString)
        strWhere += GetRightBracket(conItem.RightBracket)
        Return strWhere
    End Function

    ''' <summary>
    ''' Get left bracket
    ''' </summary>
    ''' <param name="leftBracket"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetLeftBracket(ByVal leftBracket As LeftBracketOp) As String
        Dim leftBracketString As String = ""
        ' The enum value is used as the bracket count, so a value of 2 gives " (( "; zero still
        ' gives two spaces.
        Dim leftBracketNumber As Int32 = Convert.ToInt32(leftBracket)
        For i As Int32 = 0 To leftBracketNumber - 1
            leftBracketString += "("
        Next
        Return " " & leftBracketString & " "
    End Function

    ''' <summary>
    ''' Get right bracket 
    ''' </summary>
    ''' <param name="rightBracket"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetRightBracket(ByVal rightBracket As RightBracketOp) As String
        Dim rightBracketString As String = ""
        ' Same counting as GetLeftBracket, so a value of 3 gives " ))) ".
        Dim rightBracketNumber As Int32 = Convert.ToInt32(rightBracket)
        For i As Int32 = 0 To rightBracketNumber - 1
            rightBracketString += ")"
        Next
        Return " " & rightBracketString & " "
    End Function

    ''' <summary>
    ''' Get logic string
    ''' </summary>
    ''' <param name="logicOp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetLogicString(ByVal logicOp As LogicOp) As String
        Dim logicString As String = ""
        ' An operator other than And or Or gives an empty string, which is how a piece can carry
        ' no logic prefix.
        Select Case logicOp
            Case LogicOp.And
                logicString = " AND "
            Case LogicOp.Or
                logicString = "  OR "
        End Select

        Return logicString
    End Function

    ''' <summary>
    ''' Get compare string
    ''' </summary>
    ''' <param name="compareOp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetCompareString(ByVal compareOp As CompareOp) As String
        Dim compareString As String = ""
        ' An operator not listed here gives an empty comparison string.
        Select Case compareOp
            Case CompareOp.Equal
                compareString = " = "
            Case CompareOp.GreaterThan
                compareString = " > "
            Case CompareOp.GreaterThanEqual
                compareString = " >= "
            Case CompareOp.LessThan
                compareString = " < "
            Case CompareOp.LessThanEqual
                compareString = " <= "
            Case CompareOp.Like
                compareString = " LIKE "
            Case CompareOp.NotLike
                compareString = " NOT LIKE "
            Case CompareOp.NotEqual
                compareString = " != "
            Case CompareOp.In
                compareString = " IN "
            Case CompareOp.NotIn
                compareString = " Not IN "
        End Select

        Return compareString
    End Function

    ''' <summary>
    ''' Get field value
    ''' </summary>
    ''' <param name="dataType"></param>
    ''' <param name="fldValue"></param>
    ''' <param name="sFormat"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetFieldValue(ByVal dataType As FieldDataType, ByVal fldValue As String, ByVal sFormat As String) As String
        Dim strValue As String = ""
        ' Numbers and dates are quoted like strings; FldColumns is inserted bare so that the value
        ' can name another column; any other type gives an empty value.
        Select Case dataType
            Case FieldDataType.FldNumber
                strValue = SqlStr(fldValue)
            Case FieldDataType.FldString
                If sFormat = "Like" Then
                    strValue = SqlLike(fldValue)
                ElseIf sFormat = "NotLike" Then
                    strValue = SqlLike(fldValue)
                ElseIf sFormat = "In" Then
                    strValue = SqlIn(fldValue)
                ElseIf sFormat = "NotIn" Then
                    strValue = SqlIn(fldValue)
                Else
                    strValue = SqlStr(fldValue)
                End If
            Case FieldDataType.FldDateTime
                strValue = SqlStr(fldValue)
            Case FieldDataType.FldColumns
                strValue = fldValue
        End Select
        Return strValue
    End Function


    ''' <summary>
    ''' Compares every field with "=" and joins the comparisons with AND; FldValue must not be
    ''' Nothing, because ToString is called on it.
    ''' </summary>
    Public Shared Function BuildAndSqlWhere(ByVal sysParams() As String, ByVal fldCol As FieldCollection) As String
        Dim whereSql As New System.Text.StringBuilder(100)
        For Each fld As Field In fldCol
            whereSql.Append(" AND ")
            whereSql.Append(fld.FldName)
            whereSql.Append("=")
            whereSql.Append(GetFieldValue(fld.FldDataType, fld.FldValue.ToString, ""))
        Next
        ' Each field adds " AND " in front, so removing the first five characters drops the
        ' leading one; an empty collection gives an empty string.
        If whereSql.Length > 0 Then whereSql.Remove(0, 5)
        Return whereSql.ToString.Trim
    End Function

End Class
