' Stand-in for the host program's object model (RSObjectModel.Application) and its data service:
' CustomTables and both data-service calls read the SQLite database file named by the
' environment variable RSOBJECTMODEL_DATABASE.
Imports Mono.Data.Sqlite

Namespace RSObjectModel
    Public NotInheritable Class Application
        Private Shared tables As DataSet
        Private Shared tablesPath As String

        Private Shared Function Connect() As SqliteConnection
            Dim connection As New SqliteConnection("Data Source=" & Environment.GetEnvironmentVariable("RSOBJECTMODEL_DATABASE"))
            connection.Open()
            Return connection
        End Function

        ''' <summary>
        ''' Every table of the database, read once for each database path.
        ''' </summary>
        Public Shared ReadOnly Property CustomTables As DataSet
            Get
                Dim path = Environment.GetEnvironmentVariable("RSOBJECTMODEL_DATABASE")
                If tables Is Nothing OrElse tablesPath <> path Then
                    tables = New DataSet
                    tablesPath = path
                    For Each name As DataRow In DataService.DataServer.SQLQuery("SELECT name FROM sqlite_master WHERE type = 'table'").Rows
                        Dim table = DataService.DataServer.SQLQuery("SELECT * FROM """ & name(0).ToString.Replace("""", """""") & """")
                        table.TableName = name(0).ToString
                        tables.Tables.Add(table)
                    Next
                End If
                Return tables
            End Get
        End Property

        Public NotInheritable Class DataService
            Public NotInheritable Class DataServer
                Public Shared Function SQLQuery(ByVal sql As String) As DataTable
                    Using connection = Connect(), adapter As New SqliteDataAdapter(sql, connection)
                        Dim table As New DataTable
                        adapter.Fill(table)
                        Return table
                    End Using
                End Function
            End Class

            Public NotInheritable Class DataProperties
                Public Shared Function GetCount(ByVal sql As String) As Integer
                    Using connection = Connect(), command As New SqliteCommand(sql, connection)
                        Return CInt(command.ExecuteScalar())
                    End Using
                End Function
            End Class
        End Class
    End Class
End Namespace
