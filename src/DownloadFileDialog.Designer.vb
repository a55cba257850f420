<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DownloadFileDialog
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
        Me.DownloadLbl = New System.Windows.Forms.Label
        Me.DownloadPB = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'DownloadLbl
        '
        Me.DownloadLbl.AutoSize = True
        Me.DownloadLbl.Location = New System.Drawing.Point(13, 33)
        Me.DownloadLbl.Name = "DownloadLbl"
        Me.DownloadLbl.Size = New System.Drawing.Size(224, 13)
        Me.DownloadLbl.TabIndex = 1
        Me.DownloadLbl.Text = "Downloading: LanraLor Installation Program"
        '
        'DownloadPB
        '
        Me.DownloadPB.Location = New System.Drawing.Point(16, 49)
        Me.DownloadPB.Name = "DownloadPB"
        Me.DownloadPB.Size = New System.Drawing.Size(404, 23)
        Me.DownloadPB.Step = 1
        Me.DownloadPB.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.DownloadPB.TabIndex = 2
        '
        'DownloadFileDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 99)
        Me.Controls.Add(Me.DownloadPB)
        Me.Controls.Add(Me.DownloadLbl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DownloadFileDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Download File"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DownloadLbl As System.Windows.Forms.Label
    Friend WithEvents DownloadPB As System.Windows.Forms.ProgressBar
End Class
