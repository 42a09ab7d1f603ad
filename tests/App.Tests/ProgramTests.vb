Imports System.IO.Compression
Imports System.Reflection
Imports App.Config
Imports App.Forms.Backup
Imports App.Forms.Status
Imports App.Startup

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Runs the program's jobs with its special folders under a folder of the test's own.</summary>
Public Class ProgramTests

    ''' <summary>
    ''' Shared by every test in the class; the GUID in "N" form keeps separate runs of the suite out
    ''' of each other's temporary folders.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "app-tests-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Reaches the protected instance members that the helpers below invoke by reflection.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Runs before any test touches the program, so each special folder resolves to Root plus the
    ''' folder's enum name, e.g. Root/ApplicationData.
    ''' </summary>
    Shared Sub New()
        SpecialFolderResolver.Instance = Function(folder) Path.Combine(Root, folder.ToString())
    End Sub

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test starts with Root removed; the
    ''' assembly attribute stops other tests using it at the same time.
    ''' </summary>
    Public Sub New()
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
    End Sub

    ''' <summary>
    ''' Builds the main form as the application framework would, through the protected
    ''' OnCreateMainForm and MainForm, but without Application.Run; Show raises the form's Load
    ''' before the form is returned.
    ''' </summary>
    Friend Shared Function StartProgram() As BackupForm
        Dim application As New App.My.MyApplication()
        GetType(App.My.MyApplication).GetMethod("OnCreateMainForm", Hidden).Invoke(application, Nothing)
        Dim form As BackupForm = GetType(App.My.MyApplication).GetProperty("MainForm", Hidden).GetValue(application)
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Name is a SpecialFolder enum name, a slash, then a relative path; "MyDocuments/x/y.txt"
    ''' splits at the first slash only and becomes Root/MyDocuments/x/y.txt. The file holds its own
    ''' name, which later asserts read back to tell files apart.
    ''' </summary>
    Private Shared Function DataFile(ByVal name As String) As String
        Dim parts As String() = name.Split({"/"c}, 2)
        Dim file As String = Path.Combine(SpecialFolderResolver.Instance.Invoke([Enum].Parse(GetType(Environment.SpecialFolder), parts(0))), parts(1))
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, name)
        Return file
    End Function

    ''' <summary>
    ''' Single throws unless the backup wrote exactly one file into Root/Backups.
    ''' </summary>
    Private Shared Function BackUpNow() As String
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Root, "Backups")).FullName
        Using form = StartProgram()
            form._selectedBackupPath = folder
            ClickLink(form.LinkLabelBackupNow)
        End Using
        Return Directory.GetFiles(folder).Single()
    End Function

    ''' <summary>
    ''' Raises the protected OnLinkClicked as a user click would. With acceptDialog, the timer polls
    ''' every 200 ms on the UI thread, even during a modal loop, for the first modal form with an
    ''' AcceptButton; it is disposed before that button is clicked, so it accepts at most one
    ''' dialog.
    ''' </summary>
    Private Shared Sub ClickLink(ByVal link As LinkLabel, Optional ByVal acceptDialog As Boolean = False)
        Dim timer As New Timer() With {.Interval = 200, .Enabled = acceptDialog}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.AcceptButton IsNot Nothing)
                                   If dialog IsNot Nothing Then timer.Dispose() : dialog.AcceptButton.PerformClick()
                               End Sub
        GetType(LinkLabel).GetMethod("OnLinkClicked", Hidden).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    <Fact>
    Public Sub MainWindowOpensWithTabsStatusAndWelcome()
        Using form = StartProgram()
            ' Order matters: the captions must be exactly Backup then Recovery.
            Assert.Equal({"Backup", "Recovery"}, form.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
            Assert.Equal(ResourceStrings.StatusBarUnprotected, form.LabelStatus.Text)
            Assert.Equal(ResourceStrings.RecoveryWelcomeStatus, form.LabelRecoveryStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ChosenLocationIsKeptForTheNextStart()
        Using form = StartProgram()
            form.FolderBrowserDialogBackupSelectLocation.SelectedPath = Root
            ' The dialog accepted here makes the form take Root as the new location.
            ClickLink(form.LinkLabelBackupLocation, True)
        End Using
        ' A second, fresh form must show Root, so the choice was saved rather than held only by
        ' the first form.
        Assert.Equal(Root, StartProgram().TextBoxBackupLocation.Text)
    End Sub

    <Fact>
    Public Sub BackupArchivesEveryDataFileAndProtects()
        ' Files spread over three special folders; the checks below compare archive contents
        ' against these names.
        Dim names As String() = {"ApplicationData/Microsoft/Outlook/a.pst", "LocalApplicationData/Microsoft/Outlook/b.ost", "ApplicationData/Microsoft/Signatures/s.htm", "MyDocuments/Outlook Files/c.pst"}
        Array.ForEach(names, Sub(name) DataFile(name))
        Using zip As ZipArchive = ZipFile.OpenRead(BackUpNow())
            ' Zero-length entries are skipped; the sorted contents must match the sorted names
            ' exactly, so a missing, extra or duplicated file fails.
            Assert.Equal(names.OrderBy(Function(n) n), zip.Entries.Where(Function(e) e.Length > 0).Select(Function(e) New StreamReader(e.Open()).ReadToEnd()).OrderBy(Function(n) n))
        End Using
        ' A newly started form reports protected, so the success state outlives the form that made
        ' the backup.
        Assert.Equal(ResourceStrings.StatusBarProtected, StartProgram().LabelStatus.Text)
    End Sub

    <Fact>
    Public Sub BackupToAMissingFolderMakesNone()
        Using form = StartProgram()
            ' This folder is never created, so the backup must fail with some status text and
            ' leave the state unprotected.
            form._selectedBackupPath = Path.Combine(Root, "missing")
            ClickLink(form.LinkLabelBackupNow)
            Assert.NotEqual("", form.LabelBackupStatus.Text)
            Assert.Equal(ResourceStrings.StatusBarUnprotected, form.LabelStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheStatusWindowCancelsAndLeavesNoArchive()
        DataFile("ApplicationData/Microsoft/Outlook/a.pst")
        Using status As New StatusForm()
            ' Root itself with no entry name is the only target.
            status.Targets.Add(New BackupItem(Root, Nothing))
            ' Closing as soon as the backing-up text shows cancels the job while it runs.
            AddHandler status.LabelStatus.TextChanged, Sub() If status.LabelStatus.Text = ResourceStrings.StatusBackingUp Then status.Close()
            status.ShowDialog()
            ' The job must neither report Finished nor leave its TempPath folder behind.
            Assert.False(status.Finished Or Directory.Exists(status.TempPath))
        End Using
        ' No archive file may appear directly in Root.
        Assert.Empty(Directory.GetFiles(Root))
    End Sub

    <Fact>
    Public Sub OldBackupIsAtRisk()
        ' LastBackup is written eight days back in round-trip ("o") form before any form starts.
        Call New norroRo.[Class].ini(AppSettings.SettingsFilePath).WriteValue("Backup", "LastBackup", Now.AddDays(-8).ToString("o"))
        Assert.Equal(ResourceStrings.StatusBarAtRisk, StartProgram().LabelStatus.Text)
    End Sub

    <Fact>
    Public Sub RecoveryTakesOnlyOwnArchivesAndPutsBackChangedAndDeletedFiles()
        Dim changed As String = DataFile("ApplicationData/Microsoft/Outlook/a.pst")
        Dim deleted As String = DataFile("MyDocuments/Outlook Files/b.pst")
        Dim archive As String = BackUpNow()
        File.WriteAllText(changed, "changed")
        File.Delete(deleted)
        Using form = StartProgram()
            ' The data file comes first and must be refused as incompatible; the archive must then
            ' be accepted as ready.
            For Each chosen As String In {changed, archive}
                form.OpenFileDialogRecoveryFile.FileName = chosen
                ClickLink(form.LinkLabelRecoveryFile, True)
                Assert.Equal(If(chosen = archive, ResourceStrings.RecoveryReady, ResourceStrings.RecoveryIncompatibleBackup), form.LabelRecoveryStatus.Text)
            Next
            ClickLink(form.LinkLabelRecoverNow)
        End Using
        ' Each file holds its original name again, so the changed one was overwritten and the
        ' deleted one recreated from the archive.
        Assert.Equal("ApplicationData/Microsoft/Outlook/a.pst", File.ReadAllText(changed))
        Assert.Equal("MyDocuments/Outlook Files/b.pst", File.ReadAllText(deleted))
    End Sub

    <Fact>
    Public Sub RecoveryIsRefusedWhileOutlookRunsAndFailsOnUnwritableFiles()
        Dim file As String = DataFile("ApplicationData/Microsoft/Outlook/a.pst")
        Dim archive As String = BackUpNow()
        IO.File.Delete(file)
        ' A folder where the file was makes writing it back fail once recovery is allowed to run.
        Directory.CreateDirectory(file)
        ' Copies /bin/sleep under Root as OUTLOOK and runs it with 30, so a process of that name
        ' lives for up to 30 seconds; this needs a system that has /bin/sleep.
        IO.File.Copy("/bin/sleep", Path.Combine(Root, "OUTLOOK"))
        Using form = StartProgram(), outlook As Process = Process.Start(Path.Combine(Root, "OUTLOOK"), "30")
            ' Sets the archive directly, skipping the file dialog.
            form._recoveryFilePath = archive
            ClickLink(form.LinkLabelRecoverNow)
            Assert.Equal(ResourceStrings.RecoveryCompatibleAppRunning, form.LabelRecoveryStatus.Text)
            outlook.Kill()
            outlook.WaitForExit()
            ' With the process killed and waited for, recovery proceeds and hits the folder, so it
            ' must report failure.
            ClickLink(form.LinkLabelRecoverNow)
            Assert.Equal(ResourceStrings.RecoveryFailedString, form.LabelRecoveryStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub KeptKeyIsRefusedAndHelpMenuOffersTheUpgrade()
        ' The key is stored in the config file before the form starts, so the form's startup check
        ' finds it.
        Call New norroRo.[Class].ini(AppSettings.ConfigFilePath).WriteValue("License", "Key", "ANY-KEY")
        Using form = StartProgram()
            Dim deadline As Date = Now.AddSeconds(10)
            ' The menu item becomes available later than Show; DoEvents pumps messages for up to
            ' 10 seconds while waiting for it.
            While Not form.UpgradeToProToolStripMenuItem.Available AndAlso Now < deadline
                Application.DoEvents()
            End While
            Assert.Equal("ANY-KEY", AppSettings.LicenseKey)
            ' The kept key is read back but must not count as registered, either in AppSettings or
            ' in the form's state.
            Assert.False(AppSettings.IsRegistered Or form._licenseState = LicenseStatus.Registered)
            ' Raises the picture box's protected OnClick; the test expects this to show the help
            ' context menu.
            GetType(Control).GetMethod("OnClick", Hidden).Invoke(form.PictureBoxHelpMenu, {EventArgs.Empty})
            Assert.True(form.ContextMenuStripHelpMenu.Visible)
        End Using
    End Sub

End Class
