Imports System.IO
Imports System.IO.Compression
Imports Backup.BusinessLogicLayer
Imports Backup.DataAccessLayer

''' <summary>
''' The main window: backs up a source folder into a zip file in the destination folder, logs the
''' backup, and lists the destination's backup files and the newest log entries.
''' </summary>
Public Class frmBackupNew

    Private Sub frmBackupNew_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lblConnection.Text = DataAccessHelper.GetDataAccess().GetConSettings(Nothing)
        ShowLists()
    End Sub

    Private Sub btnBackup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBackup.Click
        Dim message As String = MakeBackup(txtSource.Text, txtDestination.Text, If(rdoType1.Checked, 1, 2))
        If message IsNot Nothing Then
            MessageBox.Show(message, Text)
        End If
        ShowLists()
    End Sub

    ''' <summary>
    ''' Zips the source folder into one file in the destination folder and logs it under the next
    ''' BackupID. Returns the message to show when the source folder is empty or missing, in which
    ''' case nothing is zipped or logged; else Nothing.
    ''' </summary>
    Friend Function MakeBackup(ByVal source As String, ByVal destination As String, ByVal backupType As Integer) As String
        If Not Directory.Exists(source) OrElse Directory.GetFileSystemEntries(source).Length = 0 Then
            Return "The source folder """ & source & """ is empty or missing."
        End If
        Dim fileName As String = "Backup_" & Now.ToString("yyyyMMdd_HHmmss") & ".zip"
        ZipFile.CreateFromDirectory(source, Path.Combine(destination, fileName))
        GVariables.G_BKUPType = backupType
        Dim log As New BackupLog(DataAccessHelper.GetDataAccess().getMaxId() + 1, Now, backupType.ToString(), My.Application.Info.Version.ToString(), source, destination, fileName, "Done")
        log.SaveFile()
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills the grid with the newest 100 log entries and the list with the destination's backup
    ''' files, oldest first.
    ''' </summary>
    Private Sub ShowLists()
        dgvLog.DataSource = DataAccessHelper.GetDataAccess().GetBackupLogTop100().Tables(0)
        lstFiles.Items.Clear()
        If Directory.Exists(txtDestination.Text) Then
            Dim files As FileInfo() = New DirectoryInfo(txtDestination.Text).GetFiles("*.zip")
            Array.Sort(files, New clsCompareFileInfo())
            For Each file As FileInfo In files
                lstFiles.Items.Add(file.Name)
            Next
        End If
    End Sub
End Class
