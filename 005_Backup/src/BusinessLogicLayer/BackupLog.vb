' Holds one backup-log entry in private fields filled by either constructor or the property
' setters, and writes it through SaveFile. SaveFile gets a DataAccess implementation from
' DataAccessHelper and passes the raw fields, not the property values, to AddNewBackupLog. So the
' empty-to-Nothing mapping in the getters never reaches the database, and an empty string is sent
' as an empty string. Whether anything is written depends on GVariables.G_BKUPType at the moment
' SaveFile runs.
Namespace BusinessLogicLayer
    Public Class BackupLog

#Region "Private Variables"
        ''' <summary>
        ''' Assigned only by the eight-argument constructor, and SaveFile always sends it as the ID.
        ''' </summary>
        Private _BackupID As Integer
        Private _BackupDate As Date
        Private _BackupType As String
        Private _Version As String
        Private _SourcePath As String
        Private _DestinationPath As String
        Private _BackupFileName As String
        Private _Status As String
#End Region
#Region "Constructors"
        ''' <summary>
        ''' Initializes a new instance of the <see cref="BackupLog" /> class.
        ''' </summary>
        Public Sub New(ByVal BackupDate As Date, ByVal BackupType As String, ByVal Version As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal BackupFileName As String, ByVal Status As String)
            ' _BackupID is not assigned here, so it keeps the Integer default 0, and SaveFile
            ' later sends 0 as the ID for entries built this way.
            _BackupDate = BackupDate
            _BackupType = BackupType
            _Version = Version
            _SourcePath = SourcePath
            _DestinationPath = DestinationPath
            _BackupFileName = BackupFileName
            _Status = Status
        End Sub 'New

        ''' <summary>
        ''' Initializes a new instance of the <see cref="BackupLog" /> class.
        ''' </summary>
        ''' <param name="BackupID">The backup ID.</param>
        Public Sub New(ByVal BackupID As Integer, ByVal BackupDate As Date, ByVal BackupType As String, ByVal Version As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal BackupFileName As String, ByVal Status As String)
            ' Use this overload when the ID must be chosen by the caller, since it is the only
            ' path that sets _BackupID.
            _BackupID = BackupID
            _BackupDate = BackupDate
            _BackupType = BackupType
            _Version = Version
            _SourcePath = SourcePath
            _DestinationPath = DestinationPath
            _BackupFileName = BackupFileName
            _Status = Status
        End Sub 'New

#End Region
#Region "Public Methods"

#Region "Properties"
        ''' <summary>
        ''' Gets or sets the backup date.
        ''' </summary>
        ''' <value>The backup date.</value>
        Public Property BackupDate() As Date
            Get
                Return _BackupDate
            End Get
            Set(ByVal value As Date)
                _BackupDate = value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the backup type.
        ''' </summary>
        ''' <value>The backup type.</value>
        Public Property BackupType() As String
            Get
                ' Returned exactly as stored, so an empty BackupType stays empty, unlike Version
                ' and the path properties.
                Return _BackupType
            End Get
            Set(ByVal value As String)
                _BackupType = value
            End Set
        End Property

        Public Property Version() As String
            Get
                ' Both Nothing and an empty string come back as Nothing. For example, after
                ' Version = "" the getter returns Nothing, while SaveFile still passes "" from the
                ' field.
                If String.IsNullOrEmpty(_Version) Then
                    Return Nothing
                Else
                    Return _Version
                End If
            End Get
            Set(ByVal value As String)
                _Version = value
            End Set
        End Property

        Public Property SourcePath() As String
            Get
                ' Same mapping as Version: an empty or Nothing source path reads as Nothing.
                If String.IsNullOrEmpty(_SourcePath) Then
                    Return Nothing
                Else
                    Return _SourcePath
                End If
            End Get
            Set(ByVal value As String)
                _SourcePath = value
            End Set
        End Property

        Public Property DestinationPath() As String
            Get
                ' An empty or Nothing destination path reads as Nothing; the stored field is left
                ' unchanged.
                If String.IsNullOrEmpty(_DestinationPath) Then
                    Return Nothing
                Else
                    Return _DestinationPath
                End If
            End Get
            Set(ByVal value As String)
                _DestinationPath = value
            End Set
        End Property


        Public Property BackupFileName() As String
            Get
                ' An empty or Nothing file name reads as Nothing, so callers can test this
                ' property with Is Nothing alone.
                If String.IsNullOrEmpty(_BackupFileName) Then
                    Return Nothing
                Else
                    Return _BackupFileName
                End If
            End Get
            Set(ByVal value As String)
                _BackupFileName = value
            End Set
        End Property

        Public Property Status() As String
            Get
                ' Returned as stored, with no empty-to-Nothing mapping.
                Return _Status
            End Get
            Set(ByVal value As String)
                _Status = value
            End Set
        End Property
#End Region

#End Region
#Region "Public Methods"

#Region "Reading"

#End Region

#Region "Saving"

        ''' <summary>
        ''' Writes only when G_BKUPType is 1 or 2, and stores nothing for any other value. Both
        ''' branches use the overload that takes the ID first and type and version as strings.
        ''' Returns whether the entry was written, so False for any other value.
        ''' </summary>
        Public Function SaveFile() As Boolean
            ' A new DataAccess instance is created by reflection on every call. Exceptions from
            ' GetDataAccess, such as a missing or invalid DataAccessLayerType setting, reach the
            ' caller instead of producing False.
            Dim objData As DataAccessLayer.DataAccess = DataAccessLayer.DataAccessHelper.GetDataAccess()
            ' The global type is read at call time, not stored in the entry, so the same object
            ' can save or not depending on when SaveFile is called.
            If GVariables.G_BKUPType = 1 Then
                Return objData.AddNewBackupLog(_BackupID, _BackupDate, _BackupType, _Version, _SourcePath, _DestinationPath, _BackupFileName, _Status)
            ElseIf GVariables.G_BKUPType = 2 Then
                Return objData.AddNewBackupLog(_BackupID, _BackupDate, _BackupType, _Version, _SourcePath, _DestinationPath, _BackupFileName, _Status)
            End If
            ' Reached for any G_BKUPType other than 1 or 2; nothing is written.
            Return False
        End Function
#End Region

#Region "Deleting"

#End Region

#End Region
#Region "Protected Methods"

#End Region
#Region "Private Methods"

#End Region
    End Class
End Namespace
