<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Desktop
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Desktop))
        Me.btnDownloadCourse = New System.Windows.Forms.Button
        Me.lblProductVersion = New System.Windows.Forms.Label
        Me.btnManageGames = New System.Windows.Forms.Button
        Me.btnEditUserDetails = New System.Windows.Forms.Button
        Me.btnRegistration = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnDownloadCourse
        '
        Me.btnDownloadCourse.Enabled = False
        Me.btnDownloadCourse.Location = New System.Drawing.Point(14, 97)
        Me.btnDownloadCourse.Name = "btnDownloadCourse"
        Me.btnDownloadCourse.Size = New System.Drawing.Size(85, 40)
        Me.btnDownloadCourse.TabIndex = 0
        Me.btnDownloadCourse.Text = "Download Course"
        Me.btnDownloadCourse.UseVisualStyleBackColor = True
        '
        'lblProductVersion
        '
        Me.lblProductVersion.AutoSize = True
        Me.lblProductVersion.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblProductVersion.ForeColor = System.Drawing.Color.White
        Me.lblProductVersion.Location = New System.Drawing.Point(343, 154)
        Me.lblProductVersion.Name = "lblProductVersion"
        Me.lblProductVersion.Size = New System.Drawing.Size(0, 13)
        Me.lblProductVersion.TabIndex = 1
        '
        'btnManageGames
        '
        Me.btnManageGames.Enabled = False
        Me.btnManageGames.Location = New System.Drawing.Point(105, 97)
        Me.btnManageGames.Name = "btnManageGames"
        Me.btnManageGames.Size = New System.Drawing.Size(85, 40)
        Me.btnManageGames.TabIndex = 2
        Me.btnManageGames.Text = "Manage Games"
        Me.btnManageGames.UseVisualStyleBackColor = True
        '
        'btnEditUserDetails
        '
        Me.btnEditUserDetails.Enabled = False
        Me.btnEditUserDetails.Location = New System.Drawing.Point(196, 97)
        Me.btnEditUserDetails.Name = "btnEditUserDetails"
        Me.btnEditUserDetails.Size = New System.Drawing.Size(85, 40)
        Me.btnEditUserDetails.TabIndex = 3
        Me.btnEditUserDetails.Text = "Edit User Details"
        Me.btnEditUserDetails.UseVisualStyleBackColor = True
        '
        'btnRegistration
        '
        Me.btnRegistration.Enabled = False
        Me.btnRegistration.Location = New System.Drawing.Point(287, 97)
        Me.btnRegistration.Name = "btnRegistration"
        Me.btnRegistration.Size = New System.Drawing.Size(85, 40)
        Me.btnRegistration.TabIndex = 4
        Me.btnRegistration.Text = "Registration"
        Me.btnRegistration.UseVisualStyleBackColor = True
        '
        'Desktop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.New_SA_Splash_Screen
        Me.ClientSize = New System.Drawing.Size(394, 176)
        Me.Controls.Add(Me.btnRegistration)
        Me.Controls.Add(Me.btnEditUserDetails)
        Me.Controls.Add(Me.btnManageGames)
        Me.Controls.Add(Me.lblProductVersion)
        Me.Controls.Add(Me.btnDownloadCourse)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Desktop"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Valvinor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents btnDownloadCourse As System.Windows.Forms.Button
    Friend WithEvents lblProductVersion As System.Windows.Forms.Label
    Friend WithEvents btnManageGames As System.Windows.Forms.Button
    Friend WithEvents btnEditUserDetails As System.Windows.Forms.Button
    Friend WithEvents btnRegistration As System.Windows.Forms.Button
End Class
