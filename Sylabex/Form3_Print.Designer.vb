<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3_Print
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3_Print))
        Me.Cmd_Can = New System.Windows.Forms.Button
        Me.Cmd_PV = New System.Windows.Forms.Button
        Me.Cmd_PRT = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Tab1 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Opt3_4 = New System.Windows.Forms.RadioButton
        Me.Opt3_3 = New System.Windows.Forms.RadioButton
        Me.Opt3_2 = New System.Windows.Forms.RadioButton
        Me.Opt3_1 = New System.Windows.Forms.RadioButton
        Me.Opt3_0 = New System.Windows.Forms.RadioButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Cbo_FontNum1 = New System.Windows.Forms.ComboBox
        Me.VSc_G_updown1 = New System.Windows.Forms.VScrollBar
        Me.Label10 = New System.Windows.Forms.Label
        Me.Txt_Gyokan1 = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Cbo_FontNum = New System.Windows.Forms.ComboBox
        Me.VSc_G_updown = New System.Windows.Forms.VScrollBar
        Me.Label3 = New System.Windows.Forms.Label
        Me.Txt_Gyokan = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.VSc_R_updown = New System.Windows.Forms.VScrollBar
        Me.Txt_Bairitu = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Opt2_1 = New System.Windows.Forms.RadioButton
        Me.Opt2_0 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Opt1_3 = New System.Windows.Forms.RadioButton
        Me.Opt1_2 = New System.Windows.Forms.RadioButton
        Me.Opt1_1 = New System.Windows.Forms.RadioButton
        Me.Opt1_0 = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Txt_KikanY = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Cbo_Gon = New System.Windows.Forms.ComboBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.GrpHyo = New System.Windows.Forms.GroupBox
        Me.Opt_Zu4 = New System.Windows.Forms.RadioButton
        Me.Opt_Zu3 = New System.Windows.Forms.RadioButton
        Me.Opt_Zu2 = New System.Windows.Forms.RadioButton
        Me.Opt_Zu1 = New System.Windows.Forms.RadioButton
        Me.Opt_Zu0 = New System.Windows.Forms.RadioButton
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl
        Me.Cmd_Pg_big = New System.Windows.Forms.Button
        Me.Cmd_Pg_dw = New System.Windows.Forms.Button
        Me.Cmd_Pg_up = New System.Windows.Forms.Button
        Me.Cmd_Pg_sml = New System.Windows.Forms.Button
        Me.Pic1 = New System.Windows.Forms.Panel
        Me.Viewer1 = New DataDynamics.ActiveReports.Viewer.Viewer
        Me.txt_Pg_disp = New System.Windows.Forms.TextBox
        Me.cbo_Pg_big = New System.Windows.Forms.ComboBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1.SuspendLayout()
        Me.Tab1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GrpHyo.SuspendLayout()
        Me.Pic1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cmd_Can
        '
        Me.Cmd_Can.Image = CType(resources.GetObject("Cmd_Can.Image"), System.Drawing.Image)
        Me.Cmd_Can.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Cmd_Can.Location = New System.Drawing.Point(900, 3)
        Me.Cmd_Can.Name = "Cmd_Can"
        Me.Cmd_Can.Size = New System.Drawing.Size(69, 40)
        Me.Cmd_Can.TabIndex = 0
        Me.Cmd_Can.Text = "更新・戻る"
        Me.Cmd_Can.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_Can.UseVisualStyleBackColor = True
        '
        'Cmd_PV
        '
        Me.Cmd_PV.Image = CType(resources.GetObject("Cmd_PV.Image"), System.Drawing.Image)
        Me.Cmd_PV.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Cmd_PV.Location = New System.Drawing.Point(736, 3)
        Me.Cmd_PV.Name = "Cmd_PV"
        Me.Cmd_PV.Size = New System.Drawing.Size(56, 40)
        Me.Cmd_PV.TabIndex = 1
        Me.Cmd_PV.Text = "ﾌﾟﾚﾋﾞｭｰ"
        Me.Cmd_PV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_PV.UseVisualStyleBackColor = True
        '
        'Cmd_PRT
        '
        Me.Cmd_PRT.Image = CType(resources.GetObject("Cmd_PRT.Image"), System.Drawing.Image)
        Me.Cmd_PRT.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Cmd_PRT.Location = New System.Drawing.Point(798, 3)
        Me.Cmd_PRT.Name = "Cmd_PRT"
        Me.Cmd_PRT.Size = New System.Drawing.Size(56, 40)
        Me.Cmd_PRT.TabIndex = 2
        Me.Cmd_PRT.Text = "印刷"
        Me.Cmd_PRT.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_PRT.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab1)
        Me.TabControl1.Location = New System.Drawing.Point(736, 51)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(289, 607)
        Me.TabControl1.TabIndex = 2
        '
        'Tab1
        '
        Me.Tab1.Controls.Add(Me.GroupBox4)
        Me.Tab1.Controls.Add(Me.GroupBox6)
        Me.Tab1.Controls.Add(Me.GroupBox5)
        Me.Tab1.Controls.Add(Me.Label2)
        Me.Tab1.Controls.Add(Me.VSc_R_updown)
        Me.Tab1.Controls.Add(Me.Txt_Bairitu)
        Me.Tab1.Controls.Add(Me.GroupBox2)
        Me.Tab1.Controls.Add(Me.GroupBox1)
        Me.Tab1.Controls.Add(Me.GroupBox3)
        Me.Tab1.Controls.Add(Me.GrpHyo)
        Me.Tab1.Location = New System.Drawing.Point(4, 22)
        Me.Tab1.Name = "Tab1"
        Me.Tab1.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab1.Size = New System.Drawing.Size(281, 581)
        Me.Tab1.TabIndex = 0
        Me.Tab1.Text = "印刷設定"
        Me.Tab1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Txt_KikanY)
        Me.GroupBox4.Controls.Add(Me.Opt3_4)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.Opt3_3)
        Me.GroupBox4.Controls.Add(Me.Opt3_2)
        Me.GroupBox4.Controls.Add(Me.Opt3_1)
        Me.GroupBox4.Controls.Add(Me.Opt3_0)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 450)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(268, 100)
        Me.GroupBox4.TabIndex = 139
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "栽培履歴表"
        '
        'Opt3_4
        '
        Me.Opt3_4.AutoSize = True
        Me.Opt3_4.Location = New System.Drawing.Point(194, 39)
        Me.Opt3_4.Name = "Opt3_4"
        Me.Opt3_4.Size = New System.Drawing.Size(64, 16)
        Me.Opt3_4.TabIndex = 4
        Me.Opt3_4.Text = "一口メモ"
        Me.Opt3_4.UseVisualStyleBackColor = True
        '
        'Opt3_3
        '
        Me.Opt3_3.AutoSize = True
        Me.Opt3_3.Location = New System.Drawing.Point(84, 39)
        Me.Opt3_3.Name = "Opt3_3"
        Me.Opt3_3.Size = New System.Drawing.Size(100, 16)
        Me.Opt3_3.TabIndex = 3
        Me.Opt3_3.Text = "メモ+施肥+農薬"
        Me.Opt3_3.UseVisualStyleBackColor = True
        '
        'Opt3_2
        '
        Me.Opt3_2.AutoSize = True
        Me.Opt3_2.Location = New System.Drawing.Point(84, 19)
        Me.Opt3_2.Name = "Opt3_2"
        Me.Opt3_2.Size = New System.Drawing.Size(47, 16)
        Me.Opt3_2.TabIndex = 2
        Me.Opt3_2.Text = "農薬"
        Me.Opt3_2.UseVisualStyleBackColor = True
        '
        'Opt3_1
        '
        Me.Opt3_1.AutoSize = True
        Me.Opt3_1.Location = New System.Drawing.Point(16, 39)
        Me.Opt3_1.Name = "Opt3_1"
        Me.Opt3_1.Size = New System.Drawing.Size(47, 16)
        Me.Opt3_1.TabIndex = 1
        Me.Opt3_1.Text = "施肥"
        Me.Opt3_1.UseVisualStyleBackColor = True
        '
        'Opt3_0
        '
        Me.Opt3_0.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.Opt3_0.AutoSize = True
        Me.Opt3_0.Checked = True
        Me.Opt3_0.Location = New System.Drawing.Point(16, 19)
        Me.Opt3_0.Name = "Opt3_0"
        Me.Opt3_0.Size = New System.Drawing.Size(40, 16)
        Me.Opt3_0.TabIndex = 0
        Me.Opt3_0.TabStop = True
        Me.Opt3_0.Text = "メモ"
        Me.Opt3_0.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.Cbo_FontNum1)
        Me.GroupBox6.Controls.Add(Me.VSc_G_updown1)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Controls.Add(Me.Txt_Gyokan1)
        Me.GroupBox6.Location = New System.Drawing.Point(5, 363)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(268, 81)
        Me.GroupBox6.TabIndex = 143
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "表示フォント"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label6.Location = New System.Drawing.Point(9, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 12)
        Me.Label6.TabIndex = 123
        Me.Label6.Text = "フォントサイズ"
        '
        'Cbo_FontNum1
        '
        Me.Cbo_FontNum1.FormattingEnabled = True
        Me.Cbo_FontNum1.Location = New System.Drawing.Point(83, 15)
        Me.Cbo_FontNum1.Name = "Cbo_FontNum1"
        Me.Cbo_FontNum1.Size = New System.Drawing.Size(48, 20)
        Me.Cbo_FontNum1.TabIndex = 3
        '
        'VSc_G_updown1
        '
        Me.VSc_G_updown1.LargeChange = 1
        Me.VSc_G_updown1.Location = New System.Drawing.Point(130, 43)
        Me.VSc_G_updown1.Maximum = 10
        Me.VSc_G_updown1.Name = "VSc_G_updown1"
        Me.VSc_G_updown1.Size = New System.Drawing.Size(17, 31)
        Me.VSc_G_updown1.TabIndex = 125
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label10.Location = New System.Drawing.Point(9, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 12)
        Me.Label10.TabIndex = 123
        Me.Label10.Text = "行間隔(0-10)"
        '
        'Txt_Gyokan1
        '
        Me.Txt_Gyokan1.AcceptsTab = True
        Me.Txt_Gyokan1.Location = New System.Drawing.Point(83, 50)
        Me.Txt_Gyokan1.Name = "Txt_Gyokan1"
        Me.Txt_Gyokan1.Size = New System.Drawing.Size(44, 19)
        Me.Txt_Gyokan1.TabIndex = 4
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.Cbo_FontNum)
        Me.GroupBox5.Controls.Add(Me.VSc_G_updown)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.Txt_Gyokan)
        Me.GroupBox5.Location = New System.Drawing.Point(5, 279)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(268, 78)
        Me.GroupBox5.TabIndex = 142
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "印刷フォント"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label13.Location = New System.Drawing.Point(10, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(67, 12)
        Me.Label13.TabIndex = 123
        Me.Label13.Text = "フォントサイズ"
        '
        'Cbo_FontNum
        '
        Me.Cbo_FontNum.FormattingEnabled = True
        Me.Cbo_FontNum.Location = New System.Drawing.Point(83, 18)
        Me.Cbo_FontNum.Name = "Cbo_FontNum"
        Me.Cbo_FontNum.Size = New System.Drawing.Size(48, 20)
        Me.Cbo_FontNum.TabIndex = 1
        '
        'VSc_G_updown
        '
        Me.VSc_G_updown.LargeChange = 1
        Me.VSc_G_updown.Location = New System.Drawing.Point(130, 42)
        Me.VSc_G_updown.Maximum = 10
        Me.VSc_G_updown.Name = "VSc_G_updown"
        Me.VSc_G_updown.Size = New System.Drawing.Size(17, 31)
        Me.VSc_G_updown.TabIndex = 125
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label3.Location = New System.Drawing.Point(9, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 12)
        Me.Label3.TabIndex = 123
        Me.Label3.Text = "行間隔(0-10)"
        '
        'Txt_Gyokan
        '
        Me.Txt_Gyokan.AcceptsTab = True
        Me.Txt_Gyokan.Location = New System.Drawing.Point(83, 48)
        Me.Txt_Gyokan.Name = "Txt_Gyokan"
        Me.Txt_Gyokan.Size = New System.Drawing.Size(44, 19)
        Me.Txt_Gyokan.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label2.Location = New System.Drawing.Point(189, 193)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 12)
        Me.Label2.TabIndex = 141
        Me.Label2.Text = "倍率(10～200%)"
        '
        'VSc_R_updown
        '
        Me.VSc_R_updown.LargeChange = 1
        Me.VSc_R_updown.Location = New System.Drawing.Point(239, 217)
        Me.VSc_R_updown.Maximum = 190
        Me.VSc_R_updown.Name = "VSc_R_updown"
        Me.VSc_R_updown.Size = New System.Drawing.Size(17, 31)
        Me.VSc_R_updown.TabIndex = 140
        '
        'Txt_Bairitu
        '
        Me.Txt_Bairitu.AcceptsTab = True
        Me.Txt_Bairitu.Location = New System.Drawing.Point(196, 221)
        Me.Txt_Bairitu.Name = "Txt_Bairitu"
        Me.Txt_Bairitu.Size = New System.Drawing.Size(40, 19)
        Me.Txt_Bairitu.TabIndex = 139
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Opt2_1)
        Me.GroupBox2.Controls.Add(Me.Opt2_0)
        Me.GroupBox2.Location = New System.Drawing.Point(118, 193)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(69, 69)
        Me.GroupBox2.TabIndex = 138
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "印刷向き"
        '
        'Opt2_1
        '
        Me.Opt2_1.AutoSize = True
        Me.Opt2_1.Location = New System.Drawing.Point(16, 39)
        Me.Opt2_1.Name = "Opt2_1"
        Me.Opt2_1.Size = New System.Drawing.Size(35, 16)
        Me.Opt2_1.TabIndex = 1
        Me.Opt2_1.Text = "横"
        Me.Opt2_1.UseVisualStyleBackColor = True
        '
        'Opt2_0
        '
        Me.Opt2_0.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.Opt2_0.AutoSize = True
        Me.Opt2_0.Checked = True
        Me.Opt2_0.Location = New System.Drawing.Point(16, 19)
        Me.Opt2_0.Name = "Opt2_0"
        Me.Opt2_0.Size = New System.Drawing.Size(35, 16)
        Me.Opt2_0.TabIndex = 0
        Me.Opt2_0.TabStop = True
        Me.Opt2_0.Text = "縦"
        Me.Opt2_0.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Opt1_3)
        Me.GroupBox1.Controls.Add(Me.Opt1_2)
        Me.GroupBox1.Controls.Add(Me.Opt1_1)
        Me.GroupBox1.Controls.Add(Me.Opt1_0)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 193)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(100, 69)
        Me.GroupBox1.TabIndex = 137
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "印刷サイズ"
        '
        'Opt1_3
        '
        Me.Opt1_3.AutoSize = True
        Me.Opt1_3.Location = New System.Drawing.Point(54, 39)
        Me.Opt1_3.Name = "Opt1_3"
        Me.Opt1_3.Size = New System.Drawing.Size(37, 16)
        Me.Opt1_3.TabIndex = 3
        Me.Opt1_3.Text = "A3"
        Me.Opt1_3.UseVisualStyleBackColor = True
        '
        'Opt1_2
        '
        Me.Opt1_2.AutoSize = True
        Me.Opt1_2.Location = New System.Drawing.Point(11, 39)
        Me.Opt1_2.Name = "Opt1_2"
        Me.Opt1_2.Size = New System.Drawing.Size(37, 16)
        Me.Opt1_2.TabIndex = 2
        Me.Opt1_2.Text = "B4"
        Me.Opt1_2.UseVisualStyleBackColor = True
        '
        'Opt1_1
        '
        Me.Opt1_1.AutoSize = True
        Me.Opt1_1.Checked = True
        Me.Opt1_1.Location = New System.Drawing.Point(54, 19)
        Me.Opt1_1.Name = "Opt1_1"
        Me.Opt1_1.Size = New System.Drawing.Size(37, 16)
        Me.Opt1_1.TabIndex = 1
        Me.Opt1_1.TabStop = True
        Me.Opt1_1.Text = "A4"
        Me.Opt1_1.UseVisualStyleBackColor = True
        '
        'Opt1_0
        '
        Me.Opt1_0.AutoSize = True
        Me.Opt1_0.Location = New System.Drawing.Point(11, 19)
        Me.Opt1_0.Name = "Opt1_0"
        Me.Opt1_0.Size = New System.Drawing.Size(37, 16)
        Me.Opt1_0.TabIndex = 0
        Me.Opt1_0.Text = "B5"
        Me.Opt1_0.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Cbo_Gon)
        Me.GroupBox3.Controls.Add(Me.Label42)
        Me.GroupBox3.Location = New System.Drawing.Point(2, 127)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(273, 58)
        Me.GroupBox3.TabIndex = 33
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "選択条件"
        '
        'Txt_KikanY
        '
        Me.Txt_KikanY.AcceptsTab = True
        Me.Txt_KikanY.Location = New System.Drawing.Point(117, 66)
        Me.Txt_KikanY.Name = "Txt_KikanY"
        Me.Txt_KikanY.Size = New System.Drawing.Size(40, 19)
        Me.Txt_KikanY.TabIndex = 140
        Me.Txt_KikanY.Text = "5"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label1.Location = New System.Drawing.Point(14, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 12)
        Me.Label1.TabIndex = 119
        Me.Label1.Text = "栽培履歴期間(年)"
        '
        'Cbo_Gon
        '
        Me.Cbo_Gon.FormattingEnabled = True
        Me.Cbo_Gon.Location = New System.Drawing.Point(49, 23)
        Me.Cbo_Gon.Name = "Cbo_Gon"
        Me.Cbo_Gon.Size = New System.Drawing.Size(214, 20)
        Me.Cbo_Gon.TabIndex = 0
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label42.Location = New System.Drawing.Point(14, 26)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(29, 12)
        Me.Label42.TabIndex = 118
        Me.Label42.Text = "畑名"
        '
        'GrpHyo
        '
        Me.GrpHyo.Controls.Add(Me.Opt_Zu4)
        Me.GrpHyo.Controls.Add(Me.Opt_Zu3)
        Me.GrpHyo.Controls.Add(Me.Opt_Zu2)
        Me.GrpHyo.Controls.Add(Me.Opt_Zu1)
        Me.GrpHyo.Controls.Add(Me.Opt_Zu0)
        Me.GrpHyo.Location = New System.Drawing.Point(3, 7)
        Me.GrpHyo.Name = "GrpHyo"
        Me.GrpHyo.Size = New System.Drawing.Size(273, 114)
        Me.GrpHyo.TabIndex = 0
        Me.GrpHyo.TabStop = False
        Me.GrpHyo.Text = "図表の種類"
        '
        'Opt_Zu4
        '
        Me.Opt_Zu4.AutoSize = True
        Me.Opt_Zu4.Location = New System.Drawing.Point(157, 52)
        Me.Opt_Zu4.Name = "Opt_Zu4"
        Me.Opt_Zu4.Size = New System.Drawing.Size(83, 16)
        Me.Opt_Zu4.TabIndex = 7
        Me.Opt_Zu4.Text = "栽培履歴表"
        Me.Opt_Zu4.UseVisualStyleBackColor = True
        '
        'Opt_Zu3
        '
        Me.Opt_Zu3.AutoSize = True
        Me.Opt_Zu3.Location = New System.Drawing.Point(157, 30)
        Me.Opt_Zu3.Name = "Opt_Zu3"
        Me.Opt_Zu3.Size = New System.Drawing.Size(59, 16)
        Me.Opt_Zu3.TabIndex = 6
        Me.Opt_Zu3.Text = "日程表"
        Me.Opt_Zu3.UseVisualStyleBackColor = True
        '
        'Opt_Zu2
        '
        Me.Opt_Zu2.AutoSize = True
        Me.Opt_Zu2.Location = New System.Drawing.Point(15, 74)
        Me.Opt_Zu2.Name = "Opt_Zu2"
        Me.Opt_Zu2.Size = New System.Drawing.Size(59, 16)
        Me.Opt_Zu2.TabIndex = 5
        Me.Opt_Zu2.Text = "菜園表"
        Me.Opt_Zu2.UseVisualStyleBackColor = True
        '
        'Opt_Zu1
        '
        Me.Opt_Zu1.AutoSize = True
        Me.Opt_Zu1.Location = New System.Drawing.Point(15, 52)
        Me.Opt_Zu1.Name = "Opt_Zu1"
        Me.Opt_Zu1.Size = New System.Drawing.Size(59, 16)
        Me.Opt_Zu1.TabIndex = 1
        Me.Opt_Zu1.Text = "菜園図"
        Me.Opt_Zu1.UseVisualStyleBackColor = True
        '
        'Opt_Zu0
        '
        Me.Opt_Zu0.AutoSize = True
        Me.Opt_Zu0.Checked = True
        Me.Opt_Zu0.Location = New System.Drawing.Point(15, 30)
        Me.Opt_Zu0.Name = "Opt_Zu0"
        Me.Opt_Zu0.Size = New System.Drawing.Size(107, 16)
        Me.Opt_Zu0.TabIndex = 0
        Me.Opt_Zu0.TabStop = True
        Me.Opt_Zu0.Text = "菜園図＋菜園表"
        Me.Opt_Zu0.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintPreviewControl1
        '
        Me.PrintPreviewControl1.Location = New System.Drawing.Point(2, 51)
        Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
        Me.PrintPreviewControl1.Size = New System.Drawing.Size(369, 347)
        Me.PrintPreviewControl1.TabIndex = 3
        Me.PrintPreviewControl1.Visible = False
        '
        'Cmd_Pg_big
        '
        Me.Cmd_Pg_big.Image = CType(resources.GetObject("Cmd_Pg_big.Image"), System.Drawing.Image)
        Me.Cmd_Pg_big.Location = New System.Drawing.Point(253, 12)
        Me.Cmd_Pg_big.Name = "Cmd_Pg_big"
        Me.Cmd_Pg_big.Size = New System.Drawing.Size(22, 26)
        Me.Cmd_Pg_big.TabIndex = 4
        Me.Cmd_Pg_big.UseVisualStyleBackColor = True
        Me.Cmd_Pg_big.Visible = False
        '
        'Cmd_Pg_dw
        '
        Me.Cmd_Pg_dw.Image = CType(resources.GetObject("Cmd_Pg_dw.Image"), System.Drawing.Image)
        Me.Cmd_Pg_dw.Location = New System.Drawing.Point(363, 12)
        Me.Cmd_Pg_dw.Name = "Cmd_Pg_dw"
        Me.Cmd_Pg_dw.Size = New System.Drawing.Size(22, 26)
        Me.Cmd_Pg_dw.TabIndex = 5
        Me.Cmd_Pg_dw.UseVisualStyleBackColor = True
        Me.Cmd_Pg_dw.Visible = False
        '
        'Cmd_Pg_up
        '
        Me.Cmd_Pg_up.Image = CType(resources.GetObject("Cmd_Pg_up.Image"), System.Drawing.Image)
        Me.Cmd_Pg_up.Location = New System.Drawing.Point(391, 12)
        Me.Cmd_Pg_up.Name = "Cmd_Pg_up"
        Me.Cmd_Pg_up.Size = New System.Drawing.Size(22, 26)
        Me.Cmd_Pg_up.TabIndex = 6
        Me.Cmd_Pg_up.UseVisualStyleBackColor = True
        Me.Cmd_Pg_up.Visible = False
        '
        'Cmd_Pg_sml
        '
        Me.Cmd_Pg_sml.Image = CType(resources.GetObject("Cmd_Pg_sml.Image"), System.Drawing.Image)
        Me.Cmd_Pg_sml.Location = New System.Drawing.Point(223, 12)
        Me.Cmd_Pg_sml.Name = "Cmd_Pg_sml"
        Me.Cmd_Pg_sml.Size = New System.Drawing.Size(22, 26)
        Me.Cmd_Pg_sml.TabIndex = 7
        Me.Cmd_Pg_sml.UseVisualStyleBackColor = True
        Me.Cmd_Pg_sml.Visible = False
        '
        'Pic1
        '
        Me.Pic1.Controls.Add(Me.Viewer1)
        Me.Pic1.Location = New System.Drawing.Point(9, 51)
        Me.Pic1.Name = "Pic1"
        Me.Pic1.Size = New System.Drawing.Size(362, 327)
        Me.Pic1.TabIndex = 123
        Me.Pic1.Visible = False
        '
        'Viewer1
        '
        Me.Viewer1.BackColor = System.Drawing.SystemColors.Control
        Me.Viewer1.Document = New DataDynamics.ActiveReports.Document.Document("ARNet Document")
        Me.Viewer1.Location = New System.Drawing.Point(12, 212)
        Me.Viewer1.Name = "Viewer1"
        Me.Viewer1.ReportViewer.CurrentPage = 0
        Me.Viewer1.ReportViewer.MultiplePageCols = 3
        Me.Viewer1.ReportViewer.MultiplePageRows = 2
        Me.Viewer1.ReportViewer.ViewType = DataDynamics.ActiveReports.Viewer.ViewType.Normal
        Me.Viewer1.Size = New System.Drawing.Size(167, 72)
        Me.Viewer1.TabIndex = 0
        Me.Viewer1.TableOfContents.Text = "Table Of Contents"
        Me.Viewer1.TableOfContents.Width = 200
        Me.Viewer1.TabTitleLength = 35
        Me.Viewer1.Toolbar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Viewer1.Visible = False
        '
        'txt_Pg_disp
        '
        Me.txt_Pg_disp.Location = New System.Drawing.Point(418, 14)
        Me.txt_Pg_disp.Name = "txt_Pg_disp"
        Me.txt_Pg_disp.Size = New System.Drawing.Size(56, 19)
        Me.txt_Pg_disp.TabIndex = 124
        Me.txt_Pg_disp.Visible = False
        '
        'cbo_Pg_big
        '
        Me.cbo_Pg_big.FormattingEnabled = True
        Me.cbo_Pg_big.Location = New System.Drawing.Point(280, 13)
        Me.cbo_Pg_big.Name = "cbo_Pg_big"
        Me.cbo_Pg_big.Size = New System.Drawing.Size(77, 20)
        Me.cbo_Pg_big.TabIndex = 125
        Me.cbo_Pg_big.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Form3_Print
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 661)
        Me.Controls.Add(Me.cbo_Pg_big)
        Me.Controls.Add(Me.txt_Pg_disp)
        Me.Controls.Add(Me.Pic1)
        Me.Controls.Add(Me.Cmd_Pg_sml)
        Me.Controls.Add(Me.Cmd_Pg_up)
        Me.Controls.Add(Me.Cmd_Pg_dw)
        Me.Controls.Add(Me.Cmd_Pg_big)
        Me.Controls.Add(Me.PrintPreviewControl1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Cmd_PRT)
        Me.Controls.Add(Me.Cmd_PV)
        Me.Controls.Add(Me.Cmd_Can)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form3_Print"
        Me.Text = "印刷とﾌﾟﾚﾋﾞｭｰ"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GrpHyo.ResumeLayout(False)
        Me.GrpHyo.PerformLayout()
        Me.Pic1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cmd_Can As System.Windows.Forms.Button
    Friend WithEvents Cmd_PV As System.Windows.Forms.Button
    Friend WithEvents Cmd_PRT As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GrpHyo As System.Windows.Forms.GroupBox
    Friend WithEvents Opt_Zu2 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt_Zu1 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt_Zu0 As System.Windows.Forms.RadioButton
    Friend WithEvents Cbo_Gon As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents Cmd_Pg_big As System.Windows.Forms.Button
    Friend WithEvents Cmd_Pg_dw As System.Windows.Forms.Button
    Friend WithEvents Cmd_Pg_up As System.Windows.Forms.Button
    Friend WithEvents Cmd_Pg_sml As System.Windows.Forms.Button
    Friend WithEvents Pic1 As System.Windows.Forms.Panel
    Friend WithEvents Viewer1 As DataDynamics.ActiveReports.Viewer.Viewer
    Friend WithEvents txt_Pg_disp As System.Windows.Forms.TextBox
    Friend WithEvents cbo_Pg_big As System.Windows.Forms.ComboBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Cbo_FontNum1 As System.Windows.Forms.ComboBox
    Friend WithEvents VSc_G_updown1 As System.Windows.Forms.VScrollBar
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Txt_Gyokan1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Cbo_FontNum As System.Windows.Forms.ComboBox
    Friend WithEvents VSc_G_updown As System.Windows.Forms.VScrollBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Txt_Gyokan As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents VSc_R_updown As System.Windows.Forms.VScrollBar
    Friend WithEvents Txt_Bairitu As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Opt2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt2_0 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Opt1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt1_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt_Zu3 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt_Zu4 As System.Windows.Forms.RadioButton
    Friend WithEvents Txt_KikanY As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Opt3_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt3_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt3_4 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt3_3 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt3_2 As System.Windows.Forms.RadioButton
End Class
