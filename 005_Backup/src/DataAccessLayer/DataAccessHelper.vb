' Creates the DataAccess implementation named by the DataAccessLayerType setting. The name is
' resolved to a type, checked against the DataAccess base type, and instantiated. Each call
' returns a new instance, and each failed stage throws rather than returning Nothing.
Namespace DataAccessLayer
    Public Class DataAccessHelper

        Public Shared Function GetDataAccess() As DataAccess

            'Get dataAccessType = @ Reading from a configuration file=: DataAccessType;


            Dim dataAccessType As String

            dataAccessType = My.Settings.DataAccessLayerType

            If String.IsNullOrEmpty(dataAccessType) Then
                Throw New NullReferenceException("ConnectionString configuration is missing from you web.config. It should contain  <connectionStrings> <add key=""aspnet_support_website"" value=""Server=(local);Integrated Security=True;Database=Issue_Tracker"" </connectionStrings>")
            End If

            ' Without an assembly qualifier, Type.GetType searches only the calling assembly and
            ' the core library.
            Dim accessType As Type = Type.[GetType](dataAccessType)
            If accessType Is Nothing Then

                Throw New NullReferenceException("DataAccessType can not be found")

            End If

            Dim basetype As Type = Type.GetType("Backup.DataAccessLayer.DataAccess")


            If Not basetype.IsAssignableFrom(accessType) Then
                Throw New ArgumentException("DataAccessType does not inherits from Cabinet.Paper.DataAccessLayer.DataAccess ")

            End If

            ' The type must have a public parameterless constructor.
            Return DirectCast(Activator.CreateInstance(accessType), DataAccess)

        End Function
    End Class
End Namespace
