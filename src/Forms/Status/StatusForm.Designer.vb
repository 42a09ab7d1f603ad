Namespace Forms.Status

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class StatusForm
        Inherits System.Windows.Forms.Form

        Private components As System.ComponentModel.IContainer
        Friend WithEvents LabelStatus As System.Windows.Forms.Label
        Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
        Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker

        Private Sub InitializeComponent()
            LabelStatus = New Label()
            ProgressBar1 = New ProgressBar()
            BackgroundWorker1 = New System.ComponentModel.BackgroundWorker() With {.WorkerReportsProgress = True}
            LabelStatus.SetBounds(12, 12, 360, 20)
            ProgressBar1.SetBounds(12, 40, 360, 23)
            Controls.AddRange({LabelStatus, ProgressBar1})
            ClientSize = New Size(384, 76)
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            Text = "Please wait"
        End Sub

    End Class

End Namespace
