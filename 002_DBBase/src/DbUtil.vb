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
        Dim builder As New DbConnectionStringBuilder
        builder.ConnectionString = connectionString
        If builder.ContainsKey("Provider") Then
            Return DbProviderFactories.GetFactory(My.Settings.OleDbInvariantName)
        End If
        Return DbProviderFactories.GetFactory("System.Data.SqlClient")
    End Function

    ''' <summary>
    ''' A command on a new connection to sysParams(2); values go in as parameters @p0, @p1 ...
    ''' </summary>
    Private Shared Function CreateCommand(ByVal sysParams() As String, ByVal sql As String, ByVal values() As Object) As DbCommand
        Dim factory As DbProviderFactory = GetFactory(sysParams(2))
        Dim conn As DbConnection = factory.CreateConnection()
        conn.ConnectionString = sysParams(2)
        Dim cmd As DbCommand = conn.CreateCommand()
        cmd.CommandText = sql
        For i As Integer = 0 To values.Length - 1
            Dim prm As DbParameter = cmd.CreateParameter()
            prm.ParameterName = "@p" & i
            prm.Value = If(values(i), DBNull.Value)
            cmd.Parameters.Add(prm)
        Next
        Return cmd
    End Function

    Public Shared Function GetDataSetSql(ByVal sysParams() As String, ByVal sql As String, ByVal ParamArray values() As Object) As DataSet
        Dim cmd As DbCommand = CreateCommand(sysParams, sql, values)
        Using conn As DbConnection = cmd.Connection
            Dim adapter As DbDataAdapter = GetFactory(sysParams(2)).CreateDataAdapter()
            adapter.SelectCommand = cmd
            Dim ds As New DataSet
            adapter.Fill(ds)
            Return ds
        End Using
    End Function

    ''' <summary>
    ''' Returns the number of rows affected.
    ''' </summary>
    Public Shared Function ExecuteSql(ByVal sysParams() As String, ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Dim cmd As DbCommand = CreateCommand(sysParams, sql, values)
        Using conn As DbConnection = cmd.Connection
            conn.Open()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function
End Class
