Imports DBBase

Module modTable
#Region "TSYS_DATA_DEFINITION"
    ''' <summary>
    ''' Only a doType of "new" writes anything. The five columns go to AppDB.AddNew on
    ''' TSYS_DATA_DEFINITION with an empty key column. Any other doType leaves the table untouched
    ''' and returns Nothing.
    ''' </summary>
    Public Function TSYS_DATA_DEFINITION_Add(ByVal sysParams() As String, _
                               ByVal doType As String, ByVal SDD_COL As String, ByVal SDD_VALUE As String, _
                               ByVal SDD_NAME As String, ByVal SDD_ORDER As String, ByVal SDD_DESCRIPTION As String) As DataSet
        Dim ds As DataSet = Nothing
        Try

            ' Each entry is a column name and its value joined by 〓, the form both AppDB calls in
            ' this module take; indexes 0 to 4 give five slots.
            Dim strValue(4) As String
            strValue(0) = "SDD_COL〓" & SDD_COL
            strValue(1) = "SDD_VALUE〓" & SDD_VALUE
            ' SDD_NAME alone passes through EncryptContent with the DataKey setting before it is
            ' stored; the other four go in as given.
            strValue(2) = "SDD_NAME〓" & EncryptContent(SDD_NAME, My.Settings.DataKey)
            strValue(3) = "SDD_ORDER〓" & SDD_ORDER
            strValue(4) = "SDD_DESCRIPTION〓" & SDD_DESCRIPTION



            If doType = "new" Then
                ds = AppDB.AddNew(sysParams, "TSYS_DATA_DEFINITION", "", strValue, True)
            End If

        Catch ex As Exception
            ' A failure is logged with sysParams and the function returns Nothing, so callers must
            ' check the DataSet before using it.
            ApplicationLog.WriteToFile(sysParams, ex, "TSYS_DATA_DEFINITIONAdd New", Nothing)
        End Try
        Return ds
    End Function
#End Region

#Region "TMUSIC"
    Public Function TMUSIC_Add(ByVal sysParams() As String, _
                               ByVal MID As String, ByVal MName As String, ByVal MSinger As String, _
                               ByVal MLrc As String, ByVal MAlbum As String, ByVal MSize As String, _
                               ByVal MType As String, ByVal MLocal As String, ByVal MRemote As String, _
                               ByVal MStatus As String, ByVal MFlag As String, ByVal MDate As String) As DataSet
        Dim ds As DataSet = Nothing
        Try

            Dim strValue(10) As String
            strValue(0) = "MName〓" & MName
            strValue(1) = "MSinger〓" & MSinger
            strValue(2) = "MLrc〓" & MLrc
            strValue(3) = "MAlbum〓" & MAlbum
            strValue(4) = "MSize〓" & MSize
            strValue(5) = "MType〓" & MType
            strValue(6) = "MLocal〓" & MLocal
            strValue(7) = "MRemote〓" & MRemote
            strValue(8) = "MStatus〓" & MStatus
            strValue(9) = "MFlag〓" & MFlag
            strValue(10) = "MDate〓" & MDate

            ' An empty MID inserts a new row keyed on MID. Any other MID updates that row, and MID
            ' itself is never among the written values.
            If MID = "" Then
                ds = AppDB.AddNew(sysParams, "TMUSIC", "MID", strValue, True)
            Else
                ds = AppDB.UpdateData(sysParams, "TMUSIC", "MID", MID, False, strValue)
            End If

        Catch ex As Exception
            ApplicationLog.WriteToFile(sysParams, ex, "TMUSIC_Add New", Nothing)
        End Try
        Return ds
    End Function
#End Region
End Module
