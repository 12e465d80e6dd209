<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBackupNew
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.txtSource = New System.Windows.Forms.TextBox()
        Me.lblDestination = New System.Windows.Forms.Label()
        Me.txtDestination = New System.Windows.Forms.TextBox()
        Me.rdoType1 = New System.Windows.Forms.RadioButton()
        Me.rdoType2 = New System.Windows.Forms.RadioButton()
        Me.btnBackup = New System.Windows.Forms.Button()
        Me.lstFiles = New System.Windows.Forms.ListBox()
        Me.dgvLog = New System.Windows.Forms.DataGridView()
        Me.lblConnection = New System.Windows.Forms.Label()
        CType(Me.dgvLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSource
        '
        Me.lblSource.AutoSize = True
        Me.lblSource.Location = New System.Drawing.Point(12, 15)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Text = "Source folder"
        '
        'txtSource
        '
        Me.txtSource.Location = New System.Drawing.Point(130, 12)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.Size = New System.Drawing.Size(480, 20)
        Me.txtSource.TabIndex = 0
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Location = New System.Drawing.Point(12, 41)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Text = "Destination folder"
        '
        'txtDestination
        '
        Me.txtDestination.Location = New System.Drawing.Point(130, 38)
        Me.txtDestination.Name = "txtDestination"
        Me.txtDestination.Size = New System.Drawing.Size(480, 20)
        Me.txtDestination.TabIndex = 1
        '
        'rdoType1
        '
        Me.rdoType1.AutoSize = True
        Me.rdoType1.Checked = True
        Me.rdoType1.Location = New System.Drawing.Point(130, 66)
        Me.rdoType1.Name = "rdoType1"
        Me.rdoType1.TabIndex = 2
        Me.rdoType1.TabStop = True
        Me.rdoType1.Text = "Type 1"
        '
        'rdoType2
        '
        Me.rdoType2.AutoSize = True
        Me.rdoType2.Location = New System.Drawing.Point(230, 66)
        Me.rdoType2.Name = "rdoType2"
        Me.rdoType2.TabIndex = 3
        Me.rdoType2.Text = "Type 2"
        '
        'btnBackup
        '
        Me.btnBackup.Location = New System.Drawing.Point(535, 63)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(75, 23)
        Me.btnBackup.TabIndex = 4
        Me.btnBackup.Text = "Backup"
        '
        'lstFiles
        '
        Me.lstFiles.Location = New System.Drawing.Point(12, 95)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(598, 95)
        Me.lstFiles.TabIndex = 5
        '
        'dgvLog
        '
        Me.dgvLog.AllowUserToAddRows = False
        Me.dgvLog.Location = New System.Drawing.Point(12, 200)
        Me.dgvLog.Name = "dgvLog"
        Me.dgvLog.ReadOnly = True
        Me.dgvLog.Size = New System.Drawing.Size(598, 220)
        Me.dgvLog.TabIndex = 6
        '
        'lblConnection
        '
        Me.lblConnection.AutoSize = True
        Me.lblConnection.Location = New System.Drawing.Point(12, 430)
        Me.lblConnection.Name = "lblConnection"
        '
        'frmBackupNew
        '
        Me.ClientSize = New System.Drawing.Size(622, 455)
        Me.Controls.Add(Me.lblSource)
        Me.Controls.Add(Me.txtSource)
        Me.Controls.Add(Me.lblDestination)
        Me.Controls.Add(Me.txtDestination)
        Me.Controls.Add(Me.rdoType1)
        Me.Controls.Add(Me.rdoType2)
        Me.Controls.Add(Me.btnBackup)
        Me.Controls.Add(Me.lstFiles)
        Me.Controls.Add(Me.dgvLog)
        Me.Controls.Add(Me.lblConnection)
        Me.Name = "frmBackupNew"
        Me.Text = "Backup"
        CType(Me.dgvLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents txtDestination As System.Windows.Forms.TextBox
    Friend WithEvents rdoType1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoType2 As System.Windows.Forms.RadioButton
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents lstFiles As System.Windows.Forms.ListBox
    Friend WithEvents dgvLog As System.Windows.Forms.DataGridView
    Friend WithEvents lblConnection As System.Windows.Forms.Label
End Class
