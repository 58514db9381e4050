' Managing games: the scorecard's totals, the statistics file and the whole job from the program's
' start on a registered plain unit.
Imports System.Reflection

Public Class GamesTests

    ' Clicks a button or golf-ball label from the form's message loop, as a person would.
    Private Shared Sub Click(ByVal c As Control)
        ' Control.OnClick is protected, so it is reached by reflection. BeginInvoke posts the
        ' click to the control's message loop, so OnForm returns before the handler runs and can
        ' open further forms.
        c.BeginInvoke(New MethodInvoker(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})))
    End Sub

    ' The program starts, the two update offers are declined, Desktop's Manage Games lists the
    ' unit's games; the first is retrieved, edited and done, saved through the Save dialog and
    ' deleted, and the list is read from the unit again.
    <Theory>
    <InlineData("plain", "tests/data/registered.xml", 3, "ROYAL_MELBOURNE_WEST 2024-3-9", "82", "1,1,2", "1384,1384,2768", True)>
    <InlineData("c5000", "tests/data/registered-c5000.xml", 2, "TORQUAY_LINKS 2024-1-14", "85", "3,1,4", "1028,1057,2085", False)>
    Public Sub ManageGamesShowsEditsSavesAndDeletesAGame(ByVal unit As String, ByVal registration As String, ByVal games As Integer, ByVal saveName As String,
                                                         ByVal score As String, ByVal penalties As String, ByVal drive As String, ByVal strokeIndex As Boolean)
        ' Each unit writes to its own temp file, deleted first so the file read back can only come
        ' from this run's save.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "valvinor-game-" & unit & ".csv")
        IO.File.Delete(file)
        ' stepNo drives the run as a sequence of states. listed and left start at -1, so a run
        ' that never reaches their step fails the count asserts.
        Dim stepNo As Integer = 0, listed As Integer = -1, slot As Integer, shown As String = "", afterEdit As String = "", left As Integer = -1
        Dim watch As Stopwatch = Stopwatch.StartNew
        StartUnit(unit)
        StartServer(registration)
        Ui.Run(Sub()
                   Ui.OnForm = Sub(f)
                                   Dim g As GamesManagement = TryCast(f, GamesManagement)
                                   ' After 90 seconds every form the program shows is closed,
                                   ' which ends a run that stalls instead of leaving it hanging.
                                   If watch.Elapsed.TotalSeconds > 90 Then
                                       f.Close()
                                   ElseIf TypeOf f Is Update Then
                                       ' Setting DialogResult on a modal form closes it, answering
                                       ' No to each update offer.
                                       f.DialogResult = DialogResult.No
                                   ElseIf TypeOf f Is Desktop Then
                                       ' Desktop is seen at the start and again when
                                       ' GamesManagement closes. Step 0 opens Manage Games, and
                                       ' step 8 closes Desktop to end the program.
                                       If stepNo = 0 Then Click(DirectCast(f, Desktop).btnManageGames) : stepNo = 1
                                       If stepNo = 8 Then f.Close()
                                   ElseIf g IsNot Nothing Then
                                       ' OnForm fires repeatedly for the same GamesManagement
                                       ' form. Each branch waits for a visible change, such as the
                                       ' score filled or the label reading Done, so each click
                                       ' happens once and in order.
                                       If stepNo = 1 Then
                                           listed = g.GameListComboBox.Items.Count
                                           slot = CInt(g.GameListComboBox.SelectedValue)
                                           Click(g.GameRetrieveButton) : stepNo = 2
                                       ElseIf stepNo = 2 And g.Score.Text <> "" Then
                                           shown = g.Score.Text & " " & g.Si1.Visible
                                           Click(g.GolfBall1Label) : stepNo = 3
                                       ElseIf stepNo = 3 And g.GolfBall1Label.Text = "Done" Then
                                           Click(g.GolfBall1Label) : stepNo = 4
                                       ElseIf stepNo = 4 And g.GolfBall1Label.Text <> "Done" Then
                                           ' The totals are read after Edit and Done have summed
                                           ' the card a second time. They must match the file rows
                                           ' written by the save.
                                           afterEdit = String.Join(",", g.OutPen.Text, g.InPen.Text, g.Pen.Text, g.OutDrive.Text, g.InDrive.Text, g.Drive.Text)
                                           Click(g.SaveGameButton) : stepNo = 5
                                       ElseIf stepNo = 6 Then
                                           ' Step 6 is reached after the Save dialog.
                                           ' GolfBall2Label deletes the game, and step 7 waits
                                           ' until the list holds fewer games than before.
                                           Click(g.GolfBall2Label) : stepNo = 7
                                       ElseIf stepNo = 7 And g.GameListComboBox.Items.Count < listed Then
                                           left = g.GameListComboBox.Items.Count
                                           Click(g.GameDoneButton) : stepNo = 8
                                       End If
                                   ElseIf stepNo = 5 Then
                                       ' The Save dialog, its file name box holding the default name.
                                       Dim all As New List(Of Control), i As Integer = 0
                                       all.Add(f)
                                       While i < all.Count
                                           all.AddRange(all(i).Controls.Cast(Of Control)) : i += 1
                                       End While
                                       ' The file name box is the combo holding the default name,
                                       ' game course plus date. Replacing it with the temp path
                                       ' makes Save write where the test reads.
                                       all.OfType(Of ComboBox).First(Function(c) c.Text = saveName).Text = file
                                       Click(all.OfType(Of Button).First(Function(b) b.Text = "Save")) : stepNo = 6
                                   End If
                               End Sub
                   Global.valvinor.My.MyProject.Forms.CommsProgressBar.Show()
                   Assert.Equal(games, listed)
                   Assert.Equal(score & " " & strokeIndex, shown)
                   Assert.Equal(penalties & "," & drive, afterEdit)
                   Dim lines() As String = IO.File.ReadAllLines(file)
                   ' Only the unit with stroke index support writes the si row as the second line.
                   ' The Si boxes are also visible only for that unit.
                   Assert.Equal(strokeIndex, lines(1).StartsWith("si,"))
                   Assert.EndsWith("," & penalties, lines.First(Function(l) l.StartsWith("penalties,")))
                   Assert.EndsWith("," & drive, lines.First(Function(l) l.StartsWith("drive,")))
                   ' The list the program read from the unit after the delete.
                   Assert.Equal(games - 1, left)
                   ' slot is the 1-based value from the combo, so entry slot - 1 is the deleted
                   ' game, and a deleted game's date is zero.
                   Assert.Equal({CByte(0), CByte(0)}, ssGameList(slot - 1).game_date)
               End Sub, withStart:=True)
    End Sub

    ' A card with par 4 everywhere, scores 1 to 18, two putts ("x" on hole 1 counts nothing),
    ' greens on odd holes, fairways on holes 1-3, sand "Y" on 5 and 13 ("y" on 6 does not count),
    ' up and down on 18, a penalty on 3 and 12, drives on 1 and 10.
    Private Shared Function Card() As GamesManagement
        Dim g As New GamesManagement
        ' The control arrays are set up before the boxes are filled, so the form's sums read these
        ' values.
        g.InitialiseControlArrays()
        ' Controls.Find searches nested containers for names such as "Score1" and takes the first
        ' match.
        Dim box = Function(name As String, i As Integer) g.Controls.Find(name & (i + 1), True)(0)
        For i As Integer = 0 To 17
            box("Si", i).Text = CStr(18 - i)
            box("Par", i).Text = "4"
            box("Score", i).Text = CStr(i + 1)
            box("Putts", i).Text = If(i = 0, "x", "2")
            DirectCast(box("Gir", i), CheckBox).Checked = (i Mod 2 = 0)
            DirectCast(box("Fairway", i), CheckBox).Checked = (i < 3)
            box("Sand", i).Text = If(i = 4 Or i = 12, "Y", If(i = 5, "y", ""))
            box("UpDown", i).Text = If(i = 17, "Y", "")
            box("Pen", i).Text = If(i = 2 Or i = 11, "1", "0")
            box("Drive", i).Text = If(i = 0, "200", If(i = 9, "250", "0"))
        Next
        Return g
    End Function

    ' Retrieve and every Edit, Done sum the card again: the figures stay the same.
    <Fact>
    Public Sub ScoreTotalsSumEachNineAndStayTheSameWhenSummedAgain()
        Ui.Run(Sub()
                   Dim g As GamesManagement = Card()
                   ' Summing twice checks that a second pass replaces the totals rather than
                   ' adding to them. For example, scores 1–9 give 45 and 10–18 give 126, both
                   ' times.
                   For pass As Integer = 1 To 2
                       g.OutScoreDetails()
                       g.InScoreDetails()
                       g.TotalScoreDetails()
                   Next
                   Dim figures = Function(a As Label, b As Label, c As Label) a.Text & "," & b.Text & "," & c.Text
                   Assert.Equal("36,36,72", figures(g.OutPar, g.InPar, g.Par))
                   Assert.Equal("45,126,171", figures(g.OutScore, g.InScore, g.Score))
                   ' Hole 1's "x" adds nothing, so the out putts are 8 × 2 = 16 and the in putts
                   ' are 18.
                   Assert.Equal("16,18,34", figures(g.OutPutts, g.InPutts, g.Putts))
                   Assert.Equal("5,4,9", figures(g.OutGir, g.InGir, g.Gir))
                   Assert.Equal("3,0,3", figures(g.OutFairway, g.InFairway, g.Fairway))
                   ' Only a capital "Y" counts: holes 5 and 13 give one each, and hole 6's "y"
                   ' adds nothing.
                   Assert.Equal("1,1,2", figures(g.OutSand, g.InSand, g.Sand))
                   Assert.Equal("0,1,1", figures(g.OutUpDown, g.InUpDown, g.UpDown))
                   Assert.Equal("1,1,2", figures(g.OutPen, g.InPen, g.Pen))
                   Assert.Equal("200,250,450", figures(g.OutDrive, g.InDrive, g.Drive))
               End Sub)
    End Sub

    ' The statistics file: one header, the si row and the handicap, scoring and gender rows only
    ' with stroke index support, a row per figure with its out, in and total.
    <Fact>
    Public Sub SaveGameWritesOneRowPerFigureAndTheStrokeIndexRowsOnlyWithSupport()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "valvinor-rows.csv")
        ' The shared StrokeIndexSupport setting is saved here and restored in Finally, so later
        ' tests see its earlier value.
        Dim support As Boolean = StrokeIndexSupport
        Ui.Run(Sub()
                   Dim g As GamesManagement = Card()
                   g.OutScoreDetails()
                   g.InScoreDetails()
                   g.TotalScoreDetails()
                   g.tbxHandicap.Text = "12"
                   ' Index 2 is written as Stableford and index 1 as Female, as the trailing rows
                   ' show.
                   g.cbxScoring.SelectedIndex = 2
                   g.cbxGender.SelectedIndex = 1
                   g.GameComment.Text = "windy"
                   Try
                       StrokeIndexSupport = True
                       g.SaveGame(file)
                       Dim rows() As String = IO.File.ReadAllLines(file)
                       ' Sixteen rows: the header, si, nine figure rows from par to drive, and
                       ' five trailing rows for handicap, scoring, gender and the two comments.
                       Assert.Equal(16, rows.Length)
                       Assert.Equal("type," & String.Join(",", Enumerable.Range(1, 18).Select(Function(h) "hole" & h)) & ",out,in,total", rows(0))
                       Assert.Equal("si,18,17,16,15,14,13,12,11,10,9,8,7,6,5,4,3,2,1", rows(1))
                       Assert.Equal("par,4,4,4,4,4,4,4,4,4,4,4,4,4,4,4,4,4,4,36,36,72", rows(2))
                       ' The putts row keeps the typed "x", while the totals skip it.
                       Assert.Equal("putts,x,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,16,18,34", rows(4))
                       Assert.Equal("gir,Y,N,Y,N,Y,N,Y,N,Y,N,Y,N,Y,N,Y,N,Y,N,5,4,9", rows(5))
                       ' The lower-case "y" on hole 6 is written as N, matching the totals.
                       Assert.Equal("sandy,N,N,N,N,Y,N,N,N,N,N,N,N,Y,N,N,N,N,N,1,1,2", rows(7))
                       Assert.Equal("drive,200,0,0,0,0,0,0,0,0,250,0,0,0,0,0,0,0,0,200,250,450", rows(10))
                       Assert.Equal({"Handicap,12", "Scoring,Stableford", "Gender,Female", "Game Comment,windy", "Course Comment,"}, rows.Skip(11))

                       StrokeIndexSupport = False
                       g.SaveGame(file)
                       Dim plain() As String = IO.File.ReadAllLines(file)
                       ' Without support, the si row and the handicap, scoring and gender rows are
                       ' left out, which leaves 1 + 9 + 2 = 12 rows.
                       Assert.Equal(rows.Take(1).Concat(rows.Skip(2).Take(9)).Concat(rows.Skip(14)), plain)
                   Finally
                       StrokeIndexSupport = support
                   End Try
               End Sub)
    End Sub

End Class
