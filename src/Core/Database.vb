Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Opens connections from the "CAS" connection string and runs parameterised SQL (@p0, @p1, ...).</summary>
    Friend Module Database
        ''' <summary>
        ''' Each call opens a new connection from the CAS entry of the config file, and the caller
        ''' must dispose it, as Query and the BLL methods do with Using.
        ''' </summary>
        Function Open() As NpgsqlConnection
            Dim conn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            conn.Open()
            Return conn
        End Function

        Function Command(conn As NpgsqlConnection, sql As String, ParamArray values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, conn)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        Function Query(sql As String, ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            ' Disposing the reader and the connection after Load leaves the returned DataTable
            ' detached from the database.
            Using conn = Open(), reader = Command(conn, sql, values).ExecuteReader()
                dt.Load(reader)
            End Using
            Return dt
        End Function
    End Module
End Namespace
