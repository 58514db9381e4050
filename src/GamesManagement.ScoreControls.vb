' Keeps an 18-hole golf scorecard on the form, with each statistic held as a row of controls: par,
' score, putts, greens in regulation, fairways, sand, up and down, penalties and drive.
' InitialiseControlArrays must run first, because it loads each array so that index 0 to 17 maps
' to holes 1 to 18, and every other routine reaches the controls through those arrays.
' OutScoreDetails and InScoreDetails total the front nine (indices 0 to 8) and the back nine (9 to
' 17) into their own summary boxes. ClearScoreDetails blanks the whole card, and
' EnableDisableScoreControls locks or unlocks it for editing.
Option Strict Off
Option Explicit On
Partial Public Class GamesManagement
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Totals holes 1 to 9 into the Out boxes. Each box is its own running total: its text is read
    ''' back with Val, added to, and written again on every pass. After a run, a total with no
    ''' entries shows "0" rather than staying blank.
    ''' </summary>
    Sub OutScoreDetails()
        'routine to calculate out details and display
        Dim Index As Integer
        ' Par, score, putts, penalty and drive totals start blank, and the count boxes start at
        ' "0". Both starts give the same sums, because Val reads text with no leading number as
        ' zero.
        OutPar.Text = ""
        OutScore.Text = ""
        OutPutts.Text = ""
        OutGir.Text = "0"
        OutFairway.Text = "0"
        OutSand.Text = "0"
        OutUpDown.Text = "0"
        OutPen.Text = ""
        OutDrive.Text = ""
        ' Worked example: pars of 4,4,3,5,4,4,3,4,5 leave OutPar at 4, then 8, 11, 16 and so on,
        ' ending at "36". A non-numeric hole box such as "x" adds 0. Text such as "4a" adds 4,
        ' because Val stops at the first character that is not a digit.
        For Index = 0 To 8
            ' With Option Strict Off, the Double sum is turned back into text implicitly. The next
            ' pass parses it again.
            OutPar.Text = Val(OutPar.Text) + Val(ParArray(Index).Text)
            OutScore.Text = Val(OutScore.Text) + Val(ScoreArray(Index).Text)
            OutPutts.Text = Val(OutPutts.Text) + Val(PuttsArray(Index).Text)
            ' Greens and fairways are check boxes, so these totals count the checked holes rather
            ' than adding values.
            If GirArray(Index).Checked = True Then
                OutGir.Text = Val(OutGir.Text) + 1
            End If
            If FairwayArray(Index).Checked = True Then
                OutFairway.Text = Val(OutFairway.Text) + 1
            End If
            ' Sand and up-and-down count a hole only when its text is exactly "Y". Lower-case "y"
            ' or any other text adds nothing.
            If SandArray(Index).Text = "Y" Then
                OutSand.Text = Val(OutSand.Text) + 1
            End If
            If UpDownArray(Index).Text = "Y" Then
                OutUpDown.Text = Val(OutUpDown.Text) + 1
            End If
            OutPen.Text = Val(OutPen.Text) + Val(PenArray(Index).Text)
            OutDrive.Text = Val(OutDrive.Text) + Val(DriveArray(Index).Text)
        Next
    End Sub
    ''' <summary>
    ''' Same steps as OutScoreDetails, but for holes 10 to 18 (indices 9 to 17), writing to the In
    ''' boxes. A change to the rules in one routine needs the same change in the other.
    ''' </summary>
    Sub InScoreDetails()
        'routine to calculate in detsils and display
        Dim Index As Integer
        InPar.Text = ""
        InScore.Text = ""
        InPutts.Text = ""
        InGir.Text = "0"
        InFairway.Text = "0"
        InSand.Text = "0"
        InUpDown.Text = "0"
        InPen.Text = ""
        InDrive.Text = ""
        For Index = 9 To 17
            InPar.Text = Val(InPar.Text) + Val(ParArray(Index).Text)
            InScore.Text = Val(InScore.Text) + Val(ScoreArray(Index).Text)
            InPutts.Text = Val(InPutts.Text) + Val(PuttsArray(Index).Text)
            If GirArray(Index).Checked = True Then
                InGir.Text = Val(InGir.Text) + 1
            End If
            If FairwayArray(Index).Checked = True Then
                InFairway.Text = Val(InFairway.Text) + 1
            End If
            If SandArray(Index).Text = "Y" Then
                InSand.Text = Val(InSand.Text) + 1
            End If
            If UpDownArray(Index).Text = "Y" Then
                InUpDown.Text = Val(InUpDown.Text) + 1
            End If
            InPen.Text = Val(InPen.Text) + Val(PenArray(Index).Text)
            InDrive.Text = Val(InDrive.Text) + Val(DriveArray(Index).Text)
        Next
    End Sub
    ''' <summary>
    ''' Resets the card for a new entry. Every per-hole box is blanked and every check box is
    ''' unchecked, and the Out, In and overall total boxes are blanked. The stroke index boxes in
    ''' SiArray are left as they are.
    ''' </summary>
    Sub ClearScoreDetails()
        Dim Index As Integer
        'routine to clear table
        For Index = 0 To 17
            'clear the table
            HoleArray(Index).Text = ""
            ParArray(Index).Text = ""
            ScoreArray(Index).Text = ""
            PuttsArray(Index).Text = ""
            ' Unchecking these means a later OutScoreDetails or InScoreDetails counts 0 greens and
            ' 0 fairways.
            GirArray(Index).Checked = False
            FairwayArray(Index).Checked = False
            SandArray(Index).Text = ""
            UpDownArray(Index).Text = ""
            PenArray(Index).Text = ""
            DriveArray(Index).Text = ""
        Next
        'clear out details
        OutPar.Text = ""
        OutScore.Text = ""
        OutPutts.Text = ""
        ' The count boxes are left blank here, not "0" as the totalling routines set them.
        OutGir.Text = ""
        OutFairway.Text = ""
        OutSand.Text = ""
        OutUpDown.Text = ""
        OutPen.Text = ""
        OutDrive.Text = ""
        'clear in details
        InPar.Text = ""
        InScore.Text = ""
        InPutts.Text = ""
        InGir.Text = ""
        InFairway.Text = ""
        InSand.Text = ""
        InUpDown.Text = ""
        InPen.Text = ""
        InDrive.Text = ""
        'clear totals
        Par.Text = ""
        ' The overall total boxes are only blanked here. Nothing in this code fills them.
        Score.Text = ""
        Putts.Text = ""
        Gir.Text = ""
        Fairway.Text = ""
        Sand.Text = ""
        UpDown.Text = ""
        Pen.Text = ""
        Drive.Text = ""
    End Sub
    ''' <summary>
    ''' Sets every editable scorecard control, plus the handicap, scoring, gender and comment
    ''' fields, to the State passed in: True allows editing and False locks the card.
    ''' </summary>
    Sub EnableDisableScoreControls(ByVal State As Boolean)
        Dim Index As Integer
        'routine to enable/disable controls
        For Index = 0 To 17
            ' Hole number boxes are disabled whatever State is passed, so the user can never edit
            ' them.
            HoleArray(Index).Enabled = False
            ParArray(Index).Enabled = State
            SiArray(Index).Enabled = State
            ScoreArray(Index).Enabled = State
            PuttsArray(Index).Enabled = State
            GirArray(Index).Enabled = State
            FairwayArray(Index).Enabled = State
            SandArray(Index).Enabled = State
            UpDownArray(Index).Enabled = State
            PenArray(Index).Enabled = State
            DriveArray(Index).Enabled = State
        Next
        ' The per-game header fields follow the same State, so they lock and unlock together with
        ' the card.
        tbxHandicap.Enabled = State
        cbxScoring.Enabled = State
        cbxGender.Enabled = State
        GameComment.Enabled = State
        CourseComment.Enabled = State
    End Sub
    ''' <summary>
    ''' Loads all eleven control arrays. It must run before any routine that indexes HoleArray,
    ''' ParArray and the rest, since they read and write elements 0 to 17. Each array therefore
    ''' needs at least 18 slots.
    ''' </summary>
    Sub InitialiseControlArrays()
        OutHoleArray()
        OutSiArray()
        OutParArray()
        OutScoreArray()
        OutPuttsArray()
        OutGirArray()
        OutFairwayArray()
        OutSandArray()
        OutUpDownArray()
        OutPenArray()
        OutDriveArray()
    End Sub
    ''' <summary>
    ''' Index i holds the control numbered i+1, for example HoleArray(0) is Hole1. The other
    ''' Out*Array routines follow the same pattern, and the totalling ranges 0 to 8 and 9 to 17
    ''' depend on it.
    ''' </summary>
    Sub OutHoleArray()
        ' initialise hole array with controls so holes can be accessed via a control array
        HoleArray(0) = Hole1
        HoleArray(1) = Hole2
        HoleArray(2) = Hole3
        HoleArray(3) = Hole4
        HoleArray(4) = Hole5
        HoleArray(5) = Hole6
        HoleArray(6) = Hole7
        HoleArray(7) = Hole8
        HoleArray(8) = Hole9
        HoleArray(9) = Hole10
        HoleArray(10) = Hole11
        HoleArray(11) = Hole12
        HoleArray(12) = Hole13
        HoleArray(13) = Hole14
        HoleArray(14) = Hole15
        HoleArray(15) = Hole16
        HoleArray(16) = Hole17
        HoleArray(17) = Hole18
    End Sub
    Sub OutSiArray()
        ' initialise si array with controls so holes can be accessed via a control array
        SiArray(0) = Si1
        SiArray(1) = Si2
        SiArray(2) = Si3
        SiArray(3) = Si4
        SiArray(4) = Si5
        SiArray(5) = Si6
        SiArray(6) = Si7
        SiArray(7) = Si8
        SiArray(8) = Si9
        SiArray(9) = Si10
        SiArray(10) = Si11
        SiArray(11) = Si12
        SiArray(12) = Si13
        SiArray(13) = Si14
        SiArray(14) = Si15
        SiArray(15) = Si16
        SiArray(16) = Si17
        SiArray(17) = Si18
    End Sub
    Sub OutParArray()
        ' initialise par array with controls so holes can be accessed via a control array
        ParArray(0) = Par1
        ParArray(1) = Par2
        ParArray(2) = Par3
        ParArray(3) = Par4
        ParArray(4) = Par5
        ParArray(5) = Par6
        ParArray(6) = Par7
        ParArray(7) = Par8
        ParArray(8) = Par9
        ParArray(9) = Par10
        ParArray(10) = Par11
        ParArray(11) = Par12
        ParArray(12) = Par13
        ParArray(13) = Par14
        ParArray(14) = Par15
        ParArray(15) = Par16
        ParArray(16) = Par17
        ParArray(17) = Par18
    End Sub
    Sub OutScoreArray()
        ' initialise score array with controls so holes can be accessed via a control array
        ScoreArray(0) = Score1
        ScoreArray(1) = Score2
        ScoreArray(2) = Score3
        ScoreArray(3) = Score4
        ScoreArray(4) = Score5
        ScoreArray(5) = Score6
        ScoreArray(6) = Score7
        ScoreArray(7) = Score8
        ScoreArray(8) = Score9
        ScoreArray(9) = Score10
        ScoreArray(10) = Score11
        ScoreArray(11) = Score12
        ScoreArray(12) = Score13
        ScoreArray(13) = Score14
        ScoreArray(14) = Score15
        ScoreArray(15) = Score16
        ScoreArray(16) = Score17
        ScoreArray(17) = Score18
    End Sub
    Sub OutPuttsArray()
        ' initialise putts array with controls so holes can be accessed via a control array
        PuttsArray(0) = Putts1
        PuttsArray(1) = Putts2
        PuttsArray(2) = Putts3
        PuttsArray(3) = Putts4
        PuttsArray(4) = Putts5
        PuttsArray(5) = Putts6
        PuttsArray(6) = Putts7
        PuttsArray(7) = Putts8
        PuttsArray(8) = Putts9
        PuttsArray(9) = Putts10
        PuttsArray(10) = Putts11
        PuttsArray(11) = Putts12
        PuttsArray(12) = Putts13
        PuttsArray(13) = Putts14
        PuttsArray(14) = Putts15
        PuttsArray(15) = Putts16
        PuttsArray(16) = Putts17
        PuttsArray(17) = Putts18
    End Sub
    Sub OutSandArray()
        ' initialise Sand array with controls so holes can be accessed via a control array
        SandArray(0) = Sand1
        SandArray(1) = Sand2
        SandArray(2) = Sand3
        SandArray(3) = Sand4
        SandArray(4) = Sand5
        SandArray(5) = Sand6
        SandArray(6) = Sand7
        SandArray(7) = Sand8
        SandArray(8) = Sand9
        SandArray(9) = Sand10
        SandArray(10) = Sand11
        SandArray(11) = Sand12
        SandArray(12) = Sand13
        SandArray(13) = Sand14
        SandArray(14) = Sand15
        SandArray(15) = Sand16
        SandArray(16) = Sand17
        SandArray(17) = Sand18
    End Sub
    Sub OutUpDownArray()
        ' initialise up/down array with controls so holes can be accessed via a control array
        UpDownArray(0) = UpDown1
        UpDownArray(1) = UpDown2
        UpDownArray(2) = UpDown3
        UpDownArray(3) = UpDown4
        UpDownArray(4) = UpDown5
        UpDownArray(5) = UpDown6
        UpDownArray(6) = UpDown7
        UpDownArray(7) = UpDown8
        UpDownArray(8) = UpDown9
        UpDownArray(9) = UpDown10
        UpDownArray(10) = UpDown11
        UpDownArray(11) = UpDown12
        UpDownArray(12) = UpDown13
        UpDownArray(13) = UpDown14
        UpDownArray(14) = UpDown15
        UpDownArray(15) = UpDown16
        UpDownArray(16) = UpDown17
        UpDownArray(17) = UpDown18
    End Sub
    Sub OutPenArray()
        ' initialise pen array with controls so holes can be accessed via a control array
        PenArray(0) = Pen1
        PenArray(1) = Pen2
        PenArray(2) = Pen3
        PenArray(3) = Pen4
        PenArray(4) = Pen5
        PenArray(5) = Pen6
        PenArray(6) = Pen7
        PenArray(7) = Pen8
        PenArray(8) = Pen9
        PenArray(9) = Pen10
        PenArray(10) = Pen11
        PenArray(11) = Pen12
        PenArray(12) = Pen13
        PenArray(13) = Pen14
        PenArray(14) = Pen15
        PenArray(15) = Pen16
        PenArray(16) = Pen17
        PenArray(17) = Pen18
    End Sub
    Sub OutDriveArray()
        ' initialise drive array with controls so holes can be accessed via a control array
        DriveArray(0) = Drive1
        DriveArray(1) = Drive2
        DriveArray(2) = Drive3
        DriveArray(3) = Drive4
        DriveArray(4) = Drive5
        DriveArray(5) = Drive6
        DriveArray(6) = Drive7
        DriveArray(7) = Drive8
        DriveArray(8) = Drive9
        DriveArray(9) = Drive10
        DriveArray(10) = Drive11
        DriveArray(11) = Drive12
        DriveArray(12) = Drive13
        DriveArray(13) = Drive14
        DriveArray(14) = Drive15
        DriveArray(15) = Drive16
        DriveArray(16) = Drive17
        DriveArray(17) = Drive18
    End Sub
    ''' <summary>
    ''' GirArray and FairwayArray hold check boxes. The other routines read their Checked property
    ''' rather than their Text.
    ''' </summary>
    Sub OutGirArray()
        ' initialise gir array with controls so holes can be accessed via a control array
        GirArray(0) = Gir1
        GirArray(1) = Gir2
        GirArray(2) = Gir3
        GirArray(3) = Gir4
        GirArray(4) = Gir5
        GirArray(5) = Gir6
        GirArray(6) = Gir7
        GirArray(7) = Gir8
        GirArray(8) = Gir9
        GirArray(9) = Gir10
        GirArray(10) = Gir11
        GirArray(11) = Gir12
        GirArray(12) = Gir13
        GirArray(13) = Gir14
        GirArray(14) = Gir15
        GirArray(15) = Gir16
        GirArray(16) = Gir17
        GirArray(17) = Gir18
    End Sub
    Sub OutFairwayArray()
        ' initialise Fairway array with controls so holes can be accessed via a control array
        FairwayArray(0) = Fairway1
        FairwayArray(1) = Fairway2
        FairwayArray(2) = Fairway3
        FairwayArray(3) = Fairway4
        FairwayArray(4) = Fairway5
        FairwayArray(5) = Fairway6
        FairwayArray(6) = Fairway7
        FairwayArray(7) = Fairway8
        FairwayArray(8) = Fairway9
        FairwayArray(9) = Fairway10
        FairwayArray(10) = Fairway11
        FairwayArray(11) = Fairway12
        FairwayArray(12) = Fairway13
        FairwayArray(13) = Fairway14
        FairwayArray(14) = Fairway15
        FairwayArray(15) = Fairway16
        FairwayArray(16) = Fairway17
        FairwayArray(17) = Fairway18
    End Sub

End Class
