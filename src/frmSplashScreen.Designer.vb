<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplashScreen
    Inherits System.Windows.Forms.Form

    'Dispose remplace la méthode Dispose du formulaire pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pbMain = New System.Windows.Forms.ProgressBar()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblProductVersion = New System.Windows.Forms.Label()
        Me.lblProductName = New System.Windows.Forms.Label()
        Me.pboCompany = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.pboCompany,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Location = New System.Drawing.Point(12, 361)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(256, 13)
        Me.lblStatus.TabIndex = 3
        Me.lblStatus.Text = "status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbMain
        '
        Me.pbMain.ForeColor = System.Drawing.Color.ForestGreen
        Me.pbMain.Location = New System.Drawing.Point(12, 350)
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(256, 8)
        Me.pbMain.Step = 25
        Me.pbMain.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbMain.TabIndex = 2
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.WeBup.My.Resources.Resources.WeBup_256
        Me.PictureBox1.Location = New System.Drawing.Point(12, 63)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(256, 256)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = false
        '
        'lblProductVersion
        '
        Me.lblProductVersion.AutoSize = true
        Me.lblProductVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238,Byte))
        Me.lblProductVersion.Location = New System.Drawing.Point(166, 322)
        Me.lblProductVersion.Name = "lblProductVersion"
        Me.lblProductVersion.Size = New System.Drawing.Size(53, 25)
        Me.lblProductVersion.TabIndex = 7
        Me.lblProductVersion.Text = "v1.0"
        '
        'lblProductName
        '
        Me.lblProductName.AutoSize = true
        Me.lblProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238,Byte))
        Me.lblProductName.Location = New System.Drawing.Point(78, 322)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(82, 25)
        Me.lblProductName.TabIndex = 6
        Me.lblProductName.Text = "WeBup"
        '
        'pboCompany
        '
        Me.pboCompany.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pboCompany.Image = Global.WeBup.My.Resources.Resources.fm_logo_m
        Me.pboCompany.Location = New System.Drawing.Point(12, 12)
        Me.pboCompany.Name = "pboCompany"
        Me.pboCompany.Size = New System.Drawing.Size(256, 45)
        Me.pboCompany.TabIndex = 5
        Me.pboCompany.TabStop = false
        '
        'frmSplashScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(278, 379)
        Me.ControlBox = false
        Me.Controls.Add(Me.lblProductVersion)
        Me.Controls.Add(Me.lblProductName)
        Me.Controls.Add(Me.pboCompany)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.pbMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmSplashScreen"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.pboCompany,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents lblStatus As Label
    Friend WithEvents pbMain As ProgressBar
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblProductVersion As Label
    Friend WithEvents lblProductName As Label
    Friend WithEvents pboCompany As PictureBox
End Class
