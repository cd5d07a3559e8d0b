Imports System.Data.Common

''' <summary>
''' Runs SQL on the database whose connection string is sysParams(2).
''' </summary>
Public NotInheritable Class DbUtil
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The provider factory for a connection string: one naming a Provider (Jet, OLE DB) uses the
    ''' invariant name of My.Settings.OleDbInvariantName, any other SQL Server's.
    ''' </summary>
    Private Shared Function GetFactory(ByVal connectionString As String) As DbProviderFactory
        Dim oBuilder As New DbConnectionStringBuilder
        oBuilder.ConnectionString = connectionString
        If oBuilder.ContainsKey("Provider") Then
            Return DbProviderFactories.GetFactory(My.Settings.OleDbInvariantName)
        End If
        Return DbProviderFactories.GetFactory("System.Data.SqlClient")
    End Function

    ''' <summary>
    ''' A command on a new connection to sysParams(2); values go in as parameters @p0, @p1 ...
    ''' </summary>
    Private Shared Function CreateCommand(ByVal sysParams() As String, ByVal sql As String, ByVal values() As Object) As DbCommand
        Dim oFactory As DbProviderFactory = GetFactory(sysParams(2))
        Dim oConn As DbConnection = oFactory.CreateConnection()
        oConn.ConnectionString = sysParams(2)
        Dim oCmd As DbCommand = oConn.CreateCommand()
        oCmd.CommandText = sql
        For i As Integer = 0 To values.Length - 1
            Dim oPrm As DbParameter = oCmd.CreateParameter()
            oPrm.ParameterName = "@p" & i
            oPrm.Value = IIf(values(i) Is Nothing, DBNull.Value, values(i))
            oCmd.Parameters.Add(oPrm)
        Next
        Return oCmd
    End Function

    Public Shared Function GetDataSetSql(ByVal sysParams() As String, ByVal sql As String, ByVal ParamArray values() As Object) As DataSet
        Dim oCmd As DbCommand = CreateCommand(sysParams, sql, values)
        Using oConn As DbConnection = oCmd.Connection
            Dim oAdapter As DbDataAdapter = GetFactory(sysParams(2)).CreateDataAdapter()
            oAdapter.SelectCommand = oCmd
            Dim mDS As New DataSet
            oAdapter.Fill(mDS)
            Return mDS
        End Using
    End Function

    ''' <summary>
    ''' Returns the number of rows affected.
    ''' </summary>
    Public Shared Function ExecuteSql(ByVal sysParams() As String, ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Dim oCmd As DbCommand = CreateCommand(sysParams, sql, values)
        Using oConn As DbConnection = oCmd.Connection
            oConn.Open()
            Return oCmd.ExecuteNonQuery()
        End Using
    End Function
End Class
