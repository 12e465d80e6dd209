Imports System.Data
Imports System.Data.Odbc

Namespace DataAccessLayer
    ''' <summary>
    ''' Keeps the backup log in the BackupLog table of the ODBC data source that ConnectionString
    ''' names. DataAccessHelper creates it when the DataAccessLayerType setting names this class.
    ''' </summary>
    Public Class OdbcDataAccess
        Inherits DataAccess

        ''' <summary>
        ''' Hands back the connection string in use, both as the result and through _STR_ODBC.
        ''' </summary>
        Public Overrides Function GetConSettings(ByRef _STR_ODBC As Object) As String
            ' The value comes from the inherited ConnectionString, which DataLayerTests shows
            ' changing with GVariables.DefaultOdbc and throwing NullReferenceException when
            ' DefaultOdbc is True and Cabinet_ConnectionString is empty; callers passing the
            ' literal Nothing still get it as the return value.
            _STR_ODBC = ConnectionString
            Return CStr(_STR_ODBC)
        End Function

        ''' <summary>
        ''' BackupID is not in the column list, so a row added through this overload takes whatever
        ''' BackupID the table gives a row without one.
        ''' </summary>
        Public Overrides Function AddNewBackupLog(ByVal BackupDate As System.DateTime, ByVal BackupType As Integer, ByVal Version As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal BackupFileName As String, ByVal Status As String) As Boolean
            ' ODBC binds each ? by position, so the values must follow the column order exactly;
            ' the result is True only when exactly one row was inserted.
            Return Execute("INSERT INTO BackupLog (BackupDate, BackupType, Version, SourcePath, DestinationPath, BackupFileName, Status) VALUES (?, ?, ?, ?, ?, ?, ?)",
                           BackupDate, BackupType, Version, SourcePath, DestinationPath, BackupFileName, Status)
        End Function

        ''' <summary>
        ''' Here the caller chooses BackupID, as MakeBackup does with getMaxId() + 1; nothing in
        ''' this class checks whether that ID is already taken.
        ''' </summary>
        Public Overrides Function AddNewBackupLog(ByVal BackupID As Integer, ByVal BackupDate As System.DateTime, ByVal BackupType As String, ByVal Version As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal BackupFileName As String, ByVal Status As String) As Boolean
            Return Execute("INSERT INTO BackupLog (BackupID, BackupDate, BackupType, Version, SourcePath, DestinationPath, BackupFileName, Status) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                           BackupID, BackupDate, BackupType, Version, SourcePath, DestinationPath, BackupFileName, Status)
        End Function

        ''' <summary>
        ''' The newest 100 entries, newest first.
        ''' </summary>
        Public Overrides Function GetBackupLogTop100() As DataSet
            Dim result As New DataSet()
            Using connection As New OdbcConnection(ConnectionString)
                ' Newest first by BackupDate, so with 101 rows a day apart the newest 100 come
                ' back and the oldest is dropped; rows with equal dates have no set order among
                ' themselves.
                Dim adapter As New OdbcDataAdapter("SELECT BackupID, BackupDate, BackupType, Version, SourcePath, DestinationPath, BackupFileName, Status FROM BackupLog ORDER BY BackupDate DESC LIMIT 100", connection)
                ' Fill opens and closes the connection itself, and names the table BackupLog,
                ' which callers reach as Tables(0).
                adapter.Fill(result, "BackupLog")
            End Using
            Return result
        End Function

        ''' <summary>
        ''' The highest BackupID, or 0 when the log is empty.
        ''' </summary>
        Public Overrides Function getMaxId() As Integer
            Using connection As New OdbcConnection(ConnectionString)
                connection.Open()
                ' COALESCE turns the NULL that MAX gives on an empty table into 0, so CInt never
                ' sees DBNull and the first backup logged by MakeBackup gets ID 1; with 41 as the
                ' highest ID, the next one is 42.
                Using command As New OdbcCommand("SELECT COALESCE(MAX(BackupID), 0) FROM BackupLog", connection)
                    Return CInt(command.ExecuteScalar())
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Runs one parameterised statement on its own connection; values arrive in placeholder
        ''' order and any database error is thrown rather than returned as False.
        ''' </summary>
        Private Function Execute(ByVal sql As String, ByVal ParamArray values As Object()) As Boolean
            Using connection As New OdbcConnection(ConnectionString)
                connection.Open()
                Using command As New OdbcCommand(sql, connection)
                    For Each value As Object In values
                        ' The name "?" is never used for binding, since ODBC parameters go by
                        ' order; a Nothing value such as an unset string is sent as DBNull so it
                        ' is stored as NULL.
                        command.Parameters.AddWithValue("?", If(value, DBNull.Value))
                    Next
                    Return command.ExecuteNonQuery() = 1
                End Using
            End Using
        End Function
    End Class
End Namespace
