<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Report2_Nittei
    Inherits DataDynamics.ActiveReports.ActiveReport3

    ''' <summary>
    ''' The three page sections are Private, so only this class can reach them, while the report
    ''' sections and controls below are Friend and visible across the assembly. Being WithEvents,
    ''' any field reassigned at run time moves its Handles-bound handlers to the new object.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Friend WithEvents txt27 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt28 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt29 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt30 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt31 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt32 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt33 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt34 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt35 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt36 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt37 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt38 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt39 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents Line6 As DataDynamics.ActiveReports.Line
    Friend WithEvents txt06 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents Label_test As DataDynamics.ActiveReports.Label

    ''' <summary>
    ''' A class-level Dim makes these fields Private, holding per-instance state shared by every
    ''' section of one report run.
    ''' </summary>
    Dim WW_YY As Integer
    Dim WW_MM As Integer
    ''' <summary>
    ''' Upper bound 13, not a count, gives 14 slots numbered 0 to 13, so TextH1 through TextH13 can
    ''' each be reached by their own number.
    ''' </summary>
    Dim WW_HDAY(13) As Integer
    ''' <summary>
    ''' Declared with the same bound as WW_HDAY, so one index can address a day and its month
    ''' together; keep the two bounds equal if either changes.
    ''' </summary>
    Dim WW_HMM(13) As Integer
    ''' <summary>
    ''' Bound 39 gives 40 slots, 0 to 39, one more than the 39 entry fields txt01 to txt39. A Color
    ''' is a structure, so every unset slot holds Color.Empty rather than Nothing.
    ''' </summary>
    Dim colr(39) As System.Drawing.Color

    ''' <summary>
    ''' InitializeComponent must run before anything touches a control field, because every
    ''' WithEvents field stays Nothing until it is assigned there.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Only the base disposal runs, so anything added later that needs releasing must be disposed
    ''' here before MyBase.Dispose.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
End Class
