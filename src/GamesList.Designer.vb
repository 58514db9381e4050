<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GamesList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GamesList))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GameListCancelButton = New System.Windows.Forms.Button()
        Me.GameListGridView = New System.Windows.Forms.DataGridView()
        Me.DateGamePlayed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CoursePlayed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.GameListGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(342, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(130, 30)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Retrieve Game"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(342, 48)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(130, 30)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Retrieve && Delete Game"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(342, 84)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(130, 30)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Delete Game"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GameListCancelButton
        '
        Me.GameListCancelButton.Location = New System.Drawing.Point(372, 225)
        Me.GameListCancelButton.Name = "GameListCancelButton"
        Me.GameListCancelButton.Size = New System.Drawing.Size(100, 30)
        Me.GameListCancelButton.TabIndex = 3
        Me.GameListCancelButton.Text = "Cancel"
        Me.GameListCancelButton.UseVisualStyleBackColor = True
        '
        'GameListGridView
        '
        Me.GameListGridView.AllowUserToAddRows = False
        Me.GameListGridView.AllowUserToDeleteRows = False
        Me.GameListGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GameListGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DateGamePlayed, Me.CoursePlayed})
        Me.GameListGridView.Location = New System.Drawing.Point(12, 12)
        Me.GameListGridView.Name = "GameListGridView"
        Me.GameListGridView.ReadOnly = True
        Me.GameListGridView.RowHeadersWidth = 4
        Me.GameListGridView.RowTemplate.Height = 18
        Me.GameListGridView.Size = New System.Drawing.Size(305, 243)
        Me.GameListGridView.TabIndex = 4
        '
        'DateGamePlayed
        '
        Me.DateGamePlayed.HeaderText = "Date Played"
        Me.DateGamePlayed.Name = "DateGamePlayed"
        Me.DateGamePlayed.ReadOnly = True
        Me.DateGamePlayed.Width = 120
        '
        'CoursePlayed
        '
        Me.CoursePlayed.HeaderText = "Course Played"
        Me.CoursePlayed.Name = "CoursePlayed"
        Me.CoursePlayed.ReadOnly = True
        Me.CoursePlayed.Width = 180
        '
        'GamesList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 275)
        Me.ControlBox = False
        Me.Controls.Add(Me.GameListGridView)
        Me.Controls.Add(Me.GameListCancelButton)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GamesList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GamesList"
        CType(Me.GameListGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GameListCancelButton As System.Windows.Forms.Button
    Friend WithEvents GameListGridView As System.Windows.Forms.DataGridView
    Friend WithEvents DateGamePlayed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CoursePlayed As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
