Imports Backup
Imports Backup.BusinessLogicLayer
Imports Backup.DataAccessLayer
Imports Xunit

Public Class DataLayerTests

    ''' <summary>
    ''' Changes a setting on the shared MySettings.Default instance only while the test runs; the
    ''' Finally restores the old value even when an assertion fails, so later tests see the
    ''' original.
    ''' </summary>
    Private Shared Sub WithSetting(ByVal name As String, ByVal value As String, ByVal test As Action)
        Dim settings As Backup.My.MySettings = Backup.My.MySettings.Default
        Dim saved As Object = settings(name)
        settings(name) = value
        Try
            test()
        Finally
            settings(name) = saved
        End Try
    End Sub

    <Fact>
    Public Sub DataAccessHelperRefusesAMissingUnknownOrWrongType()
        ' An empty or unknown class name is expected to end in NullReferenceException, while a
        ' real class that is not a DataAccess gives ArgumentException.
        WithSetting("DataAccessLayerType", "", Sub() Assert.Throws(Of NullReferenceException)(Function() DataAccessHelper.GetDataAccess()))
        WithSetting("DataAccessLayerType", "Backup.DataAccessLayer.NoSuchClass", Sub() Assert.Throws(Of NullReferenceException)(Function() DataAccessHelper.GetDataAccess()))
        WithSetting("DataAccessLayerType", "Backup.clsCompareFileInfo", Sub() Assert.Throws(Of ArgumentException)(Function() DataAccessHelper.GetDataAccess()))
    End Sub

    <Fact>
    Public Sub TheConnectionStringFollowsDefaultOdbcAndNeedsTheSetting()
        Try
            GVariables.DefaultOdbc = True
            ' With DefaultOdbc True the bare DSN comes back; with False the string also carries
            ' uid and pwd.
            Assert.Equal("Dsn=cabinet", DataAccessHelper.GetDataAccess().GetConSettings(Nothing))
            GVariables.DefaultOdbc = False
            Assert.Equal("Dsn=cabinet;uid=<user>;pwd=<password>", DataAccessHelper.GetDataAccess().GetConSettings(Nothing))
            GVariables.DefaultOdbc = True
            WithSetting("Cabinet_ConnectionString", "", Sub() Assert.Throws(Of NullReferenceException)(Function() DataAccessHelper.GetDataAccess().GetConSettings(Nothing)))
        Finally
            ' DefaultOdbc goes back to False whatever happens, so other tests get the connection
            ' string without this test's changes.
            GVariables.DefaultOdbc = False
        End Try
    End Sub

    <Fact>
    Public Sub SaveFileStoresAndReportsOnlyTypesOneAndTwo()
        NewFolder()
        GVariables.G_BKUPType = 3
        ' With G_BKUPType 3, SaveFile reports False and the highest ID staying 0 shows no row was
        ' written.
        Assert.False(New BackupLog(1, Now, "3", "1.0", "source", "destination", "file.zip", "Done").SaveFile())
        Assert.Equal(0, DataAccessHelper.GetDataAccess().getMaxId())
        GVariables.G_BKUPType = 1
        Assert.True(New BackupLog(1, Now, "1", "1.0", "source", "destination", "file.zip", "Done").SaveFile())
        Assert.Equal(1, DataAccessHelper.GetDataAccess().getMaxId())
    End Sub

    <Fact>
    Public Sub GetBackupLogTop100ReturnsTheNewest100Rows()
        NewFolder()
        Dim data As DataAccess = DataAccessHelper.GetDataAccess()
        ' 0 To 100 adds 101 rows, one over the limit, on consecutive days so each date is
        ' distinct.
        For day As Integer = 0 To 100
            data.AddNewBackupLog(New Date(2020, 1, 1).AddDays(day), 1, 1, "source", "destination", "day" & day & ".zip", "Done")
        Next
        Dim rows As DataRowCollection = data.GetBackupLogTop100().Tables(0).Rows
        Assert.Equal(100, rows.Count)
        Assert.Equal("day100.zip", rows(0)("BackupFileName"))
        ' The oldest row, day 0, is the one the limit drops.
        Assert.DoesNotContain("day0.zip", rows.Cast(Of DataRow)().Select(Function(row) CStr(row("BackupFileName"))))
    End Sub
End Class
