Partial Class GamesManagement
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run first so the designer-created controls exist before anything
    ''' uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose still runs if releasing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, not when disposing is
            ' False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each array holds 18 slots, indices 0 to 17. Every element stays Nothing until it is
    ''' assigned.
    ''' </summary>
    Private HoleArray(17) As TextBox
    Private SiArray(17) As TextBox
    Private ParArray(17) As TextBox
    Private ScoreArray(17) As TextBox

    Private PuttsArray(17) As TextBox
    ''' <summary>
    ''' These two arrays hold CheckBoxes, so each entry has a checked state rather than text.
    ''' </summary>
    Private GirArray(17) As CheckBox
    Private FairwayArray(17) As CheckBox
    Private SandArray(17) As TextBox
    Private UpDownArray(17) As TextBox
    Private PenArray(17) As TextBox

    Private DriveArray(17) As TextBox

End Class
