' Shows the golf games stored on a connected device and lets the user view, edit, export or delete
' one of them. On load the form fetches the device's game list and fills a combo box with the used
' slots. Retrieving a slot fills shared score structures, and the per-hole control arrays are then
' filled from them; the totals are summed from those controls. The GameEditMode flag gates the
' buttons: the two golf-ball labels switch between Edit/Delete and Done/Cancel Edit. Save and exit
' are refused while editing. Saving writes the control text rather than device data, so edits
' confirmed with Done are exported.
Imports System.IO

Partial Public Class GamesManagement
    Inherits System.Windows.Forms.Form

    '    Declaration of form events

    Private Sub GamesManagement_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the initial screen. It titles the window with the device and serial number, and
    ''' starts in view mode with saving and the golf-ball labels disabled until a game is retrieved.
    ''' It hides the stroke-index, handicap, scoring and gender controls when the device lacks
    ''' stroke-index support, then loads the game list.
    ''' </summary>
    Private Sub GamesManagement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim count As Integer

        Me.Text = " Connected to " & DeviceName & " - S/N: " & ssUserDetails.decimal_serial_number

        GameEditMode = False    ' Ensure that flags for edit mode of game is initiallised to false
        SaveGameButton.Enabled = False

        ' Ensure golfball buttons are disabled
        GolfBall1Label.Enabled = False
        GolfBall2Label.Enabled = False

        ' The stroke-index loop below and every display routine index the per-hole control arrays,
        ' so these arrays are set up first.
        InitialiseControlArrays()   ' Initially set all the control arrays
        EnableDisableScoreControls(False)   ' Initially make all score control non enabled
        If StrokeIndexSupport = False Then
            ' Indices 0 to 17 cover the 18 holes.
            For count = 0 To 17
                SiArray(count).Visible = False
            Next
            lblStrokeIndex.Visible = False
            lblHandicap.Visible = False
            tbxHandicap.Visible = False
            lblScoring.Visible = False
            cbxScoring.Visible = False
            lblGender.Visible = False
            cbxGender.Visible = False
        End If
        ' The form is hidden while the device is queried and shown again once the list has been
        ' read.
        Me.Visible = False
        If GetGameList() = True Then
            Me.Visible = True
            DisplaySelnevexGameList()
        Else
            MsgBox("There was a problem retrieving the game list" & vbCrLf & "from your " & DeviceName & ". Please try again.", MsgBoxStyle.Exclamation, _
            "Retrieve " & DeviceName & " game")
        End If
    End Sub

    ''' <summary>
    ''' Closing is only allowed in view mode, so an unfinished edit cannot be abandoned silently.
    ''' </summary>
    Private Sub GameDoneButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GameDoneButton.Click
        ' Finished viewing golf game
        If GameEditMode = False Then
            Me.Close()
        Else
            MsgBox("You must either click ""Done"" or  " & vbCrLf & """Cancel Edit"" before you can exit.", MsgBoxStyle.Exclamation, _
            "Manage " & DeviceName & " Games")
        End If
    End Sub

    Private Sub GameRetrieveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GameRetrieveButton.Click
        Dim GameVersion As Byte

        ' The stroke-index-capable format is requested as version 2, the older format as version
        ' 1.
        If StrokeIndexSupport = True Then
            GameVersion = 2
        Else
            GameVersion = 1
        End If

        If GameEditMode = False Then
            Me.Visible = False
            ' SelectedValue is the 1-based slot number string bound in DisplaySelnevexGameList, so
            ' a value of "3" asks for slot 3.
            If GetGame(CByte(GameListComboBox.SelectedValue.ToString), GameVersion) = True Then
                Me.Visible = True
                ' A game is now loaded, so exporting and the Edit/Delete labels become usable.
                SaveGameButton.Enabled = True
                ' Enable golfball buttons
                GolfBall1Label.Enabled = True
                GolfBall2Label.Enabled = True
                ' The totals are summed from the text just placed in the per-hole controls, so
                ' they must run after DisplayScoreDetails.
                ClearScoreDetails()
                DisplayScoreDetails()
                OutScoreDetails()
                InScoreDetails()
                TotalScoreDetails()
            Else
                Me.Visible = True
                MsgBox("There was a problem retrieving the game" & vbCrLf & "from your " & DeviceName & ". Please try again.", MsgBoxStyle.Exclamation, _
                "Retrieve " & DeviceName & " game")
            End If
        Else
            MsgBox("You must either click ""Done"" or ""Cancel Edit""" & vbCrLf & "before you can retrieve a another game.", MsgBoxStyle.Exclamation, _
            "Manage " & DeviceName & " Games")
        End If

    End Sub

    Private Sub SaveGameButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveGameButton.Click
        Dim filename As String
        Dim myStream As Stream
        Dim sfdDialog As New SaveFileDialog

        If GameEditMode = False Then
            sfdDialog.Filter = "CSV file (*.csv)|*.csv|Text file (*.txt)|*.txt|All files (*.*)|*.*"
            sfdDialog.FilterIndex = 1

            sfdDialog.RestoreDirectory = True
            ' The combo value is 1-based while ssGameList is 0-based; for example, value "3" reads
            ' ssGameList(2). The default file name is the course name followed by the game date.
            filename = BinaryToString(ssGameList(CInt(Val(GameListComboBox.SelectedValue.ToString) - 1)).course_name, 0, szGAME_COURSE_NAME)
            filename &= " " & SsDateToDateFormat(ssGameList(CInt(Val(GameListComboBox.SelectedValue.ToString) - 1)).game_date)
            sfdDialog.FileName = filename
            If sfdDialog.ShowDialog() = DialogResult.OK Then
                ' OpenFile creates or truncates the chosen file. The stream is closed at once so
                ' that SaveGame can reopen the file by name with its own writer.
                myStream = sfdDialog.OpenFile()
                If Not (myStream Is Nothing) Then
                    filename = sfdDialog.FileName
                    myStream.Close()
                    SaveGame(filename)
                End If
            End If
        Else
            MsgBox("You must either click ""Done"" or ""Cancel Edit""" & vbCrLf & "before you can save the game.", MsgBoxStyle.Exclamation, _
            "Manage " & DeviceName & " Games")
        End If
    End Sub

    ''' <summary>
    ''' Acts as Edit in view mode and as Done in edit mode. Done locks the controls again and
    ''' recomputes the totals from the edited values. The edits stay only in the controls, because
    ''' nothing here sends them to the device.
    ''' </summary>
    Private Sub GolfBall1Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GolfBall1Label.Click
        If GameEditMode = False Then
            EnableDisableScoreControls(True)
            GolfBall1Label.Text = "Done"
            GolfBall2Label.Text = "Cancel" & vbCrLf & "Edit"
            GameEditMode = True
        Else
            EnableDisableScoreControls(False)
            OutScoreDetails()
            InScoreDetails()
            TotalScoreDetails()
            GolfBall1Label.Text = "Edit" & vbCrLf & "Game"
            GolfBall2Label.Text = "Delete" & vbCrLf & "Game"
            GameEditMode = False
        End If
    End Sub

    ''' <summary>
    ''' In edit mode this label is Cancel Edit, which discards changes by fetching the game from the
    ''' device again. In view mode it deletes the selected slot and reloads the list.
    ''' </summary>
    Private Sub GolfBall2Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GolfBall2Label.Click
        Dim GameVersion As Byte

        If StrokeIndexSupport = True Then
            GameVersion = 2
        Else
            GameVersion = 1
        End If

        If GameEditMode = True Then
            EnableDisableScoreControls(False)
            GolfBall1Label.Text = "Edit" & vbCrLf & "Game"
            GolfBall2Label.Text = "Delete" & vbCrLf & "Game"
            GameEditMode = False
            ' Cancel Edit selected, get original data and display back to user
            Me.Visible = False
            If GetGame(CByte(GameListComboBox.SelectedValue.ToString), GameVersion) = True Then
                Me.Visible = True
                ClearScoreDetails()
                DisplayScoreDetails()
                OutScoreDetails()
                InScoreDetails()
                TotalScoreDetails()
            Else
                Me.Visible = True
                MsgBox("There was a problem retrieving the game" & vbCrLf & "from your " & DeviceName & ". Please try again.", MsgBoxStyle.Exclamation, _
                "Retrieve " & DeviceName & " game")
            End If
        Else
            Me.Visible = False
            ' The list is reread after deleting. If no used slots remain, DisplaySelnevexGameList
            ' shows a message and closes the form.
            DeleteSelnevexGame(CByte(GameListComboBox.SelectedValue.ToString))
            If GetGameList() = True Then
                Me.Visible = True
                DisplaySelnevexGameList()
            Else
                Me.Visible = True
                MsgBox("There was a problem retrieving the game list" & vbCrLf & "from your " & DeviceName & ". Please try again.", MsgBoxStyle.Exclamation, _
                "Retrieve " & DeviceName & " game")
            End If

        End If
    End Sub

    '    Declaration of form events end

    '    Private/Friend Routines

    Private Sub DisplayScoreDetails()
        ' Copies the retrieved game in ssGameScore and the per-hole data in ssHoleScore into the
        ' 18 rows of controls, one index per hole.
        Dim count As Integer
        Dim parByteIndex As Byte

        For count = 0 To 17
            HoleArray(count).Text = CStr(count + 1)
            If StrokeIndexSupport = True Then
                SiArray(count).Text = CStr(ssGameScore.StrokeIndex(count))
            End If

            ' Par is packed two holes per byte, so holes 1 and 2 share byte 0 and hole n uses byte
            ' (n-1)/2. For example, count 4 (hole 5) gives parByteIndex 2.
            parByteIndex = (CByte(count + 1) - CByte(1)) >> 1
            ' Even indices (holes 1, 3, 5 and so on) take the high nibble and odd ones the low
            ' nibble; for example, a byte of &H45 gives hole 1 par 4 and hole 2 par 5.
            If Int(count / 2) * 2 = count Then
                ParArray(count).Text = CStr((ssGameScore.male_par(parByteIndex) And &HF0) >> 4)
            Else
                ParArray(count).Text = CStr(ssGameScore.male_par(parByteIndex) And &HF)
            End If
            ScoreArray(count).Text = CStr(ssHoleScore(count).ShotsTaken)
            PuttsArray(count).Text = CStr(ssHoleScore(count).Puttstaken)
            ' ScoreBitmap holds four 2-bit fields: bits 0-1 fairway, 2-3 green in regulation, 4-5
            ' up-and-down and 6-7 sand. Only a field value of exactly 1 counts as set. For
            ' example, &H45 marks fairway, green and sand but not up-and-down, and a field holding
            ' 2 or 3 shows as unset.
            If (ssHoleScore(count).ScoreBitmap And &HC) >> 2 = 1 Then
                GirArray(count).Checked = True
            Else
                GirArray(count).Checked = False
            End If
            If (ssHoleScore(count).ScoreBitmap And &H3) = 1 Then
                FairwayArray(count).Checked = True
            Else
                FairwayArray(count).Checked = False
            End If

            If (ssHoleScore(count).ScoreBitmap And &HC0) >> 6 = 1 Then
                SandArray(count).Text = "Y"
            Else
                SandArray(count).Text = ""
            End If
            If (ssHoleScore(count).ScoreBitmap And &H30) >> 4 = 1 Then
                UpDownArray(count).Text = "Y"
            Else
                UpDownArray(count).Text = ""
            End If
            PenArray(count).Text = CStr(ssHoleScore(count).Penalties)
            ' Drive distance is two bytes with the high byte first; for example, bytes {1, 44}
            ' give 1*256+44 = 300.
            DriveArray(count).Text = CStr(ssHoleScore(count).DriveDistance(1) + ssHoleScore(count).DriveDistance(0) * 256)
        Next
        tbxHandicap.Text = CStr(ssGameScore.Handicap)
        ' The stored values are used directly as list positions in the scoring and gender combo
        ' boxes.
        cbxScoring.SelectedIndex = ssGameScore.ScoreType
        cbxGender.SelectedIndex = ssGameScore.Gender

    End Sub

    ''' <summary>
    ''' Rebuilds the game combo box from the 10 device slots, using the slot number as the bound
    ''' value.
    ''' </summary>
    Private Sub DisplaySelnevexGameList()
        Dim strDate As String
        Dim SlotInUse As Boolean
        Dim count As Integer
        Dim Games As New ArrayList

        Me.Visible = True
        ' The data binding is removed before Items.Clear, because the item list cannot be changed
        ' while a DataSource is set.
        GameListComboBox.DataSource = Nothing
        GameListComboBox.DisplayMember = Nothing
        GameListComboBox.ValueMember = Nothing
        GameListComboBox.Items.Clear()

        SlotInUse = False
        Try
            For count = 0 To 9
                ' A slot counts as used only when both of its first two date bytes are nonzero.
                If ssGameList(count).game_date(0) <> 0 And ssGameList(count).game_date(1) <> 0 Then
                    strDate = "Played on " & SsDateToDateFormat(ssGameList(count).game_date) & " at "
                    strDate &= BinaryToString(ssGameList(count).course_name, 0, szGAME_COURSE_NAME)
                    ' The value is the 1-based slot number as a string, which the retrieve, save
                    ' and delete handlers convert back to a slot or index.
                    Games.Add(New SystemFunctions.selnevexGameList(strDate, CStr(count + 1)))
                    SlotInUse = True
                End If
            Next
            ' With no used slot the user is told and the form closes before any binding happens.
            If SlotInUse = False Then
                Games.Add(New SystemFunctions.selnevexGameList("-- None --", "-1"))
                MsgBox("You do not have any saved games on your " & DeviceName & ".", MsgBoxStyle.Exclamation, _
                DeviceName & " games")
                Me.Close()
                Exit Sub
            End If
            GameListComboBox.DataSource = Games
            ' These strings must match property names on SystemFunctions.selnevexGameList, or the
            ' combo box cannot show the text or return the slot number.
            GameListComboBox.DisplayMember = "CourseName"
            GameListComboBox.ValueMember = "GameSlotID"
        Catch
            MsgBox("Error in DisplaySelnevexGameList")
        End Try
    End Sub

    ''' <summary>
    ''' Exports the displayed game as CSV with one row per statistic. Each row holds 18 hole columns
    ''' followed by out, in and total, all taken from the control text, so the file matches what is
    ''' on screen. Flag rows are written as Y or N per hole.
    ''' </summary>
    Public Sub SaveGame(ByVal FileName As String)
        ' Save game to the local drive
        Dim index As Integer
        Dim FileStr As String

        Try
            ' StreamWriter overwrites the file, and the Using block disposes it even if a write
            ' fails.
            Using outputFile As New StreamWriter(FileName)
                FileStr = "type"
                For index = 1 To 18
                    FileStr &= ",hole" & index
                Next
                FileStr &= ",out,in,total"
                outputFile.WriteLine(FileStr)
                ' The stroke-index row is written only with stroke-index support, and it carries
                ' 18 hole values with no out, in or total columns.
                If StrokeIndexSupport = True Then
                    FileStr = "si"
                    For index = 0 To 17
                        FileStr &= "," & SiArray(index).Text
                    Next
                    outputFile.WriteLine(FileStr)
                End If
                FileStr = "par"
                For index = 0 To 17
                    FileStr &= "," & ParArray(index).Text
                Next
                FileStr &= "," & OutPar.Text
                FileStr &= "," & InPar.Text
                FileStr &= "," & Par.Text
                outputFile.WriteLine(FileStr)

                FileStr = "score"
                For index = 0 To 17
                    FileStr &= "," & ScoreArray(index).Text
                Next
                FileStr &= "," & OutScore.Text
                FileStr &= "," & InScore.Text
                FileStr &= "," & Score.Text
                outputFile.WriteLine(FileStr)

                ' Putts
                FileStr = "putts"
                For index = 0 To 17
                    FileStr &= "," & PuttsArray(index).Text
                Next
                FileStr &= "," & OutPutts.Text
                FileStr &= "," & InPutts.Text
                FileStr &= "," & Putts.Text
                outputFile.WriteLine(FileStr)

                ' gir
                FileStr = "gir"
                For index = 0 To 17
                    If GirArray(index).Checked = True Then
                        FileStr &= ",Y"
                    Else
                        FileStr &= ",N"
                    End If
                Next
                FileStr &= "," & OutGir.Text
                FileStr &= "," & InGir.Text
                FileStr &= "," & Gir.Text
                outputFile.WriteLine(FileStr)

                ' fairway
                FileStr = "fairway"
                For index = 0 To 17
                    If FairwayArray(index).Checked = True Then
                        FileStr &= ",Y"
                    Else
                        FileStr &= ",N"
                    End If
                Next
                FileStr &= "," & OutFairway.Text
                FileStr &= "," & InFairway.Text
                FileStr &= "," & Fairway.Text
                outputFile.WriteLine(FileStr)

                ' sandy
                FileStr = "sandy"
                For index = 0 To 17
                    If SandArray(index).Text = "Y" Then
                        FileStr &= ",Y"
                    Else
                        FileStr &= ",N"
                    End If
                Next
                FileStr &= "," & OutSand.Text
                FileStr &= "," & InSand.Text
                FileStr &= "," & Sand.Text
                outputFile.WriteLine(FileStr)

                ' updown
                FileStr = "updown"
                For index = 0 To 17
                    If UpDownArray(index).Text = "Y" Then
                        FileStr &= ",Y"
                    Else
                        FileStr &= ",N"
                    End If
                Next

                FileStr &= "," & OutUpDown.Text
                FileStr &= "," & InUpDown.Text
                FileStr &= "," & UpDown.Text
                outputFile.WriteLine(FileStr)

                ' penalties
                FileStr = "penalties"
                For index = 0 To 17
                    FileStr &= "," & PenArray(index).Text
                Next
                FileStr &= "," & OutPen.Text
                FileStr &= "," & InPen.Text
                FileStr &= "," & Pen.Text
                outputFile.WriteLine(FileStr)

                ' drive
                FileStr = "drive"
                For index = 0 To 17
                    FileStr &= "," & DriveArray(index).Text
                Next
                FileStr &= "," & OutDrive.Text
                FileStr &= "," & InDrive.Text
                FileStr &= "," & Drive.Text
                outputFile.WriteLine(FileStr)

                ' Handicap, scoring and gender are exported as their displayed text, not their
                ' stored numbers, and only when stroke-index support is on.
                If StrokeIndexSupport = True Then
                    ' handicap
                    outputFile.WriteLine("Handicap," & tbxHandicap.Text)
                    ' scoring
                    outputFile.WriteLine("Scoring," & cbxScoring.Text)
                    ' gender
                    outputFile.WriteLine("Gender," & cbxGender.Text)
                End If

                ' game comment and course comment
                outputFile.WriteLine("Game Comment," & GameComment.Text)
                outputFile.WriteLine("Course Comment," & CourseComment.Text)

                outputFile.Close()
            End Using

        Catch
            MsgBox("Invalid file name " & FileName)
        End Try

    End Sub

    ''' <summary>
    ''' Sums the 18 per-hole controls into the total controls. Val treats empty or non-numeric text
    ''' as 0, so the sums that start at "" still show a number once the loop has run. The flag
    ''' totals count ticked boxes or "Y" cells; for example, greens hit on holes 1 and 4 give Gir
    ''' "2".
    ''' </summary>
    Public Sub TotalScoreDetails()
        Dim count As Integer

        Par.Text = ""
        Score.Text = ""
        Putts.Text = ""
        Gir.Text = "0"
        Fairway.Text = "0"
        Sand.Text = "0"
        UpDown.Text = "0"
        Pen.Text = ""
        Drive.Text = ""

        For count = 0 To 17
            ' total
            Par.Text = CStr(Val(Par.Text) + Val(ParArray(count).Text))
            Score.Text = CStr(Val(Score.Text) + Val(ScoreArray(count).Text))
            Putts.Text = CStr(Val(Putts.Text) + Val(PuttsArray(count).Text))
            If GirArray(count).Checked = True Then
                Gir.Text = CStr(Val(Gir.Text) + 1)
            End If
            If FairwayArray(count).Checked = True Then
                Fairway.Text = CStr(Val(Fairway.Text) + 1)
            End If
            If SandArray(count).Text = "Y" Then
                Sand.Text = CStr(Val(Sand.Text) + 1)
            End If
            If UpDownArray(count).Text = "Y" Then
                UpDown.Text = CStr(Val(UpDown.Text) + 1)
            End If
            Pen.Text = CStr(Val(Pen.Text) + Val(PenArray(count).Text))
            Drive.Text = CStr(Val(Drive.Text) + Val(DriveArray(count).Text))
        Next
    End Sub

End Class
