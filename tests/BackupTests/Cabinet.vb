Imports System.Data.Odbc
Imports System.IO
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives each test a new folder holding a cabinet.db made from Backup's schema, reached through the
''' DSN cabinet of Backup's odbc.ini, as the README starts the program.
''' </summary>
Friend Module Cabinet
    Friend Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        Environment.SetEnvironmentVariable("ODBCINI", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "odbc.ini"))
        Using connection As New OdbcConnection("Dsn=cabinet")
            connection.Open()
            Using command As New OdbcCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")), connection)
                command.ExecuteNonQuery()
            End Using
        End Using
        Return folder
    End Function
End Module
