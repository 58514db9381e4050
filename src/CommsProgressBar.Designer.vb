<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommsProgressBar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CommsProgressBar))
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.ProductVersionLabel = New System.Windows.Forms.Label
        Me.ProgressStatusLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(12, 12)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(268, 16)
        Me.ProgressBar.TabIndex = 0
        '
        'ProductVersionLabel
        '
        Me.ProductVersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductVersionLabel.Location = New System.Drawing.Point(218, 31)
        Me.ProductVersionLabel.Name = "ProductVersionLabel"
        Me.ProductVersionLabel.Size = New System.Drawing.Size(77, 13)
        Me.ProductVersionLabel.TabIndex = 1
        Me.ProductVersionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ProgressStatusLabel
        '
        Me.ProgressStatusLabel.AutoSize = True
        Me.ProgressStatusLabel.Location = New System.Drawing.Point(12, 31)
        Me.ProgressStatusLabel.Name = "ProgressStatusLabel"
        Me.ProgressStatusLabel.Size = New System.Drawing.Size(0, 13)
        Me.ProgressStatusLabel.TabIndex = 2
        '
        'CommsProgressBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 46)
        Me.Controls.Add(Me.ProgressStatusLabel)
        Me.Controls.Add(Me.ProductVersionLabel)
        Me.Controls.Add(Me.ProgressBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(360, 300)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CommsProgressBar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CommsProgressBar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ProductVersionLabel As System.Windows.Forms.Label
    Friend WithEvents ProgressStatusLabel As System.Windows.Forms.Label

End Class
