Namespace DataAccessLayer
    ''' <summary>
    ''' Base class for each log store. DataAccessHelper creates the subclass named in settings, so
    ''' that subclass needs a public parameterless constructor.
    ''' </summary>
    Public MustInherit Class DataAccess
#Region "public methods"
        Public MustOverride Function GetConSettings(ByRef _STR_ODBC As Object) As String
        Public MustOverride Function AddNewBackupLog(ByVal BackupDate As System.DateTime, ByVal BackupType As Integer, ByVal Version As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal BackupFileName As String, ByVal Status As String) As Boolean
        ''' <summary>
        ''' This overload takes an ID, with type and version as strings. The other takes no ID and
        ''' takes them as integers.
        ''' </summary>
        Public MustOverride Function AddNewBackupLog(ByVal BackupID As Integer, ByVal BackupDate As System.DateTime, ByVal BackupType As String, ByVal Version As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal BackupFileName As String, ByVal Status As String) As Boolean
        Public MustOverride Function GetBackupLogTop100() As System.Data.DataSet
        Public MustOverride Function getMaxId() As Integer
#End Region

#Region "protected methods"


        ''' <summary>
        ''' Gets the connection string.
        ''' </summary>
        ''' <value>The connection string.</value>
        ''' <remarks>
        '''Implemented in the DataAccess base class since it wont change for each provider.
        '''(it is possible to move it to the sub class if neeeded for any provider)
        ''' </remarks>
        Protected ReadOnly Property ConnectionString() As String
            Get
                Dim ConnString As String = ""
                ' The setting is needed only when DefaultOdbc is True; else the fixed DSN is used.
                If GVariables.DefaultOdbc = False OrElse Not String.IsNullOrEmpty(My.Settings.Cabinet_ConnectionString) Then
                    If GVariables.DefaultOdbc = True Then
                        ConnString = My.Settings.Cabinet_ConnectionString.ToString
                    Else
                        ConnString = "Dsn=cabinet;uid=<user>;pwd=<password>"


                    End If
                End If

                ' Thrown as NullReferenceException, so callers must catch that type to handle
                ' missing configuration.
                If String.IsNullOrEmpty(ConnString) Then
                    Throw New NullReferenceException("Connection String missing from app.config file")
                End If

                Return ConnString
            End Get
        End Property
#End Region

    End Class


End Namespace
