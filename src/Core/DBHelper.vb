Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Runs SQL against the database of the EMR connection string, its values bound as @p0, @p1, ...</summary>
    Public Class DBHelper
        ''' <summary>
        ''' Each call opens a new connection from the provider and connection string of the "EMR"
        ''' entry. The caller owns the connection and must dispose it, which GetTable and GetValue
        ''' do with Using.
        ''' </summary>
        Private Shared Function Open() As DbConnection
            Dim setting = ConfigurationManager.ConnectionStrings("EMR")
            Dim conn = DbProviderFactories.GetFactory(setting.ProviderName).CreateConnection()
            conn.ConnectionString = setting.ConnectionString
            conn.Open()
            Return conn
        End Function

        Private Shared Function NewCommand(ByVal conn As DbConnection, ByVal sql As String, ByVal values() As Object) As DbCommand
            Dim cmd = conn.CreateCommand()
            cmd.CommandText = sql
            For i = 0 To values.Length - 1
                Dim param = cmd.CreateParameter()
                param.ParameterName = "@p" & i
                param.Value = If(values(i), DBNull.Value)
                cmd.Parameters.Add(param)
            Next
            Return cmd
        End Function

        Public Shared Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim table As New DataTable
            ' Load reads every row before the Using disposes the reader and then the connection,
            ' so the returned table stays usable after both are closed.
            Using conn = Open(), reader = NewCommand(conn, sql, values).ExecuteReader()
                table.Load(reader)
            End Using
            Return table
        End Function

        Public Shared Function GetValue(ByVal sql As String, ByVal ParamArray values() As Object) As Object
            Using conn = Open()
                ' ExecuteScalar answers the first column of the first result row, or Nothing when
                ' no row comes back.
                Return NewCommand(conn, sql, values).ExecuteScalar()
            End Using
        End Function
    End Class
End Namespace
