Imports System.IO
Imports System.Xml
Imports DBBase

''' <summary>
''' Shared helpers for forms: filling trees and combo boxes from query results, week boundaries,
''' text encoding and encryption, and ledger totals read through AppDB with the connection settings
''' in sysParams.
''' </summary>
Module modFunction
    ''' <summary>
    ''' Builds the tree recursively: each call adds one node per row whose parent column equals
    ''' ParentID, then recurses with that row's ID as the new parent. The parent links must contain
    ''' no cycle, or the recursion never ends.
    ''' </summary>
    Public Sub getTreeView(ByVal ParentID As String, ByVal pNode As TreeNode, ByVal FieldParent As String, ByVal FieldName As String, ByVal FieldID As String, ByVal ds As DataSet, ByVal ctlTree As TreeView, Optional ByVal tag As String = "", Optional ByVal orderField As String = "", Optional ByVal desc As String = "")
        Dim nodeChild As TreeNode, rowChild As DataRow
        If ds.Tables(0).Rows.Count > 0 Then
            ' ParentID is quoted, so the parent column is compared as text; for example, "0" gives
            ' the filter "ParentID = '0'". When orderField and desc are both empty, the trimmed
            ' sort string is empty and the rows keep table order.
            For Each rowChild In ds.Tables(0).Select(FieldParent & " = '" & ParentID & "'", (orderField & " " & desc).Trim)
                ' A Nothing parent marks the top level, so these nodes go straight into the
                ' control's own Nodes collection.
                If pNode Is Nothing Then
                    nodeChild = ctlTree.Nodes.Add(rowChild(FieldName).ToString)
                    ' The tag holds the caller's prefix and the row ID joined by "|", for example
                    ' "dept|12", so a click handler can recover the ID.
                    nodeChild.Tag = tag & "|" & rowChild(FieldID).ToString
                    getTreeView(rowChild(FieldID).ToString, nodeChild, FieldParent, FieldName, FieldID, ds, ctlTree, tag, orderField, desc)
                Else
                    nodeChild = pNode.Nodes.Add(rowChild(FieldName).ToString)
                    nodeChild.Tag = tag & "|" & rowChild(FieldID).ToString
                    getTreeView(rowChild(FieldID).ToString, nodeChild, FieldParent, FieldName, FieldID, ds, ctlTree, tag, orderField, desc)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows nothing when ex is Nothing. An inner exception's message follows after a blank line,
    ''' and strWhere always comes last.
    ''' </summary>
    Public Sub ShowStandardError(ByVal ex As Exception, Optional ByVal strWhere As String = "")
        If ex IsNot Nothing Then
            If ex.InnerException IsNot Nothing Then
                MessageBox.Show(ex.Message & vbLf & vbLf & ex.InnerException.Message & vbNewLine & strWhere, "系统提示", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show(ex.Message & vbNewLine & strWhere, "系统提示", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    Public Sub OpenFile(ByVal strFile As String)
        Dim objStartInfo As New ProcessStartInfo

        ' Shell execution opens the file with the program registered for its type rather than
        ' running it directly; a path that does not exist is ignored without a message.
        objStartInfo.UseShellExecute = True
        If File.Exists(strFile) Then

            objStartInfo.FileName = strFile
            Process.Start(objStartInfo)
        End If

    End Sub

    ''' <summary>
    ''' Returns the Monday that starts dt's week, at midnight. DayOfWeek counts Sunday as 0, so
    ''' Wednesday (3) moves by 1 - 3 = -2 days to Monday, while Sunday is treated as the week's last
    ''' day and moves back 6 days.
    ''' </summary>
    Public Function myFirstDayOfWeek(ByVal dt As Date) As Date
        Dim intDayOfWeek As Integer
        intDayOfWeek = dt.DayOfWeek
        Select Case intDayOfWeek
            Case DayOfWeek.Sunday
                dt = dt.AddDays(-6)
            Case Else
                dt = dt.AddDays(1 - intDayOfWeek)
        End Select
        dt = New Date(dt.Year, dt.Month, dt.Day, 0, 0, 0, 0)
        Return dt
    End Function

    ''' <summary>
    ''' Returns that week's Sunday at 00:00, not at the end of the day, so a range ending here
    ''' excludes times later on Sunday. For example, a Wednesday gives Monday plus 6 days.
    ''' </summary>
    Public Function LastDayOfWeek(ByVal dt As Date) As Date
        dt = myFirstDayOfWeek(dt)
        dt = dt.AddDays(6)
        Return dt
    End Function

    ''' <summary>
    ''' Tests for an exact, case-sensitive match against each item's displayed text, as returned by
    ''' GetItemText, and stops at the first hit. An empty list gives False.
    ''' </summary>
    Public Function booValueTrue(ByVal strValue As String, ByVal lBox As ListBox) As Boolean
        Dim booFound As Boolean = False
        Dim i As Integer
        If lBox.Items.Count > 0 Then
            For i = 0 To lBox.Items.Count - 1
                If strValue = lBox.GetItemText(lBox.Items(i)) Then
                    booFound = True
                    Exit For
                Else
                    booFound = False
                End If
            Next
        Else
            booFound = False
        End If
        Return booFound

    End Function

    ''' <summary>
    ''' Binds a combo box to the DisplayMember and ValueMember columns of Table, with an optional
    ''' where clause. Any error ends the method without a message.
    ''' </summary>
    Public Sub getComboValue(ByVal sysParams() As String, ByVal myCombo As ComboBox, ByVal DisplayMember As String, ByVal ValueMember As String, ByVal Table As String, Optional ByVal Query As String = "", Optional ByVal Value As String = "", Optional ByVal NewEmpty As Boolean = False)
        Try
            Dim SQL As String
            Dim ds As DataSet
            Dim dr As DataRow
            SQL = "select " & DisplayMember & "," & ValueMember & " from " & Table
            If Query <> "" Then
                SQL = SQL & " where " & Query
            End If
            ds = AppDB.getDataSet(sysParams, SQL)
            ' With NewEmpty, a blank row goes in at index 0, so the list starts with an empty
            ' choice. Both columns must accept an empty string.
            If NewEmpty Then
                dr = ds.Tables(0).NewRow
                dr(DisplayMember) = ""
                dr(ValueMember) = ""
                ds.Tables(0).Rows.InsertAt(dr, 0)
            End If

            myCombo.DataSource = ds.Tables(0).DefaultView
            myCombo.DisplayMember = DisplayMember
            myCombo.ValueMember = ValueMember
            If Value <> "" Then
                ' FindString matches the start of the displayed text, ignoring case, and returns
                ' -1 when nothing matches. So Value must be display text, not a value-member key.
                myCombo.SelectedIndex = myCombo.FindString(Value)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Asks the database for its own clock through getdate(). It returns "" when the query fails or
    ''' yields no row, otherwise the value as text in the current culture's format.
    ''' </summary>
    Public Function getServerDate() As String
        Dim SQL As String
        Dim ds As DataSet
        Dim strBack As String = ""

        Try
            SQL = "select getdate() as ServerTime"
            ds = AppDB.getDataSet(sysParams, SQL)
            If ds.Tables(0).Rows.Count > 0 Then
                strBack = ds.Tables(0).Rows(0).Item("ServerTime").ToString
            End If

        Catch ex As Exception

        End Try
        Return strBack

    End Function

    ''' <summary>
    ''' Uses the shared state of the Crypto class: the algorithm, encoding and key are set before
    ''' each call, and Clear resets them afterward. On failure the result is the exception's message
    ''' rather than ciphertext; an exception thrown here gives an empty string.
    ''' </summary>
    Public Function EncryptContent(ByVal Content As String, ByVal Key As String) As String

        Dim EncryptedString As String = String.Empty

        Dim PlainContent As String = String.Empty

        Try

            TobyEmden.Security.Encryption.Crypto.EncryptionAlgorithm = TobyEmden.Security.Encryption.Crypto.Algorithm.Tdes
            TobyEmden.Security.Encryption.Crypto.Encoding = TobyEmden.Security.Encryption.Crypto.EncodingType.UTF8
            TobyEmden.Security.Encryption.Crypto.Key = Key
            PlainContent = Content
            If TobyEmden.Security.Encryption.Crypto.EncryptString(PlainContent) Then
                EncryptedString = TobyEmden.Security.Encryption.Crypto.Content
            Else
                EncryptedString = TobyEmden.Security.Encryption.Crypto.CryptoException.Message
            End If
            TobyEmden.Security.Encryption.Crypto.Clear()
        Catch ex As Exception
        End Try
        Return EncryptedString
    End Function
    Public Function DecryptContent(ByVal Content As String, ByVal Key As String) As String

        Dim EncryptedString As String = String.Empty

        Dim PlainContent As String = String.Empty

        Try
            PlainContent = Content
            TobyEmden.Security.Encryption.Crypto.EncryptionAlgorithm = TobyEmden.Security.Encryption.Crypto.Algorithm.Tdes

            ' A hash algorithm cannot be reversed, so in that case the result is left empty.
            If TobyEmden.Security.Encryption.Crypto.IsHashAlgorithm = True Then
                EncryptedString = ""
                Exit Try
            End If

            TobyEmden.Security.Encryption.Crypto.Key = Key
            TobyEmden.Security.Encryption.Crypto.Encoding = TobyEmden.Security.Encryption.Crypto.EncodingType.UTF8
            ' Decryption reads its input from Content and writes the plain text back to Content,
            ' which is why the result is read from the same property.
            TobyEmden.Security.Encryption.Crypto.Content = Content
            If TobyEmden.Security.Encryption.Crypto.DecryptString() Then
                EncryptedString = TobyEmden.Security.Encryption.Crypto.Content
            Else
                EncryptedString = TobyEmden.Security.Encryption.Crypto.CryptoException.Message
            End If
            TobyEmden.Security.Encryption.Crypto.Clear()
        Catch ex As Exception

        End Try
        Return EncryptedString
    End Function
    ''' <summary>
    ''' Keeps ASCII letters and digits, turns a space into "+", and writes other characters as "%"
    ''' and hex. For example, "," (Asc 44) becomes Hex "2C", giving "%2C". The argument itself is
    ''' not changed.
    ''' </summary>
    Public Function URLEncode(ByRef strEnc As String) As String
        Dim Start As Integer
        Dim strPart As String
        Dim URLLetter As String = ""
        Dim strHex As String
        Try
            For Start = 0 To strEnc.Length - 1
                strPart = strEnc.Substring(Start, 1)
                Select Case Asc(strPart)
                    Case 48 To 57
                    Case 65 To 90
                    Case 97 To 122
                    Case Else
                        GoTo OTHERLETTER
                End Select

                URLLetter &= strPart
                GoTo NEXTLETTER

OTHERLETTER:
                If Asc(strPart) = 32 Then
                    URLLetter &= "+"
                    GoTo NEXTLETTER

                End If
                ' For a double-byte character Asc can be negative, and Hex then gives eight
                ' digits, such as "FFFFB0A1". Keeping the part after the fourth digit leaves the
                ' two bytes, "B0A1".
                strHex = Hex(Asc(strPart)).PadLeft(2, "0"c)
                If strHex.Length > 4 Then strHex = strHex.Substring(4)

                URLLetter &= "%" & strHex.Substring(0, 2)
                ' The low byte follows. If its first hex digit is 0 to 9, it is added as the raw
                ' character; for example, "41" adds Chr(&H41). Otherwise it is escaped, so "A1"
                ' becomes "%A1".
                If strHex.Length > 2 Then
                    Dim strHexLow As String = strHex.Substring(2)
                    URLLetter &= IIf(IsNumeric(strHex.Substring(2, 1)), Chr(Val("&H" & strHexLow)), "%" & strHexLow)
                End If
NEXTLETTER:
            Next
        Catch ex As Exception

        End Try
        Return URLLetter

    End Function

    ''' <summary>
    ''' Reads the string twice, because an XmlReader only moves forward. The first pass loads the
    ''' schema so columns get their declared types, and the second loads the data while ignoring any
    ''' inline schema.
    ''' </summary>
    Private Function getXmlFile2Dataset(ByVal strXml As String) As DataSet
        '文件读取转二Dataset
        Dim dataSetModel As New DataSet()
        Dim settings As New XmlReaderSettings()
        ' A DTD in the input makes reading fail, and with no resolver no external resource is
        ' fetched.
        settings.DtdProcessing = DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        Using schema As XmlReader = XmlReader.Create(New StringReader(strXml), settings)
            '二方案的框架，保证导入xml文件时列类型转换正确
            dataSetModel.ReadXmlSchema(schema)
        End Using

        ' Pauses notifications and constraint checks while rows load; EndLoadData checks them
        ' again. Tables(0) requires the schema to define at least one table.
        dataSetModel.Tables(0).BeginLoadData()

        Using readerSource As XmlReader = XmlReader.Create(New StringReader(strXml), settings)
            '忽略框架读文件中内容到dataset
            dataSetModel.ReadXml(readerSource, XmlReadMode.IgnoreSchema)
        End Using

        dataSetModel.Tables(0).EndLoadData()
        Return dataSetModel
    End Function

    '获取两个字符串中的一串字符
    Public Function getMidString(ByVal strContent As String, ByVal strStart As String, ByVal strEnd As String) As String
        ' Mid counts from 1, hence the +1. For example, "a[xy]b" with "[" and "]": the start is at
        ' index 1, so Mid starts at 3, and the length is 4 - 1 - 1 = 2, giving "xy". Only the
        ' first start marker is used, and a missing end marker gives a negative length, which
        ' returns "".
        Dim strBack As String = ""
        Try
            strBack = Mid(strContent, strContent.IndexOf(strStart) + strStart.Length + 1, strContent.IndexOf(strEnd, strContent.IndexOf(strStart) + strStart.Length) - strContent.IndexOf(strStart) - strStart.Length)

        Catch ex As Exception

        End Try
        Return strBack
    End Function

    '判断是不是中文
    Public Function WordsIScn(ByVal words As String) As Boolean
        ' Returns True at the first character that takes two bytes in GB2312. ASCII takes one
        ' byte, and so does anything GB2312 cannot encode, so such characters never count. An
        ' empty string gives False.
        For i As Integer = 0 To words.Length - 1
            Dim getWord As String = words.Substring(i, 1)
            Dim wordByte() As Byte = System.Text.Encoding.GetEncoding("gb2312").GetBytes(getWord)
            If wordByte.Length = 2 Then
                Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' Fills two combo boxes in parallel through their Items instead of binding. ComboValue may be
    ''' Nothing. Because both lists get one item per row, equal indexes belong to the same row.
    ''' </summary>
    Public Sub getComboValue(ByVal sysParams() As String, ByVal ComboName As ComboBox, ByVal ComboValue As ComboBox, ByVal DisplayMember As String, ByVal ValueMember As String, ByVal Table As String, Optional ByVal Query As String = "", Optional ByVal Value As String = "", Optional ByVal NewEmpty As Boolean = False)
        Try
            Dim SQL As String
            Dim ds As DataSet
            Dim dr As DataRow
            SQL = "select " & DisplayMember & "," & ValueMember & " from " & Table
            If Query <> "" Then
                SQL = SQL & " where " & Query
            End If
            ds = AppDB.getDataSet(sysParams, SQL)
            If NewEmpty Then
                dr = ds.Tables(0).NewRow
                dr(DisplayMember) = ""
                dr(ValueMember) = ""
                ds.Tables(0).Rows.InsertAt(dr, 0)
            End If

            Dim i As Integer = 0, j As Integer = 0
            ComboName.Items.Clear()
            If ComboValue IsNot Nothing Then
                ComboValue.Items.Clear()
            End If
            If ds.Tables(0).Rows.Count > 0 Then
                For Each dr In ds.Tables(0).Rows
                    ComboName.Items.Add(dr(DisplayMember).ToString)
                    If ComboValue IsNot Nothing Then
                        ComboValue.Items.Add(dr(ValueMember).ToString)
                    End If

                    If dr(ValueMember).ToString = Value Then
                        j = i
                    End If
                    i += 1
                Next

            End If
            If ComboValue IsNot Nothing Then
                If Value <> "" Then
                    ' Finds Value among the keys and copies that index to the name list. A miss
                    ' gives -1 for both, which clears the selection.
                    ComboValue.SelectedIndex = ComboValue.FindString(Value)
                    ComboName.SelectedIndex = ComboValue.SelectedIndex
                Else
                    ' With no Value, the first row is chosen; that is the blank row when NewEmpty
                    ' is set.
                    If ComboValue.Items.Count > 0 Then
                        ComboValue.SelectedIndex = 0
                        ComboName.SelectedIndex = 0
                    End If
                End If
            Else
                ComboName.SelectedIndex = ComboName.FindString(Value)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds up every row of the current book, sysParams(0), with both amounts multiplied by
    ''' DealType. For example, DealMoneyIn 100 with DealType -1 adds -100. strQuery is appended
    ''' after the book test, so it must start with a connector such as "and". Errors are not caught
    ''' here.
    ''' </summary>
    Public Function getBalance(ByVal strQuery As String) As String
        Dim strBack As String = "0"
        Dim strSQL As String
        Dim ds As DataSet
        strSQL = "select sum((DealMoneyIn*DealType)+(DealMoneyOut*DealType)) as Result from TDeal where DealBook='" & sysParams(0) & "' " & strQuery
        ds = AppDB.getDataSet(sysParams, strSQL)
        If ds.Tables(0).Rows.Count > 0 Then
            strBack = ds.Tables(0).Rows(0).Item("Result").ToString
        End If
        ' SUM over no rows gives NULL, which turns into "", so this gives "0.00".
        If strBack = "" Then
            strBack = "0"
        End If
        Return Format(CDec(strBack), "0.00")
    End Function

    ''' <summary>
    ''' Reads DealCaBudget from the first matching row only, in whatever order the database returns.
    ''' No row or a NULL gives "0.00", and other values are formatted to two decimals.
    ''' </summary>
    Public Function getMonthBudget(ByVal strQuery As String) As String
        Dim strBack As String = "0"
        Dim strSQL As String
        Dim ds As DataSet
        strSQL = "select DealCaBudget from TDeal where DealBook='" & sysParams(0) & "' " & strQuery
        ds = AppDB.getDataSet(sysParams, strSQL)
        If ds.Tables(0).Rows.Count > 0 Then
            strBack = ds.Tables(0).Rows(0).Item("DealCaBudget").ToString
        End If
        If strBack = "" Then
            strBack = "0"
        End If
        Return Format(CDec(strBack), "0.00")
    End Function

End Module
