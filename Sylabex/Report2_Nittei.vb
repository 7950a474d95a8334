<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Report2_Nittei
    Inherits DataDynamics.ActiveReports.ActiveReport3

    ''' <summary>
    ''' The three sections come from the report designer. Detail runs once per data row, which is
    ''' when FetchData sets the marks and colours.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    ''' <summary>
    ''' txt27 to txt39, with txt06 below, are some of the 39 mark boxes. Each one's ForeColor is set
    ''' on every row from colr, by its number.
    ''' </summary>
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
    ''' <summary>
    ''' Hidden unless DataInitialize shows it. Nothing hides it again during the run.
    ''' </summary>
    Friend WithEvents Label_test As DataDynamics.ActiveReports.Label

    ''' <summary>
    ''' Working year and month. After DataInitialize's loop they point past the last column: base
    ''' 20130224 leaves 2014 and 3.
    ''' </summary>
    Dim WW_YY As Integer
    Dim WW_MM As Integer
    ''' <summary>The 13 months from the base date's month as yyyymm00, 1 to 13, one for each of TextH1 to TextH13.</summary>
    Dim WW_HDAY(13) As Integer
    ''' <summary>
    ''' Plain month numbers 1 to 12 for the headings YM1 to YM13. A February base gives 2 to 12,
    ''' then 1 and 2.
    ''' </summary>
    Dim WW_HMM(13) As Integer
    ''' <summary>The colour of each mark, 1 to 39, for txt01 to txt39.</summary>
    Dim colr(39) As System.Drawing.Color

    ''' <summary>
    ''' InitializeComponent builds the designer controls before any report event runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Only passes disposal to the base report.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
End Class
