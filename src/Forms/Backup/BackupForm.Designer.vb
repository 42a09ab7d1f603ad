Namespace Forms.Backup

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class BackupForm
        Inherits System.Windows.Forms.Form

        Private components As System.ComponentModel.IContainer
        Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
        Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
        Friend WithEvents GroupBoxBackup As System.Windows.Forms.GroupBox
        Friend WithEvents PictureBoxBackupSeparator As System.Windows.Forms.PictureBox
        Friend WithEvents GroupBoxBackupNow As System.Windows.Forms.GroupBox
        Friend WithEvents LabelBackupNow As System.Windows.Forms.Label
        Friend WithEvents PictureBoxBackupNow As System.Windows.Forms.PictureBox
        Friend WithEvents LinkLabelBackupNow As System.Windows.Forms.LinkLabel
        Friend WithEvents GroupBoxBackupLocation As System.Windows.Forms.GroupBox
        Friend WithEvents TextBoxBackupLocation As System.Windows.Forms.TextBox
        Friend WithEvents PictureBoxBackupLocation As System.Windows.Forms.PictureBox
        Friend WithEvents LinkLabelBackupLocation As System.Windows.Forms.LinkLabel
        Friend WithEvents LabelBackupStatus As System.Windows.Forms.Label
        Friend WithEvents PictureBoxBackupStatus As System.Windows.Forms.PictureBox
        Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
        Friend WithEvents GroupBoxRecovery As System.Windows.Forms.GroupBox
        Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
        Friend WithEvents GroupBoxRecoverNow As System.Windows.Forms.GroupBox
        Friend WithEvents LabelRecoverNow As System.Windows.Forms.Label
        Friend WithEvents PictureBoxRecoverNow As System.Windows.Forms.PictureBox
        Friend WithEvents LinkLabelRecoverNow As System.Windows.Forms.LinkLabel
        Friend WithEvents GroupBoxRecoveryFile As System.Windows.Forms.GroupBox
        Friend WithEvents LabelRecoveryFile As System.Windows.Forms.Label
        Friend WithEvents PictureBoxRecoveryFile As System.Windows.Forms.PictureBox
        Friend WithEvents LinkLabelRecoveryFile As System.Windows.Forms.LinkLabel
        Friend WithEvents LabelRecoveryStatus As System.Windows.Forms.Label
        Friend WithEvents PictureBoxRecoveryStatus As System.Windows.Forms.PictureBox
        Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
        Friend WithEvents FolderBrowserDialogBackupSelectLocation As System.Windows.Forms.FolderBrowserDialog
        Friend WithEvents OpenFileDialogRecoveryFile As System.Windows.Forms.OpenFileDialog
        Friend WithEvents TimerBackupStatus As System.Windows.Forms.Timer
        Friend WithEvents LabelStatus As System.Windows.Forms.Label
        Friend WithEvents PictureBoxHelpMenu As System.Windows.Forms.PictureBox
        Friend WithEvents ContextMenuStripHelpMenu As System.Windows.Forms.ContextMenuStrip
        Friend WithEvents UpgradeToProToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ZebNetsWebsiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents BackgroundWorkerLicenseCheck As System.ComponentModel.BackgroundWorker

        Private Shared Sub Place(ByVal parent As Control, ByVal child As Control, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, Optional ByVal text As String = Nothing)
            child.SetBounds(x, y, width, height)
            If text IsNot Nothing Then child.Text = text
            parent.Controls.Add(child)
        End Sub

        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
            TabControl1 = New TabControl()
            TabPage2 = New TabPage("Backup")
            GroupBoxBackup = New GroupBox()
            PictureBoxBackupSeparator = New PictureBox()
            GroupBoxBackupNow = New GroupBox()
            LabelBackupNow = New Label()
            PictureBoxBackupNow = New PictureBox()
            LinkLabelBackupNow = New LinkLabel()
            GroupBoxBackupLocation = New GroupBox()
            TextBoxBackupLocation = New TextBox() With {.ReadOnly = True}
            PictureBoxBackupLocation = New PictureBox()
            LinkLabelBackupLocation = New LinkLabel()
            LabelBackupStatus = New Label()
            PictureBoxBackupStatus = New PictureBox()
            TabPage3 = New TabPage("Recovery")
            GroupBoxRecovery = New GroupBox()
            PictureBox1 = New PictureBox()
            GroupBoxRecoverNow = New GroupBox()
            LabelRecoverNow = New Label()
            PictureBoxRecoverNow = New PictureBox()
            LinkLabelRecoverNow = New LinkLabel()
            GroupBoxRecoveryFile = New GroupBox()
            LabelRecoveryFile = New Label()
            PictureBoxRecoveryFile = New PictureBox()
            LinkLabelRecoveryFile = New LinkLabel()
            LabelRecoveryStatus = New Label()
            PictureBoxRecoveryStatus = New PictureBox()
            ImageList1 = New ImageList(components)
            FolderBrowserDialogBackupSelectLocation = New FolderBrowserDialog()
            OpenFileDialogRecoveryFile = New OpenFileDialog() With {.Filter = "Backup archives (*.zip)|*.zip|All files (*.*)|*.*"}
            TimerBackupStatus = New Timer(components) With {.Interval = 60000}
            LabelStatus = New Label() With {.Dock = DockStyle.Bottom, .Height = 22, .TextAlign = ContentAlignment.MiddleLeft}
            PictureBoxHelpMenu = New PictureBox() With {.BorderStyle = BorderStyle.FixedSingle, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
            ContextMenuStripHelpMenu = New ContextMenuStrip(components)
            UpgradeToProToolStripMenuItem = New ToolStripMenuItem("Upgrade to Pro") With {.Visible = False}
            ZebNetsWebsiteToolStripMenuItem = New ToolStripMenuItem("Visit website")
            AboutToolStripMenuItem = New ToolStripMenuItem("About")
            BackgroundWorkerLicenseCheck = New System.ComponentModel.BackgroundWorker()
            ContextMenuStripHelpMenu.Items.AddRange({UpgradeToProToolStripMenuItem, ZebNetsWebsiteToolStripMenuItem, AboutToolStripMenuItem})

            TabControl1.Dock = DockStyle.Fill
            TabControl1.TabPages.AddRange({TabPage2, TabPage3})
            GroupBoxBackup.Dock = DockStyle.Fill
            TabPage2.Controls.Add(GroupBoxBackup)
            Place(GroupBoxBackup, PictureBoxBackupStatus, 12, 20, 32, 32)
            Place(GroupBoxBackup, LabelBackupStatus, 52, 20, 400, 32)
            Place(GroupBoxBackup, PictureBoxBackupSeparator, 12, 60, 440, 2)
            Place(GroupBoxBackup, GroupBoxBackupLocation, 12, 70, 440, 80, "Backup location")
            Place(GroupBoxBackupLocation, PictureBoxBackupLocation, 10, 20, 32, 32)
            Place(GroupBoxBackupLocation, TextBoxBackupLocation, 50, 20, 380, 20)
            Place(GroupBoxBackupLocation, LinkLabelBackupLocation, 50, 48, 300, 20, "Choose backup location")
            Place(GroupBoxBackup, GroupBoxBackupNow, 12, 160, 440, 80, "Back up now")
            Place(GroupBoxBackupNow, PictureBoxBackupNow, 10, 20, 32, 32)
            Place(GroupBoxBackupNow, LabelBackupNow, 50, 20, 380, 20, "Back up the Outlook data files into one archive.")
            Place(GroupBoxBackupNow, LinkLabelBackupNow, 50, 48, 300, 20, "Back up now")

            GroupBoxRecovery.Dock = DockStyle.Fill
            TabPage3.Controls.Add(GroupBoxRecovery)
            Place(GroupBoxRecovery, PictureBoxRecoveryStatus, 12, 20, 32, 32)
            Place(GroupBoxRecovery, LabelRecoveryStatus, 52, 20, 400, 32)
            Place(GroupBoxRecovery, PictureBox1, 12, 60, 440, 2)
            Place(GroupBoxRecovery, GroupBoxRecoveryFile, 12, 70, 440, 80, "Recovery file")
            Place(GroupBoxRecoveryFile, PictureBoxRecoveryFile, 10, 20, 32, 32)
            Place(GroupBoxRecoveryFile, LabelRecoveryFile, 50, 20, 380, 20, "No file chosen.")
            Place(GroupBoxRecoveryFile, LinkLabelRecoveryFile, 50, 48, 300, 20, "Choose recovery file")
            Place(GroupBoxRecovery, GroupBoxRecoverNow, 12, 160, 440, 80, "Recover now")
            Place(GroupBoxRecoverNow, PictureBoxRecoverNow, 10, 20, 32, 32)
            Place(GroupBoxRecoverNow, LabelRecoverNow, 50, 20, 380, 20, "Put the backed-up files back where they were.")
            Place(GroupBoxRecoverNow, LinkLabelRecoverNow, 50, 48, 300, 20, "Recover now")

            ClientSize = New Size(484, 342)
            Place(Me, PictureBoxHelpMenu, 460, 321, 20, 20)
            Controls.AddRange({TabControl1, LabelStatus})
            FormBorderStyle = FormBorderStyle.FixedSingle
            MaximizeBox = False
            Text = "Backup and Recovery"
        End Sub

    End Class

End Namespace
