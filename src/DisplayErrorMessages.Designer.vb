<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DisplayErrorMessages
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DisplayErrorMessages))
        Me.ErrorMessageLabel = New System.Windows.Forms.Label
        Me.ErrorMessageOKButton = New System.Windows.Forms.Button
        Me.ErrorCodeLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ErrorMessageLabel
        '
        Me.ErrorMessageLabel.Location = New System.Drawing.Point(12, 20)
        Me.ErrorMessageLabel.Name = "ErrorMessageLabel"
        Me.ErrorMessageLabel.Size = New System.Drawing.Size(469, 130)
        Me.ErrorMessageLabel.TabIndex = 0
        Me.ErrorMessageLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ErrorMessageOKButton
        '
        Me.ErrorMessageOKButton.Location = New System.Drawing.Point(214, 170)
        Me.ErrorMessageOKButton.Name = "ErrorMessageOKButton"
        Me.ErrorMessageOKButton.Size = New System.Drawing.Size(73, 31)
        Me.ErrorMessageOKButton.TabIndex = 1
        Me.ErrorMessageOKButton.Text = "OK"
        Me.ErrorMessageOKButton.UseVisualStyleBackColor = True
        '
        'ErrorCodeLabel
        '
        Me.ErrorCodeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorCodeLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ErrorCodeLabel.Location = New System.Drawing.Point(359, 177)
        Me.ErrorCodeLabel.Name = "ErrorCodeLabel"
        Me.ErrorCodeLabel.Size = New System.Drawing.Size(122, 18)
        Me.ErrorCodeLabel.TabIndex = 2
        Me.ErrorCodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DisplayErrorMessages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(493, 210)
        Me.Controls.Add(Me.ErrorCodeLabel)
        Me.Controls.Add(Me.ErrorMessageOKButton)
        Me.Controls.Add(Me.ErrorMessageLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DisplayErrorMessages"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Error Message"
        Me.ResumeLayout(False)

End Sub
    Friend WithEvents ErrorMessageLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorMessageOKButton As System.Windows.Forms.Button
    Friend WithEvents ErrorCodeLabel As System.Windows.Forms.Label
End Class
