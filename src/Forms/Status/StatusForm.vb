Imports App.Config
Imports App.Startup

Namespace Forms.Status

    Partial Class StatusForm

        Private _settingsIni As norroRo.[Class].ini = New norroRo.[Class].ini(AppSettings.SettingsFilePath)
        ''' <summary>
        ''' The tick count is appended without a separator and goes negative after about 24.9 days
        ''' of uptime. Forms created in the same tick share this path.
        ''' </summary>
        Friend TempPath As String = Alphaleonis.Win32.Filesystem.Path.GetTempPath() & CStr(Environment.TickCount)
        Friend Sources As List(Of BackupItem) = New List(Of BackupItem)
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
        Friend Finished As Boolean
        Friend ProcessedBytes As Long = 0L

        Private Delegate Sub SetLabelTextDelegate(ByVal targetLabel As Label, ByVal Text As String)

        Public Sub New()
            InitializeComponent()
            ' Attached here instead of with Handles, so attaching them again elsewhere would run
            ' each handler twice.
            AddHandler Me.Load, AddressOf StatusForm_Load
            AddHandler Me.FormClosing, AddressOf StatusForm_FormClosing
            AddHandler Me.FormClosed, AddressOf StatusForm_FormClosed
        End Sub

    End Class

End Namespace
