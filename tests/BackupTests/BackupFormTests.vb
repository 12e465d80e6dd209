Imports System.IO
Imports System.IO.Compression
Imports Backup
Imports Backup.DataAccessLayer
Imports Xunit

''' <summary>
''' Each test drives frmBackupNew through its controls against a fresh database and folder from
''' NewFolder.
''' </summary>
Public Class BackupFormTests

    <Fact>
    Public Sub TheBackupButtonZipsTheSourceAndLogsItUnderTheNextId()
        Dim folder As String = NewFolder()
        Dim source As String = Directory.CreateDirectory(Path.Combine(folder, "source")).FullName
        Dim destination As String = Directory.CreateDirectory(Path.Combine(folder, "destination")).FullName
        File.WriteAllText(Path.Combine(source, "a.txt"), "first")
        File.WriteAllText(Path.Combine(source, "b.txt"), "second")
        ' Seeding ID 41 makes the expected new ID 42, and dating it a day back keeps the new entry
        ' first in the newest-first log.
        DataAccessHelper.GetDataAccess().AddNewBackupLog(41, Now.AddDays(-1), "1", "1.0", "old", "old", "old.zip", "Done")

        Using form As New frmBackupNew()
            ' Show runs the Load handler before the folders are set; the lists checked below come
            ' from the refresh that the click runs.
            form.Show()
            form.txtSource.Text = source
            form.txtDestination.Text = destination
            ' Choosing the second radio button makes MakeBackup use type 2, which is logged as the
            ' string "2".
            form.rdoType2.Checked = True
            form.btnBackup.PerformClick()

            ' Single fails unless the destination holds exactly one file, the zip just made.
            Dim zip As String = Directory.GetFiles(destination).Single()
            Using archive As ZipArchive = ZipFile.OpenRead(zip)
                Assert.Equal({"a.txt", "b.txt"}, archive.Entries.Select(Function(entry) entry.FullName).OrderBy(Function(name) name))
            End Using
            Dim newest As DataRow = DataAccessHelper.GetDataAccess().GetBackupLogTop100().Tables(0).Rows(0)
            Assert.Equal(42, CInt(newest("BackupID")))
            Assert.Equal("2", CStr(newest("BackupType")))
            Assert.Equal(Path.GetFileName(zip), CStr(newest("BackupFileName")))
            Assert.Equal({Path.GetFileName(zip)}, form.lstFiles.Items.Cast(Of String)())
            ' Two rows: the seeded entry and the new backup.
            Assert.Equal(2, form.dgvLog.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptyOrMissingSourceIsToldAndNothingIsZippedOrLogged()
        Dim folder As String = NewFolder()
        Dim empty As String = Directory.CreateDirectory(Path.Combine(folder, "empty")).FullName
        Using form As New frmBackupNew()
            ' An empty folder is refused with a message naming it; a missing one below is refused
            ' too.
            Assert.Contains(empty, form.MakeBackup(empty, folder, 1))
            Assert.NotNull(form.MakeBackup(Path.Combine(folder, "missing"), folder, 1))
        End Using
        Assert.Empty(Directory.GetFiles(folder, "*.zip"))
        ' The database is fresh from NewFolder, so a highest ID of 0 proves neither call logged
        ' anything.
        Assert.Equal(0, DataAccessHelper.GetDataAccess().getMaxId())
    End Sub

    <Fact>
    Public Sub TheFileComparerPutsTheOldestFirst()
        Dim folder As String = NewFolder()
        Dim newer As New FileInfo(Path.Combine(folder, "newer.zip"))
        Dim older As New FileInfo(Path.Combine(folder, "older.zip"))
        File.WriteAllText(newer.FullName, "")
        File.WriteAllText(older.FullName, "")
        newer.LastWriteTime = Now
        ' Both files are written almost at once, so their times are set an hour apart to give the
        ' comparer a clear order.
        older.LastWriteTime = Now.AddHours(-1)
        Dim files As FileInfo() = {New FileInfo(newer.FullName), New FileInfo(older.FullName)}
        ' The array starts newest first, so the assertion only holds if the comparer reorders it
        ' oldest first.
        Array.Sort(files, New clsCompareFileInfo())
        Assert.Equal({"older.zip", "newer.zip"}, files.Select(Function(file) file.Name))
    End Sub
End Class
