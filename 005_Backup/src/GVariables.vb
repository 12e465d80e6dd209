''' <summary>
''' Values the whole program shares: the type of the backup being logged, and whether the
''' connection string comes from the Cabinet_ConnectionString setting.
''' </summary>
Public Module GVariables
    Public G_BKUPType As Integer
    Public DefaultOdbc As Boolean
End Module
