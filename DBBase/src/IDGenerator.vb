Imports System.Data

''' <summary>
''' Makes the next ID for a column from its row in table TIDF. The row holds a prefix, suffix,
''' length, current value and step. GenerateID reads that row, writes value plus step back through
''' UpdateData, and returns prefix + zero-padded number + suffix. Each database call checks
''' SysParams(6): "0" goes straight to DbUtil, and any other value goes through the web service
''' proxy at the address in SysParams(7). If no row exists, defaults are used and nothing is
''' written.
''' </summary>
Public Class IDGenerator



    Private Shared Function GetColIDData(ByVal SysParams() As String, ByVal ColID As String) As DataSet
        Dim strSql As String = "SELECT IDF_PREFIX, IDF_SUFFIX, IDF_LENGTH, IDF_VALUE, IDF_STEP "
        strSql += " FROM TIDF "
        strSql += " WHERE IDF_COL = '{0}' "
        ' Doubling single quotes keeps ColID inside the SQL string literal.
        strSql = String.Format(strSql, Replace(ColID, "'", "''"))

        Select Case SysParams(6)
            Case "0" '直接访问数据库
                Return DbUtil.GetDataSetSql(SysParams, strSql)
            Case Else '通过webService
                ' The setting is written before the proxy is created, so the proxy is built with
                ' the address from SysParams(7).
                My.Settings.DBBase_localhost_WebService = SysParams(7)
                Return New localhost.WebService().GetDataSetSql(SysParams, strSql)
        End Select
    End Function

    ''' <summary>
    ''' Sequence is the new value. The WHERE clause only matches a row whose stored value plus step
    ''' equals it.
    ''' </summary>
    Private Shared Sub UpdateData(ByVal SysParams() As String, ByVal ColID As String, ByVal Sequence As Integer)
        Dim strSql As String = "UPDATE TIDF"
        strSql += " SET IDF_VALUE  = {0} "
        strSql += " WHERE IDF_COL = '{1}' "
        ' Only the value that was read is moved on: a client that read it at the same time then
        ' changes no row and gets the error below instead of the same ID.
        strSql += " AND IDF_VALUE + IDF_STEP = {0} "
        strSql = String.Format(strSql, Sequence, Replace(ColID, "'", "''"))

        Select Case SysParams(6)
            Case "0" '直接访问数据库
                ' Exactly one row must change. A count of 0 means the row is gone or its value has
                ' moved on, and this throws ACException with code 01.001.00008.
                If DbUtil.ExecuteSql(SysParams, strSql) <> 1 Then
                    Throw New ACException(SysParams, "01.001.00008")
                End If
            Case Else '通过webService
                My.Settings.DBBase_localhost_WebService = SysParams(7)
                If New localhost.WebService().ExecuteSql(SysParams, strSql) <> 1 Then
                    Throw New ACException(SysParams, "01.001.00008")
                End If
        End Select
    End Sub

    Public Shared Function GenerateID(ByVal SysParams() As String, ByVal ColID As String) As String
        Dim ds As DataSet

        Dim strPrefix As String = String.Empty
        Dim strSuffix As String = String.Empty
        Dim strID As String = String.Empty

        ' These defaults apply when ColID has no row: 1 + 1 padded to 4 digits gives "0002", and
        ' nothing is stored.
        Dim sequence As Integer = 1
        Dim intLength As Integer = 4
        Dim StepValue As Integer = 1 '步长

        ds = GetColIDData(SysParams, ColID)

        If ds.Tables(0).Rows.Count > 0 Then
            With ds.Tables(0).Rows(0)
                strPrefix = .Item("IDF_PREFIX").ToString.Trim
                strSuffix = .Item("IDF_SUFFIX").ToString.Trim
                ' Convert.ToInt32 throws FormatException if any numeric column holds text that is
                ' not a number.
                StepValue = Convert.ToInt32(.Item("IDF_STEP").ToString.Trim)
                intLength = Convert.ToInt32(.Item("IDF_LENGTH").ToString.Trim)
                sequence = Convert.ToInt32(.Item("IDF_VALUE").ToString.Trim)

                ' The update runs before the ID is built, so if it fails no ID is returned.
                UpdateData(SysParams, ColID, sequence + StepValue)
            End With
        End If

        '生成ID
        If strPrefix.Trim <> "" Then
            strID += strPrefix.Trim
        End If

        ' For example, prefix "PO", value 41, step 1 and length 6 give "PO000042". PadLeft never
        ' cuts digits, so 12345 with length 4 stays "12345".
        strID += (sequence + StepValue).ToString.PadLeft(intLength, "0"c)

        If strSuffix.Trim <> "" Then
            strID += strSuffix.Trim
        End If

        Return strID
    End Function


End Class
