Imports System.Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InstallXL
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InstallXL))
        Me.ExitCMD = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.InstallAudioDriverLLbl = New System.Windows.Forms.LinkLabel()
        Me.InstallLanraLorLLbl = New System.Windows.Forms.LinkLabel()
        Me.UninstallLanraLorLLbl = New System.Windows.Forms.LinkLabel()
        Me.UninstallAudioDriverLLbl = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'ExitCMD
        '
        Me.ExitCMD.Image = My.Resources.Resources.exit_button
        Me.ExitCMD.Location = New System.Drawing.Point(369, 381)
        Me.ExitCMD.Name = "ExitCMD"
        Me.ExitCMD.Size = New System.Drawing.Size(89, 38)
        Me.ExitCMD.TabIndex = 0
        Me.ExitCMD.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(66, 147)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Step 1:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(66, 179)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Step 2:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(66, 319)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 23)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Step 1:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(66, 351)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 23)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Step 2:"
        '
        'InstallAudioDriverLLbl
        '
        Me.InstallAudioDriverLLbl.AutoSize = True
        Me.InstallAudioDriverLLbl.BackColor = System.Drawing.Color.Transparent
        Me.InstallAudioDriverLLbl.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InstallAudioDriverLLbl.LinkColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(12, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.InstallAudioDriverLLbl.Location = New System.Drawing.Point(150, 147)
        Me.InstallAudioDriverLLbl.Name = "InstallAudioDriverLLbl"
        Me.InstallAudioDriverLLbl.Size = New System.Drawing.Size(291, 23)
        Me.InstallAudioDriverLLbl.TabIndex = 5
        Me.InstallAudioDriverLLbl.TabStop = True
        Me.InstallAudioDriverLLbl.Text = "Install LanraLor XL Audio Driver"
        Me.InstallAudioDriverLLbl.VisitedLinkColor = System.Drawing.Color.Silver
        '
        'InstallLanraLorLLbl
        '
        Me.InstallLanraLorLLbl.AutoSize = True
        Me.InstallLanraLorLLbl.BackColor = System.Drawing.Color.Transparent
        Me.InstallLanraLorLLbl.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InstallLanraLorLLbl.LinkColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(12, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.InstallLanraLorLLbl.Location = New System.Drawing.Point(150, 179)
        Me.InstallLanraLorLLbl.Name = "InstallLanraLorLLbl"
        Me.InstallLanraLorLLbl.Size = New System.Drawing.Size(263, 23)
        Me.InstallLanraLorLLbl.TabIndex = 6
        Me.InstallLanraLorLLbl.TabStop = True
        Me.InstallLanraLorLLbl.Text = "Install LanraLor4 Application"
        Me.InstallLanraLorLLbl.VisitedLinkColor = System.Drawing.Color.Silver
        '
        'UninstallLanraLorLLbl
        '
        Me.UninstallLanraLorLLbl.AutoSize = True
        Me.UninstallLanraLorLLbl.BackColor = System.Drawing.Color.Transparent
        Me.UninstallLanraLorLLbl.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UninstallLanraLorLLbl.LinkColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(12, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.UninstallLanraLorLLbl.Location = New System.Drawing.Point(150, 319)
        Me.UninstallLanraLorLLbl.Name = "UninstallLanraLorLLbl"
        Me.UninstallLanraLorLLbl.Size = New System.Drawing.Size(283, 23)
        Me.UninstallLanraLorLLbl.TabIndex = 7
        Me.UninstallLanraLorLLbl.TabStop = True
        Me.UninstallLanraLorLLbl.Text = "Uninstall LanraLor4 Application"
        Me.UninstallLanraLorLLbl.VisitedLinkColor = System.Drawing.Color.Silver
        '
        'UninstallAudioDriverLLbl
        '
        Me.UninstallAudioDriverLLbl.AutoSize = True
        Me.UninstallAudioDriverLLbl.BackColor = System.Drawing.Color.Transparent
        Me.UninstallAudioDriverLLbl.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UninstallAudioDriverLLbl.LinkColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(12, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.UninstallAudioDriverLLbl.Location = New System.Drawing.Point(150, 351)
        Me.UninstallAudioDriverLLbl.Name = "UninstallAudioDriverLLbl"
        Me.UninstallAudioDriverLLbl.Size = New System.Drawing.Size(311, 23)
        Me.UninstallAudioDriverLLbl.TabIndex = 8
        Me.UninstallAudioDriverLLbl.TabStop = True
        Me.UninstallAudioDriverLLbl.Text = "Uninstall LanraLor XL Audio Driver"
        Me.UninstallAudioDriverLLbl.VisitedLinkColor = System.Drawing.Color.Silver
        '
        'InstallXL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.screen
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(501, 435)
        Me.ControlBox = False
        Me.Controls.Add(Me.UninstallAudioDriverLLbl)
        Me.Controls.Add(Me.UninstallLanraLorLLbl)
        Me.Controls.Add(Me.InstallLanraLorLLbl)
        Me.Controls.Add(Me.InstallAudioDriverLLbl)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ExitCMD)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "InstallXL"
        Me.Text = "LanraLor XL Install"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ExitCMD As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents InstallAudioDriverLLbl As System.Windows.Forms.LinkLabel
    Friend WithEvents InstallLanraLorLLbl As System.Windows.Forms.LinkLabel
    Friend WithEvents UninstallLanraLorLLbl As System.Windows.Forms.LinkLabel
    Friend WithEvents UninstallAudioDriverLLbl As System.Windows.Forms.LinkLabel

End Class
