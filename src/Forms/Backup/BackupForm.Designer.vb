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

    End Class

End Namespace
