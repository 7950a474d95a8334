' Lets the user choose a layout from the Opt_Zu buttons, one HatTbl entry or all of them, paper
' size, orientation, scale, spacing and fonts, then previews or prints that choice. The Load
' handler fills the controls from the registry under REG_KEY and writes a default for each key
' that is still unset. The preview and print buttons both go through Cmd_Print_Rtn, which first
' runs Put_Reg_Rtn to copy the controls into the shared Sw_ globals and fonts. The NITTEI and
' RIREKI layouts then go to a report shown in Viewer1, and the others go through PrintDocument1,
' whose PrintPage handler draws one page per event. Hat_ix, Hat_Select, Sw_Insatu and MaxPageCount
' are the state that Cmd_Print_Rtn sets up and the page handler advances.
Imports System.Drawing.Printing

Public Class Form3_Print
    ''' <summary>
    ''' Last value of each text box as synced with its scroll bar; the ValueChanged handlers compare
    ''' the box against it to tell a typed edit from a move of the bar.
    ''' </summary>
    Dim oldGyokan As Integer, oldGyokan1 As Integer, oldBairitu As Integer

    Private Sub Form3_Print_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim wLeft As Integer, wTop As Integer

        Try
            Me.Cursor = Cursors.WaitCursor

            ' Val turns a missing or non-numeric setting into 0, which leads to the centring case
            ' below.
            wLeft = Val(GetSetting(REG_KEY, "SpPrint", "Left", "0"))
            wTop = Val(GetSetting(REG_KEY, "SpPrint", "Top", "0"))
            ' And binds tighter than Or, so the form is centred when both are 0 (nothing saved
            ' yet) or when they add up to more than 2000; e.g. Left 1500 and Top 600 give 2100 and
            ' centre the form.
            If wLeft = 0 And wTop = 0 Or (wLeft + wTop) > 2000 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.Left = wLeft
                Me.Top = wTop
            End If
            Me.Width = C_FRM_WIDTH1
            Me.Height = C_FRM_HEIGHT1

            ' Index 0 is the one-sheet entry, 1 to Hat_max are the HatTbl entries in order and
            ' Hat_max + 1 is the separate-pages entry; Cmd_Print_Rtn decodes Hat_Select by exactly
            ' this layout, so the entries must keep this order.
            Cbo_Gon.Items.Clear()
            Cbo_Gon.Items.Add("《全畑を１枚に印刷》")
            For i = 1 To Hat_max
                Cbo_Gon.Items.Add(HatTbl(i).GonMei)
            Next i
            Cbo_Gon.Items.Add("《全畑を別々に印刷》")
            Cbo_Gon.SelectedIndex = 0

            ' Each setting below uses a sentinel default ("0", "9" or 99) to mean the key is
            ' unset; then a default is written back and used, so a stored value equal to the
            ' sentinel is replaced as well.
            Sw_Bairitu = GetSetting(REG_KEY, "SpPrint", "Bairitu", "0")
            If Sw_Bairitu = "0" Then
                SaveSetting(REG_KEY, "SpPrint", "Bairitu", "100")
                Sw_Bairitu = 100
            End If
            Txt_Bairitu.Text = Sw_Bairitu
            ' The scroll bar runs inverted against the box: its Value is 200 minus the scale, so a
            ' scale of 150 puts it at 50; VSc_R_updown_ValueChanged uses the same formula in
            ' reverse.
            VSc_R_updown.Value = 200 - Sw_Bairitu
            oldBairitu = Sw_Bairitu

            Sw_Gyokan1 = GetSetting(REG_KEY, "SpPrint", "Gyokan1", "99")
            If Sw_Gyokan1 = 99 Then
                SaveSetting(REG_KEY, "SpPrint", "Gyokan1", "3")
                Sw_Gyokan1 = 3
            End If
            Txt_Gyokan1.Text = Sw_Gyokan1
            ' The same inversion against 10: a spacing of 3 sets the bar to 7.
            VSc_G_updown1.Value = 10 - Sw_Gyokan1
            oldGyokan1 = Sw_Gyokan1

            Sw_Gyokan2 = GetSetting(REG_KEY, "SpPrint", "Gyokan", "99")
            If Sw_Gyokan2 = 99 Then
                SaveSetting(REG_KEY, "SpPrint", "Gyokan", "3")
                Sw_Gyokan2 = 3
            End If
            Txt_Gyokan.Text = Sw_Gyokan2
            VSc_G_updown.Value = 10 - Sw_Gyokan2
            oldGyokan = Sw_Gyokan2
            ' Sw_Gyokan is set equal to Sw_Gyokan2 here and again in Put_Reg_Rtn.
            Sw_Gyokan = Sw_Gyokan2

            ' An unexpected stored value falls to Case Else and checks Opt_Zu0, while Sw_HyoNo
            ' keeps that value until Put_Reg_Rtn reads the buttons back.
            Sw_HyoNo = CNull(GetSetting(REG_KEY, "SpPrint", "Hyo", "0"), 0)
            Select Case Sw_HyoNo
                Case 0
                    Opt_Zu0.Checked = True
                Case 1
                    Opt_Zu1.Checked = True
                Case 2
                    Opt_Zu2.Checked = True
                Case 3
                    Opt_Zu3.Checked = True
                Case 4
                    Opt_Zu4.Checked = True
                Case Else
                    Opt_Zu0.Checked = True
            End Select
            Sw_KikanY = GetSetting(REG_KEY, "SpPrint", "KikanY", "99")
            If Sw_KikanY = 99 Then
                SaveSetting(REG_KEY, "SpPrint", "KikanY", "5")
                Sw_KikanY = 5
            End If
            Txt_KikanY.Text = Sw_KikanY

            Sw_Hin_Gyo = GetSetting(REG_KEY, "SpMain", "HINGYO", "0")
            If Sw_Hin_Gyo = "0" Then
                SaveSetting(REG_KEY, "SpMain", "HINGYO", "3")
                Sw_Hin_Gyo = 3
            End If
            C_Font_Name = GetSetting(REG_KEY, "SpMain", "FontName", "")
            If C_Font_Name = "" Then
                C_Font_Name = "ＭＳ Ｐゴシック"
                SaveSetting(REG_KEY, "SpMain", "FontName", C_Font_Name)
            End If
            ww_FontNum = GetSetting(REG_KEY, "SpMain", "FontNum", "99")
            If ww_FontNum = 99 Then
                SaveSetting(REG_KEY, "SpMain", "FontNum", "2")
                ww_FontNum = 2
            End If
            ' Entry 0 is a placeholder, so combo index i stands for CC_Font(i) and the saved index
            ' is used directly as SelectedIndex; a stored index above CC_Font_Max throws here, and
            ' the Catch below then skips the rest of the setup.
            Cbo_FontNum.Items.Clear()
            Cbo_FontNum.Items.Add("－")
            For i = 1 To CC_Font_Max
                Cbo_FontNum.Items.Add(CC_Font(i))
            Next i
            Cbo_FontNum.SelectedIndex = ww_FontNum

            ww_FontNum1 = GetSetting(REG_KEY, "SpMain", "FontNum1", "99")
            If ww_FontNum1 = 99 Then
                SaveSetting(REG_KEY, "SpMain", "FontNum1", "2")
                ww_FontNum1 = 2
            End If
            Cbo_FontNum1.Items.Clear()
            Cbo_FontNum1.Items.Add("－")
            For i = 1 To CC_Font_Max
                Cbo_FontNum1.Items.Add(CC_Font(i))
            Next i
            Cbo_FontNum1.SelectedIndex = ww_FontNum1

            ' A stored value outside 0 to 3 checks no paper button; Put_Reg_Rtn then falls back to
            ' 1 through its Case Else.
            Sw_Opt1 = GetSetting(REG_KEY, "SpPrint", "Opt1", "9")
            If Sw_Opt1 = "9" Then
                SaveSetting(REG_KEY, "SpPrint", "Opt1", "1")
                Sw_Opt1 = 1
            End If
            Select Case Sw_Opt1
                Case 0
                    Opt1_0.Checked = True
                Case 1
                    Opt1_1.Checked = True
                Case 2
                    Opt1_2.Checked = True
                Case 3
                    Opt1_3.Checked = True
            End Select
            ' For Opt2 and Opt3 the default equals the sentinel, so the write only creates the
            ' key; a value that no Case names leaves every button of the group unchecked.
            Sw_Opt2 = GetSetting(REG_KEY, "SpPrint", "Opt2", "0")
            If Sw_Opt2 = "0" Then
                SaveSetting(REG_KEY, "SpPrint", "Opt2", "0")
                Sw_Opt2 = 0
            End If
            Select Case Sw_Opt2
                Case 0
                    Opt2_0.Checked = True
                Case 1
                    Opt2_1.Checked = True
            End Select

            Sw_Opt3 = GetSetting(REG_KEY, "SpPrint", "Opt3", "0")
            If Sw_Opt3 = "0" Then
                SaveSetting(REG_KEY, "SpPrint", "Opt3", "0")
                Sw_Opt3 = 0
            End If
            Select Case Sw_Opt3
                Case 0
                    Opt3_0.Checked = True
                Case 1
                    Opt3_1.Checked = True
                Case 2
                    Opt3_2.Checked = True
                Case 3
                    Opt3_3.Checked = True
                Case 4
                    Opt3_4.Checked = True
            End Select

            cbo_Pg_big.Items.Clear()
            cbo_Pg_big.Items.Add("10 %")
            cbo_Pg_big.Items.Add("25 %")
            cbo_Pg_big.Items.Add("50 %")
            cbo_Pg_big.Items.Add("75 %")
            cbo_Pg_big.Items.Add("100 %")
            cbo_Pg_big.Items.Add("200 %")
            cbo_Pg_big.Items.Add("400 %")
            cbo_Pg_big.Items.Add("800 %")
            cbo_Pg_big.Items.Add("ページ幅")
            cbo_Pg_big.Items.Add("ページ全体")
            ' The list was just cleared, so this changes the index from -1 and raises
            ' cbo_Pg_big_SelectedIndexChanged, which sets the preview zoom to 0.5.
            cbo_Pg_big.SelectedIndex = 2
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ErrorMessage(ex), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every control into the shared Sw_ and font globals and saves each to the registry;
    ''' Cmd_Print_Rtn and Cmd_Can_Click call it first, so the drawing and report routines see only
    ''' values that passed the clamps below.
    ''' </summary>
    Private Sub Put_Reg_Rtn()
        ' With nothing selected the fallbacks (2 here, 1 for the other combo) are used for this
        ' run only and are not saved.
        If Cbo_FontNum1.SelectedIndex <> -1 Then
            ww_FontNum1 = Cbo_FontNum1.SelectedIndex
            SaveSetting(REG_KEY, "SpMain", "FontNum1", ww_FontNum1)
        Else
            ww_FontNum1 = 2
        End If

        If Cbo_FontNum.SelectedIndex <> -1 Then
            ww_FontNum = Cbo_FontNum.SelectedIndex
            SaveSetting(REG_KEY, "SpMain", "FontNum", ww_FontNum)
        Else
            ww_FontNum = 1
        End If

        ' fntX uses the print font size; the display size is only stored here. The fonts of the
        ' last call are released first.
        For Each wFont As Font In {fnt, fnt9, fnt11, fnt14, fnt16, fntX}
            If wFont IsNot Nothing Then wFont.Dispose()
        Next
        fnt = New System.Drawing.Font(C_Font_Name, 6)
        fnt9 = New System.Drawing.Font(C_Font_Name, 9)
        fnt11 = New System.Drawing.Font(C_Font_Name, 11)
        fnt14 = New System.Drawing.Font(C_Font_Name, 14)
        fnt16 = New System.Drawing.Font(C_Font_Name, 16)
        fntX = New System.Drawing.Font(C_Font_Name, CC_Font(ww_FontNum))

        ' If no Opt_Zu button is checked the layout is ZULEFT and Sw_HyoNo is left as it was.
        Sw_HyoName = "ZULEFT"
        ' Select Case True runs the first Case whose comparison is True, so the checked option
        ' button picks the branch.
        Select Case True
            Case True = Opt_Zu0.Checked
                Sw_HyoName = "ZU+"
                Sw_HyoNo = 0
                Sw_Hikaku = 0
            Case True = Opt_Zu1.Checked
                Sw_HyoName = "ZULEFT"
                Sw_HyoNo = 1
                Sw_Hikaku = 0
            Case True = Opt_Zu2.Checked
                Sw_HyoName = "HYO"
                Sw_HyoNo = 2
                Sw_Hikaku = 0
            Case True = Opt_Zu3.Checked
                Sw_HyoName = "NITTEI"
                Sw_HyoNo = 3
                Sw_Hikaku = 0
            Case True = Opt_Zu4.Checked
                Sw_HyoName = "RIREKI"
                Sw_HyoNo = 4
                Sw_Hikaku = 0
        End Select
        SaveSetting(REG_KEY, "SpPrint", "Hyo", Sw_HyoNo)
        ' The raw combo index is kept; Cmd_Print_Rtn and the page handler map it to a print mode.
        Hat_Select = Cbo_Gon.SelectedIndex
        Select Case True
            Case True = Opt1_0.Checked
                Sw_Opt1 = 0
            Case True = Opt1_1.Checked
                Sw_Opt1 = 1
            Case True = Opt1_2.Checked
                Sw_Opt1 = 2
            Case True = Opt1_3.Checked
                Sw_Opt1 = 3
            ' With no paper button checked index 1 is used, so Sw_Opt1 leaves this method in 0 to
            ' 3, the range the paper tables in Cmd_Print_Rtn and the zoom table rely on.
            Case Else
                Sw_Opt1 = 1
        End Select
        SaveSetting(REG_KEY, "SpPrint", "Opt1", Sw_Opt1)

        ' Opt2 has no Case Else: with neither button checked Sw_Opt2 keeps its loaded value.
        Select Case True
            Case True = Opt2_0.Checked
                Sw_Opt2 = 0
            Case True = Opt2_1.Checked
                Sw_Opt2 = 1
        End Select
        SaveSetting(REG_KEY, "SpPrint", "Opt2", Sw_Opt2)

        Select Case True
            Case True = Opt3_0.Checked
                Sw_Opt3 = 0
            Case True = Opt3_1.Checked
                Sw_Opt3 = 1
            Case True = Opt3_2.Checked
                Sw_Opt3 = 2
            Case True = Opt3_3.Checked
                Sw_Opt3 = 3
            ' Opt3 falls back to 4, the last button, when none of the first four is checked.
            Case Else
                Sw_Opt3 = 4
        End Select
        SaveSetting(REG_KEY, "SpPrint", "Opt3", Sw_Opt3)

        If Sw_HyoName = "PRICE" Or Sw_HyoName = "SYO45" Or Sw_HyoName = "SYO55" Then
            Sw_Opt1 = 1
            Sw_Opt2 = 0
        End If
        ' Val reads the leading number of the text; the scale is clamped to 10 to 200, e.g. 250 is
        ' saved as 200 and an empty or non-numeric box (Val 0) as 10.
        If Val(Txt_Bairitu.Text) > 200 Then
            Sw_Bairitu = 200
        ElseIf Val(Txt_Bairitu.Text) < 10 Then
            Sw_Bairitu = 10
        Else
            Sw_Bairitu = Txt_Bairitu.Text
        End If
        SaveSetting(REG_KEY, "SpPrint", "Bairitu", Sw_Bairitu)

        ' Both spacing values are clamped to 0 to 10 the same way.
        If Val(Txt_Gyokan.Text) > 10 Then
            Sw_Gyokan2 = 10
        ElseIf Val(Txt_Gyokan.Text) < 0 Then
            Sw_Gyokan2 = 0
        Else
            Sw_Gyokan2 = Txt_Gyokan.Text
        End If
        SaveSetting(REG_KEY, "SpPrint", "Gyokan", Sw_Gyokan2)
        Sw_Gyokan = Sw_Gyokan2

        If Val(Txt_Gyokan1.Text) > 10 Then
            Sw_Gyokan1 = 10
        ElseIf Val(Txt_Gyokan1.Text) < 0 Then
            Sw_Gyokan1 = 0
        Else
            Sw_Gyokan1 = Txt_Gyokan1.Text
        End If
        SaveSetting(REG_KEY, "SpPrint", "Gyokan1", Sw_Gyokan1)

        ' KikanY only has an upper cap of 10; any other text goes through CNull with 0 as its
        ' fallback, and Print_Rireki_Rtn uses the result as a number of years.
        If Val(Txt_KikanY.Text) > 10 Then
            Sw_KikanY = 10
        Else
            Sw_KikanY = CNull(Txt_KikanY.Text, 0)
        End If
        SaveSetting(REG_KEY, "SpPrint", "KikanY", Sw_KikanY)
    End Sub
    ''' <summary>
    ''' Shared path for preview and print, chosen by the Sw_Preview value that the button handlers
    ''' set. After refreshing the settings it either hands NITTEI and RIREKI to their report
    ''' routines or sets paper, orientation and page range for PrintDocument1. Hat_ix is reset to
    ''' the first entry on every run, because the PrintPage handler advances it page by page.
    ''' </summary>
    Private Sub Cmd_Print_Rtn()
        Put_Reg_Rtn()

        Dim wPaperSize As PaperSize
        Dim wPaperKind As PaperKind
        Dim WW_x As Long
        Dim WW_y As Long

        Dim oldHat_Sta As Long

        '========= 印刷プレビュー
        If Sw_HyoName = "NITTEI" Then
            ' The report layouts show in Viewer1 inside Pic1, so the preview control and its page
            ' and zoom buttons are hidden; the report routine itself then previews or prints
            ' according to Sw_Preview.
            With Pic1
                .Left = 2
                .Top = 4
                .Width = 720
                .Height = 700
                PrintPreviewControl1.Visible = False
                Viewer1.Visible = True
                .Visible = True
            End With
            Cmd_Pg_sml.Visible = False
            Cmd_Pg_big.Visible = False
            cbo_Pg_big.Visible = False
            Cmd_Pg_dw.Visible = False
            Cmd_Pg_up.Visible = False
            txt_Pg_disp.Visible = False
            Print_Nittei_Rtn()

        ElseIf Sw_HyoName = "RIREKI" Then
            With Pic1
                .Left = 2
                .Top = 4
                .Width = 720
                .Height = 700
                PrintPreviewControl1.Visible = False
                Viewer1.Visible = True
                .Visible = True
            End With
            Cmd_Pg_sml.Visible = False
            Cmd_Pg_big.Visible = False
            cbo_Pg_big.Visible = False
            Cmd_Pg_dw.Visible = False
            Cmd_Pg_up.Visible = False
            txt_Pg_disp.Visible = False
            Print_Rireki_Rtn()

        Else
            ' The other layouts preview through PrintPreviewControl1 bound to PrintDocument1, with
            ' the page and zoom buttons shown.
            With PrintPreviewControl1
                .Left = 2
                .Top = 55
                .Width = 720
                .Height = 600
                Pic1.Visible = False
                Viewer1.Visible = False
                .Visible = True

                .Document = PrintDocument1
                .Columns = 1 'マルチプルページ用カラム数
                .Rows = 1 '            ’マルチプルページ用行数
                .UseAntiAlias = True '       ’スムージング処理をする
                .AutoZoom = True '               ’ズーム自動(ページにあわす)
                .StartPage = 0 '             ’開始ページ
            End With
            Cmd_Pg_sml.Visible = True
            Cmd_Pg_big.Visible = True
            cbo_Pg_big.Visible = True
            Cmd_Pg_dw.Visible = True
            Cmd_Pg_up.Visible = True
            txt_Pg_disp.Visible = True


            ' With PP_Dummy at 0 the subtractions below leave the sizes unchanged.
            PP_Dummy = 0 '=== 2008/2/ 1
            PP_Size = Sw_Opt1
            PP_Tate = Sw_Opt2
            ' For each paper size WW_x holds the longer side and WW_y the shorter; portrait makes
            ' the longer one PP_Height, landscape swaps them.
            Select Case Sw_Opt1
                Case 0 '  B5
                    WW_x = 14569
                    WW_y = 10318
                Case 1 '  A4
                    WW_x = 16837
                    WW_y = 11905
                Case 2 '  B4
                    WW_x = 20635
                    WW_y = 14569
                Case 3 '  A3
                    WW_x = 23810
                    WW_y = 16837
            End Select

            Select Case Sw_Opt2
                Case 0 '  縦（ポートレイト）
                    PP_Height = WW_x - PP_Dummy
                    PP_Width = WW_y - PP_Dummy
                Case 1 '  横（ランドスケイプ）
                    PP_Height = WW_y - PP_Dummy
                    PP_Width = WW_x - PP_Dummy
            End Select

            If Sw_Opt2 = 0 Then
                PrintDocument1.DefaultPageSettings.Landscape = False 'ポートレイト
            Else
                PrintDocument1.DefaultPageSettings.Landscape = True 'ランドスケイプ
            End If
            Select Case Sw_Opt1
                Case 0 ' B5
                    wPaperKind = PaperKind.B5
                Case 1 ' A4
                    wPaperKind = PaperKind.A4
                Case 2 ' B4
                    wPaperKind = PaperKind.B4
                Case 3 ' A3
                    wPaperKind = PaperKind.A3
            End Select
            ' The last matching entry wins. If the printer lists no size of that kind, the
            ' previous paper size stays. Mono lists a CUPS printer's ISO and JIS sizes as Custom,
            ' under their names.
            For Each wPaperSize In PrintDocument1.PrinterSettings.PaperSizes
                If wPaperSize.Kind = wPaperKind Or wPaperSize.PaperName = Choose(Sw_Opt1 + 1, "B5 (JIS)", "A4", "B4 (JIS)", "A3") Then
                    PrintDocument1.DefaultPageSettings.PaperSize = wPaperSize
                End If
            Next wPaperSize

            ' Hat_Select is the Cbo_Gon index: with Hat_max = 3, index 0 gives mode 3 (all on one
            ' page), 1 to 3 give mode 2 (that entry alone) and 4 gives mode 4 (one page per entry,
            ' starting at 1).
            Hat_ix = Hat_Select
            If Hat_Select > Hat_max Then '全畑別々
                Sw_Insatu = 4 '
                Hat_ix = 1
            ElseIf Hat_Select = 0 Then '全畑
                Sw_Insatu = 3 '
                Hat_ix = 1
            Else '各畑
                Sw_Insatu = 2
                Hat_ix = Hat_Select
            End If
            ' Only mode 4 has more than one page: MaxPageCount = Hat_Select - 1 = Hat_max, e.g. 3
            ' pages for three entries; the page buttons and disp_Page use this count.
            MaxPageCount = 1
            If Sw_Insatu = 1 Then
                If Hat_ix = 1 Then 'すべての畑
                    ww_Hat_Sta = 1
                    WW_Hat_End = Hat_max
                Else
                    ww_Hat_Sta = 0
                    WW_Hat_End = 0

                End If
            End If
            If Sw_Insatu = 2 Then '単一の畑
                ww_Hat_Sta = Hat_ix
                WW_Hat_End = Hat_ix
            End If

            If Sw_Insatu = 3 Then
                ww_Hat_Sta = 1
                WW_Hat_End = Hat_max
            End If
            ' In mode 4 the range only starts at entry 1; the PrintPage handler sets ww_Hat_Sta
            ' and WW_Hat_End to Hat_ix on each page.
            If Sw_Insatu = 4 Then
                ww_Hat_Sta = 1
                WW_Hat_End = 1
                MaxPageCount = Hat_Select - 1
            End If


            oldHat_Sta = Hat_ix

            ' InvalidatePreview makes the preview control render PrintDocument1 again, which
            ' raises PrintPage once per page starting from the Hat_ix set above.
            If Sw_Preview = 1 Then
                PrintPreviewControl1.InvalidatePreview()
            Else
                Hat_ix = oldHat_Sta

                PrintDialog1.Document = PrintDocument1

                ' Copies is forced to 1 and page ranges, selection and print-to-file are turned
                ' off, since the page handler renders the whole range from Hat_ix.
                PrintDocument1.PrinterSettings.Copies = 1
                PrintDialog1.AllowCurrentPage = False
                PrintDialog1.AllowPrintToFile = False
                PrintDialog1.AllowSelection = False
                PrintDialog1.AllowSomePages = False

                Dim result As DialogResult

                result = PrintDialog1.ShowDialog()


                ' Cancelling the dialog prints nothing.
                If result = DialogResult.OK Then
                    ' Mono's preview leaves its own controller on the document; the printer needs the standard one.
                    PrintDocument1.PrintController = New StandardPrintController
                    PrintDocument1.Print()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fetches the 区画台帳 rows active in a window of a year plus a month from the month of Sw_DATE
    ''' and binds them to a Report2_Nittei, which is previewed in Viewer1 or printed according to
    ''' Sw_Preview.
    ''' </summary>
    Private Sub Print_Nittei_Rtn() '日程表
        Dim Nen As Integer, Gti As Integer
        Dim DATE1 As Long, DATE2 As Long
        Dim myReport2 As New Report2_Nittei  ' ＊＊追加＊＊
        ' 開始日と終了日の計算（１年間）
        Nen = CInt(Sw_DATE / 10000) ' 年計算
        Gti = CInt(Sw_DATE / 100 - Nen * 100) ' 月計算
        ' DATE1 is day 1 of that month and DATE2 day 31 of the same month a year later; 31 serves
        ' for every month because any real day of the month compares below it.
        DATE1 = Nen * 10000 + Gti * 100 + 1 ' 月の開始日
        Nen = Nen + 1 ' １年後の月末日
        DATE2 = Nen * 10000 + Gti * 100 + 31 ' 月末日

        Try
            With Me
                If Sw_HyoName = "NITTEI" Then
                    j = 0
                    '  SQL文の生成
                    strSQL = "SELECT w1.連番 AS 連番, w1.畑番号 AS 畑番号, w1.畝番号 AS 畝番号, w1.区画番号 AS 区画番号, w1.ＪＡＮコード AS ＪＡＮコード "
                    strSQL = strSQL & ", w1.開始日 AS 開始日, w1.終了日 AS 終了日"
                    strSQL = strSQL & " FROM 区画台帳 AS w1 "
                    ' A row is kept when its period overlaps the window: it starts no later than
                    ' DATE2 and ends no earlier than DATE1.
                    strSQL = strSQL & " WHERE w1.開始日 <= " & DATE2 & " AND w1.終了日 >= " & DATE1
                    strSQL = strSQL & " ORDER BY 畑番号, 畝番号, 区画番号, 連番"
                    ' 日程表データセットの生成
                    datSet1 = New System.Data.DataSet("日程表")
                    ' The fetched DataSet replaces the one just created; its first table is what
                    ' the report is bound to.
                    datSet1 = sqlDb(0).datasetFetch(0, strSQL, datSet1, "日程表")   '
                    ' 日程表データセットをReportオブジェクトに関連付け
                    myReport2.DataSource = datSet1.Tables(0)
                    ' Both branches run the report into Viewer1; the print branch then also sends
                    ' the rendered document to the printer.
                    If Sw_Preview = 1 Then
                        Viewer1.Document = myReport2.Document
                        Viewer1.Dock = Windows.Forms.DockStyle.Fill
                        myReport2.Run(False)
                        Viewer1.Visible = True
                    Else
                        Viewer1.Document = myReport2.Document
                        Viewer1.Dock = Windows.Forms.DockStyle.Fill
                        myReport2.Run(False)
                        myReport2.Document.Print(True, True, False)

                    End If
                End If

            End With

        Catch ex As Exception
            MessageBox.Show(ErrorMessage(ex), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as Print_Nittei_Rtn with a Report3_Rireki, but the window reaches back Sw_KikanY
    ''' years and the rows also carry the メモ, 施肥 and 農薬 columns.
    ''' </summary>
    Private Sub Print_Rireki_Rtn() '栽培履歴表
        Dim Nen As Integer, Gti As Integer
        Dim DATE1 As Long, DATE2 As Long
        Dim myReport3 As New Report3_Rireki ' ＊＊追加＊＊
        ' 開始日と終了日の計算
        Nen = CInt(Sw_DATE / 10000) ' 年計算
        Gti = CInt(Sw_DATE / 100 - Nen * 100) ' 月計算
        ' DATE2 is day 31 of the Sw_DATE month and DATE1 day 1 of the same month Sw_KikanY years
        ' earlier, so a KikanY of 5 spans five years plus that month.
        DATE2 = Nen * 10000 + Gti * 100 + 31 ' 月末日
        Nen = Nen - Sw_KikanY
        DATE1 = Nen * 10000 + Gti * 100 + 1 ' 月の開始日

        Try
            With Me

                If Sw_HyoName = "RIREKI" Then
                    j = 0
                    ' SQL文の生成
                    strSQL = "SELECT w1.連番 AS 連番, w1.畑番号 AS 畑番号, w1.畝番号 AS 畝番号, w1.区画番号 AS 区画番号, w1.ＪＡＮコード AS ＪＡＮコード "
                    strSQL = strSQL & ", w1.開始日 AS 開始日, w1.終了日 AS 終了日, w1.メモ AS メモ, w1.施肥 AS 施肥, w1.農薬 AS 農薬"
                    strSQL = strSQL & " FROM 区画台帳 AS w1 "
                    strSQL = strSQL & " WHERE w1.開始日 <= " & DATE2 & " AND w1.終了日 >= " & DATE1
                    ' Within each 畑番号 and 畝番号 the rows come in start order, where the 日程表 query
                    ' sorts by 区画番号.
                    strSQL = strSQL & " ORDER BY 畑番号, 畝番号, w1.開始日, 連番"
                    ' データセットの生成
                    datSet1 = New System.Data.DataSet("日程表")
                    datSet1 = sqlDb(0).datasetFetch(0, strSQL, datSet1, "日程表")
                    ' データセットをReportオブジェクトに関連付け
                    myReport3.DataSource = datSet1.Tables(0)
                    If Sw_Preview = 1 Then
                        Viewer1.Document = myReport3.Document
                        Viewer1.Dock = Windows.Forms.DockStyle.Fill
                        myReport3.Run(False)
                        Viewer1.Visible = True
                    Else
                        Viewer1.Document = myReport3.Document
                        Viewer1.Dock = Windows.Forms.DockStyle.Fill
                        myReport3.Run(False)
                        myReport3.Document.Print(True, True, False)

                    End If

                End If
            End With

        Catch ex As Exception
            MessageBox.Show(ErrorMessage(ex), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' PrintPage handler of PrintDocument1, raised once per page by both the preview control and
    ''' real printing. It draws the current Hat_ix, or every entry, with the Paint_ routines and
    ''' decides from Sw_Insatu whether another page follows.
    ''' </summary>
    Private Sub Print_Zuhyo_Rtn(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                                                        Handles PrintDocument1.PrintPage
        Dim dyIx As Integer
        ' Mono's printer places text in points, whatever the page unit: the printed page is drawn in points.
        If TypeOf PrintDocument1.PrintController Is StandardPrintController Then e.Graphics.PageUnit = GraphicsUnit.Point
        ' Hat_Select above 0 covers a single entry (mode 2) and also mode 4, whose index Hat_max +
        ' 1 is above 0; both draw only Hat_ix on this page.
        If Hat_Select > 0 Then '各畑
            Chg_Mode_List()  ' 印刷カウント用の桁数をセットし直す
            ww_Hat_Sta = Hat_ix
            WW_Hat_End = Hat_ix
            Select Case Sw_HyoName
                Case "ZU+"
                    Paint_Zu_Rtn(e.Graphics)
                Case "ZULEFT"
                    Sw_Left = 0
                    Paint_Zu_Rtn(e.Graphics)
                Case "HYO"
                    Paint_Hyo_Rtn(e.Graphics)
                Case "NITTEI"

                    Paint_Zu_Rtn(e.Graphics)
            End Select
        Else '全畑
            ' Index 0 draws every entry side by side on one page: after each one C_Left moves
            ' right by Wide * 3 * C_Piy + 60 (C_Pix for HYO), e.g. Wide 10 with a factor of 2
            ' moves it by 120.
            Chg_Mode_List()  ' 印刷カウント用の桁数をセットし直す
            For dyIx = 1 To Hat_max
                Hat_ix = dyIx
                ww_Hat_Sta = Hat_ix
                WW_Hat_End = Hat_ix
                Select Case Sw_HyoName
                    Case "ZU+"
                        Paint_Zu_Rtn(e.Graphics)
                    Case "ZULEFT"
                        Sw_Left = 0
                        Paint_Zu_Rtn(e.Graphics)
                    Case "HYO"
                        Paint_Hyo_Rtn(e.Graphics)
                End Select
                If Sw_HyoName <> "HYO" Then
                    C_Left = C_Left + HatTbl(Hat_ix).Wide * 3 * C_Piy + 60
                Else
                    C_Left = C_Left + HatTbl(Hat_ix).Wide * 3 * C_Pix + 60
                End If
            Next dyIx
            ' ZU+ adds a second pass: C_Top returns to C_Top1 and each entry is drawn again with
            ' Paint_Hyo_Rtn, C_Left advancing by the C_Pix step.
            If Sw_HyoName = "ZU+" Then
                Hat_ix = 0
                Chg_Mode_List()  ' 印刷カウント用の桁数をセットし直す
                C_Top = C_Top1
                For dyIx = 1 To Hat_max
                    Hat_ix = dyIx
                    Paint_Hyo_Rtn(e.Graphics)
                    C_Left = C_Left + HatTbl(Hat_ix).Wide * 3 * C_Pix + 60
                Next dyIx
            End If
        End If

        ' Only mode 4 continues: with Hat_max = 3 the pages draw Hat_ix 1, 2 and 3, and after the
        ' third Hat_ix < 3 fails so the document ends. Hat_ix is then one past the last entry,
        ' which is why Cmd_Print_Rtn resets it before each run.
        e.HasMorePages = False
        If Sw_Insatu = 4 Then
            If Hat_ix < Hat_Select - 1 Then
                e.HasMorePages = True
            End If
            Hat_ix = Hat_ix + 1
        End If

        disp_Page()  '「1/1」の表示更新

    End Sub

    ''' <summary>
    ''' Preview path: the zoom combo goes back to 50% before the preview is rebuilt.
    ''' </summary>
    Private Sub Cmd_PV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_PV.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Sw_Preview = 1  '  プレビュー
            cbo_Pg_big.SelectedIndex = 2  '  50%
            Cmd_Print_Rtn()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the settings and the window position, which the Load handler reads back to place the
    ''' form next time.
    ''' </summary>
    Private Sub Cmd_Can_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Can.Click
        Try
            Put_Reg_Rtn()
            SaveSetting(REG_KEY, "SpPrint", "Top", Me.Top)
            SaveSetting(REG_KEY, "SpPrint", "Left", Me.Left)
            Me.Close()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Sw_Preview 0 sends Cmd_Print_Rtn through the print dialog instead of the preview.
    ''' </summary>
    Private Sub Cmd_PRT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_PRT.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            Sw_Preview = 0  ' プレビューOFF
            Cmd_Print_Rtn()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Keeps Txt_Gyokan and the scroll bar in step, and runs only when the bar's value changes. If
    ''' the text was edited since the last sync (it differs from oldGyokan) and lies in 0 to 10, the
    ''' typed value wins and moves the bar; out of range it is replaced by the bar's value.
    ''' Otherwise the bar was moved and the text follows it: a bar value of 7 gives 3.
    ''' </summary>
    Private Sub VSc_G_updown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VSc_G_updown.ValueChanged
        Try
            ' An empty box becomes 0 and the handler stops without touching the bar or oldGyokan.
            If Txt_Gyokan.Text = "" Then
                Txt_Gyokan.Text = 0
                Exit Sub
            End If

            If oldGyokan <> Val(Txt_Gyokan.Text) Then
                If Val(Txt_Gyokan.Text) >= 0 And Val(Txt_Gyokan.Text) <= 10 Then

                    ' Setting Value raises this handler again; oldGyokan still differs then, so
                    ' the nested call sets the same Value, which raises no further event.
                    VSc_G_updown.Value = 10 - Val(Txt_Gyokan.Text)
                Else
                    Txt_Gyokan.Text = 10 - VSc_G_updown.Value

                End If
            Else
                Txt_Gyokan.Text = 10 - VSc_G_updown.Value

            End If
            oldGyokan = Val(Txt_Gyokan.Text)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Steps the zoom combo up one entry, stopping at index 9, the last; the combo's handler
    ''' applies the zoom.
    ''' </summary>
    Private Sub Cmd_Pg_big_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Pg_big.Click
        Try
            If cbo_Pg_big.SelectedIndex < 9 Then
                cbo_Pg_big.SelectedIndex = cbo_Pg_big.SelectedIndex + 1
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves the preview back one page, never below page 0.
    ''' </summary>
    Private Sub Cmd_Pg_dw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Pg_dw.Click
        Try
            If PrintPreviewControl1.StartPage > 0 Then
                PrintPreviewControl1.StartPage = PrintPreviewControl1.StartPage - 1
            End If
            disp_Page()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Cmd_Pg_up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Pg_up.Click
        Try
            ' Stops at MaxPageCount - 1, the last page Cmd_Print_Rtn counted.
            If PrintPreviewControl1.StartPage < (MaxPageCount - 1) Then
                PrintPreviewControl1.StartPage = PrintPreviewControl1.StartPage + 1
            End If
            disp_Page()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Cmd_Pg_sml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Pg_sml.Click
        Try
            If cbo_Pg_big.SelectedIndex > 0 Then
                cbo_Pg_big.SelectedIndex = cbo_Pg_big.SelectedIndex - 1
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' StartPage is zero-based, so the first of three pages shows as "1 / 3".
    ''' </summary>
    Private Sub disp_Page()
        txt_Pg_disp.Text = PrintPreviewControl1.StartPage + 1 & " / " & MaxPageCount
    End Sub

    ''' <summary>
    ''' Indexes 0 to 7 match the percentages listed in Load; 8 and 9 both use a fixed zoom per paper
    ''' size from Sw_Opt1, the same table for both. Setting Zoom on a PrintPreviewControl turns its
    ''' AutoZoom off.
    ''' </summary>
    Private Sub cbo_Pg_big_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_Pg_big.SelectedIndexChanged
        Try
            Select Case cbo_Pg_big.SelectedIndex
                Case 0
                    PrintPreviewControl1.Zoom = 0.1
                Case 1
                    PrintPreviewControl1.Zoom = 0.25
                Case 2
                    PrintPreviewControl1.Zoom = 0.5
                Case 3
                    PrintPreviewControl1.Zoom = 0.75
                Case 4
                    PrintPreviewControl1.Zoom = 1.0
                Case 5
                    PrintPreviewControl1.Zoom = 2
                Case 6
                    PrintPreviewControl1.Zoom = 4
                Case 7
                    PrintPreviewControl1.Zoom = 8
                Case 8  ' ページ幅
                    Select Case Sw_Opt1
                        Case 0  '  B5
                            PrintPreviewControl1.Zoom = 0.7
                        Case 1  '  A4
                            PrintPreviewControl1.Zoom = 0.6
                        Case 2  '  B4
                            PrintPreviewControl1.Zoom = 0.5
                        Case 3  '  A3
                            PrintPreviewControl1.Zoom = 0.42
                    End Select

                Case 9  '  1ページ分
                    Select Case Sw_Opt1
                        Case 0  '  B5
                            PrintPreviewControl1.Zoom = 0.7
                        Case 1  '  A4
                            PrintPreviewControl1.Zoom = 0.6
                        Case 2  '  B4
                            PrintPreviewControl1.Zoom = 0.5
                        Case 3  '  A3
                            PrintPreviewControl1.Zoom = 0.42
                    End Select
                Case Else
                    PrintPreviewControl1.Zoom = 1.0
            End Select

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same sync as VSc_G_updown_ValueChanged for the scale, with a 10 to 200 range, 200 - Value as
    ''' the mapping and 100 for an empty box.
    ''' </summary>
    Private Sub VSc_R_updown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VSc_R_updown.ValueChanged
        Try
            If Txt_Bairitu.Text = "" Then
                Txt_Bairitu.Text = 100
                Exit Sub
            End If

            If oldBairitu <> Val(Txt_Bairitu.Text) Then
                If Val(Txt_Bairitu.Text) >= 10 And Val(Txt_Bairitu.Text) <= 200 Then

                    VSc_R_updown.Value = 200 - Val(Txt_Bairitu.Text)
                Else
                    Txt_Bairitu.Text = 200 - VSc_R_updown.Value

                End If
            Else
                Txt_Bairitu.Text = 200 - VSc_R_updown.Value

            End If
            oldBairitu = Val(Txt_Bairitu.Text)
        Catch ex As Exception
        End Try

    End Sub
End Class
