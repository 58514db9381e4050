Partial Public Class GamesManagement
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GamesManagement))
        Me.GameRetrieveButton = New System.Windows.Forms.Button()
        Me.GameDoneButton = New System.Windows.Forms.Button()
        Me.GameTab = New System.Windows.Forms.TabControl()
        Me.OutTab = New System.Windows.Forms.TabPage()
        Me.StatisticsGroupBox = New System.Windows.Forms.GroupBox()
        Me.Si9 = New System.Windows.Forms.TextBox()
        Me.Si8 = New System.Windows.Forms.TextBox()
        Me.Si7 = New System.Windows.Forms.TextBox()
        Me.Si6 = New System.Windows.Forms.TextBox()
        Me.Si5 = New System.Windows.Forms.TextBox()
        Me.Si4 = New System.Windows.Forms.TextBox()
        Me.Si3 = New System.Windows.Forms.TextBox()
        Me.Si2 = New System.Windows.Forms.TextBox()
        Me.Si1 = New System.Windows.Forms.TextBox()
        Me.OutDrive = New System.Windows.Forms.Label()
        Me.OutPen = New System.Windows.Forms.Label()
        Me.OutUpDown = New System.Windows.Forms.Label()
        Me.OutSand = New System.Windows.Forms.Label()
        Me.OutFairway = New System.Windows.Forms.Label()
        Me.OutGir = New System.Windows.Forms.Label()
        Me.OutPutts = New System.Windows.Forms.Label()
        Me.OutScore = New System.Windows.Forms.Label()
        Me.OutPar = New System.Windows.Forms.Label()
        Me.Fairway9 = New System.Windows.Forms.CheckBox()
        Me.Gir9 = New System.Windows.Forms.CheckBox()
        Me.Fairway8 = New System.Windows.Forms.CheckBox()
        Me.Gir8 = New System.Windows.Forms.CheckBox()
        Me.Fairway7 = New System.Windows.Forms.CheckBox()
        Me.Gir7 = New System.Windows.Forms.CheckBox()
        Me.Fairway6 = New System.Windows.Forms.CheckBox()
        Me.Gir6 = New System.Windows.Forms.CheckBox()
        Me.Fairway5 = New System.Windows.Forms.CheckBox()
        Me.Gir5 = New System.Windows.Forms.CheckBox()
        Me.Fairway4 = New System.Windows.Forms.CheckBox()
        Me.Gir4 = New System.Windows.Forms.CheckBox()
        Me.Fairway3 = New System.Windows.Forms.CheckBox()
        Me.Gir3 = New System.Windows.Forms.CheckBox()
        Me.Fairway1 = New System.Windows.Forms.CheckBox()
        Me.Fairway2 = New System.Windows.Forms.CheckBox()
        Me.Drive1 = New System.Windows.Forms.TextBox()
        Me.Gir1 = New System.Windows.Forms.CheckBox()
        Me.Gir2 = New System.Windows.Forms.CheckBox()
        Me.Hole1 = New System.Windows.Forms.TextBox()
        Me.Pen9 = New System.Windows.Forms.TextBox()
        Me.Par1 = New System.Windows.Forms.TextBox()
        Me.Drive9 = New System.Windows.Forms.TextBox()
        Me.Score1 = New System.Windows.Forms.TextBox()
        Me.UpDown9 = New System.Windows.Forms.TextBox()
        Me.Putts1 = New System.Windows.Forms.TextBox()
        Me.Sand9 = New System.Windows.Forms.TextBox()
        Me.Putts9 = New System.Windows.Forms.TextBox()
        Me.Score9 = New System.Windows.Forms.TextBox()
        Me.Sand1 = New System.Windows.Forms.TextBox()
        Me.Par9 = New System.Windows.Forms.TextBox()
        Me.UpDown1 = New System.Windows.Forms.TextBox()
        Me.Pen1 = New System.Windows.Forms.TextBox()
        Me.Hole9 = New System.Windows.Forms.TextBox()
        Me.Pen8 = New System.Windows.Forms.TextBox()
        Me.UpDown8 = New System.Windows.Forms.TextBox()
        Me.Drive8 = New System.Windows.Forms.TextBox()
        Me.Sand8 = New System.Windows.Forms.TextBox()
        Me.Putts8 = New System.Windows.Forms.TextBox()
        Me.Score8 = New System.Windows.Forms.TextBox()
        Me.Par8 = New System.Windows.Forms.TextBox()
        Me.Drive2 = New System.Windows.Forms.TextBox()
        Me.Drive3 = New System.Windows.Forms.TextBox()
        Me.Hole8 = New System.Windows.Forms.TextBox()
        Me.Drive4 = New System.Windows.Forms.TextBox()
        Me.Pen7 = New System.Windows.Forms.TextBox()
        Me.Drive5 = New System.Windows.Forms.TextBox()
        Me.UpDown7 = New System.Windows.Forms.TextBox()
        Me.Drive6 = New System.Windows.Forms.TextBox()
        Me.Sand7 = New System.Windows.Forms.TextBox()
        Me.Drive7 = New System.Windows.Forms.TextBox()
        Me.Putts7 = New System.Windows.Forms.TextBox()
        Me.Score7 = New System.Windows.Forms.TextBox()
        Me.Par7 = New System.Windows.Forms.TextBox()
        Me.Hole7 = New System.Windows.Forms.TextBox()
        Me.Pen6 = New System.Windows.Forms.TextBox()
        Me.UpDown6 = New System.Windows.Forms.TextBox()
        Me.Sand6 = New System.Windows.Forms.TextBox()
        Me.Hole2 = New System.Windows.Forms.TextBox()
        Me.Putts6 = New System.Windows.Forms.TextBox()
        Me.Par2 = New System.Windows.Forms.TextBox()
        Me.Score6 = New System.Windows.Forms.TextBox()
        Me.Score2 = New System.Windows.Forms.TextBox()
        Me.Par6 = New System.Windows.Forms.TextBox()
        Me.Putts2 = New System.Windows.Forms.TextBox()
        Me.Hole6 = New System.Windows.Forms.TextBox()
        Me.Pen5 = New System.Windows.Forms.TextBox()
        Me.Sand2 = New System.Windows.Forms.TextBox()
        Me.UpDown5 = New System.Windows.Forms.TextBox()
        Me.UpDown2 = New System.Windows.Forms.TextBox()
        Me.Sand5 = New System.Windows.Forms.TextBox()
        Me.Pen2 = New System.Windows.Forms.TextBox()
        Me.Hole3 = New System.Windows.Forms.TextBox()
        Me.Putts5 = New System.Windows.Forms.TextBox()
        Me.Par3 = New System.Windows.Forms.TextBox()
        Me.Score5 = New System.Windows.Forms.TextBox()
        Me.Score3 = New System.Windows.Forms.TextBox()
        Me.Par5 = New System.Windows.Forms.TextBox()
        Me.Putts3 = New System.Windows.Forms.TextBox()
        Me.Hole5 = New System.Windows.Forms.TextBox()
        Me.Pen4 = New System.Windows.Forms.TextBox()
        Me.Sand3 = New System.Windows.Forms.TextBox()
        Me.UpDown4 = New System.Windows.Forms.TextBox()
        Me.UpDown3 = New System.Windows.Forms.TextBox()
        Me.Sand4 = New System.Windows.Forms.TextBox()
        Me.Pen3 = New System.Windows.Forms.TextBox()
        Me.Hole4 = New System.Windows.Forms.TextBox()
        Me.Putts4 = New System.Windows.Forms.TextBox()
        Me.Par4 = New System.Windows.Forms.TextBox()
        Me.Score4 = New System.Windows.Forms.TextBox()
        Me.InTab = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Si18 = New System.Windows.Forms.TextBox()
        Me.Si17 = New System.Windows.Forms.TextBox()
        Me.Si16 = New System.Windows.Forms.TextBox()
        Me.Si15 = New System.Windows.Forms.TextBox()
        Me.Si14 = New System.Windows.Forms.TextBox()
        Me.Si13 = New System.Windows.Forms.TextBox()
        Me.Si12 = New System.Windows.Forms.TextBox()
        Me.Si11 = New System.Windows.Forms.TextBox()
        Me.Si10 = New System.Windows.Forms.TextBox()
        Me.InDrive = New System.Windows.Forms.Label()
        Me.InPen = New System.Windows.Forms.Label()
        Me.InUpDown = New System.Windows.Forms.Label()
        Me.InSand = New System.Windows.Forms.Label()
        Me.InFairway = New System.Windows.Forms.Label()
        Me.InGir = New System.Windows.Forms.Label()
        Me.InPutts = New System.Windows.Forms.Label()
        Me.InScore = New System.Windows.Forms.Label()
        Me.InPar = New System.Windows.Forms.Label()
        Me.Fairway18 = New System.Windows.Forms.CheckBox()
        Me.Gir18 = New System.Windows.Forms.CheckBox()
        Me.Fairway17 = New System.Windows.Forms.CheckBox()
        Me.Gir17 = New System.Windows.Forms.CheckBox()
        Me.Fairway16 = New System.Windows.Forms.CheckBox()
        Me.Gir16 = New System.Windows.Forms.CheckBox()
        Me.Fairway15 = New System.Windows.Forms.CheckBox()
        Me.Gir15 = New System.Windows.Forms.CheckBox()
        Me.Fairway14 = New System.Windows.Forms.CheckBox()
        Me.Gir14 = New System.Windows.Forms.CheckBox()
        Me.Fairway13 = New System.Windows.Forms.CheckBox()
        Me.Gir13 = New System.Windows.Forms.CheckBox()
        Me.Fairway12 = New System.Windows.Forms.CheckBox()
        Me.Gir12 = New System.Windows.Forms.CheckBox()
        Me.Fairway10 = New System.Windows.Forms.CheckBox()
        Me.Fairway11 = New System.Windows.Forms.CheckBox()
        Me.Drive10 = New System.Windows.Forms.TextBox()
        Me.Gir10 = New System.Windows.Forms.CheckBox()
        Me.Gir11 = New System.Windows.Forms.CheckBox()
        Me.Hole10 = New System.Windows.Forms.TextBox()
        Me.Pen18 = New System.Windows.Forms.TextBox()
        Me.Par10 = New System.Windows.Forms.TextBox()
        Me.Drive18 = New System.Windows.Forms.TextBox()
        Me.Score10 = New System.Windows.Forms.TextBox()
        Me.UpDown18 = New System.Windows.Forms.TextBox()
        Me.Putts10 = New System.Windows.Forms.TextBox()
        Me.Sand18 = New System.Windows.Forms.TextBox()
        Me.Putts18 = New System.Windows.Forms.TextBox()
        Me.Score18 = New System.Windows.Forms.TextBox()
        Me.Sand10 = New System.Windows.Forms.TextBox()
        Me.Par18 = New System.Windows.Forms.TextBox()
        Me.UpDown10 = New System.Windows.Forms.TextBox()
        Me.Pen10 = New System.Windows.Forms.TextBox()
        Me.Hole18 = New System.Windows.Forms.TextBox()
        Me.Pen17 = New System.Windows.Forms.TextBox()
        Me.UpDown17 = New System.Windows.Forms.TextBox()
        Me.Drive17 = New System.Windows.Forms.TextBox()
        Me.Sand17 = New System.Windows.Forms.TextBox()
        Me.Putts17 = New System.Windows.Forms.TextBox()
        Me.Score17 = New System.Windows.Forms.TextBox()
        Me.Par17 = New System.Windows.Forms.TextBox()
        Me.Drive11 = New System.Windows.Forms.TextBox()
        Me.Drive12 = New System.Windows.Forms.TextBox()
        Me.Hole17 = New System.Windows.Forms.TextBox()
        Me.Drive13 = New System.Windows.Forms.TextBox()
        Me.Pen16 = New System.Windows.Forms.TextBox()
        Me.Drive14 = New System.Windows.Forms.TextBox()
        Me.UpDown16 = New System.Windows.Forms.TextBox()
        Me.Drive15 = New System.Windows.Forms.TextBox()
        Me.Sand16 = New System.Windows.Forms.TextBox()
        Me.Drive16 = New System.Windows.Forms.TextBox()
        Me.Putts16 = New System.Windows.Forms.TextBox()
        Me.Score16 = New System.Windows.Forms.TextBox()
        Me.Par16 = New System.Windows.Forms.TextBox()
        Me.Hole16 = New System.Windows.Forms.TextBox()
        Me.Pen15 = New System.Windows.Forms.TextBox()
        Me.UpDown15 = New System.Windows.Forms.TextBox()
        Me.Sand15 = New System.Windows.Forms.TextBox()
        Me.Hole11 = New System.Windows.Forms.TextBox()
        Me.Putts15 = New System.Windows.Forms.TextBox()
        Me.Par11 = New System.Windows.Forms.TextBox()
        Me.Score15 = New System.Windows.Forms.TextBox()
        Me.Score11 = New System.Windows.Forms.TextBox()
        Me.Par15 = New System.Windows.Forms.TextBox()
        Me.Putts11 = New System.Windows.Forms.TextBox()
        Me.Hole15 = New System.Windows.Forms.TextBox()
        Me.Pen14 = New System.Windows.Forms.TextBox()
        Me.Sand11 = New System.Windows.Forms.TextBox()
        Me.UpDown14 = New System.Windows.Forms.TextBox()
        Me.UpDown11 = New System.Windows.Forms.TextBox()
        Me.Sand14 = New System.Windows.Forms.TextBox()
        Me.Pen11 = New System.Windows.Forms.TextBox()
        Me.Hole12 = New System.Windows.Forms.TextBox()
        Me.Putts14 = New System.Windows.Forms.TextBox()
        Me.Par12 = New System.Windows.Forms.TextBox()
        Me.Score14 = New System.Windows.Forms.TextBox()
        Me.Score12 = New System.Windows.Forms.TextBox()
        Me.Par14 = New System.Windows.Forms.TextBox()
        Me.Putts12 = New System.Windows.Forms.TextBox()
        Me.Hole14 = New System.Windows.Forms.TextBox()
        Me.Pen13 = New System.Windows.Forms.TextBox()
        Me.Sand12 = New System.Windows.Forms.TextBox()
        Me.UpDown13 = New System.Windows.Forms.TextBox()
        Me.UpDown12 = New System.Windows.Forms.TextBox()
        Me.Sand13 = New System.Windows.Forms.TextBox()
        Me.Pen12 = New System.Windows.Forms.TextBox()
        Me.Hole13 = New System.Windows.Forms.TextBox()
        Me.Putts13 = New System.Windows.Forms.TextBox()
        Me.Par13 = New System.Windows.Forms.TextBox()
        Me.Score13 = New System.Windows.Forms.TextBox()
        Me.GameListComboBox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblStrokeIndex = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GolfBall1Label = New System.Windows.Forms.Label()
        Me.GolfBall2Label = New System.Windows.Forms.Label()
        Me.SaveGameButton = New System.Windows.Forms.Button()
        Me.GameComment = New System.Windows.Forms.TextBox()
        Me.CourseComment = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Par = New System.Windows.Forms.Label()
        Me.Score = New System.Windows.Forms.Label()
        Me.Putts = New System.Windows.Forms.Label()
        Me.Gir = New System.Windows.Forms.Label()
        Me.Fairway = New System.Windows.Forms.Label()
        Me.Sand = New System.Windows.Forms.Label()
        Me.UpDown = New System.Windows.Forms.Label()
        Me.Pen = New System.Windows.Forms.Label()
        Me.Drive = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblHandicap = New System.Windows.Forms.Label()
        Me.tbxHandicap = New System.Windows.Forms.TextBox()
        Me.lblScoring = New System.Windows.Forms.Label()
        Me.cbxScoring = New System.Windows.Forms.ComboBox()
        Me.lblGender = New System.Windows.Forms.Label()
        Me.cbxGender = New System.Windows.Forms.ComboBox()
        Me.GameTab.SuspendLayout()
        Me.OutTab.SuspendLayout()
        Me.StatisticsGroupBox.SuspendLayout()
        Me.InTab.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GameRetrieveButton
        '
        Me.GameRetrieveButton.Location = New System.Drawing.Point(143, 117)
        Me.GameRetrieveButton.Name = "GameRetrieveButton"
        Me.GameRetrieveButton.Size = New System.Drawing.Size(142, 50)
        Me.GameRetrieveButton.TabIndex = 0
        Me.GameRetrieveButton.Text = "Retrieve Game Statistics"
        Me.GameRetrieveButton.UseVisualStyleBackColor = True
        '
        'GameDoneButton
        '
        Me.GameDoneButton.Location = New System.Drawing.Point(639, 12)
        Me.GameDoneButton.Name = "GameDoneButton"
        Me.GameDoneButton.Size = New System.Drawing.Size(94, 30)
        Me.GameDoneButton.TabIndex = 1
        Me.GameDoneButton.Text = "Done"
        Me.GameDoneButton.UseVisualStyleBackColor = True
        '
        'GameTab
        '
        Me.GameTab.Controls.Add(Me.OutTab)
        Me.GameTab.Controls.Add(Me.InTab)
        Me.GameTab.ItemSize = New System.Drawing.Size(42, 18)
        Me.GameTab.Location = New System.Drawing.Point(359, 85)
        Me.GameTab.Name = "GameTab"
        Me.GameTab.SelectedIndex = 0
        Me.GameTab.Size = New System.Drawing.Size(339, 307)
        Me.GameTab.TabIndex = 2
        '
        'OutTab
        '
        Me.OutTab.Controls.Add(Me.StatisticsGroupBox)
        Me.OutTab.Location = New System.Drawing.Point(4, 22)
        Me.OutTab.Name = "OutTab"
        Me.OutTab.Padding = New System.Windows.Forms.Padding(3)
        Me.OutTab.Size = New System.Drawing.Size(331, 281)
        Me.OutTab.TabIndex = 0
        Me.OutTab.Text = "Out"
        Me.OutTab.UseVisualStyleBackColor = True
        '
        'StatisticsGroupBox
        '
        Me.StatisticsGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.StatisticsGroupBox.Controls.Add(Me.Si9)
        Me.StatisticsGroupBox.Controls.Add(Me.Si8)
        Me.StatisticsGroupBox.Controls.Add(Me.Si7)
        Me.StatisticsGroupBox.Controls.Add(Me.Si6)
        Me.StatisticsGroupBox.Controls.Add(Me.Si5)
        Me.StatisticsGroupBox.Controls.Add(Me.Si4)
        Me.StatisticsGroupBox.Controls.Add(Me.Si3)
        Me.StatisticsGroupBox.Controls.Add(Me.Si2)
        Me.StatisticsGroupBox.Controls.Add(Me.Si1)
        Me.StatisticsGroupBox.Controls.Add(Me.OutDrive)
        Me.StatisticsGroupBox.Controls.Add(Me.OutPen)
        Me.StatisticsGroupBox.Controls.Add(Me.OutUpDown)
        Me.StatisticsGroupBox.Controls.Add(Me.OutSand)
        Me.StatisticsGroupBox.Controls.Add(Me.OutFairway)
        Me.StatisticsGroupBox.Controls.Add(Me.OutGir)
        Me.StatisticsGroupBox.Controls.Add(Me.OutPutts)
        Me.StatisticsGroupBox.Controls.Add(Me.OutScore)
        Me.StatisticsGroupBox.Controls.Add(Me.OutPar)
        Me.StatisticsGroupBox.Controls.Add(Me.Fairway9)
        Me.StatisticsGroupBox.Controls.Add(Me.Gir9)
        Me.StatisticsGroupBox.Controls.Add(Me.Fairway8)
        Me.StatisticsGroupBox.Controls.Add(Me.Gir8)
        Me.StatisticsGroupBox.Controls.Add(Me.Fairway7)
        Me.StatisticsGroupBox.Controls.Add(Me.Gir7)
        Me.StatisticsGroupBox.Controls.Add(Me.Fairway6)
        Me.StatisticsGroupBox.Controls.Add(Me.Gir6)
        Me.StatisticsGroupBox.Controls.Add(Me.Fairway5)
        Me.StatisticsGroupBox.Controls.Add(Me.Gir5)
        Me.StatisticsGroupBox.Controls.Add(Me.Fairway4)
        Me.StatisticsGroupBox.Controls.Add(Me.Gir4)
        Me.StatisticsGroupBox.Controls.Add(Me.Fairway3)
        Me.StatisticsGroupBox.Controls.Add(Me.Gir3)
        Me.StatisticsGroupBox.Controls.Add(Me.Fairway1)
        Me.StatisticsGroupBox.Controls.Add(Me.Fairway2)
        Me.StatisticsGroupBox.Controls.Add(Me.Drive1)
        Me.StatisticsGroupBox.Controls.Add(Me.Gir1)
        Me.StatisticsGroupBox.Controls.Add(Me.Gir2)
        Me.StatisticsGroupBox.Controls.Add(Me.Hole1)
        Me.StatisticsGroupBox.Controls.Add(Me.Pen9)
        Me.StatisticsGroupBox.Controls.Add(Me.Par1)
        Me.StatisticsGroupBox.Controls.Add(Me.Drive9)
        Me.StatisticsGroupBox.Controls.Add(Me.Score1)
        Me.StatisticsGroupBox.Controls.Add(Me.UpDown9)
        Me.StatisticsGroupBox.Controls.Add(Me.Putts1)
        Me.StatisticsGroupBox.Controls.Add(Me.Sand9)
        Me.StatisticsGroupBox.Controls.Add(Me.Putts9)
        Me.StatisticsGroupBox.Controls.Add(Me.Score9)
        Me.StatisticsGroupBox.Controls.Add(Me.Sand1)
        Me.StatisticsGroupBox.Controls.Add(Me.Par9)
        Me.StatisticsGroupBox.Controls.Add(Me.UpDown1)
        Me.StatisticsGroupBox.Controls.Add(Me.Pen1)
        Me.StatisticsGroupBox.Controls.Add(Me.Hole9)
        Me.StatisticsGroupBox.Controls.Add(Me.Pen8)
        Me.StatisticsGroupBox.Controls.Add(Me.UpDown8)
        Me.StatisticsGroupBox.Controls.Add(Me.Drive8)
        Me.StatisticsGroupBox.Controls.Add(Me.Sand8)
        Me.StatisticsGroupBox.Controls.Add(Me.Putts8)
        Me.StatisticsGroupBox.Controls.Add(Me.Score8)
        Me.StatisticsGroupBox.Controls.Add(Me.Par8)
        Me.StatisticsGroupBox.Controls.Add(Me.Drive2)
        Me.StatisticsGroupBox.Controls.Add(Me.Drive3)
        Me.StatisticsGroupBox.Controls.Add(Me.Hole8)
        Me.StatisticsGroupBox.Controls.Add(Me.Drive4)
        Me.StatisticsGroupBox.Controls.Add(Me.Pen7)
        Me.StatisticsGroupBox.Controls.Add(Me.Drive5)
        Me.StatisticsGroupBox.Controls.Add(Me.UpDown7)
        Me.StatisticsGroupBox.Controls.Add(Me.Drive6)
        Me.StatisticsGroupBox.Controls.Add(Me.Sand7)
        Me.StatisticsGroupBox.Controls.Add(Me.Drive7)
        Me.StatisticsGroupBox.Controls.Add(Me.Putts7)
        Me.StatisticsGroupBox.Controls.Add(Me.Score7)
        Me.StatisticsGroupBox.Controls.Add(Me.Par7)
        Me.StatisticsGroupBox.Controls.Add(Me.Hole7)
        Me.StatisticsGroupBox.Controls.Add(Me.Pen6)
        Me.StatisticsGroupBox.Controls.Add(Me.UpDown6)
        Me.StatisticsGroupBox.Controls.Add(Me.Sand6)
        Me.StatisticsGroupBox.Controls.Add(Me.Hole2)
        Me.StatisticsGroupBox.Controls.Add(Me.Putts6)
        Me.StatisticsGroupBox.Controls.Add(Me.Par2)
        Me.StatisticsGroupBox.Controls.Add(Me.Score6)
        Me.StatisticsGroupBox.Controls.Add(Me.Score2)
        Me.StatisticsGroupBox.Controls.Add(Me.Par6)
        Me.StatisticsGroupBox.Controls.Add(Me.Putts2)
        Me.StatisticsGroupBox.Controls.Add(Me.Hole6)
        Me.StatisticsGroupBox.Controls.Add(Me.Pen5)
        Me.StatisticsGroupBox.Controls.Add(Me.Sand2)
        Me.StatisticsGroupBox.Controls.Add(Me.UpDown5)
        Me.StatisticsGroupBox.Controls.Add(Me.UpDown2)
        Me.StatisticsGroupBox.Controls.Add(Me.Sand5)
        Me.StatisticsGroupBox.Controls.Add(Me.Pen2)
        Me.StatisticsGroupBox.Controls.Add(Me.Hole3)
        Me.StatisticsGroupBox.Controls.Add(Me.Putts5)
        Me.StatisticsGroupBox.Controls.Add(Me.Par3)
        Me.StatisticsGroupBox.Controls.Add(Me.Score5)
        Me.StatisticsGroupBox.Controls.Add(Me.Score3)
        Me.StatisticsGroupBox.Controls.Add(Me.Par5)
        Me.StatisticsGroupBox.Controls.Add(Me.Putts3)
        Me.StatisticsGroupBox.Controls.Add(Me.Hole5)
        Me.StatisticsGroupBox.Controls.Add(Me.Pen4)
        Me.StatisticsGroupBox.Controls.Add(Me.Sand3)
        Me.StatisticsGroupBox.Controls.Add(Me.UpDown4)
        Me.StatisticsGroupBox.Controls.Add(Me.UpDown3)
        Me.StatisticsGroupBox.Controls.Add(Me.Sand4)
        Me.StatisticsGroupBox.Controls.Add(Me.Pen3)
        Me.StatisticsGroupBox.Controls.Add(Me.Hole4)
        Me.StatisticsGroupBox.Controls.Add(Me.Putts4)
        Me.StatisticsGroupBox.Controls.Add(Me.Par4)
        Me.StatisticsGroupBox.Controls.Add(Me.Score4)
        Me.StatisticsGroupBox.Location = New System.Drawing.Point(6, 6)
        Me.StatisticsGroupBox.Name = "StatisticsGroupBox"
        Me.StatisticsGroupBox.Size = New System.Drawing.Size(319, 267)
        Me.StatisticsGroupBox.TabIndex = 15
        Me.StatisticsGroupBox.TabStop = False
        '
        'Si9
        '
        Me.Si9.Location = New System.Drawing.Point(254, 35)
        Me.Si9.Name = "Si9"
        Me.Si9.Size = New System.Drawing.Size(25, 20)
        Me.Si9.TabIndex = 9
        Me.Si9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si8
        '
        Me.Si8.Location = New System.Drawing.Point(223, 35)
        Me.Si8.Name = "Si8"
        Me.Si8.Size = New System.Drawing.Size(25, 20)
        Me.Si8.TabIndex = 8
        Me.Si8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si7
        '
        Me.Si7.Location = New System.Drawing.Point(192, 35)
        Me.Si7.Name = "Si7"
        Me.Si7.Size = New System.Drawing.Size(25, 20)
        Me.Si7.TabIndex = 7
        Me.Si7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si6
        '
        Me.Si6.Location = New System.Drawing.Point(161, 35)
        Me.Si6.Name = "Si6"
        Me.Si6.Size = New System.Drawing.Size(25, 20)
        Me.Si6.TabIndex = 6
        Me.Si6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si5
        '
        Me.Si5.Location = New System.Drawing.Point(130, 35)
        Me.Si5.Name = "Si5"
        Me.Si5.Size = New System.Drawing.Size(25, 20)
        Me.Si5.TabIndex = 5
        Me.Si5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si4
        '
        Me.Si4.Location = New System.Drawing.Point(99, 35)
        Me.Si4.Name = "Si4"
        Me.Si4.Size = New System.Drawing.Size(25, 20)
        Me.Si4.TabIndex = 4
        Me.Si4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si3
        '
        Me.Si3.Location = New System.Drawing.Point(68, 35)
        Me.Si3.Name = "Si3"
        Me.Si3.Size = New System.Drawing.Size(25, 20)
        Me.Si3.TabIndex = 3
        Me.Si3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si2
        '
        Me.Si2.Location = New System.Drawing.Point(37, 35)
        Me.Si2.Name = "Si2"
        Me.Si2.Size = New System.Drawing.Size(25, 20)
        Me.Si2.TabIndex = 2
        Me.Si2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si1
        '
        Me.Si1.Location = New System.Drawing.Point(6, 35)
        Me.Si1.Name = "Si1"
        Me.Si1.Size = New System.Drawing.Size(25, 20)
        Me.Si1.TabIndex = 1
        Me.Si1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'OutDrive
        '
        Me.OutDrive.AutoSize = True
        Me.OutDrive.Location = New System.Drawing.Point(285, 246)
        Me.OutDrive.Name = "OutDrive"
        Me.OutDrive.Size = New System.Drawing.Size(0, 13)
        Me.OutDrive.TabIndex = 9
        '
        'OutPen
        '
        Me.OutPen.AutoSize = True
        Me.OutPen.Location = New System.Drawing.Point(285, 224)
        Me.OutPen.Name = "OutPen"
        Me.OutPen.Size = New System.Drawing.Size(0, 13)
        Me.OutPen.TabIndex = 8
        '
        'OutUpDown
        '
        Me.OutUpDown.AutoSize = True
        Me.OutUpDown.Location = New System.Drawing.Point(285, 201)
        Me.OutUpDown.Name = "OutUpDown"
        Me.OutUpDown.Size = New System.Drawing.Size(0, 13)
        Me.OutUpDown.TabIndex = 11
        '
        'OutSand
        '
        Me.OutSand.AutoSize = True
        Me.OutSand.Location = New System.Drawing.Point(285, 180)
        Me.OutSand.Name = "OutSand"
        Me.OutSand.Size = New System.Drawing.Size(0, 13)
        Me.OutSand.TabIndex = 10
        '
        'OutFairway
        '
        Me.OutFairway.AutoSize = True
        Me.OutFairway.Location = New System.Drawing.Point(285, 156)
        Me.OutFairway.Name = "OutFairway"
        Me.OutFairway.Size = New System.Drawing.Size(0, 13)
        Me.OutFairway.TabIndex = 7
        '
        'OutGir
        '
        Me.OutGir.AutoSize = True
        Me.OutGir.Location = New System.Drawing.Point(285, 137)
        Me.OutGir.Name = "OutGir"
        Me.OutGir.Size = New System.Drawing.Size(0, 13)
        Me.OutGir.TabIndex = 4
        '
        'OutPutts
        '
        Me.OutPutts.AutoSize = True
        Me.OutPutts.Location = New System.Drawing.Point(285, 110)
        Me.OutPutts.Name = "OutPutts"
        Me.OutPutts.Size = New System.Drawing.Size(0, 13)
        Me.OutPutts.TabIndex = 3
        '
        'OutScore
        '
        Me.OutScore.AutoSize = True
        Me.OutScore.Location = New System.Drawing.Point(285, 88)
        Me.OutScore.Name = "OutScore"
        Me.OutScore.Size = New System.Drawing.Size(0, 13)
        Me.OutScore.TabIndex = 6
        '
        'OutPar
        '
        Me.OutPar.AutoSize = True
        Me.OutPar.Location = New System.Drawing.Point(285, 65)
        Me.OutPar.Name = "OutPar"
        Me.OutPar.Size = New System.Drawing.Size(0, 13)
        Me.OutPar.TabIndex = 5
        '
        'Fairway9
        '
        Me.Fairway9.AutoSize = True
        Me.Fairway9.Location = New System.Drawing.Point(259, 155)
        Me.Fairway9.Name = "Fairway9"
        Me.Fairway9.Size = New System.Drawing.Size(15, 14)
        Me.Fairway9.TabIndex = 54
        Me.Fairway9.UseVisualStyleBackColor = True
        '
        'Gir9
        '
        Me.Gir9.AutoSize = True
        Me.Gir9.Location = New System.Drawing.Point(259, 136)
        Me.Gir9.Name = "Gir9"
        Me.Gir9.Size = New System.Drawing.Size(15, 14)
        Me.Gir9.TabIndex = 45
        Me.Gir9.UseVisualStyleBackColor = True
        '
        'Fairway8
        '
        Me.Fairway8.AutoSize = True
        Me.Fairway8.Location = New System.Drawing.Point(228, 155)
        Me.Fairway8.Name = "Fairway8"
        Me.Fairway8.Size = New System.Drawing.Size(15, 14)
        Me.Fairway8.TabIndex = 53
        Me.Fairway8.UseVisualStyleBackColor = True
        '
        'Gir8
        '
        Me.Gir8.AutoSize = True
        Me.Gir8.Location = New System.Drawing.Point(228, 136)
        Me.Gir8.Name = "Gir8"
        Me.Gir8.Size = New System.Drawing.Size(15, 14)
        Me.Gir8.TabIndex = 44
        Me.Gir8.UseVisualStyleBackColor = True
        '
        'Fairway7
        '
        Me.Fairway7.AutoSize = True
        Me.Fairway7.Location = New System.Drawing.Point(197, 155)
        Me.Fairway7.Name = "Fairway7"
        Me.Fairway7.Size = New System.Drawing.Size(15, 14)
        Me.Fairway7.TabIndex = 51
        Me.Fairway7.UseVisualStyleBackColor = True
        '
        'Gir7
        '
        Me.Gir7.AutoSize = True
        Me.Gir7.Location = New System.Drawing.Point(197, 136)
        Me.Gir7.Name = "Gir7"
        Me.Gir7.Size = New System.Drawing.Size(15, 14)
        Me.Gir7.TabIndex = 43
        Me.Gir7.UseVisualStyleBackColor = True
        '
        'Fairway6
        '
        Me.Fairway6.AutoSize = True
        Me.Fairway6.Location = New System.Drawing.Point(166, 155)
        Me.Fairway6.Name = "Fairway6"
        Me.Fairway6.Size = New System.Drawing.Size(15, 14)
        Me.Fairway6.TabIndex = 51
        Me.Fairway6.UseVisualStyleBackColor = True
        '
        'Gir6
        '
        Me.Gir6.AutoSize = True
        Me.Gir6.Location = New System.Drawing.Point(166, 136)
        Me.Gir6.Name = "Gir6"
        Me.Gir6.Size = New System.Drawing.Size(15, 14)
        Me.Gir6.TabIndex = 42
        Me.Gir6.UseVisualStyleBackColor = True
        '
        'Fairway5
        '
        Me.Fairway5.AutoSize = True
        Me.Fairway5.Location = New System.Drawing.Point(135, 155)
        Me.Fairway5.Name = "Fairway5"
        Me.Fairway5.Size = New System.Drawing.Size(15, 14)
        Me.Fairway5.TabIndex = 50
        Me.Fairway5.UseVisualStyleBackColor = True
        '
        'Gir5
        '
        Me.Gir5.AutoSize = True
        Me.Gir5.Location = New System.Drawing.Point(135, 136)
        Me.Gir5.Name = "Gir5"
        Me.Gir5.Size = New System.Drawing.Size(15, 14)
        Me.Gir5.TabIndex = 41
        Me.Gir5.UseVisualStyleBackColor = True
        '
        'Fairway4
        '
        Me.Fairway4.AutoSize = True
        Me.Fairway4.Location = New System.Drawing.Point(104, 155)
        Me.Fairway4.Name = "Fairway4"
        Me.Fairway4.Size = New System.Drawing.Size(15, 14)
        Me.Fairway4.TabIndex = 49
        Me.Fairway4.UseVisualStyleBackColor = True
        '
        'Gir4
        '
        Me.Gir4.AutoSize = True
        Me.Gir4.Location = New System.Drawing.Point(104, 136)
        Me.Gir4.Name = "Gir4"
        Me.Gir4.Size = New System.Drawing.Size(15, 14)
        Me.Gir4.TabIndex = 40
        Me.Gir4.UseVisualStyleBackColor = True
        '
        'Fairway3
        '
        Me.Fairway3.AutoSize = True
        Me.Fairway3.Location = New System.Drawing.Point(73, 155)
        Me.Fairway3.Name = "Fairway3"
        Me.Fairway3.Size = New System.Drawing.Size(15, 14)
        Me.Fairway3.TabIndex = 48
        Me.Fairway3.UseVisualStyleBackColor = True
        '
        'Gir3
        '
        Me.Gir3.AutoSize = True
        Me.Gir3.Location = New System.Drawing.Point(73, 136)
        Me.Gir3.Name = "Gir3"
        Me.Gir3.Size = New System.Drawing.Size(15, 14)
        Me.Gir3.TabIndex = 39
        Me.Gir3.UseVisualStyleBackColor = True
        '
        'Fairway1
        '
        Me.Fairway1.AutoSize = True
        Me.Fairway1.Location = New System.Drawing.Point(11, 155)
        Me.Fairway1.Name = "Fairway1"
        Me.Fairway1.Size = New System.Drawing.Size(15, 14)
        Me.Fairway1.TabIndex = 46
        Me.Fairway1.UseVisualStyleBackColor = True
        '
        'Fairway2
        '
        Me.Fairway2.AutoSize = True
        Me.Fairway2.Location = New System.Drawing.Point(42, 155)
        Me.Fairway2.Name = "Fairway2"
        Me.Fairway2.Size = New System.Drawing.Size(15, 14)
        Me.Fairway2.TabIndex = 47
        Me.Fairway2.UseVisualStyleBackColor = True
        '
        'Drive1
        '
        Me.Drive1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive1.Location = New System.Drawing.Point(6, 243)
        Me.Drive1.Name = "Drive1"
        Me.Drive1.Size = New System.Drawing.Size(25, 20)
        Me.Drive1.TabIndex = 82
        Me.Drive1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Gir1
        '
        Me.Gir1.AutoSize = True
        Me.Gir1.Location = New System.Drawing.Point(11, 136)
        Me.Gir1.Name = "Gir1"
        Me.Gir1.Size = New System.Drawing.Size(15, 14)
        Me.Gir1.TabIndex = 37
        Me.Gir1.UseVisualStyleBackColor = True
        '
        'Gir2
        '
        Me.Gir2.AutoSize = True
        Me.Gir2.Location = New System.Drawing.Point(42, 136)
        Me.Gir2.Name = "Gir2"
        Me.Gir2.Size = New System.Drawing.Size(15, 14)
        Me.Gir2.TabIndex = 38
        Me.Gir2.UseVisualStyleBackColor = True
        '
        'Hole1
        '
        Me.Hole1.Enabled = False
        Me.Hole1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole1.Location = New System.Drawing.Point(6, 13)
        Me.Hole1.Name = "Hole1"
        Me.Hole1.Size = New System.Drawing.Size(25, 20)
        Me.Hole1.TabIndex = 0
        Me.Hole1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen9
        '
        Me.Pen9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen9.Location = New System.Drawing.Point(254, 221)
        Me.Pen9.Name = "Pen9"
        Me.Pen9.Size = New System.Drawing.Size(25, 20)
        Me.Pen9.TabIndex = 81
        Me.Pen9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par1
        '
        Me.Par1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par1.Location = New System.Drawing.Point(6, 62)
        Me.Par1.MaxLength = 2
        Me.Par1.Name = "Par1"
        Me.Par1.Size = New System.Drawing.Size(25, 20)
        Me.Par1.TabIndex = 10
        Me.Par1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Par1.WordWrap = False
        '
        'Drive9
        '
        Me.Drive9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive9.Location = New System.Drawing.Point(254, 243)
        Me.Drive9.Name = "Drive9"
        Me.Drive9.Size = New System.Drawing.Size(25, 20)
        Me.Drive9.TabIndex = 90
        Me.Drive9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score1
        '
        Me.Score1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score1.Location = New System.Drawing.Point(6, 84)
        Me.Score1.Name = "Score1"
        Me.Score1.Size = New System.Drawing.Size(25, 20)
        Me.Score1.TabIndex = 19
        Me.Score1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown9
        '
        Me.UpDown9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown9.Location = New System.Drawing.Point(254, 198)
        Me.UpDown9.Name = "UpDown9"
        Me.UpDown9.Size = New System.Drawing.Size(25, 20)
        Me.UpDown9.TabIndex = 72
        Me.UpDown9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts1
        '
        Me.Putts1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts1.Location = New System.Drawing.Point(6, 106)
        Me.Putts1.Name = "Putts1"
        Me.Putts1.Size = New System.Drawing.Size(25, 20)
        Me.Putts1.TabIndex = 28
        Me.Putts1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand9
        '
        Me.Sand9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand9.Location = New System.Drawing.Point(254, 175)
        Me.Sand9.Name = "Sand9"
        Me.Sand9.Size = New System.Drawing.Size(25, 20)
        Me.Sand9.TabIndex = 63
        Me.Sand9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts9
        '
        Me.Putts9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts9.Location = New System.Drawing.Point(254, 106)
        Me.Putts9.Name = "Putts9"
        Me.Putts9.Size = New System.Drawing.Size(25, 20)
        Me.Putts9.TabIndex = 36
        Me.Putts9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score9
        '
        Me.Score9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score9.Location = New System.Drawing.Point(254, 84)
        Me.Score9.Name = "Score9"
        Me.Score9.Size = New System.Drawing.Size(25, 20)
        Me.Score9.TabIndex = 27
        Me.Score9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand1
        '
        Me.Sand1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand1.Location = New System.Drawing.Point(6, 175)
        Me.Sand1.Name = "Sand1"
        Me.Sand1.Size = New System.Drawing.Size(25, 20)
        Me.Sand1.TabIndex = 55
        Me.Sand1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par9
        '
        Me.Par9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par9.Location = New System.Drawing.Point(254, 62)
        Me.Par9.MaxLength = 2
        Me.Par9.Name = "Par9"
        Me.Par9.Size = New System.Drawing.Size(25, 20)
        Me.Par9.TabIndex = 18
        Me.Par9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown1
        '
        Me.UpDown1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown1.Location = New System.Drawing.Point(6, 198)
        Me.UpDown1.Name = "UpDown1"
        Me.UpDown1.Size = New System.Drawing.Size(25, 20)
        Me.UpDown1.TabIndex = 64
        Me.UpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen1
        '
        Me.Pen1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen1.Location = New System.Drawing.Point(6, 221)
        Me.Pen1.Name = "Pen1"
        Me.Pen1.Size = New System.Drawing.Size(25, 20)
        Me.Pen1.TabIndex = 73
        Me.Pen1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole9
        '
        Me.Hole9.Enabled = False
        Me.Hole9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole9.Location = New System.Drawing.Point(254, 13)
        Me.Hole9.Name = "Hole9"
        Me.Hole9.Size = New System.Drawing.Size(25, 20)
        Me.Hole9.TabIndex = 0
        Me.Hole9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen8
        '
        Me.Pen8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen8.Location = New System.Drawing.Point(223, 221)
        Me.Pen8.Name = "Pen8"
        Me.Pen8.Size = New System.Drawing.Size(25, 20)
        Me.Pen8.TabIndex = 80
        Me.Pen8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown8
        '
        Me.UpDown8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown8.Location = New System.Drawing.Point(223, 198)
        Me.UpDown8.Name = "UpDown8"
        Me.UpDown8.Size = New System.Drawing.Size(25, 20)
        Me.UpDown8.TabIndex = 71
        Me.UpDown8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive8
        '
        Me.Drive8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive8.Location = New System.Drawing.Point(223, 243)
        Me.Drive8.Name = "Drive8"
        Me.Drive8.Size = New System.Drawing.Size(25, 20)
        Me.Drive8.TabIndex = 89
        Me.Drive8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand8
        '
        Me.Sand8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand8.Location = New System.Drawing.Point(223, 175)
        Me.Sand8.Name = "Sand8"
        Me.Sand8.Size = New System.Drawing.Size(25, 20)
        Me.Sand8.TabIndex = 62
        Me.Sand8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts8
        '
        Me.Putts8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts8.Location = New System.Drawing.Point(223, 106)
        Me.Putts8.Name = "Putts8"
        Me.Putts8.Size = New System.Drawing.Size(25, 20)
        Me.Putts8.TabIndex = 35
        Me.Putts8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score8
        '
        Me.Score8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score8.Location = New System.Drawing.Point(223, 84)
        Me.Score8.Name = "Score8"
        Me.Score8.Size = New System.Drawing.Size(25, 20)
        Me.Score8.TabIndex = 26
        Me.Score8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par8
        '
        Me.Par8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par8.Location = New System.Drawing.Point(223, 62)
        Me.Par8.MaxLength = 2
        Me.Par8.Name = "Par8"
        Me.Par8.Size = New System.Drawing.Size(25, 20)
        Me.Par8.TabIndex = 17
        Me.Par8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive2
        '
        Me.Drive2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive2.Location = New System.Drawing.Point(37, 243)
        Me.Drive2.Name = "Drive2"
        Me.Drive2.Size = New System.Drawing.Size(25, 20)
        Me.Drive2.TabIndex = 83
        Me.Drive2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive3
        '
        Me.Drive3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive3.Location = New System.Drawing.Point(68, 243)
        Me.Drive3.Name = "Drive3"
        Me.Drive3.Size = New System.Drawing.Size(25, 20)
        Me.Drive3.TabIndex = 84
        Me.Drive3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole8
        '
        Me.Hole8.Enabled = False
        Me.Hole8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole8.Location = New System.Drawing.Point(223, 13)
        Me.Hole8.Name = "Hole8"
        Me.Hole8.Size = New System.Drawing.Size(25, 20)
        Me.Hole8.TabIndex = 0
        Me.Hole8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive4
        '
        Me.Drive4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive4.Location = New System.Drawing.Point(99, 243)
        Me.Drive4.Name = "Drive4"
        Me.Drive4.Size = New System.Drawing.Size(25, 20)
        Me.Drive4.TabIndex = 85
        Me.Drive4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen7
        '
        Me.Pen7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen7.Location = New System.Drawing.Point(192, 221)
        Me.Pen7.Name = "Pen7"
        Me.Pen7.Size = New System.Drawing.Size(25, 20)
        Me.Pen7.TabIndex = 79
        Me.Pen7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive5
        '
        Me.Drive5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive5.Location = New System.Drawing.Point(130, 243)
        Me.Drive5.Name = "Drive5"
        Me.Drive5.Size = New System.Drawing.Size(25, 20)
        Me.Drive5.TabIndex = 86
        Me.Drive5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown7
        '
        Me.UpDown7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown7.Location = New System.Drawing.Point(192, 198)
        Me.UpDown7.Name = "UpDown7"
        Me.UpDown7.Size = New System.Drawing.Size(25, 20)
        Me.UpDown7.TabIndex = 70
        Me.UpDown7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive6
        '
        Me.Drive6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive6.Location = New System.Drawing.Point(161, 243)
        Me.Drive6.Name = "Drive6"
        Me.Drive6.Size = New System.Drawing.Size(25, 20)
        Me.Drive6.TabIndex = 87
        Me.Drive6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand7
        '
        Me.Sand7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand7.Location = New System.Drawing.Point(192, 175)
        Me.Sand7.Name = "Sand7"
        Me.Sand7.Size = New System.Drawing.Size(25, 20)
        Me.Sand7.TabIndex = 61
        Me.Sand7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive7
        '
        Me.Drive7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive7.Location = New System.Drawing.Point(192, 243)
        Me.Drive7.Name = "Drive7"
        Me.Drive7.Size = New System.Drawing.Size(25, 20)
        Me.Drive7.TabIndex = 88
        Me.Drive7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts7
        '
        Me.Putts7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts7.Location = New System.Drawing.Point(192, 106)
        Me.Putts7.Name = "Putts7"
        Me.Putts7.Size = New System.Drawing.Size(25, 20)
        Me.Putts7.TabIndex = 34
        Me.Putts7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score7
        '
        Me.Score7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score7.Location = New System.Drawing.Point(192, 84)
        Me.Score7.Name = "Score7"
        Me.Score7.Size = New System.Drawing.Size(25, 20)
        Me.Score7.TabIndex = 25
        Me.Score7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par7
        '
        Me.Par7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par7.Location = New System.Drawing.Point(192, 62)
        Me.Par7.MaxLength = 2
        Me.Par7.Name = "Par7"
        Me.Par7.Size = New System.Drawing.Size(25, 20)
        Me.Par7.TabIndex = 16
        Me.Par7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole7
        '
        Me.Hole7.Enabled = False
        Me.Hole7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole7.Location = New System.Drawing.Point(192, 13)
        Me.Hole7.Name = "Hole7"
        Me.Hole7.Size = New System.Drawing.Size(25, 20)
        Me.Hole7.TabIndex = 0
        Me.Hole7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen6
        '
        Me.Pen6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen6.Location = New System.Drawing.Point(161, 221)
        Me.Pen6.Name = "Pen6"
        Me.Pen6.Size = New System.Drawing.Size(25, 20)
        Me.Pen6.TabIndex = 78
        Me.Pen6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown6
        '
        Me.UpDown6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown6.Location = New System.Drawing.Point(161, 198)
        Me.UpDown6.Name = "UpDown6"
        Me.UpDown6.Size = New System.Drawing.Size(25, 20)
        Me.UpDown6.TabIndex = 69
        Me.UpDown6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand6
        '
        Me.Sand6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand6.Location = New System.Drawing.Point(161, 175)
        Me.Sand6.Name = "Sand6"
        Me.Sand6.Size = New System.Drawing.Size(25, 20)
        Me.Sand6.TabIndex = 60
        Me.Sand6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole2
        '
        Me.Hole2.Enabled = False
        Me.Hole2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole2.Location = New System.Drawing.Point(37, 13)
        Me.Hole2.Name = "Hole2"
        Me.Hole2.Size = New System.Drawing.Size(25, 20)
        Me.Hole2.TabIndex = 0
        Me.Hole2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts6
        '
        Me.Putts6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts6.Location = New System.Drawing.Point(161, 106)
        Me.Putts6.Name = "Putts6"
        Me.Putts6.Size = New System.Drawing.Size(25, 20)
        Me.Putts6.TabIndex = 33
        Me.Putts6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par2
        '
        Me.Par2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par2.Location = New System.Drawing.Point(37, 62)
        Me.Par2.MaxLength = 2
        Me.Par2.Name = "Par2"
        Me.Par2.Size = New System.Drawing.Size(25, 20)
        Me.Par2.TabIndex = 11
        Me.Par2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score6
        '
        Me.Score6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score6.Location = New System.Drawing.Point(161, 84)
        Me.Score6.Name = "Score6"
        Me.Score6.Size = New System.Drawing.Size(25, 20)
        Me.Score6.TabIndex = 24
        Me.Score6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score2
        '
        Me.Score2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score2.Location = New System.Drawing.Point(37, 84)
        Me.Score2.Name = "Score2"
        Me.Score2.Size = New System.Drawing.Size(25, 20)
        Me.Score2.TabIndex = 20
        Me.Score2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par6
        '
        Me.Par6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par6.Location = New System.Drawing.Point(161, 62)
        Me.Par6.MaxLength = 2
        Me.Par6.Name = "Par6"
        Me.Par6.Size = New System.Drawing.Size(25, 20)
        Me.Par6.TabIndex = 15
        Me.Par6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts2
        '
        Me.Putts2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts2.Location = New System.Drawing.Point(37, 106)
        Me.Putts2.Name = "Putts2"
        Me.Putts2.Size = New System.Drawing.Size(25, 20)
        Me.Putts2.TabIndex = 29
        Me.Putts2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole6
        '
        Me.Hole6.Enabled = False
        Me.Hole6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole6.Location = New System.Drawing.Point(161, 13)
        Me.Hole6.Name = "Hole6"
        Me.Hole6.Size = New System.Drawing.Size(25, 20)
        Me.Hole6.TabIndex = 0
        Me.Hole6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen5
        '
        Me.Pen5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen5.Location = New System.Drawing.Point(130, 221)
        Me.Pen5.Name = "Pen5"
        Me.Pen5.Size = New System.Drawing.Size(25, 20)
        Me.Pen5.TabIndex = 77
        Me.Pen5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand2
        '
        Me.Sand2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand2.Location = New System.Drawing.Point(37, 175)
        Me.Sand2.Name = "Sand2"
        Me.Sand2.Size = New System.Drawing.Size(25, 20)
        Me.Sand2.TabIndex = 56
        Me.Sand2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown5
        '
        Me.UpDown5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown5.Location = New System.Drawing.Point(130, 198)
        Me.UpDown5.Name = "UpDown5"
        Me.UpDown5.Size = New System.Drawing.Size(25, 20)
        Me.UpDown5.TabIndex = 68
        Me.UpDown5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown2
        '
        Me.UpDown2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown2.Location = New System.Drawing.Point(37, 198)
        Me.UpDown2.Name = "UpDown2"
        Me.UpDown2.Size = New System.Drawing.Size(25, 20)
        Me.UpDown2.TabIndex = 65
        Me.UpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand5
        '
        Me.Sand5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand5.Location = New System.Drawing.Point(130, 175)
        Me.Sand5.Name = "Sand5"
        Me.Sand5.Size = New System.Drawing.Size(25, 20)
        Me.Sand5.TabIndex = 59
        Me.Sand5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen2
        '
        Me.Pen2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen2.Location = New System.Drawing.Point(37, 221)
        Me.Pen2.Name = "Pen2"
        Me.Pen2.Size = New System.Drawing.Size(25, 20)
        Me.Pen2.TabIndex = 74
        Me.Pen2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole3
        '
        Me.Hole3.Enabled = False
        Me.Hole3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole3.Location = New System.Drawing.Point(68, 13)
        Me.Hole3.Name = "Hole3"
        Me.Hole3.Size = New System.Drawing.Size(25, 20)
        Me.Hole3.TabIndex = 0
        Me.Hole3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts5
        '
        Me.Putts5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts5.Location = New System.Drawing.Point(130, 106)
        Me.Putts5.Name = "Putts5"
        Me.Putts5.Size = New System.Drawing.Size(25, 20)
        Me.Putts5.TabIndex = 32
        Me.Putts5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par3
        '
        Me.Par3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par3.Location = New System.Drawing.Point(68, 62)
        Me.Par3.MaxLength = 2
        Me.Par3.Name = "Par3"
        Me.Par3.Size = New System.Drawing.Size(25, 20)
        Me.Par3.TabIndex = 12
        Me.Par3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score5
        '
        Me.Score5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score5.Location = New System.Drawing.Point(130, 84)
        Me.Score5.Name = "Score5"
        Me.Score5.Size = New System.Drawing.Size(25, 20)
        Me.Score5.TabIndex = 23
        Me.Score5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score3
        '
        Me.Score3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score3.Location = New System.Drawing.Point(68, 84)
        Me.Score3.Name = "Score3"
        Me.Score3.Size = New System.Drawing.Size(25, 20)
        Me.Score3.TabIndex = 21
        Me.Score3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par5
        '
        Me.Par5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par5.Location = New System.Drawing.Point(130, 62)
        Me.Par5.MaxLength = 2
        Me.Par5.Name = "Par5"
        Me.Par5.Size = New System.Drawing.Size(25, 20)
        Me.Par5.TabIndex = 14
        Me.Par5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts3
        '
        Me.Putts3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts3.Location = New System.Drawing.Point(68, 106)
        Me.Putts3.Name = "Putts3"
        Me.Putts3.Size = New System.Drawing.Size(25, 20)
        Me.Putts3.TabIndex = 30
        Me.Putts3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole5
        '
        Me.Hole5.Enabled = False
        Me.Hole5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole5.Location = New System.Drawing.Point(130, 13)
        Me.Hole5.Name = "Hole5"
        Me.Hole5.Size = New System.Drawing.Size(25, 20)
        Me.Hole5.TabIndex = 0
        Me.Hole5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen4
        '
        Me.Pen4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen4.Location = New System.Drawing.Point(99, 221)
        Me.Pen4.Name = "Pen4"
        Me.Pen4.Size = New System.Drawing.Size(25, 20)
        Me.Pen4.TabIndex = 76
        Me.Pen4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand3
        '
        Me.Sand3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand3.Location = New System.Drawing.Point(68, 175)
        Me.Sand3.Name = "Sand3"
        Me.Sand3.Size = New System.Drawing.Size(25, 20)
        Me.Sand3.TabIndex = 57
        Me.Sand3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown4
        '
        Me.UpDown4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown4.Location = New System.Drawing.Point(99, 198)
        Me.UpDown4.Name = "UpDown4"
        Me.UpDown4.Size = New System.Drawing.Size(25, 20)
        Me.UpDown4.TabIndex = 67
        Me.UpDown4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown3
        '
        Me.UpDown3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown3.Location = New System.Drawing.Point(68, 198)
        Me.UpDown3.Name = "UpDown3"
        Me.UpDown3.Size = New System.Drawing.Size(25, 20)
        Me.UpDown3.TabIndex = 66
        Me.UpDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand4
        '
        Me.Sand4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand4.Location = New System.Drawing.Point(99, 175)
        Me.Sand4.Name = "Sand4"
        Me.Sand4.Size = New System.Drawing.Size(25, 20)
        Me.Sand4.TabIndex = 58
        Me.Sand4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen3
        '
        Me.Pen3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen3.Location = New System.Drawing.Point(68, 221)
        Me.Pen3.Name = "Pen3"
        Me.Pen3.Size = New System.Drawing.Size(25, 20)
        Me.Pen3.TabIndex = 75
        Me.Pen3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole4
        '
        Me.Hole4.Enabled = False
        Me.Hole4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole4.Location = New System.Drawing.Point(99, 13)
        Me.Hole4.Name = "Hole4"
        Me.Hole4.Size = New System.Drawing.Size(25, 20)
        Me.Hole4.TabIndex = 0
        Me.Hole4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts4
        '
        Me.Putts4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts4.Location = New System.Drawing.Point(99, 106)
        Me.Putts4.Name = "Putts4"
        Me.Putts4.Size = New System.Drawing.Size(25, 20)
        Me.Putts4.TabIndex = 31
        Me.Putts4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par4
        '
        Me.Par4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par4.Location = New System.Drawing.Point(99, 62)
        Me.Par4.MaxLength = 2
        Me.Par4.Name = "Par4"
        Me.Par4.Size = New System.Drawing.Size(25, 20)
        Me.Par4.TabIndex = 13
        Me.Par4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score4
        '
        Me.Score4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score4.Location = New System.Drawing.Point(99, 84)
        Me.Score4.Name = "Score4"
        Me.Score4.Size = New System.Drawing.Size(25, 20)
        Me.Score4.TabIndex = 22
        Me.Score4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'InTab
        '
        Me.InTab.Controls.Add(Me.GroupBox1)
        Me.InTab.Location = New System.Drawing.Point(4, 22)
        Me.InTab.Name = "InTab"
        Me.InTab.Padding = New System.Windows.Forms.Padding(3)
        Me.InTab.Size = New System.Drawing.Size(331, 281)
        Me.InTab.TabIndex = 1
        Me.InTab.Text = "In"
        Me.InTab.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Si18)
        Me.GroupBox1.Controls.Add(Me.Si17)
        Me.GroupBox1.Controls.Add(Me.Si16)
        Me.GroupBox1.Controls.Add(Me.Si15)
        Me.GroupBox1.Controls.Add(Me.Si14)
        Me.GroupBox1.Controls.Add(Me.Si13)
        Me.GroupBox1.Controls.Add(Me.Si12)
        Me.GroupBox1.Controls.Add(Me.Si11)
        Me.GroupBox1.Controls.Add(Me.Si10)
        Me.GroupBox1.Controls.Add(Me.InDrive)
        Me.GroupBox1.Controls.Add(Me.InPen)
        Me.GroupBox1.Controls.Add(Me.InUpDown)
        Me.GroupBox1.Controls.Add(Me.InSand)
        Me.GroupBox1.Controls.Add(Me.InFairway)
        Me.GroupBox1.Controls.Add(Me.InGir)
        Me.GroupBox1.Controls.Add(Me.InPutts)
        Me.GroupBox1.Controls.Add(Me.InScore)
        Me.GroupBox1.Controls.Add(Me.InPar)
        Me.GroupBox1.Controls.Add(Me.Fairway18)
        Me.GroupBox1.Controls.Add(Me.Gir18)
        Me.GroupBox1.Controls.Add(Me.Fairway17)
        Me.GroupBox1.Controls.Add(Me.Gir17)
        Me.GroupBox1.Controls.Add(Me.Fairway16)
        Me.GroupBox1.Controls.Add(Me.Gir16)
        Me.GroupBox1.Controls.Add(Me.Fairway15)
        Me.GroupBox1.Controls.Add(Me.Gir15)
        Me.GroupBox1.Controls.Add(Me.Fairway14)
        Me.GroupBox1.Controls.Add(Me.Gir14)
        Me.GroupBox1.Controls.Add(Me.Fairway13)
        Me.GroupBox1.Controls.Add(Me.Gir13)
        Me.GroupBox1.Controls.Add(Me.Fairway12)
        Me.GroupBox1.Controls.Add(Me.Gir12)
        Me.GroupBox1.Controls.Add(Me.Fairway10)
        Me.GroupBox1.Controls.Add(Me.Fairway11)
        Me.GroupBox1.Controls.Add(Me.Drive10)
        Me.GroupBox1.Controls.Add(Me.Gir10)
        Me.GroupBox1.Controls.Add(Me.Gir11)
        Me.GroupBox1.Controls.Add(Me.Hole10)
        Me.GroupBox1.Controls.Add(Me.Pen18)
        Me.GroupBox1.Controls.Add(Me.Par10)
        Me.GroupBox1.Controls.Add(Me.Drive18)
        Me.GroupBox1.Controls.Add(Me.Score10)
        Me.GroupBox1.Controls.Add(Me.UpDown18)
        Me.GroupBox1.Controls.Add(Me.Putts10)
        Me.GroupBox1.Controls.Add(Me.Sand18)
        Me.GroupBox1.Controls.Add(Me.Putts18)
        Me.GroupBox1.Controls.Add(Me.Score18)
        Me.GroupBox1.Controls.Add(Me.Sand10)
        Me.GroupBox1.Controls.Add(Me.Par18)
        Me.GroupBox1.Controls.Add(Me.UpDown10)
        Me.GroupBox1.Controls.Add(Me.Pen10)
        Me.GroupBox1.Controls.Add(Me.Hole18)
        Me.GroupBox1.Controls.Add(Me.Pen17)
        Me.GroupBox1.Controls.Add(Me.UpDown17)
        Me.GroupBox1.Controls.Add(Me.Drive17)
        Me.GroupBox1.Controls.Add(Me.Sand17)
        Me.GroupBox1.Controls.Add(Me.Putts17)
        Me.GroupBox1.Controls.Add(Me.Score17)
        Me.GroupBox1.Controls.Add(Me.Par17)
        Me.GroupBox1.Controls.Add(Me.Drive11)
        Me.GroupBox1.Controls.Add(Me.Drive12)
        Me.GroupBox1.Controls.Add(Me.Hole17)
        Me.GroupBox1.Controls.Add(Me.Drive13)
        Me.GroupBox1.Controls.Add(Me.Pen16)
        Me.GroupBox1.Controls.Add(Me.Drive14)
        Me.GroupBox1.Controls.Add(Me.UpDown16)
        Me.GroupBox1.Controls.Add(Me.Drive15)
        Me.GroupBox1.Controls.Add(Me.Sand16)
        Me.GroupBox1.Controls.Add(Me.Drive16)
        Me.GroupBox1.Controls.Add(Me.Putts16)
        Me.GroupBox1.Controls.Add(Me.Score16)
        Me.GroupBox1.Controls.Add(Me.Par16)
        Me.GroupBox1.Controls.Add(Me.Hole16)
        Me.GroupBox1.Controls.Add(Me.Pen15)
        Me.GroupBox1.Controls.Add(Me.UpDown15)
        Me.GroupBox1.Controls.Add(Me.Sand15)
        Me.GroupBox1.Controls.Add(Me.Hole11)
        Me.GroupBox1.Controls.Add(Me.Putts15)
        Me.GroupBox1.Controls.Add(Me.Par11)
        Me.GroupBox1.Controls.Add(Me.Score15)
        Me.GroupBox1.Controls.Add(Me.Score11)
        Me.GroupBox1.Controls.Add(Me.Par15)
        Me.GroupBox1.Controls.Add(Me.Putts11)
        Me.GroupBox1.Controls.Add(Me.Hole15)
        Me.GroupBox1.Controls.Add(Me.Pen14)
        Me.GroupBox1.Controls.Add(Me.Sand11)
        Me.GroupBox1.Controls.Add(Me.UpDown14)
        Me.GroupBox1.Controls.Add(Me.UpDown11)
        Me.GroupBox1.Controls.Add(Me.Sand14)
        Me.GroupBox1.Controls.Add(Me.Pen11)
        Me.GroupBox1.Controls.Add(Me.Hole12)
        Me.GroupBox1.Controls.Add(Me.Putts14)
        Me.GroupBox1.Controls.Add(Me.Par12)
        Me.GroupBox1.Controls.Add(Me.Score14)
        Me.GroupBox1.Controls.Add(Me.Score12)
        Me.GroupBox1.Controls.Add(Me.Par14)
        Me.GroupBox1.Controls.Add(Me.Putts12)
        Me.GroupBox1.Controls.Add(Me.Hole14)
        Me.GroupBox1.Controls.Add(Me.Pen13)
        Me.GroupBox1.Controls.Add(Me.Sand12)
        Me.GroupBox1.Controls.Add(Me.UpDown13)
        Me.GroupBox1.Controls.Add(Me.UpDown12)
        Me.GroupBox1.Controls.Add(Me.Sand13)
        Me.GroupBox1.Controls.Add(Me.Pen12)
        Me.GroupBox1.Controls.Add(Me.Hole13)
        Me.GroupBox1.Controls.Add(Me.Putts13)
        Me.GroupBox1.Controls.Add(Me.Par13)
        Me.GroupBox1.Controls.Add(Me.Score13)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(319, 267)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'Si18
        '
        Me.Si18.Location = New System.Drawing.Point(254, 35)
        Me.Si18.Name = "Si18"
        Me.Si18.Size = New System.Drawing.Size(25, 20)
        Me.Si18.TabIndex = 9
        Me.Si18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si17
        '
        Me.Si17.Location = New System.Drawing.Point(223, 35)
        Me.Si17.Name = "Si17"
        Me.Si17.Size = New System.Drawing.Size(25, 20)
        Me.Si17.TabIndex = 8
        Me.Si17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si16
        '
        Me.Si16.Location = New System.Drawing.Point(192, 35)
        Me.Si16.Name = "Si16"
        Me.Si16.Size = New System.Drawing.Size(25, 20)
        Me.Si16.TabIndex = 7
        Me.Si16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si15
        '
        Me.Si15.Location = New System.Drawing.Point(161, 35)
        Me.Si15.Name = "Si15"
        Me.Si15.Size = New System.Drawing.Size(25, 20)
        Me.Si15.TabIndex = 6
        Me.Si15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si14
        '
        Me.Si14.Location = New System.Drawing.Point(130, 35)
        Me.Si14.Name = "Si14"
        Me.Si14.Size = New System.Drawing.Size(25, 20)
        Me.Si14.TabIndex = 5
        Me.Si14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si13
        '
        Me.Si13.Location = New System.Drawing.Point(99, 35)
        Me.Si13.Name = "Si13"
        Me.Si13.Size = New System.Drawing.Size(25, 20)
        Me.Si13.TabIndex = 4
        Me.Si13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si12
        '
        Me.Si12.Location = New System.Drawing.Point(68, 35)
        Me.Si12.Name = "Si12"
        Me.Si12.Size = New System.Drawing.Size(25, 20)
        Me.Si12.TabIndex = 3
        Me.Si12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si11
        '
        Me.Si11.Location = New System.Drawing.Point(37, 35)
        Me.Si11.Name = "Si11"
        Me.Si11.Size = New System.Drawing.Size(25, 20)
        Me.Si11.TabIndex = 2
        Me.Si11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Si10
        '
        Me.Si10.Location = New System.Drawing.Point(6, 35)
        Me.Si10.Name = "Si10"
        Me.Si10.Size = New System.Drawing.Size(25, 20)
        Me.Si10.TabIndex = 1
        Me.Si10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'InDrive
        '
        Me.InDrive.AutoSize = True
        Me.InDrive.Location = New System.Drawing.Point(285, 246)
        Me.InDrive.Name = "InDrive"
        Me.InDrive.Size = New System.Drawing.Size(0, 13)
        Me.InDrive.TabIndex = 2
        '
        'InPen
        '
        Me.InPen.AutoSize = True
        Me.InPen.Location = New System.Drawing.Point(285, 224)
        Me.InPen.Name = "InPen"
        Me.InPen.Size = New System.Drawing.Size(0, 13)
        Me.InPen.TabIndex = 2
        '
        'InUpDown
        '
        Me.InUpDown.AutoSize = True
        Me.InUpDown.Location = New System.Drawing.Point(285, 201)
        Me.InUpDown.Name = "InUpDown"
        Me.InUpDown.Size = New System.Drawing.Size(0, 13)
        Me.InUpDown.TabIndex = 2
        '
        'InSand
        '
        Me.InSand.AutoSize = True
        Me.InSand.Location = New System.Drawing.Point(285, 180)
        Me.InSand.Name = "InSand"
        Me.InSand.Size = New System.Drawing.Size(0, 13)
        Me.InSand.TabIndex = 2
        '
        'InFairway
        '
        Me.InFairway.AutoSize = True
        Me.InFairway.Location = New System.Drawing.Point(285, 156)
        Me.InFairway.Name = "InFairway"
        Me.InFairway.Size = New System.Drawing.Size(0, 13)
        Me.InFairway.TabIndex = 2
        '
        'InGir
        '
        Me.InGir.AutoSize = True
        Me.InGir.Location = New System.Drawing.Point(285, 137)
        Me.InGir.Name = "InGir"
        Me.InGir.Size = New System.Drawing.Size(0, 13)
        Me.InGir.TabIndex = 2
        '
        'InPutts
        '
        Me.InPutts.AutoSize = True
        Me.InPutts.Location = New System.Drawing.Point(285, 110)
        Me.InPutts.Name = "InPutts"
        Me.InPutts.Size = New System.Drawing.Size(0, 13)
        Me.InPutts.TabIndex = 2
        '
        'InScore
        '
        Me.InScore.AutoSize = True
        Me.InScore.Location = New System.Drawing.Point(285, 88)
        Me.InScore.Name = "InScore"
        Me.InScore.Size = New System.Drawing.Size(0, 13)
        Me.InScore.TabIndex = 2
        '
        'InPar
        '
        Me.InPar.AutoSize = True
        Me.InPar.Location = New System.Drawing.Point(285, 65)
        Me.InPar.Name = "InPar"
        Me.InPar.Size = New System.Drawing.Size(0, 13)
        Me.InPar.TabIndex = 2
        '
        'Fairway18
        '
        Me.Fairway18.AutoSize = True
        Me.Fairway18.Location = New System.Drawing.Point(259, 155)
        Me.Fairway18.Name = "Fairway18"
        Me.Fairway18.Size = New System.Drawing.Size(15, 14)
        Me.Fairway18.TabIndex = 54
        Me.Fairway18.UseVisualStyleBackColor = True
        '
        'Gir18
        '
        Me.Gir18.AutoSize = True
        Me.Gir18.Location = New System.Drawing.Point(259, 136)
        Me.Gir18.Name = "Gir18"
        Me.Gir18.Size = New System.Drawing.Size(15, 14)
        Me.Gir18.TabIndex = 45
        Me.Gir18.UseVisualStyleBackColor = True
        '
        'Fairway17
        '
        Me.Fairway17.AutoSize = True
        Me.Fairway17.Location = New System.Drawing.Point(228, 155)
        Me.Fairway17.Name = "Fairway17"
        Me.Fairway17.Size = New System.Drawing.Size(15, 14)
        Me.Fairway17.TabIndex = 53
        Me.Fairway17.UseVisualStyleBackColor = True
        '
        'Gir17
        '
        Me.Gir17.AutoSize = True
        Me.Gir17.Location = New System.Drawing.Point(228, 136)
        Me.Gir17.Name = "Gir17"
        Me.Gir17.Size = New System.Drawing.Size(15, 14)
        Me.Gir17.TabIndex = 44
        Me.Gir17.UseVisualStyleBackColor = True
        '
        'Fairway16
        '
        Me.Fairway16.AutoSize = True
        Me.Fairway16.Location = New System.Drawing.Point(197, 155)
        Me.Fairway16.Name = "Fairway16"
        Me.Fairway16.Size = New System.Drawing.Size(15, 14)
        Me.Fairway16.TabIndex = 52
        Me.Fairway16.UseVisualStyleBackColor = True
        '
        'Gir16
        '
        Me.Gir16.AutoSize = True
        Me.Gir16.Location = New System.Drawing.Point(197, 136)
        Me.Gir16.Name = "Gir16"
        Me.Gir16.Size = New System.Drawing.Size(15, 14)
        Me.Gir16.TabIndex = 43
        Me.Gir16.UseVisualStyleBackColor = True
        '
        'Fairway15
        '
        Me.Fairway15.AutoSize = True
        Me.Fairway15.Location = New System.Drawing.Point(166, 155)
        Me.Fairway15.Name = "Fairway15"
        Me.Fairway15.Size = New System.Drawing.Size(15, 14)
        Me.Fairway15.TabIndex = 51
        Me.Fairway15.UseVisualStyleBackColor = True
        '
        'Gir15
        '
        Me.Gir15.AutoSize = True
        Me.Gir15.Location = New System.Drawing.Point(166, 136)
        Me.Gir15.Name = "Gir15"
        Me.Gir15.Size = New System.Drawing.Size(15, 14)
        Me.Gir15.TabIndex = 42
        Me.Gir15.UseVisualStyleBackColor = True
        '
        'Fairway14
        '
        Me.Fairway14.AutoSize = True
        Me.Fairway14.Location = New System.Drawing.Point(135, 155)
        Me.Fairway14.Name = "Fairway14"
        Me.Fairway14.Size = New System.Drawing.Size(15, 14)
        Me.Fairway14.TabIndex = 50
        Me.Fairway14.UseVisualStyleBackColor = True
        '
        'Gir14
        '
        Me.Gir14.AutoSize = True
        Me.Gir14.Location = New System.Drawing.Point(135, 136)
        Me.Gir14.Name = "Gir14"
        Me.Gir14.Size = New System.Drawing.Size(15, 14)
        Me.Gir14.TabIndex = 41
        Me.Gir14.UseVisualStyleBackColor = True
        '
        'Fairway13
        '
        Me.Fairway13.AutoSize = True
        Me.Fairway13.Location = New System.Drawing.Point(104, 155)
        Me.Fairway13.Name = "Fairway13"
        Me.Fairway13.Size = New System.Drawing.Size(15, 14)
        Me.Fairway13.TabIndex = 49
        Me.Fairway13.UseVisualStyleBackColor = True
        '
        'Gir13
        '
        Me.Gir13.AutoSize = True
        Me.Gir13.Location = New System.Drawing.Point(104, 136)
        Me.Gir13.Name = "Gir13"
        Me.Gir13.Size = New System.Drawing.Size(15, 14)
        Me.Gir13.TabIndex = 40
        Me.Gir13.UseVisualStyleBackColor = True
        '
        'Fairway12
        '
        Me.Fairway12.AutoSize = True
        Me.Fairway12.Location = New System.Drawing.Point(73, 155)
        Me.Fairway12.Name = "Fairway12"
        Me.Fairway12.Size = New System.Drawing.Size(15, 14)
        Me.Fairway12.TabIndex = 48
        Me.Fairway12.UseVisualStyleBackColor = True
        '
        'Gir12
        '
        Me.Gir12.AutoSize = True
        Me.Gir12.Location = New System.Drawing.Point(73, 136)
        Me.Gir12.Name = "Gir12"
        Me.Gir12.Size = New System.Drawing.Size(15, 14)
        Me.Gir12.TabIndex = 39
        Me.Gir12.UseVisualStyleBackColor = True
        '
        'Fairway10
        '
        Me.Fairway10.AutoSize = True
        Me.Fairway10.Location = New System.Drawing.Point(11, 155)
        Me.Fairway10.Name = "Fairway10"
        Me.Fairway10.Size = New System.Drawing.Size(15, 14)
        Me.Fairway10.TabIndex = 46
        Me.Fairway10.UseVisualStyleBackColor = True
        '
        'Fairway11
        '
        Me.Fairway11.AutoSize = True
        Me.Fairway11.Location = New System.Drawing.Point(42, 155)
        Me.Fairway11.Name = "Fairway11"
        Me.Fairway11.Size = New System.Drawing.Size(15, 14)
        Me.Fairway11.TabIndex = 47
        Me.Fairway11.UseVisualStyleBackColor = True
        '
        'Drive10
        '
        Me.Drive10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive10.Location = New System.Drawing.Point(6, 243)
        Me.Drive10.Name = "Drive10"
        Me.Drive10.Size = New System.Drawing.Size(25, 20)
        Me.Drive10.TabIndex = 82
        Me.Drive10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Gir10
        '
        Me.Gir10.AutoSize = True
        Me.Gir10.Location = New System.Drawing.Point(11, 136)
        Me.Gir10.Name = "Gir10"
        Me.Gir10.Size = New System.Drawing.Size(15, 14)
        Me.Gir10.TabIndex = 37
        Me.Gir10.UseVisualStyleBackColor = True
        '
        'Gir11
        '
        Me.Gir11.AutoSize = True
        Me.Gir11.Location = New System.Drawing.Point(42, 136)
        Me.Gir11.Name = "Gir11"
        Me.Gir11.Size = New System.Drawing.Size(15, 14)
        Me.Gir11.TabIndex = 38
        Me.Gir11.UseVisualStyleBackColor = True
        '
        'Hole10
        '
        Me.Hole10.Enabled = False
        Me.Hole10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole10.Location = New System.Drawing.Point(6, 13)
        Me.Hole10.Name = "Hole10"
        Me.Hole10.Size = New System.Drawing.Size(25, 20)
        Me.Hole10.TabIndex = 0
        Me.Hole10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen18
        '
        Me.Pen18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen18.Location = New System.Drawing.Point(254, 221)
        Me.Pen18.Name = "Pen18"
        Me.Pen18.Size = New System.Drawing.Size(25, 20)
        Me.Pen18.TabIndex = 81
        Me.Pen18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par10
        '
        Me.Par10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par10.Location = New System.Drawing.Point(6, 62)
        Me.Par10.MaxLength = 2
        Me.Par10.Name = "Par10"
        Me.Par10.Size = New System.Drawing.Size(25, 20)
        Me.Par10.TabIndex = 10
        Me.Par10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive18
        '
        Me.Drive18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive18.Location = New System.Drawing.Point(254, 243)
        Me.Drive18.Name = "Drive18"
        Me.Drive18.Size = New System.Drawing.Size(25, 20)
        Me.Drive18.TabIndex = 90
        Me.Drive18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score10
        '
        Me.Score10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score10.Location = New System.Drawing.Point(6, 84)
        Me.Score10.Name = "Score10"
        Me.Score10.Size = New System.Drawing.Size(25, 20)
        Me.Score10.TabIndex = 19
        Me.Score10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown18
        '
        Me.UpDown18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown18.Location = New System.Drawing.Point(254, 198)
        Me.UpDown18.Name = "UpDown18"
        Me.UpDown18.Size = New System.Drawing.Size(25, 20)
        Me.UpDown18.TabIndex = 72
        Me.UpDown18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts10
        '
        Me.Putts10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts10.Location = New System.Drawing.Point(6, 106)
        Me.Putts10.Name = "Putts10"
        Me.Putts10.Size = New System.Drawing.Size(25, 20)
        Me.Putts10.TabIndex = 28
        Me.Putts10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand18
        '
        Me.Sand18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand18.Location = New System.Drawing.Point(254, 175)
        Me.Sand18.Name = "Sand18"
        Me.Sand18.Size = New System.Drawing.Size(25, 20)
        Me.Sand18.TabIndex = 63
        Me.Sand18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts18
        '
        Me.Putts18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts18.Location = New System.Drawing.Point(254, 106)
        Me.Putts18.Name = "Putts18"
        Me.Putts18.Size = New System.Drawing.Size(25, 20)
        Me.Putts18.TabIndex = 36
        Me.Putts18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score18
        '
        Me.Score18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score18.Location = New System.Drawing.Point(254, 84)
        Me.Score18.Name = "Score18"
        Me.Score18.Size = New System.Drawing.Size(25, 20)
        Me.Score18.TabIndex = 27
        Me.Score18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand10
        '
        Me.Sand10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand10.Location = New System.Drawing.Point(6, 175)
        Me.Sand10.Name = "Sand10"
        Me.Sand10.Size = New System.Drawing.Size(25, 20)
        Me.Sand10.TabIndex = 55
        Me.Sand10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par18
        '
        Me.Par18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par18.Location = New System.Drawing.Point(254, 62)
        Me.Par18.MaxLength = 2
        Me.Par18.Name = "Par18"
        Me.Par18.Size = New System.Drawing.Size(25, 20)
        Me.Par18.TabIndex = 18
        Me.Par18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown10
        '
        Me.UpDown10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown10.Location = New System.Drawing.Point(6, 198)
        Me.UpDown10.Name = "UpDown10"
        Me.UpDown10.Size = New System.Drawing.Size(25, 20)
        Me.UpDown10.TabIndex = 64
        Me.UpDown10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen10
        '
        Me.Pen10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen10.Location = New System.Drawing.Point(6, 221)
        Me.Pen10.Name = "Pen10"
        Me.Pen10.Size = New System.Drawing.Size(25, 20)
        Me.Pen10.TabIndex = 73
        Me.Pen10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole18
        '
        Me.Hole18.Enabled = False
        Me.Hole18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole18.Location = New System.Drawing.Point(254, 13)
        Me.Hole18.Name = "Hole18"
        Me.Hole18.Size = New System.Drawing.Size(25, 20)
        Me.Hole18.TabIndex = 0
        Me.Hole18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen17
        '
        Me.Pen17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen17.Location = New System.Drawing.Point(223, 221)
        Me.Pen17.Name = "Pen17"
        Me.Pen17.Size = New System.Drawing.Size(25, 20)
        Me.Pen17.TabIndex = 80
        Me.Pen17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown17
        '
        Me.UpDown17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown17.Location = New System.Drawing.Point(223, 198)
        Me.UpDown17.Name = "UpDown17"
        Me.UpDown17.Size = New System.Drawing.Size(25, 20)
        Me.UpDown17.TabIndex = 71
        Me.UpDown17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive17
        '
        Me.Drive17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive17.Location = New System.Drawing.Point(223, 243)
        Me.Drive17.Name = "Drive17"
        Me.Drive17.Size = New System.Drawing.Size(25, 20)
        Me.Drive17.TabIndex = 89
        Me.Drive17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand17
        '
        Me.Sand17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand17.Location = New System.Drawing.Point(223, 175)
        Me.Sand17.Name = "Sand17"
        Me.Sand17.Size = New System.Drawing.Size(25, 20)
        Me.Sand17.TabIndex = 62
        Me.Sand17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts17
        '
        Me.Putts17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts17.Location = New System.Drawing.Point(223, 106)
        Me.Putts17.Name = "Putts17"
        Me.Putts17.Size = New System.Drawing.Size(25, 20)
        Me.Putts17.TabIndex = 35
        Me.Putts17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score17
        '
        Me.Score17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score17.Location = New System.Drawing.Point(223, 84)
        Me.Score17.Name = "Score17"
        Me.Score17.Size = New System.Drawing.Size(25, 20)
        Me.Score17.TabIndex = 26
        Me.Score17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par17
        '
        Me.Par17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par17.Location = New System.Drawing.Point(223, 62)
        Me.Par17.MaxLength = 2
        Me.Par17.Name = "Par17"
        Me.Par17.Size = New System.Drawing.Size(25, 20)
        Me.Par17.TabIndex = 17
        Me.Par17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive11
        '
        Me.Drive11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive11.Location = New System.Drawing.Point(37, 243)
        Me.Drive11.Name = "Drive11"
        Me.Drive11.Size = New System.Drawing.Size(25, 20)
        Me.Drive11.TabIndex = 83
        Me.Drive11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive12
        '
        Me.Drive12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive12.Location = New System.Drawing.Point(68, 243)
        Me.Drive12.Name = "Drive12"
        Me.Drive12.Size = New System.Drawing.Size(25, 20)
        Me.Drive12.TabIndex = 84
        Me.Drive12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole17
        '
        Me.Hole17.Enabled = False
        Me.Hole17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole17.Location = New System.Drawing.Point(223, 13)
        Me.Hole17.Name = "Hole17"
        Me.Hole17.Size = New System.Drawing.Size(25, 20)
        Me.Hole17.TabIndex = 0
        Me.Hole17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive13
        '
        Me.Drive13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive13.Location = New System.Drawing.Point(99, 243)
        Me.Drive13.Name = "Drive13"
        Me.Drive13.Size = New System.Drawing.Size(25, 20)
        Me.Drive13.TabIndex = 85
        Me.Drive13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen16
        '
        Me.Pen16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen16.Location = New System.Drawing.Point(192, 221)
        Me.Pen16.Name = "Pen16"
        Me.Pen16.Size = New System.Drawing.Size(25, 20)
        Me.Pen16.TabIndex = 79
        Me.Pen16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive14
        '
        Me.Drive14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive14.Location = New System.Drawing.Point(130, 243)
        Me.Drive14.Name = "Drive14"
        Me.Drive14.Size = New System.Drawing.Size(25, 20)
        Me.Drive14.TabIndex = 86
        Me.Drive14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown16
        '
        Me.UpDown16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown16.Location = New System.Drawing.Point(192, 198)
        Me.UpDown16.Name = "UpDown16"
        Me.UpDown16.Size = New System.Drawing.Size(25, 20)
        Me.UpDown16.TabIndex = 70
        Me.UpDown16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive15
        '
        Me.Drive15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive15.Location = New System.Drawing.Point(161, 243)
        Me.Drive15.Name = "Drive15"
        Me.Drive15.Size = New System.Drawing.Size(25, 20)
        Me.Drive15.TabIndex = 87
        Me.Drive15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand16
        '
        Me.Sand16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand16.Location = New System.Drawing.Point(192, 175)
        Me.Sand16.Name = "Sand16"
        Me.Sand16.Size = New System.Drawing.Size(25, 20)
        Me.Sand16.TabIndex = 61
        Me.Sand16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Drive16
        '
        Me.Drive16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive16.Location = New System.Drawing.Point(192, 243)
        Me.Drive16.Name = "Drive16"
        Me.Drive16.Size = New System.Drawing.Size(25, 20)
        Me.Drive16.TabIndex = 88
        Me.Drive16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts16
        '
        Me.Putts16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts16.Location = New System.Drawing.Point(192, 106)
        Me.Putts16.Name = "Putts16"
        Me.Putts16.Size = New System.Drawing.Size(25, 20)
        Me.Putts16.TabIndex = 34
        Me.Putts16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score16
        '
        Me.Score16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score16.Location = New System.Drawing.Point(192, 84)
        Me.Score16.Name = "Score16"
        Me.Score16.Size = New System.Drawing.Size(25, 20)
        Me.Score16.TabIndex = 25
        Me.Score16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par16
        '
        Me.Par16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par16.Location = New System.Drawing.Point(192, 62)
        Me.Par16.MaxLength = 2
        Me.Par16.Name = "Par16"
        Me.Par16.Size = New System.Drawing.Size(25, 20)
        Me.Par16.TabIndex = 16
        Me.Par16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole16
        '
        Me.Hole16.Enabled = False
        Me.Hole16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole16.Location = New System.Drawing.Point(192, 13)
        Me.Hole16.Name = "Hole16"
        Me.Hole16.Size = New System.Drawing.Size(25, 20)
        Me.Hole16.TabIndex = 0
        Me.Hole16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen15
        '
        Me.Pen15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen15.Location = New System.Drawing.Point(161, 221)
        Me.Pen15.Name = "Pen15"
        Me.Pen15.Size = New System.Drawing.Size(25, 20)
        Me.Pen15.TabIndex = 78
        Me.Pen15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown15
        '
        Me.UpDown15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown15.Location = New System.Drawing.Point(161, 198)
        Me.UpDown15.Name = "UpDown15"
        Me.UpDown15.Size = New System.Drawing.Size(25, 20)
        Me.UpDown15.TabIndex = 69
        Me.UpDown15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand15
        '
        Me.Sand15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand15.Location = New System.Drawing.Point(161, 175)
        Me.Sand15.Name = "Sand15"
        Me.Sand15.Size = New System.Drawing.Size(25, 20)
        Me.Sand15.TabIndex = 60
        Me.Sand15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole11
        '
        Me.Hole11.Enabled = False
        Me.Hole11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole11.Location = New System.Drawing.Point(37, 13)
        Me.Hole11.Name = "Hole11"
        Me.Hole11.Size = New System.Drawing.Size(25, 20)
        Me.Hole11.TabIndex = 0
        Me.Hole11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts15
        '
        Me.Putts15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts15.Location = New System.Drawing.Point(161, 106)
        Me.Putts15.Name = "Putts15"
        Me.Putts15.Size = New System.Drawing.Size(25, 20)
        Me.Putts15.TabIndex = 33
        Me.Putts15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par11
        '
        Me.Par11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par11.Location = New System.Drawing.Point(37, 62)
        Me.Par11.MaxLength = 2
        Me.Par11.Name = "Par11"
        Me.Par11.Size = New System.Drawing.Size(25, 20)
        Me.Par11.TabIndex = 11
        Me.Par11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score15
        '
        Me.Score15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score15.Location = New System.Drawing.Point(161, 84)
        Me.Score15.Name = "Score15"
        Me.Score15.Size = New System.Drawing.Size(25, 20)
        Me.Score15.TabIndex = 24
        Me.Score15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score11
        '
        Me.Score11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score11.Location = New System.Drawing.Point(37, 84)
        Me.Score11.Name = "Score11"
        Me.Score11.Size = New System.Drawing.Size(25, 20)
        Me.Score11.TabIndex = 20
        Me.Score11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par15
        '
        Me.Par15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par15.Location = New System.Drawing.Point(161, 62)
        Me.Par15.MaxLength = 2
        Me.Par15.Name = "Par15"
        Me.Par15.Size = New System.Drawing.Size(25, 20)
        Me.Par15.TabIndex = 15
        Me.Par15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts11
        '
        Me.Putts11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts11.Location = New System.Drawing.Point(37, 106)
        Me.Putts11.Name = "Putts11"
        Me.Putts11.Size = New System.Drawing.Size(25, 20)
        Me.Putts11.TabIndex = 29
        Me.Putts11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole15
        '
        Me.Hole15.Enabled = False
        Me.Hole15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole15.Location = New System.Drawing.Point(161, 13)
        Me.Hole15.Name = "Hole15"
        Me.Hole15.Size = New System.Drawing.Size(25, 20)
        Me.Hole15.TabIndex = 0
        Me.Hole15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen14
        '
        Me.Pen14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen14.Location = New System.Drawing.Point(130, 221)
        Me.Pen14.Name = "Pen14"
        Me.Pen14.Size = New System.Drawing.Size(25, 20)
        Me.Pen14.TabIndex = 77
        Me.Pen14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand11
        '
        Me.Sand11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand11.Location = New System.Drawing.Point(37, 175)
        Me.Sand11.Name = "Sand11"
        Me.Sand11.Size = New System.Drawing.Size(25, 20)
        Me.Sand11.TabIndex = 56
        Me.Sand11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown14
        '
        Me.UpDown14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown14.Location = New System.Drawing.Point(130, 198)
        Me.UpDown14.Name = "UpDown14"
        Me.UpDown14.Size = New System.Drawing.Size(25, 20)
        Me.UpDown14.TabIndex = 68
        Me.UpDown14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown11
        '
        Me.UpDown11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown11.Location = New System.Drawing.Point(37, 198)
        Me.UpDown11.Name = "UpDown11"
        Me.UpDown11.Size = New System.Drawing.Size(25, 20)
        Me.UpDown11.TabIndex = 65
        Me.UpDown11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand14
        '
        Me.Sand14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand14.Location = New System.Drawing.Point(130, 175)
        Me.Sand14.Name = "Sand14"
        Me.Sand14.Size = New System.Drawing.Size(25, 20)
        Me.Sand14.TabIndex = 59
        Me.Sand14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen11
        '
        Me.Pen11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen11.Location = New System.Drawing.Point(37, 221)
        Me.Pen11.Name = "Pen11"
        Me.Pen11.Size = New System.Drawing.Size(25, 20)
        Me.Pen11.TabIndex = 74
        Me.Pen11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole12
        '
        Me.Hole12.Enabled = False
        Me.Hole12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole12.Location = New System.Drawing.Point(68, 13)
        Me.Hole12.Name = "Hole12"
        Me.Hole12.Size = New System.Drawing.Size(25, 20)
        Me.Hole12.TabIndex = 0
        Me.Hole12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts14
        '
        Me.Putts14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts14.Location = New System.Drawing.Point(130, 106)
        Me.Putts14.Name = "Putts14"
        Me.Putts14.Size = New System.Drawing.Size(25, 20)
        Me.Putts14.TabIndex = 32
        Me.Putts14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par12
        '
        Me.Par12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par12.Location = New System.Drawing.Point(68, 62)
        Me.Par12.MaxLength = 2
        Me.Par12.Name = "Par12"
        Me.Par12.Size = New System.Drawing.Size(25, 20)
        Me.Par12.TabIndex = 12
        Me.Par12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score14
        '
        Me.Score14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score14.Location = New System.Drawing.Point(130, 84)
        Me.Score14.Name = "Score14"
        Me.Score14.Size = New System.Drawing.Size(25, 20)
        Me.Score14.TabIndex = 23
        Me.Score14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score12
        '
        Me.Score12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score12.Location = New System.Drawing.Point(68, 84)
        Me.Score12.Name = "Score12"
        Me.Score12.Size = New System.Drawing.Size(25, 20)
        Me.Score12.TabIndex = 21
        Me.Score12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par14
        '
        Me.Par14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par14.Location = New System.Drawing.Point(130, 62)
        Me.Par14.MaxLength = 2
        Me.Par14.Name = "Par14"
        Me.Par14.Size = New System.Drawing.Size(25, 20)
        Me.Par14.TabIndex = 14
        Me.Par14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts12
        '
        Me.Putts12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts12.Location = New System.Drawing.Point(68, 106)
        Me.Putts12.Name = "Putts12"
        Me.Putts12.Size = New System.Drawing.Size(25, 20)
        Me.Putts12.TabIndex = 30
        Me.Putts12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole14
        '
        Me.Hole14.Enabled = False
        Me.Hole14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole14.Location = New System.Drawing.Point(130, 13)
        Me.Hole14.Name = "Hole14"
        Me.Hole14.Size = New System.Drawing.Size(25, 20)
        Me.Hole14.TabIndex = 0
        Me.Hole14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen13
        '
        Me.Pen13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen13.Location = New System.Drawing.Point(99, 221)
        Me.Pen13.Name = "Pen13"
        Me.Pen13.Size = New System.Drawing.Size(25, 20)
        Me.Pen13.TabIndex = 76
        Me.Pen13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand12
        '
        Me.Sand12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand12.Location = New System.Drawing.Point(68, 175)
        Me.Sand12.Name = "Sand12"
        Me.Sand12.Size = New System.Drawing.Size(25, 20)
        Me.Sand12.TabIndex = 57
        Me.Sand12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown13
        '
        Me.UpDown13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown13.Location = New System.Drawing.Point(99, 198)
        Me.UpDown13.Name = "UpDown13"
        Me.UpDown13.Size = New System.Drawing.Size(25, 20)
        Me.UpDown13.TabIndex = 67
        Me.UpDown13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UpDown12
        '
        Me.UpDown12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDown12.Location = New System.Drawing.Point(68, 198)
        Me.UpDown12.Name = "UpDown12"
        Me.UpDown12.Size = New System.Drawing.Size(25, 20)
        Me.UpDown12.TabIndex = 66
        Me.UpDown12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sand13
        '
        Me.Sand13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sand13.Location = New System.Drawing.Point(99, 175)
        Me.Sand13.Name = "Sand13"
        Me.Sand13.Size = New System.Drawing.Size(25, 20)
        Me.Sand13.TabIndex = 58
        Me.Sand13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pen12
        '
        Me.Pen12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pen12.Location = New System.Drawing.Point(68, 221)
        Me.Pen12.Name = "Pen12"
        Me.Pen12.Size = New System.Drawing.Size(25, 20)
        Me.Pen12.TabIndex = 75
        Me.Pen12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Hole13
        '
        Me.Hole13.Enabled = False
        Me.Hole13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hole13.Location = New System.Drawing.Point(99, 13)
        Me.Hole13.Name = "Hole13"
        Me.Hole13.Size = New System.Drawing.Size(25, 20)
        Me.Hole13.TabIndex = 0
        Me.Hole13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Putts13
        '
        Me.Putts13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Putts13.Location = New System.Drawing.Point(99, 106)
        Me.Putts13.Name = "Putts13"
        Me.Putts13.Size = New System.Drawing.Size(25, 20)
        Me.Putts13.TabIndex = 31
        Me.Putts13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par13
        '
        Me.Par13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par13.Location = New System.Drawing.Point(99, 62)
        Me.Par13.MaxLength = 2
        Me.Par13.Name = "Par13"
        Me.Par13.Size = New System.Drawing.Size(25, 20)
        Me.Par13.TabIndex = 13
        Me.Par13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Score13
        '
        Me.Score13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Score13.Location = New System.Drawing.Point(99, 84)
        Me.Score13.Name = "Score13"
        Me.Score13.Size = New System.Drawing.Size(25, 20)
        Me.Score13.TabIndex = 22
        Me.Score13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GameListComboBox
        '
        Me.GameListComboBox.FormattingEnabled = True
        Me.GameListComboBox.Location = New System.Drawing.Point(359, 58)
        Me.GameListComboBox.Name = "GameListComboBox"
        Me.GameListComboBox.Size = New System.Drawing.Size(335, 21)
        Me.GameListComboBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(285, 125)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Hole"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStrokeIndex
        '
        Me.lblStrokeIndex.BackColor = System.Drawing.Color.Transparent
        Me.lblStrokeIndex.Location = New System.Drawing.Point(288, 147)
        Me.lblStrokeIndex.Name = "lblStrokeIndex"
        Me.lblStrokeIndex.Size = New System.Drawing.Size(69, 20)
        Me.lblStrokeIndex.TabIndex = 6
        Me.lblStrokeIndex.Text = "Stroke Index"
        Me.lblStrokeIndex.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(285, 197)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Score"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(285, 219)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Putts"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(285, 246)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 20)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "GIR"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(285, 266)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 20)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Fairway"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(285, 289)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 20)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Sandy"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(285, 309)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 20)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Up/Down"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(285, 333)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 20)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Penalty"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(285, 355)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 20)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Drive"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GolfBall1Label
        '
        Me.GolfBall1Label.AutoSize = True
        Me.GolfBall1Label.BackColor = System.Drawing.Color.Transparent
        Me.GolfBall1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GolfBall1Label.Location = New System.Drawing.Point(36, 429)
        Me.GolfBall1Label.Name = "GolfBall1Label"
        Me.GolfBall1Label.Size = New System.Drawing.Size(45, 30)
        Me.GolfBall1Label.TabIndex = 0
        Me.GolfBall1Label.Text = "Edit" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Game"
        Me.GolfBall1Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GolfBall2Label
        '
        Me.GolfBall2Label.AutoSize = True
        Me.GolfBall2Label.BackColor = System.Drawing.Color.Transparent
        Me.GolfBall2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GolfBall2Label.Location = New System.Drawing.Point(127, 432)
        Me.GolfBall2Label.Name = "GolfBall2Label"
        Me.GolfBall2Label.Size = New System.Drawing.Size(44, 26)
        Me.GolfBall2Label.TabIndex = 0
        Me.GolfBall2Label.Text = "Delete" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Game"
        Me.GolfBall2Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SaveGameButton
        '
        Me.SaveGameButton.Location = New System.Drawing.Point(143, 279)
        Me.SaveGameButton.Name = "SaveGameButton"
        Me.SaveGameButton.Size = New System.Drawing.Size(142, 50)
        Me.SaveGameButton.TabIndex = 0
        Me.SaveGameButton.Text = "Save Game Statistics"
        Me.SaveGameButton.UseVisualStyleBackColor = True
        '
        'GameComment
        '
        Me.GameComment.Location = New System.Drawing.Point(411, 421)
        Me.GameComment.Name = "GameComment"
        Me.GameComment.Size = New System.Drawing.Size(287, 20)
        Me.GameComment.TabIndex = 94
        '
        'CourseComment
        '
        Me.CourseComment.Location = New System.Drawing.Point(411, 444)
        Me.CourseComment.Name = "CourseComment"
        Me.CourseComment.Size = New System.Drawing.Size(287, 20)
        Me.CourseComment.TabIndex = 95
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(323, 424)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(82, 13)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "Game Comment"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(318, 447)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(87, 13)
        Me.Label14.TabIndex = 21
        Me.Label14.Text = "Course Comment"
        '
        'Par
        '
        Me.Par.AutoSize = True
        Me.Par.BackColor = System.Drawing.Color.Transparent
        Me.Par.Location = New System.Drawing.Point(700, 178)
        Me.Par.Name = "Par"
        Me.Par.Size = New System.Drawing.Size(0, 13)
        Me.Par.TabIndex = 22
        '
        'Score
        '
        Me.Score.AutoSize = True
        Me.Score.BackColor = System.Drawing.Color.Transparent
        Me.Score.Location = New System.Drawing.Point(700, 200)
        Me.Score.Name = "Score"
        Me.Score.Size = New System.Drawing.Size(0, 13)
        Me.Score.TabIndex = 22
        '
        'Putts
        '
        Me.Putts.AutoSize = True
        Me.Putts.BackColor = System.Drawing.Color.Transparent
        Me.Putts.Location = New System.Drawing.Point(700, 223)
        Me.Putts.Name = "Putts"
        Me.Putts.Size = New System.Drawing.Size(0, 13)
        Me.Putts.TabIndex = 22
        '
        'Gir
        '
        Me.Gir.AutoSize = True
        Me.Gir.BackColor = System.Drawing.Color.Transparent
        Me.Gir.Location = New System.Drawing.Point(700, 249)
        Me.Gir.Name = "Gir"
        Me.Gir.Size = New System.Drawing.Size(0, 13)
        Me.Gir.TabIndex = 22
        '
        'Fairway
        '
        Me.Fairway.AutoSize = True
        Me.Fairway.BackColor = System.Drawing.Color.Transparent
        Me.Fairway.Location = New System.Drawing.Point(700, 270)
        Me.Fairway.Name = "Fairway"
        Me.Fairway.Size = New System.Drawing.Size(0, 13)
        Me.Fairway.TabIndex = 22
        '
        'Sand
        '
        Me.Sand.AutoSize = True
        Me.Sand.BackColor = System.Drawing.Color.Transparent
        Me.Sand.Location = New System.Drawing.Point(700, 293)
        Me.Sand.Name = "Sand"
        Me.Sand.Size = New System.Drawing.Size(0, 13)
        Me.Sand.TabIndex = 22
        '
        'UpDown
        '
        Me.UpDown.AutoSize = True
        Me.UpDown.BackColor = System.Drawing.Color.Transparent
        Me.UpDown.Location = New System.Drawing.Point(700, 313)
        Me.UpDown.Name = "UpDown"
        Me.UpDown.Size = New System.Drawing.Size(0, 13)
        Me.UpDown.TabIndex = 22
        '
        'Pen
        '
        Me.Pen.AutoSize = True
        Me.Pen.BackColor = System.Drawing.Color.Transparent
        Me.Pen.Location = New System.Drawing.Point(700, 337)
        Me.Pen.Name = "Pen"
        Me.Pen.Size = New System.Drawing.Size(0, 13)
        Me.Pen.TabIndex = 22
        '
        'Drive
        '
        Me.Drive.AutoSize = True
        Me.Drive.BackColor = System.Drawing.Color.Transparent
        Me.Drive.Location = New System.Drawing.Point(700, 359)
        Me.Drive.Name = "Drive"
        Me.Drive.Size = New System.Drawing.Size(0, 13)
        Me.Drive.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(288, 174)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 20)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Par"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHandicap
        '
        Me.lblHandicap.AutoSize = True
        Me.lblHandicap.Location = New System.Drawing.Point(352, 398)
        Me.lblHandicap.Name = "lblHandicap"
        Me.lblHandicap.Size = New System.Drawing.Size(53, 13)
        Me.lblHandicap.TabIndex = 93
        Me.lblHandicap.Text = "Handicap"
        '
        'tbxHandicap
        '
        Me.tbxHandicap.Location = New System.Drawing.Point(411, 395)
        Me.tbxHandicap.Name = "tbxHandicap"
        Me.tbxHandicap.Size = New System.Drawing.Size(25, 20)
        Me.tbxHandicap.TabIndex = 91
        '
        'lblScoring
        '
        Me.lblScoring.AutoSize = True
        Me.lblScoring.Location = New System.Drawing.Point(442, 398)
        Me.lblScoring.Name = "lblScoring"
        Me.lblScoring.Size = New System.Drawing.Size(43, 13)
        Me.lblScoring.TabIndex = 93
        Me.lblScoring.Text = "Scoring"
        '
        'cbxScoring
        '
        Me.cbxScoring.FormattingEnabled = True
        Me.cbxScoring.Items.AddRange(New Object() {"None", "Stroke", "Stableford", "Par"})
        Me.cbxScoring.Location = New System.Drawing.Point(489, 395)
        Me.cbxScoring.Name = "cbxScoring"
        Me.cbxScoring.Size = New System.Drawing.Size(82, 21)
        Me.cbxScoring.TabIndex = 92
        '
        'lblGender
        '
        Me.lblGender.AutoSize = True
        Me.lblGender.Location = New System.Drawing.Point(577, 398)
        Me.lblGender.Name = "lblGender"
        Me.lblGender.Size = New System.Drawing.Size(42, 13)
        Me.lblGender.TabIndex = 93
        Me.lblGender.Text = "Gender"
        '
        'cbxGender
        '
        Me.cbxGender.FormattingEnabled = True
        Me.cbxGender.Items.AddRange(New Object() {"Male", "Female"})
        Me.cbxGender.Location = New System.Drawing.Point(625, 395)
        Me.cbxGender.Name = "cbxGender"
        Me.cbxGender.Size = New System.Drawing.Size(63, 21)
        Me.cbxGender.TabIndex = 93
        '
        'GamesManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(745, 590)
        Me.Controls.Add(Me.cbxGender)
        Me.Controls.Add(Me.cbxScoring)
        Me.Controls.Add(Me.tbxHandicap)
        Me.Controls.Add(Me.lblGender)
        Me.Controls.Add(Me.lblScoring)
        Me.Controls.Add(Me.lblHandicap)
        Me.Controls.Add(Me.Drive)
        Me.Controls.Add(Me.Pen)
        Me.Controls.Add(Me.UpDown)
        Me.Controls.Add(Me.Sand)
        Me.Controls.Add(Me.Fairway)
        Me.Controls.Add(Me.Gir)
        Me.Controls.Add(Me.Putts)
        Me.Controls.Add(Me.Score)
        Me.Controls.Add(Me.Par)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.CourseComment)
        Me.Controls.Add(Me.GameComment)
        Me.Controls.Add(Me.SaveGameButton)
        Me.Controls.Add(Me.GolfBall2Label)
        Me.Controls.Add(Me.GolfBall1Label)
        Me.Controls.Add(Me.GameTab)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblStrokeIndex)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GameListComboBox)
        Me.Controls.Add(Me.GameDoneButton)
        Me.Controls.Add(Me.GameRetrieveButton)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "GamesManagement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GameTab.ResumeLayout(False)
        Me.OutTab.ResumeLayout(False)
        Me.StatisticsGroupBox.ResumeLayout(False)
        Me.StatisticsGroupBox.PerformLayout()
        Me.InTab.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
