Partial Public Class Report2_Nittei
    Inherits DataDynamics.ActiveReports.ActiveReport3

    Friend WithEvents ReportHeader1 As DataDynamics.ActiveReports.ReportHeader
    Friend WithEvents ReportFooter1 As DataDynamics.ActiveReports.ReportFooter
    Friend WithEvents Line2 As DataDynamics.ActiveReports.Line
    Friend WithEvents Label1 As DataDynamics.ActiveReports.Label
    Friend WithEvents Label2 As DataDynamics.ActiveReports.Label
    Friend WithEvents Shape1 As DataDynamics.ActiveReports.Shape
    Friend WithEvents Shape2 As DataDynamics.ActiveReports.Shape
    Friend WithEvents Label12 As DataDynamics.ActiveReports.Label
    Friend WithEvents Shape3 As DataDynamics.ActiveReports.Shape
    Friend WithEvents Line1 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line3 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line4 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line5 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line7 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line8 As DataDynamics.ActiveReports.Line
    Friend WithEvents TextBox1 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextBox2 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents Line10 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line11 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line12 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line13 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line14 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line21 As DataDynamics.ActiveReports.Line
    Friend WithEvents PageCount As DataDynamics.ActiveReports.TextBox
    Friend WithEvents Label24 As DataDynamics.ActiveReports.Label
    Friend WithEvents txtDate As DataDynamics.ActiveReports.TextBox
    Friend WithEvents Label3 As DataDynamics.ActiveReports.Label
    Friend WithEvents Line9 As DataDynamics.ActiveReports.Line
    Friend WithEvents TextBox3 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents Line15 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line16 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line17 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line18 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line19 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line20 As DataDynamics.ActiveReports.Line
    Friend WithEvents TextH1 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextH2 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextH3 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextH4 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextH5 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextH6 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextH7 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextH8 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextH9 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextH10 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextH11 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextH12 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents TextH13 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents Label4 As DataDynamics.ActiveReports.Label
    Friend WithEvents TextKijyun As DataDynamics.ActiveReports.TextBox
    Friend WithEvents Line22 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line23 As DataDynamics.ActiveReports.Line
    Friend WithEvents txt01 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents Line24 As DataDynamics.ActiveReports.Line
    Friend WithEvents txt04 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt02 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt03 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt05 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt07 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt08 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt09 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt10 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt11 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt12 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt13 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt14 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt15 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt16 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt17 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt18 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt19 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt20 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt21 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt22 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt23 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt24 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt25 As DataDynamics.ActiveReports.TextBox
    Friend WithEvents txt26 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Builds the sections and the controls that the code touches or that show a field: the
    ''' headings and dates in the page header, a line per section in the detail, the page count in
    ''' the footer. Positions are in inches.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.ReportHeader1 = New DataDynamics.ActiveReports.ReportHeader With {.Name = "ReportHeader1"}
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader With {.Name = "PageHeader"}
        Me.Detail = New DataDynamics.ActiveReports.Detail With {.Name = "Detail"}
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter With {.Name = "PageFooter"}
        Me.ReportFooter1 = New DataDynamics.ActiveReports.ReportFooter With {.Name = "ReportFooter1"}
        Me.Label1 = New DataDynamics.ActiveReports.Label With {.Name = "Label1", .Text = "日程表", .Left = 0.0!, .Top = 0.0!}
        Me.Label_test = New DataDynamics.ActiveReports.Label With {.Name = "Label_test", .Text = "試用版", .Left = 2.0!, .Top = 0.0!, .Visible = False}
        Me.Label4 = New DataDynamics.ActiveReports.Label With {.Name = "Label4", .Text = "基準日", .Left = 4.0!, .Top = 0.0!}
        Me.TextKijyun = New DataDynamics.ActiveReports.TextBox With {.Name = "TextKijyun", .Left = 4.6!, .Top = 0.0!}
        Me.txtDate = New DataDynamics.ActiveReports.TextBox With {.Name = "txtDate", .Left = 9.0!, .Top = 0.0!}
        Me.Label2 = New DataDynamics.ActiveReports.Label With {.Name = "Label2", .Text = "畑-畝-区画 品名", .Left = 0.0!, .Top = 0.3!}
        Me.Label3 = New DataDynamics.ActiveReports.Label With {.Name = "Label3", .Text = "開始日", .Left = 1.6!, .Top = 0.3!}
        Me.Label12 = New DataDynamics.ActiveReports.Label With {.Name = "Label12", .Text = "終了日", .Left = 2.3!, .Top = 0.3!}
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label1, Me.Label_test, Me.Label4, Me.TextKijyun, Me.txtDate, Me.Label2, Me.Label3, Me.Label12})
        Me.TextH1 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH1", .DataField = "YM1", .Left = 3.0!, .Top = 0.3!}
        Me.TextH2 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH2", .DataField = "YM2", .Left = 3.6!, .Top = 0.3!}
        Me.TextH3 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH3", .DataField = "YM3", .Left = 4.2!, .Top = 0.3!}
        Me.TextH4 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH4", .DataField = "YM4", .Left = 4.8!, .Top = 0.3!}
        Me.TextH5 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH5", .DataField = "YM5", .Left = 5.4!, .Top = 0.3!}
        Me.TextH6 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH6", .DataField = "YM6", .Left = 6.0!, .Top = 0.3!}
        Me.TextH7 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH7", .DataField = "YM7", .Left = 6.6!, .Top = 0.3!}
        Me.TextH8 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH8", .DataField = "YM8", .Left = 7.2!, .Top = 0.3!}
        Me.TextH9 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH9", .DataField = "YM9", .Left = 7.8!, .Top = 0.3!}
        Me.TextH10 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH10", .DataField = "YM10", .Left = 8.4!, .Top = 0.3!}
        Me.TextH11 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH11", .DataField = "YM11", .Left = 9.0!, .Top = 0.3!}
        Me.TextH12 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH12", .DataField = "YM12", .Left = 9.6!, .Top = 0.3!}
        Me.TextH13 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextH13", .DataField = "YM13", .Left = 10.2!, .Top = 0.3!}
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.TextH1, Me.TextH2, Me.TextH3, Me.TextH4, Me.TextH5, Me.TextH6, Me.TextH7, Me.TextH8, Me.TextH9, Me.TextH10, Me.TextH11, Me.TextH12, Me.TextH13})
        Me.TextBox1 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextBox1", .DataField = "HINMEI", .Left = 0.0!}
        Me.TextBox2 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextBox2", .DataField = "SDATE", .Left = 1.6!}
        Me.TextBox3 = New DataDynamics.ActiveReports.TextBox With {.Name = "TextBox3", .DataField = "EDATE", .Left = 2.3!}
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.TextBox1, Me.TextBox2, Me.TextBox3})
        Me.txt01 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt01", .DataField = "N01", .Left = 3.0!}
        Me.txt02 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt02", .DataField = "N02", .Left = 3.2!}
        Me.txt03 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt03", .DataField = "N03", .Left = 3.4!}
        Me.txt04 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt04", .DataField = "N04", .Left = 3.6!}
        Me.txt05 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt05", .DataField = "N05", .Left = 3.8!}
        Me.txt06 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt06", .DataField = "N06", .Left = 4.0!}
        Me.txt07 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt07", .DataField = "N07", .Left = 4.2!}
        Me.txt08 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt08", .DataField = "N08", .Left = 4.4!}
        Me.txt09 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt09", .DataField = "N09", .Left = 4.6!}
        Me.txt10 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt10", .DataField = "N10", .Left = 4.8!}
        Me.txt11 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt11", .DataField = "N11", .Left = 5.0!}
        Me.txt12 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt12", .DataField = "N12", .Left = 5.2!}
        Me.txt13 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt13", .DataField = "N13", .Left = 5.4!}
        Me.txt14 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt14", .DataField = "N14", .Left = 5.6!}
        Me.txt15 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt15", .DataField = "N15", .Left = 5.8!}
        Me.txt16 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt16", .DataField = "N16", .Left = 6.0!}
        Me.txt17 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt17", .DataField = "N17", .Left = 6.2!}
        Me.txt18 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt18", .DataField = "N18", .Left = 6.4!}
        Me.txt19 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt19", .DataField = "N19", .Left = 6.6!}
        Me.txt20 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt20", .DataField = "N20", .Left = 6.8!}
        Me.txt21 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt21", .DataField = "N21", .Left = 7.0!}
        Me.txt22 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt22", .DataField = "N22", .Left = 7.2!}
        Me.txt23 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt23", .DataField = "N23", .Left = 7.4!}
        Me.txt24 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt24", .DataField = "N24", .Left = 7.6!}
        Me.txt25 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt25", .DataField = "N25", .Left = 7.8!}
        Me.txt26 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt26", .DataField = "N26", .Left = 8.0!}
        Me.txt27 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt27", .DataField = "N27", .Left = 8.2!}
        Me.txt28 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt28", .DataField = "N28", .Left = 8.4!}
        Me.txt29 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt29", .DataField = "N29", .Left = 8.6!}
        Me.txt30 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt30", .DataField = "N30", .Left = 8.8!}
        Me.txt31 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt31", .DataField = "N31", .Left = 9.0!}
        Me.txt32 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt32", .DataField = "N32", .Left = 9.2!}
        Me.txt33 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt33", .DataField = "N33", .Left = 9.4!}
        Me.txt34 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt34", .DataField = "N34", .Left = 9.6!}
        Me.txt35 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt35", .DataField = "N35", .Left = 9.8!}
        Me.txt36 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt36", .DataField = "N36", .Left = 10.0!}
        Me.txt37 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt37", .DataField = "N37", .Left = 10.2!}
        Me.txt38 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt38", .DataField = "N38", .Left = 10.4!}
        Me.txt39 = New DataDynamics.ActiveReports.TextBox With {.Name = "txt39", .DataField = "N39", .Left = 10.6!}
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txt01, Me.txt02, Me.txt03, Me.txt04, Me.txt05, Me.txt06, Me.txt07, Me.txt08, Me.txt09, Me.txt10, Me.txt11, Me.txt12, Me.txt13, Me.txt14, Me.txt15, Me.txt16, Me.txt17, Me.txt18, Me.txt19, Me.txt20, Me.txt21, Me.txt22, Me.txt23, Me.txt24, Me.txt25, Me.txt26, Me.txt27, Me.txt28, Me.txt29, Me.txt30, Me.txt31, Me.txt32, Me.txt33, Me.txt34, Me.txt35, Me.txt36, Me.txt37, Me.txt38, Me.txt39})
        Me.PageCount = New DataDynamics.ActiveReports.TextBox With {.Name = "PageCount", .Left = 5.0!}
        Me.PageFooter.Controls.Add(Me.PageCount)
        Me.Sections.AddRange(New DataDynamics.ActiveReports.Section() {Me.ReportHeader1, Me.PageHeader, Me.Detail, Me.PageFooter, Me.ReportFooter1})
    End Sub
End Class
