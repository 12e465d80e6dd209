''' <summary>
''' Orders FileInfo objects by LastWriteTime, oldest first, for non-generic sorts; non-FileInfo
''' arguments throw InvalidCastException.
''' </summary>
Public Class clsCompareFileInfo
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
        Implements IComparer.Compare
        Dim cfiX As IO.FileInfo = DirectCast(x, IO.FileInfo)
        Dim cfiY As IO.FileInfo = DirectCast(y, IO.FileInfo)

        Return DateTime.Compare(cfiX.LastWriteTime, cfiY.LastWriteTime)
    End Function
End Class
