Imports System.Text.RegularExpressions

''' <summary>
''' DBBase's jobs against a TY.mdb made from the program's TY.sql by the Jet stand-in. The web
''' route needs the web-service stand-in running (stubs/WebService/start.sh).
''' </summary>
Public Class DBBaseTests
    ''' <summary>
    ''' Trailing separators are trimmed so the folder joins cleanly both through Path.Combine and
    ''' through string concatenation.
    ''' </summary>
    Private Shared ReadOnly BinDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
    ''' <summary>
    ''' Goes into sysParams(7) when sysParams(6) is "1", the web-service route.
    ''' </summary>
    Private Const WebServiceUrl As String = "http://127.0.0.1:18081/WebService.asmx"

    ''' <summary>
    ''' Mono's settings provider reads &lt;entry assembly&gt;.config, and the test host has no entry
    ''' assembly: DBBase's settings get the values that this test's own config holds for them.
    ''' </summary>
    Shared Sub New()
        ' Reflection reaches the settings object inside DBBase's assembly. Each setting's XML text
        ' from this test's config section is then set on it by name, once, before any test touches
        ' DBBase.
        Dim settings As Configuration.ApplicationSettingsBase = CType(GetType(AppDB).Assembly.GetType("DBBase.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        Dim section As Configuration.ClientSettingsSection = CType(Configuration.ConfigurationManager.GetSection("applicationSettings/DBBase.My.MySettings"), Configuration.ClientSettingsSection)
        For Each setting As Configuration.SettingElement In section.Settings
            settings(setting.Name) = setting.Value.ValueXml.InnerText
        Next
    End Sub

    ''' <summary>
    ''' sysParams with (2) a Jet string on a new TY.mdb in a folder of its own, (3) the language,
    ''' (5) the folder that holds _Rem\ErrorMessage.EN.dll and (6) "0", the direct route.
    ''' </summary>
    Private Shared Function NewDb() As String()
        ' A fresh folder per call, named by a 32-digit hex Guid, keeps tests, including parallel
        ' ones, from sharing a database.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "DBBaseTests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        ' Only the script is copied; the TY.mdb that the Jet string names is built from it.
        File.Copy(Path.Combine(BinDir, "TY.sql"), Path.Combine(dir, "TY.sql"))
        ' Index by index: 0 "S0001", 1 "admin", 2 the Jet string, 3 the language, 4 "", 5 the
        ' resource folder, 6 "0" for the direct route, 7 the web-service URL, which is empty here.
        ' Tests edit indexes 5, 6 and 7.
        Return New String() {"S0001", "admin", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dir & "\TY.mdb;User Id=admin;Password=;", "EN", "", BinDir, "0", ""}
    End Function

    ''' <summary>
    ''' Each row's values are joined by "|" through ToString, so a DBNull shows as nothing, and rows
    ''' are joined by LF.
    ''' </summary>
    Private Shared Function RowsText(ByVal table As DataTable) As String
        Dim lines As New List(Of String)
        For Each row As DataRow In table.Rows
            lines.Add(String.Join("|", Array.ConvertAll(row.ItemArray, Function(v) v.ToString)))
        Next
        Return String.Join(vbLf, lines.ToArray)
    End Function

    <Fact>
    Public Sub WhereFromConditionCollection()
        Dim col As New ConditionCollection
        ' The doubled quote in the expected text shows that string values are escaped, and the
        ' first item's And is not written.
        col.Add(New ConditionItem With {.LogicOp = LogicOp.And, .FldName = "MName", .CompareOp = CompareOp.Equal, .FldDataType = FieldDataType.FldString, .FldValue = "O'Neil"})
        col.Add(New ConditionItem With {.LogicOp = LogicOp.Or, .LeftBracket = LeftBracketOp.One, .FldName = "MSinger", .CompareOp = CompareOp.Like, .FldDataType = FieldDataType.FldString, .FldValue = "%a%", .RightBracket = RightBracketOp.One})
        Dim where As String = BuildSql.BuildSqlByConditionCollection(Nothing, col)
        ' Whitespace is collapsed because only the words and their order are checked.
        Assert.Equal("MName = 'O''Neil' OR ( MSinger LIKE '%a%' )", Regex.Replace(where.Trim, "\s+", " "))
    End Sub

    <Fact>
    Public Sub WhereFromFieldCollection()
        Dim fields As New FieldCollection
        fields.Add(New Field With {.FldName = "MID", .FldDataType = FieldDataType.FldString, .FldValue = "00000001"})
        ' A FldColumns value is written bare, as a column name, while a FldString value is quoted.
        fields.Add(New Field With {.FldName = "MDate", .FldDataType = FieldDataType.FldColumns, .FldValue = "MAlbum"})
        Assert.Equal("MID='00000001' AND MDate=MAlbum", BuildSql.BuildAndSqlWhere(Nothing, fields))
    End Sub

    <Fact>
    Public Sub GetDataSetAndExecuteSql()
        Dim sp As String() = NewDb()
        Assert.Equal(1, AppDB.ExecuteSql(sp, "INSERT INTO TMUSIC (MID, MName, MDate) VALUES ('a', 'Old', '2008-01-01')"))
        Assert.Equal(1, AppDB.ExecuteSql(sp, "INSERT INTO TMUSIC (MID, MName, MDate) VALUES ('b', 'New', '2008-02-01')"))
        Assert.Equal(1, AppDB.ExecuteSql(sp, "update TMUSIC set MLocal='/m/a.mp3' where MID='a'"))
        ' Ordering by MDate descending puts row b, the later date, first. Row b's empty MLocal
        ' leaves two bars side by side once LF becomes "|".
        Assert.Equal("b|New||a|Old|/m/a.mp3", RowsText(AppDB.getDataSet(sp, "select MID, MName, MLocal from TMUSIC order by MDate desc").Tables(0)).Replace(vbLf, "|"))
    End Sub

    <Fact>
    Public Sub AddNewAndUpdateDataReturnTheRowWritten()
        Dim sp As String() = NewDb()
        ' As modTable.TMUSIC_Add: no MID among the values, so IDGenerator makes it.
        Dim added As DataRow = AppDB.AddNew(sp, "TMUSIC", "MID", {"MName〓Song", "MSinger〓Singer"}, True).Tables(0).Rows(0)
        Assert.Equal("00000001|Song|Singer", added("MID").ToString & "|" & added("MName").ToString & "|" & added("MSinger").ToString)
        ' The quote in O'Song reads back intact and MSinger keeps its value, so only the named
        ' field is written.
        Dim updated As DataRow = AppDB.UpdateData(sp, "TMUSIC", "MID", "00000001", False, {"MName〓O'Song"}).Tables(0).Rows(0)
        Assert.Equal("O'Song|Singer", updated("MName").ToString & "|" & updated("MSinger").ToString)
        ' As frmReg: the key is given, so none is made; TSYS_DATA_DEFINITION has no key field.
        Assert.Equal("K1", AppDB.AddNew(sp, "TMUSIC", "MID", {"MID〓K1"}, True).Tables(0).Rows(0)("MID").ToString)
        Assert.Equal("B", AppDB.AddNew(sp, "TSYS_DATA_DEFINITION", "", {"SDD_COL〓A", "SDD_VALUE〓B"}, True).Tables(0).Rows(0)("SDD_VALUE").ToString)
        ' The counter for MID stands at 1: of the three AddNew calls, only the first, which gave
        ' no MID, took an ID.
        Assert.Equal("1", AppDB.getDataSet(sp, "SELECT IDF_VALUE FROM TIDF WHERE IDF_COL = 'MID'").Tables(0).Rows(0)(0).ToString)
    End Sub

    <Fact>
    Public Sub GenerateIDStepsTheCounter()
        Dim sp As String() = NewDb()
        ' With the TIDF row that TY.sql gives MID, IDs come out as eight zero-padded digits
        ' counting up by one.
        Assert.Equal("00000001", IDGenerator.GenerateID(sp, "MID"))
        Assert.Equal("00000002", IDGenerator.GenerateID(sp, "MID"))
        AppDB.ExecuteSql(sp, "UPDATE TIDF SET IDF_PREFIX = 'M', IDF_SUFFIX = 'S', IDF_LENGTH = 3, IDF_STEP = 5")
        ' The expectation fits counter 2 plus step 5 giving 7, padded to length 3 and wrapped in
        ' prefix M and suffix S.
        Assert.Equal("M007S", IDGenerator.GenerateID(sp, "MID"))
    End Sub

    <Fact>
    Public Sub ClientsAskingAtOnceNeverGetTheSameID()
        Dim sp As String() = NewDb()
        IDGenerator.GenerateID(sp, "MID")
        Dim ids As New Concurrent.ConcurrentBag(Of String)
        ' A client that loses the race gets an error instead of an ID.
        Threading.Tasks.Parallel.For(0, 40, Sub(i)
                                                 Try
                                                     ids.Add(IDGenerator.GenerateID(sp, "MID"))
                                                 Catch ex As ACException
                                                 End Try
                                             End Sub)
        Assert.NotEmpty(ids)
        Assert.Equal(ids.Count, ids.Distinct.Count)
    End Sub

    <Fact>
    Public Sub FailedCounterUpdateRaisesTheShippedMessage()
        Dim sp As String() = NewDb()
        ' RAISE(IGNORE) in a BEFORE UPDATE trigger quietly skips each row's update, so the counter
        ' update changes zero rows without raising an error.
        AppDB.ExecuteSql(sp, "CREATE TRIGGER KeepTIDF BEFORE UPDATE ON TIDF BEGIN SELECT RAISE(IGNORE); END")
        Dim ex As ACException = Assert.Throws(Of ACException)(Function() IDGenerator.GenerateID(sp, "MID"))
        Assert.Equal("The new ID could not be saved: updating its counter in table TIDF did not change exactly one row.", ex.Message)
    End Sub

    <Fact>
    Public Sub ResourceCenterAnswersForMissingCodeOrFile()
        Dim sp As String() = NewDb()
        ' An unknown code still returns a message text rather than throwing.
        Assert.Equal("The error code is not fount!", ResourceCenter.ReadErrorMessage(sp, "01.001.99999"))
        ' The temporary folder holds no _Rem\ErrorMessage.EN.dll, so the file-missing message
        ' comes back.
        sp(5) = Path.GetTempPath()
        Assert.Equal("The error resource file is not found!", ResourceCenter.ReadErrorMessage(sp, "01.001.00008"))
    End Sub

    <Fact>
    Public Sub WebErrorMessagesAreNamedByFiveDigitCodes()
        Dim sp As String() = NewDb()
        ' ReadWebErrorMessage reads <sysParams(6)>\_REM\: a web folder laid out so.
        sp(6) = Path.Combine(Path.GetTempPath(), "DBBaseTests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(sp(6), "_REM"))
        File.Copy(Path.Combine(BinDir, "_Rem", "ErrorMessage.EN.dll"), Path.Combine(sp(6), "_REM", "ErrorMessage.EN.dll"))
        ' Trimming the final LF keeps Split from adding an empty last line; with 99 codes, the
        ' last one, 00099, sits at index 98.
        Dim lines As String() = ResourceCenter.ReadWebErrorMessage(sp).TrimEnd(vbLf).Split(vbLf)
        Assert.Equal(99, lines.Length)
        Assert.Equal("var _ERROR_00099 = 'The error code is not fount!';", lines(98))
    End Sub

    <Fact>
    Public Sub WebServiceRouteGivesTheDirectRows()
        Dim sp As String() = NewDb()
        AppDB.AddNew(sp, "TMUSIC", "MID", {"MName〓Song"}, True)
        ' Clone gives web its own array, so setting its indexes 6 and 7 leaves sp on the direct
        ' route.
        Dim web As String() = CType(sp.Clone, String())
        web(6) = "1"
        web(7) = WebServiceUrl
        ' 00000002 shows that the web route steps the same counter the direct AddNew moved to 1.
        Assert.Equal("00000002", IDGenerator.GenerateID(web, "MID"))
        Assert.Equal(1, AppDB.ExecuteSql(web, "UPDATE TMUSIC SET MLocal = '/m/a.mp3' WHERE MID = '00000001'"))
        Dim direct As String = RowsText(AppDB.getDataSet(sp, "SELECT * FROM TMUSIC").Tables(0))
        Assert.Contains("/m/a.mp3", direct)
        ' The whole table, read by each route, must give the same text.
        Assert.Equal(direct, RowsText(AppDB.getDataSet(web, "SELECT * FROM TMUSIC").Tables(0)))
    End Sub
End Class
