<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Update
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Update))
        Me.UpdateTextBox = New System.Windows.Forms.TextBox()
        Me.UpdateYesButton = New System.Windows.Forms.Button()
        Me.UpdateNoButton = New System.Windows.Forms.Button()
        Me.UpdateCheckAgainButton = New System.Windows.Forms.Button()
        Me.UpdateDaysTextBox = New System.Windows.Forms.TextBox()
        Me.UpdateDayLabel = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.newVersionTextLabel = New System.Windows.Forms.Label()
        Me.lblUpgradePrompt = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CurrentVersionLabel = New System.Windows.Forms.Label()
        Me.NewVersionLabel = New System.Windows.Forms.Label()
        Me.urlLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'UpdateTextBox
        '
        Me.UpdateTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.UpdateTextBox.Location = New System.Drawing.Point(28, 17)
        Me.UpdateTextBox.Multiline = True
        Me.UpdateTextBox.Name = "UpdateTextBox"
        Me.UpdateTextBox.ReadOnly = True
        Me.UpdateTextBox.Size = New System.Drawing.Size(326, 32)
        Me.UpdateTextBox.TabIndex = 0
        '
        'UpdateYesButton
        '
        Me.UpdateYesButton.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.UpdateYesButton.Location = New System.Drawing.Point(27, 114)
        Me.UpdateYesButton.Name = "UpdateYesButton"
        Me.UpdateYesButton.Size = New System.Drawing.Size(75, 30)
        Me.UpdateYesButton.TabIndex = 1
        Me.UpdateYesButton.Text = "Yes"
        Me.UpdateYesButton.UseVisualStyleBackColor = True
        '
        'UpdateNoButton
        '
        Me.UpdateNoButton.DialogResult = System.Windows.Forms.DialogResult.No
        Me.UpdateNoButton.Location = New System.Drawing.Point(108, 114)
        Me.UpdateNoButton.Name = "UpdateNoButton"
        Me.UpdateNoButton.Size = New System.Drawing.Size(75, 30)
        Me.UpdateNoButton.TabIndex = 2
        Me.UpdateNoButton.Text = "No"
        Me.UpdateNoButton.UseVisualStyleBackColor = True
        '
        'UpdateCheckAgainButton
        '
        Me.UpdateCheckAgainButton.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.UpdateCheckAgainButton.Location = New System.Drawing.Point(203, 114)
        Me.UpdateCheckAgainButton.Name = "UpdateCheckAgainButton"
        Me.UpdateCheckAgainButton.Size = New System.Drawing.Size(98, 30)
        Me.UpdateCheckAgainButton.TabIndex = 3
        Me.UpdateCheckAgainButton.Text = "Ask me again in"
        Me.UpdateCheckAgainButton.UseVisualStyleBackColor = True
        '
        'UpdateDaysTextBox
        '
        Me.UpdateDaysTextBox.Location = New System.Drawing.Point(307, 120)
        Me.UpdateDaysTextBox.MaxLength = 1
        Me.UpdateDaysTextBox.Name = "UpdateDaysTextBox"
        Me.UpdateDaysTextBox.Size = New System.Drawing.Size(18, 20)
        Me.UpdateDaysTextBox.TabIndex = 4
        Me.UpdateDaysTextBox.Text = "1"
        '
        'UpdateDayLabel
        '
        Me.UpdateDayLabel.AutoSize = True
        Me.UpdateDayLabel.Location = New System.Drawing.Point(331, 123)
        Me.UpdateDayLabel.Name = "UpdateDayLabel"
        Me.UpdateDayLabel.Size = New System.Drawing.Size(24, 13)
        Me.UpdateDayLabel.TabIndex = 6
        Me.UpdateDayLabel.Text = "day"
        '
        'newVersionTextLabel
        '
        Me.newVersionTextLabel.Location = New System.Drawing.Point(26, 14)
        Me.newVersionTextLabel.Name = "newVersionTextLabel"
        Me.newVersionTextLabel.Size = New System.Drawing.Size(330, 20)
        Me.newVersionTextLabel.TabIndex = 7
        Me.newVersionTextLabel.Text = "A new version of software is available."
        '
        'lblUpgradePrompt
        '
        Me.lblUpgradePrompt.Location = New System.Drawing.Point(24, 75)
        Me.lblUpgradePrompt.Name = "lblUpgradePrompt"
        Me.lblUpgradePrompt.Size = New System.Drawing.Size(330, 20)
        Me.lblUpgradePrompt.TabIndex = 8
        Me.lblUpgradePrompt.Text = "Would you like to download and install it now?"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(44, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Current Version:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(56, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "New Version:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CurrentVersionLabel
        '
        Me.CurrentVersionLabel.AutoSize = True
        Me.CurrentVersionLabel.Location = New System.Drawing.Point(132, 34)
        Me.CurrentVersionLabel.Name = "CurrentVersionLabel"
        Me.CurrentVersionLabel.Size = New System.Drawing.Size(0, 13)
        Me.CurrentVersionLabel.TabIndex = 11
        '
        'NewVersionLabel
        '
        Me.NewVersionLabel.AutoSize = True
        Me.NewVersionLabel.Location = New System.Drawing.Point(132, 52)
        Me.NewVersionLabel.Name = "NewVersionLabel"
        Me.NewVersionLabel.Size = New System.Drawing.Size(0, 13)
        Me.NewVersionLabel.TabIndex = 12
        '
        'urlLinkLabel
        '
        Me.urlLinkLabel.Location = New System.Drawing.Point(12, 160)
        Me.urlLinkLabel.Name = "urlLinkLabel"
        Me.urlLinkLabel.Size = New System.Drawing.Size(352, 13)
        Me.urlLinkLabel.TabIndex = 13
        Me.urlLinkLabel.TabStop = True
        Me.urlLinkLabel.Text = "Click here to read about the changes"
        Me.urlLinkLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Update
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(376, 179)
        Me.Controls.Add(Me.urlLinkLabel)
        Me.Controls.Add(Me.NewVersionLabel)
        Me.Controls.Add(Me.CurrentVersionLabel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblUpgradePrompt)
        Me.Controls.Add(Me.newVersionTextLabel)
        Me.Controls.Add(Me.UpdateDayLabel)
        Me.Controls.Add(Me.UpdateDaysTextBox)
        Me.Controls.Add(Me.UpdateCheckAgainButton)
        Me.Controls.Add(Me.UpdateNoButton)
        Me.Controls.Add(Me.UpdateYesButton)
        Me.Controls.Add(Me.UpdateTextBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Update"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New version available"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UpdateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UpdateYesButton As System.Windows.Forms.Button
    Friend WithEvents UpdateNoButton As System.Windows.Forms.Button
    Friend WithEvents UpdateCheckAgainButton As System.Windows.Forms.Button
    Friend WithEvents UpdateDaysTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UpdateDayLabel As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents newVersionTextLabel As System.Windows.Forms.Label
    Friend WithEvents lblUpgradePrompt As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CurrentVersionLabel As System.Windows.Forms.Label
    Friend WithEvents NewVersionLabel As System.Windows.Forms.Label
    Friend WithEvents urlLinkLabel As System.Windows.Forms.LinkLabel
End Class
