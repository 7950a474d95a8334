<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Report3_Rireki
    Inherits DataDynamics.ActiveReports.ActiveReport3

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Friend WithEvents Label1 As DataDynamics.ActiveReports.Label
    Friend WithEvents Label2 As DataDynamics.ActiveReports.Label
    Friend WithEvents Label3 As DataDynamics.ActiveReports.Label
    Friend WithEvents Label4 As DataDynamics.ActiveReports.Label
    Friend WithEvents Label5 As DataDynamics.ActiveReports.Label
    Friend WithEvents Label_test As DataDynamics.ActiveReports.Label
    Friend WithEvents txtDate As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextBox1 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextBox2 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextBox3 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextBox4 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents PageCount As DataDynamics.ActiveReports.TextBox

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The headings in the page header, a line per record in the detail (畑-畝-区画 品名, 開始日,
    ''' 終了日 and the chosen item), the page count in the footer. Positions are in inches.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader With {.Name = "PageHeader"}
        Me.Detail = New DataDynamics.ActiveReports.Detail With {.Name = "Detail"}
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter With {.Name = "PageFooter"}
        Me.Label1 = New DataDynamics.ActiveReports.Label With {.Name = "Label1", .Text = "栽培履歴表", .Left = 0.0!, .Top = 0.0!}
        Me.Label_test = New DataDynamics.ActiveReports.Label With {.Name = "Label_test", .Text = "試用版", .Left = 2.0!, .Top = 0.0!, .Visible = False}
        Me.txtDate = New DataDynamics.ActiveReports.TextBox With {.Name = "txtDate", .Left = 6.0!, .Top = 0.0!}
        Me.Label2 = New DataDynamics.ActiveReports.Label With {.Name = "Label2", .Text = "畑-畝-区画 品名", .Left = 0.0!, .Top = 0.3!}
        Me.Label3 = New DataDynamics.ActiveReports.Label With {.Name = "Label3", .Text = "開始日", .Left = 2.0!, .Top = 0.3!}
        Me.Label4 = New DataDynamics.ActiveReports.Label With {.Name = "Label4", .Text = "終了日", .Left = 2.8!, .Top = 0.3!}
        Me.Label5 = New DataDynamics.ActiveReports.Label With {.Name = "Label5", .Text = "", .Left = 3.6!, .Top = 0.3!}
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label1, Me.Label_test, Me.txtDate, Me.Label2, Me.Label3, Me.Label4, Me.Label5})
        Me.TextBox1 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextBox1", .DataField = "HINMEI", .Left = 0.0!}
        Me.TextBox2 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextBox2", .DataField = "SDATE", .Left = 2.0!}
        Me.TextBox3 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextBox3", .DataField = "EDATE", .Left = 2.8!}
        Me.TextBox4 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextBox4", .DataField = "KOUMOKU", .Left = 3.6!}
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.TextBox1, Me.TextBox2, Me.TextBox3, Me.TextBox4})
        Me.PageCount = New DataDynamics.ActiveReports.TextBox With {.Name = "PageCount", .Left = 3.0!}
        Me.PageFooter.Controls.Add(Me.PageCount)
        Me.Sections.AddRange(New DataDynamics.ActiveReports.Section() {Me.PageHeader, Me.Detail, Me.PageFooter})
    End Sub
End Class
