Imports App.Config
Imports App.Forms.Status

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

        Public Sub New()
            InitializeComponent()
            AddHandler Me.Shown, AddressOf BackupForm_Shown
            AddHandler Me.FormClosing, AddressOf BackupForm_FormClosing
            AddHandler Me.FormClosed, AddressOf BackupForm_FormClosed
            AddHandler Me.Load, AddressOf BackupForm_Load
        End Sub

    End Class

End Namespace
