Imports App.Config
Imports App.Startup
Imports System.ComponentModel
Imports System.IO.Compression

Namespace Forms.Status

    Partial Class StatusForm

        ''' <summary>
        ''' This is the same settings file that BackupForm reads. The LastBackup value written here
        ''' drives its protected and at-risk status.
        ''' </summary>
        Private _settingsIni As norroRo.[Class].ini = New norroRo.[Class].ini(AppSettings.SettingsFilePath)
        ''' <summary>
        ''' The tick count is appended without a separator and goes negative after about 24.9 days
        ''' of uptime. Forms created in the same tick share this path.
        ''' </summary>
        Friend TempPath As String = Alphaleonis.Win32.Filesystem.Path.GetTempPath() & Environment.TickCount
        ''' <summary>
        ''' Both branches fill Sources. Each item pairs a path on disk with its entry name in the
        ''' archive.
        ''' </summary>
        Friend Sources As List(Of BackupItem) = New List(Of BackupItem)
        ''' <summary>
        ''' Targets(0) is the folder that receives the finished archive. Backups(0) is the archive
        ''' to recover from. The worker uses only the first item of each.
        ''' </summary>
        Friend Targets As List(Of BackupItem) = New List(Of BackupItem)
        Friend Backups As List(Of BackupItem) = New List(Of BackupItem)
        Friend Recovered As List(Of BackupItem) = New List(Of BackupItem)
        Friend Skipped As List(Of BackupItem) = New List(Of BackupItem)
        Friend Failed As List(Of BackupItem) = New List(Of BackupItem)
        Friend Pending As List(Of BackupItem) = New List(Of BackupItem)
        Friend Completed As List(Of BackupItem) = New List(Of BackupItem)
        ''' <summary>
        ''' Long keeps byte totals above Integer.MaxValue, about 2.1 GB, from overflowing.
        ''' </summary>
        Private _totalBytes As Long = 0L
        Private _doneBytes As Long = 0L
        Private _currentSource As String
        Private _currentTarget As String
        Private _startTick As Long
        Private _cancelRequested As Boolean
        ''' <summary>
        ''' Finished is set only in RunWorkerCompleted, so callers read it after ShowDialog returns.
        ''' </summary>
        Friend Finished As Boolean
        Friend ProcessedBytes As Long = 0L

        ''' <summary>The entry that marks an archive as written by this program's backup.</summary>
        Friend Const ArchiveMarker As String = "backup.marker"
        ''' <summary>The data folders backed up, named as their entries in the archive are.</summary>
        Private Shared ReadOnly SourceFolders As String() = {"ApplicationData/Microsoft/Outlook", "LocalApplicationData/Microsoft/Outlook", "ApplicationData/Microsoft/Signatures", "MyDocuments/Outlook Files"}

        ''' <summary>
        ''' SetLabelText uses this delegate to re-invoke itself on the label's UI thread.
        ''' </summary>
        Private Delegate Sub SetLabelTextDelegate(ByVal targetLabel As Label, ByVal Text As String)

        Public Sub New()
            InitializeComponent()
            ' Attached here instead of with Handles, so attaching them again elsewhere would run
            ' each handler twice.
            AddHandler Me.Load, AddressOf StatusForm_Load
            AddHandler Me.FormClosing, AddressOf StatusForm_FormClosing
            AddHandler Me.FormClosed, AddressOf StatusForm_FormClosed
        End Sub

        Private Sub StatusForm_Load()
            ' Starting at Load means the work begins as soon as the caller's ShowDialog displays
            ' the form.
            BackgroundWorker1.RunWorkerAsync()
        End Sub

        ''' <summary>
        ''' By the time RunWorkerCompleted calls Close, IsBusy is false, so that second close goes
        ''' through.
        ''' </summary>
        Private Sub StatusForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
            ' The worker stops before its next file and then closes the form.
            If BackgroundWorker1.IsBusy Then
                _cancelRequested = True
                e.Cancel = True
            End If
        End Sub

        Private Sub StatusForm_FormClosed()
            ' The temp folder is removed with everything in it. After a cancelled backup, that
            ' includes the unfinished archive.
            If Directory.Exists(TempPath) Then Directory.Delete(TempPath, True)
        End Sub

        ''' <summary>Backs up into the folder Targets(0), or recovers from the archive Backups(0).</summary>
        Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
            SetLabelText(LabelStatus, ResourceStrings.StatusPrepare)
            Directory.CreateDirectory(TempPath)
            ' When both lists are filled, recovery wins.
            If Backups.Count > 0 Then RecoverFiles() Else BackUpFiles()
            ' Passing the flag on makes RunWorkerCompleted see Cancelled, which leaves Finished
            ' false.
            e.Cancel = _cancelRequested
        End Sub

        Private Sub BackUpFiles()
            SetLabelText(LabelStatus, ResourceStrings.StatusCalculatingSize)
            For Each source As String In SourceFolders
                Dim folder As String = DiskPath(source)
                ' A data folder that does not exist on this machine is skipped rather than treated
                ' as an error.
                If Not Directory.Exists(folder) Then Continue For
                For Each file As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
                    ' For example, folder ...\Roaming\Microsoft\Outlook and file
                    ' ...\Outlook\a\b.pst give the suffix \a\b.pst. That becomes the entry name
                    ' ApplicationData/Microsoft/Outlook/a/b.pst, which DiskPath can map back.
                    Sources.Add(New BackupItem(file, source & file.Substring(folder.Length).Replace(Path.DirectorySeparatorChar, "/"c)))
                    ' The total is summed before zipping, so AddProgress can turn each file's size
                    ' into a percentage.
                    _totalBytes += New FileInfo(file).Length
                Next
            Next
            SetLabelText(LabelStatus, ResourceStrings.StatusBackingUp)
            ' The archive is built in the temp folder and moved only when complete. Names carry
            ' the time to the second.
            Dim archive As String = Path.Combine(TempPath, "Backup " & Now.ToString("yyyy-MM-dd HHmmss") & ".zip")
            Using zip As ZipArchive = ZipFile.Open(archive, ZipArchiveMode.Create)
                ' The marker is an empty entry whose presence is what IsBackupArchive checks for.
                zip.CreateEntry(ArchiveMarker)
                For Each item As BackupItem In Sources
                    ' Returning here disposes the zip, skips the move and the LastBackup write,
                    ' and leaves the archive for FormClosed to delete.
                    If _cancelRequested Then Return
                    zip.CreateEntryFromFile(item.Path, item.EntryName)
                    Completed.Add(item)
                    AddProgress(New FileInfo(item.Path).Length)
                Next
            End Using
            SetLabelText(LabelStatus, ResourceStrings.StatusFinalizing)
            ' Any exception here, or while zipping, ends DoWork with e.Error set, so Finished
            ' stays false.
            File.Move(archive, Path.Combine(Targets(0).Path, Path.GetFileName(archive)))
            _settingsIni.WriteValue("Backup", "LastBackup", Now.ToString("o"))
        End Sub

        Private Sub RecoverFiles()
            SetLabelText(LabelStatus, ResourceStrings.StatusCalculatingSize)
            Using zip As ZipArchive = ZipFile.OpenRead(Backups(0).Path)
                ' The marker has no place on disk, so it is left out of both the list and the byte
                ' total.
                For Each entry As ZipArchiveEntry In zip.Entries.Where(Function(x) x.FullName <> ArchiveMarker)
                    ' DiskPath resolves the entry name against this machine's special folders, so
                    ' files are restored into the current user's locations.
                    Sources.Add(New BackupItem(DiskPath(entry.FullName), entry.FullName))
                    _totalBytes += entry.Length
                Next
                For Each item As BackupItem In Sources
                    If _cancelRequested Then Return
                    Dim entry As ZipArchiveEntry = zip.GetEntry(item.EntryName)
                    Try
                        Directory.CreateDirectory(Path.GetDirectoryName(item.Path))
                        entry.ExtractToFile(item.Path, True)
                        Recovered.Add(item)
                    Catch ex As Exception
                        Failed.Add(item)
                    End Try
                    ' Failed files are still counted, so the bar reaches 100 percent at the end.
                    AddProgress(entry.Length)
                Next
            End Using
            SetLabelText(LabelStatus, ResourceStrings.StatusFinalizing)
        End Sub

        ''' <summary>Where a name such as ApplicationData/Microsoft/Outlook/a.pst lies on this machine.</summary>
        Private Shared Function DiskPath(ByVal name As String) As String
            ' Splitting into at most two parts yields the special-folder name and the rest. For
            ' example, ApplicationData/Microsoft/Outlook/a.pst gives ApplicationData and
            ' Microsoft/Outlook/a.pst.
            Dim parts As String() = name.Split({"/"c}, 2)
            ' The first part must be an Environment.SpecialFolder member name, or Enum.Parse
            ' throws. The parsed value is handed to SpecialFolderResolver.Instance to get the
            ' folder on disk.
            Return Path.Combine(SpecialFolderResolver.Instance.Invoke(CType([Enum].Parse(GetType(Environment.SpecialFolder), parts(0)), Environment.SpecialFolder)), parts(1).Replace("/"c, Path.DirectorySeparatorChar))
        End Function

        Private Sub AddProgress(ByVal bytes As Long)
            _doneBytes += bytes
            ProcessedBytes = _doneBytes
            ' Integer division rounds down: 750 of 3000 bytes reports 25. With nothing to copy, it
            ' reports 100 straight away.
            BackgroundWorker1.ReportProgress(CInt(If(_totalBytes = 0, 100, _doneBytes * 100 \ _totalBytes)))
        End Sub

        Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
            ' ProgressChanged runs on the UI thread, so the bar can be set directly.
            ProgressBar1.Value = e.ProgressPercentage
        End Sub

        Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
            Finished = e.Error Is Nothing AndAlso Not e.Cancelled
            ' Closing ends the caller's ShowDialog, which then reads Finished and the result
            ' lists.
            Close()
        End Sub

        Private Sub SetLabelText(ByVal targetLabel As Label, ByVal Text As String)
            If targetLabel.InvokeRequired Then
                ' Invoke waits until the UI thread has set the text, so the status label's
                ' messages appear in order.
                targetLabel.Invoke(New SetLabelTextDelegate(AddressOf SetLabelText), targetLabel, Text)
            Else
                targetLabel.Text = Text
            End If
        End Sub

        ''' <summary>True when file is an archive that this program's backup wrote.</summary>
        Friend Shared Function IsBackupArchive(ByVal file As String) As Boolean
            Try
                ' Only InvalidDataException is caught, so a file that cannot be opened at all
                ' still throws to the caller.
                Using zip As ZipArchive = ZipFile.OpenRead(file)
                    Return zip.GetEntry(ArchiveMarker) IsNot Nothing
                End Using
            Catch ex As InvalidDataException
                Return False
            End Try
        End Function

    End Class

End Namespace
