<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GamesManagement
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Friend WithEvents OutPutts As System.Windows.Forms.Label
    Friend WithEvents OutScore As System.Windows.Forms.Label
    Friend WithEvents OutPar As System.Windows.Forms.Label
    Friend WithEvents InDrive As System.Windows.Forms.Label
    Friend WithEvents InPen As System.Windows.Forms.Label
    ''' <summary>
    ''' These are caption Labels that share a name stem with the per-hole text boxes. Par is a
    ''' label, while Par1 to Par18 hold the values.
    ''' </summary>
    Friend WithEvents Par As System.Windows.Forms.Label
    Friend WithEvents Score As System.Windows.Forms.Label
    Friend WithEvents Putts As System.Windows.Forms.Label
    Friend WithEvents Gir As System.Windows.Forms.Label
    Friend WithEvents Fairway As System.Windows.Forms.Label
    Friend WithEvents Sand As System.Windows.Forms.Label
    Friend WithEvents UpDown As System.Windows.Forms.Label
    Friend WithEvents Pen As System.Windows.Forms.Label
    Friend WithEvents Drive As System.Windows.Forms.Label
    Friend WithEvents Si9 As System.Windows.Forms.TextBox
    Friend WithEvents Si8 As System.Windows.Forms.TextBox
    Friend WithEvents Si7 As System.Windows.Forms.TextBox
    Friend WithEvents Si6 As System.Windows.Forms.TextBox
    Friend WithEvents Si5 As System.Windows.Forms.TextBox
    Friend WithEvents Si4 As System.Windows.Forms.TextBox
    Friend WithEvents Si3 As System.Windows.Forms.TextBox
    Friend WithEvents Si2 As System.Windows.Forms.TextBox
    Friend WithEvents Si1 As System.Windows.Forms.TextBox
    Friend WithEvents Si18 As System.Windows.Forms.TextBox
    Friend WithEvents Si17 As System.Windows.Forms.TextBox
    Friend WithEvents Si16 As System.Windows.Forms.TextBox
    Friend WithEvents Si15 As System.Windows.Forms.TextBox
    Friend WithEvents Si14 As System.Windows.Forms.TextBox
    Friend WithEvents Si13 As System.Windows.Forms.TextBox
    Friend WithEvents Si12 As System.Windows.Forms.TextBox
    Friend WithEvents Si11 As System.Windows.Forms.TextBox
    Friend WithEvents Si10 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblHandicap As System.Windows.Forms.Label
    ''' <summary>
    ''' The handicap is free text, so it may be empty or not a number when read.
    ''' </summary>
    Friend WithEvents tbxHandicap As System.Windows.Forms.TextBox
    Friend WithEvents lblScoring As System.Windows.Forms.Label
    ''' <summary>
    ''' SelectedItem is Nothing while no entry is chosen, so reads of the scoring and gender boxes
    ''' must allow for no selection.
    ''' </summary>
    Friend WithEvents cbxScoring As System.Windows.Forms.ComboBox
    Friend WithEvents lblGender As System.Windows.Forms.Label
    Friend WithEvents cbxGender As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' A Boolean field defaults to False, so the form starts outside edit mode until code sets this
    ''' flag.
    ''' </summary>
    Private GameEditMode As Boolean
End Class
