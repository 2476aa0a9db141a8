<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLicenseID = New System.Windows.Forms.Label()
        Me.txtLicenseID = New System.Windows.Forms.TextBox()
        Me.btnInstall = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLicenseID
        '
        Me.lblLicenseID.AutoSize = True
        Me.lblLicenseID.Location = New System.Drawing.Point(12, 15)
        Me.lblLicenseID.Text = "License ID:"
        '
        'txtLicenseID
        '
        Me.txtLicenseID.Location = New System.Drawing.Point(82, 12)
        Me.txtLicenseID.Size = New System.Drawing.Size(250, 20)
        '
        'btnInstall
        '
        Me.btnInstall.Location = New System.Drawing.Point(176, 44)
        Me.btnInstall.Size = New System.Drawing.Size(75, 23)
        Me.btnInstall.Text = "Install"
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(257, 44)
        Me.btnRemove.Size = New System.Drawing.Size(75, 23)
        Me.btnRemove.Text = "Remove"
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(344, 79)
        Me.Controls.Add(Me.lblLicenseID)
        Me.Controls.Add(Me.txtLicenseID)
        Me.Controls.Add(Me.btnInstall)
        Me.Controls.Add(Me.btnRemove)
        Me.Text = "License Installer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblLicenseID As System.Windows.Forms.Label
    Friend WithEvents txtLicenseID As System.Windows.Forms.TextBox
    Friend WithEvents btnInstall As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
End Class
