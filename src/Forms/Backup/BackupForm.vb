Imports App.Config
Imports App.Forms.Status
Imports App.Startup
Imports System.ComponentModel
Imports System.Globalization

Namespace Forms.Backup

    Partial Class BackupForm

        ''' <summary>
        ''' Field initializers run before the constructor body, so the AppSettings paths are already
        ''' set when these objects are created.
        ''' </summary>
        Friend _primaryIni As norroRo.[Class].ini = New norroRo.[Class].ini(AppSettings.SettingsFilePath)
        Friend _secondaryIni As norroRo.[Class].ini = New norroRo.[Class].ini(AppSettings.ConfigFilePath)
        Friend _selectedBackupPath As String = Nothing
        Friend _recoveryFilePath As String = Nothing
        Friend _lastError As String = Nothing
        Friend _backupSize As Long = 0L
        Friend _licenseState As LicenseStatus

        ''' <summary>
        ''' Handlers for Shown, FormClosing, FormClosed and Load are attached here rather than with
        ''' Handles, so attaching them again elsewhere would run each of them twice.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
            AddHandler Me.Shown, AddressOf BackupForm_Shown
            AddHandler Me.FormClosing, AddressOf BackupForm_FormClosing
            AddHandler Me.FormClosed, AddressOf BackupForm_FormClosed
            AddHandler Me.Load, AddressOf BackupForm_Load
        End Sub

        Private Sub BackupForm_Load()
            ' The Location key is written by the folder picker below, so the folder chosen in an
            ' earlier session comes back here.
            _selectedBackupPath = _primaryIni.ReadValue("Backup", "Location")
            TextBoxBackupLocation.Text = _selectedBackupPath
            LabelRecoveryStatus.Text = ResourceStrings.RecoveryWelcomeStatus
            UpdateBackupStatus()
            ' The timer re-runs UpdateBackupStatus, so the status label moves from protected to at
            ' risk when the seven days run out while the window is open.
            TimerBackupStatus.Start()
        End Sub

        Private Sub BackupForm_Shown()
            ' Starting the check on Shown lets the window appear before the licence server is
            ' asked. The upgrade menu item keeps its designer visibility until the result arrives.
            BackgroundWorkerLicenseCheck.RunWorkerAsync()
        End Sub

        Private Sub BackupForm_FormClosing()
            ' Stopping the timer here means no tick updates labels while the form is being torn
            ' down.
            TimerBackupStatus.Stop()
        End Sub

        Private Sub BackupForm_FormClosed()
        End Sub

        Private Sub TimerBackupStatus_Tick() Handles TimerBackupStatus.Tick
            UpdateBackupStatus()
        End Sub

        ''' <summary>Unprotected without a recorded backup, protected within 7 days of it, at risk after.</summary>
        Private Sub UpdateBackupStatus()
            Dim last As Date
            ' RoundtripKind matches the "o" format that StatusForm writes to LastBackup. A missing
            ' or unparsable value leaves last at its default and counts as unprotected.
            If Not Date.TryParse(_primaryIni.ReadValue("Backup", "LastBackup"), CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, last) Then
                LabelStatus.Text = ResourceStrings.StatusBarUnprotected
            ElseIf Now - last <= TimeSpan.FromDays(7) Then
                LabelStatus.Text = ResourceStrings.StatusBarProtected
            Else
                LabelStatus.Text = ResourceStrings.StatusBarAtRisk
            End If
            ' While _lastError is set, it replaces the date. Only a backup that finishes clears
            ' it. When parsing failed, last equals Nothing and the label is left blank.
            LabelBackupStatus.Text = If(_lastError, If(last = Nothing, "", "Last backup: " & last.ToString()))
        End Sub

        Private Sub LinkLabelBackupLocation_LinkClicked() Handles LinkLabelBackupLocation.LinkClicked
            If FolderBrowserDialogBackupSelectLocation.ShowDialog(Me) <> DialogResult.OK Then Return
            _selectedBackupPath = FolderBrowserDialogBackupSelectLocation.SelectedPath
            TextBoxBackupLocation.Text = _selectedBackupPath
            ' The folder is saved at once, before any backup runs, so it survives even if no
            ' backup is made.
            _primaryIni.WriteValue("Backup", "Location", _selectedBackupPath)
        End Sub

        Private Sub LinkLabelBackupNow_LinkClicked() Handles LinkLabelBackupNow.LinkClicked
            ' Without this check, StatusForm would build the whole archive in its temp folder and
            ' only then fail when moving it into a folder that does not exist.
            If String.IsNullOrEmpty(_selectedBackupPath) OrElse Not Directory.Exists(_selectedBackupPath) Then
                _lastError = "Choose an existing folder as the backup location first."
            Else
                Using status As New StatusForm()
                    ' Only Targets is filled, so StatusForm's worker takes the backup branch and
                    ' writes the archive into Targets(0).
                    status.Targets.Add(New BackupItem(_selectedBackupPath, Nothing))
                    status.ShowDialog(Me)
                    ' Finished is false when the user closed the dialog early or the worker threw.
                    _lastError = If(status.Finished, Nothing, "The backup did not finish.")
                End Using
            End If
            UpdateBackupStatus()
        End Sub

        Private Sub LinkLabelRecoveryFile_LinkClicked() Handles LinkLabelRecoveryFile.LinkClicked
            If OpenFileDialogRecoveryFile.ShowDialog(Me) <> DialogResult.OK Then Return
            LabelRecoveryFile.Text = OpenFileDialogRecoveryFile.FileName
            ' Only an archive that contains the marker entry is kept. A file that is not a zip
            ' archive gives False rather than an exception.
            _recoveryFilePath = If(StatusForm.IsBackupArchive(OpenFileDialogRecoveryFile.FileName), OpenFileDialogRecoveryFile.FileName, Nothing)
            LabelRecoveryStatus.Text = If(_recoveryFilePath Is Nothing, ResourceStrings.RecoveryIncompatibleBackup, ResourceStrings.RecoveryReady)
        End Sub

        Private Sub LinkLabelRecoverNow_LinkClicked() Handles LinkLabelRecoverNow.LinkClicked
            If _recoveryFilePath Is Nothing Then
                LabelRecoveryStatus.Text = ResourceStrings.RecoveryWelcomeStatus
            ElseIf Process.GetProcesses().Any(Function(p) p.ProcessName.Equals("OUTLOOK", StringComparison.OrdinalIgnoreCase)) Then
                LabelRecoveryStatus.Text = ResourceStrings.RecoveryCompatibleAppRunning
            Else
                Using status As New StatusForm()
                    ' Filling Backups makes StatusForm take the recovery branch.
                    status.Backups.Add(New BackupItem(_recoveryFilePath, Nothing))
                    status.ShowDialog(Me)
                    ' A run that reaches the end but could not write even one file is still
                    ' reported as failed.
                    LabelRecoveryStatus.Text = If(status.Finished AndAlso status.Failed.Count = 0, "Recovery finished.", ResourceStrings.RecoveryFailedString)
                End Using
            End If
        End Sub

        Private Sub PictureBoxHelpMenu_Click() Handles PictureBoxHelpMenu.Click
            ' The point is in the picture box's own coordinates, so the menu drops down from its
            ' bottom-left corner.
            ContextMenuStripHelpMenu.Show(PictureBoxHelpMenu, New Point(0, PictureBoxHelpMenu.Height))
        End Sub

        Private Sub UpgradeToProToolStripMenuItem_Click() Handles UpgradeToProToolStripMenuItem.Click
            Process.Start(ResourceStrings.norroRoBuyLink)
        End Sub

        Private Sub ZebNetsWebsiteToolStripMenuItem_Click() Handles ZebNetsWebsiteToolStripMenuItem.Click
            Process.Start(ResourceStrings.WebsiteLink)
        End Sub

        Private Sub AboutToolStripMenuItem_Click() Handles AboutToolStripMenuItem.Click
            MessageBox.Show(Me, Application.ProductName & " " & Application.ProductVersion, AboutToolStripMenuItem.Text)
        End Sub

        ''' <summary>Asks the licence server about the key kept in the settings; no key, no question.</summary>
        Private Sub BackgroundWorkerLicenseCheck_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorkerLicenseCheck.DoWork
            AppSettings.LicenseKey = _secondaryIni.ReadValue("License", "Key")
            ' AndAlso skips the server call when no key is stored.
            e.Result = If(AppSettings.LicenseKey <> "" AndAlso norroRo.[Class].LicenseServer.IsValidKey(AppSettings.LicenseKey), LicenseStatus.Registered, LicenseStatus.Unregistered)
        End Sub

        Private Sub BackgroundWorkerLicenseCheck_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorkerLicenseCheck.RunWorkerCompleted
            _licenseState = CType(e.Result, LicenseStatus)
            ' IsRegistered is published for the rest of the program, and the upgrade item is
            ' hidden only for a registered key.
            AppSettings.IsRegistered = _licenseState = LicenseStatus.Registered
            UpgradeToProToolStripMenuItem.Visible = Not AppSettings.IsRegistered
        End Sub

    End Class

End Namespace
