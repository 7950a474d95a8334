''' <summary>
''' Exports program data to an Excel workbook the user chooses. The combo box picks one of ten
''' kinds, and picking one fills the path box with a default file name in the data folder. The
''' export button then copies that path into FileName1 and the header check box into Sw_Head, and
''' Exp_Excel_Rtn calls the routine for the selected kind. Each workbook routine starts a late-bound
''' Excel through COM, fills the first sheet of a new workbook, saves it to FileName1 and quits
''' Excel. It sets Sw_Rc to 1 on a failed save, so the dispatcher shows its success message only
''' when Sw_Rc is still 0. Master tables come from sqlDb(1), sections from sqlDb(0), and the garden
''' sheets from the in-memory tables HatTbl, KukTbl and SyoTbl, while the window position is kept
''' under the SpExp registry section between runs.
''' </summary>
Public Class Form61_Excel
    ''' <summary>
    ''' Target path read by every export routine; it is set from the path box just before each
    ''' export, so the routines take no path parameter.
    ''' </summary>
    Dim FileName1 As String

    Private Sub Form61_Excel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Pos_Left As Integer
        Dim Pos_Top As Integer

        Me.Cursor = Cursors.WaitCursor

        ' A stored 0,0 means no position was saved yet, and a sum above 2000 is taken as off
        ' screen: Left 1500 and Top 600 add up to 2100, so the form is centred instead.
        Pos_Left = Val(GetSetting(REG_KEY, "SpExp", "Left", "0"))
        Pos_Top = Val(GetSetting(REG_KEY, "SpExp", "Top", "0"))
        If (Pos_Left = 0 And Pos_Top = 0) Or (Pos_Left + Pos_Top) > 2000 Then
            Me.StartPosition = FormStartPosition.CenterScreen
        Else
            Me.Left = Pos_Left
            Me.Top = Pos_Top
        End If

        ' The order of these items is what the index-based Select Case blocks in Exp_Excel_Rtn and
        ' Cbo_exp_SelectedIndexChanged rely on; inserting or moving an item shifts every kind
        ' after it.
        Cbo_exp.Items.Clear()
        Cbo_exp.Items.Add("菜園表")
        Cbo_exp.Items.Add("菜園表(画像)")
        Cbo_exp.Items.Add("菜園表(実寸)")
        Cbo_exp.Items.Add("菜園図")
        Cbo_exp.Items.Add("畝割データ")
        Cbo_exp.Items.Add("メーカーデータ")
        Cbo_exp.Items.Add("野菜データ")
        Cbo_exp.Items.Add("大分類データ")
        Cbo_exp.Items.Add("中分類データ")
        Cbo_exp.Items.Add("ＰＯＰデータ")

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs the export for the selected kind; Cmd_exp_Text_Click has already set FileName1 and
    ''' Sw_Head and turned away an empty path or a missing selection.
    ''' </summary>
    Private Sub Exp_Excel_Rtn()
        ' In the trial version (SW_Otameshi "Yes") only indexes 2, 3 and 4 get past these two
        ' checks: 0 and 1 fail the first, 5 to 9 the second.
        If Cbo_exp.SelectedIndex < 2 And SW_Otameshi = "Yes" Then
            Call MsgBox("この機能は試用版ではできません！")
            Exit Sub
        End If
        If Cbo_exp.SelectedIndex > 4 And SW_Otameshi = "Yes" Then
            Call MsgBox("この機能は試用版ではできません！")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Reset before each run so that only a failed save, which sets 1, suppresses the success
        ' message below.
        Sw_Rc = 0

        Select Case Cbo_exp.SelectedIndex
            ' Indexes 0 to 3 all reach Excel_Hyo_Rtn, with a kind number equal to the index.
            Case 0
                Call Excel_Tana_Rtn()
            Case 1
                Call Excel_Tana1_Rtn()
            Case 2
                Call Excel_Tana2_Rtn()
            Case 3
                Call Excel_Tana3_Rtn()
            Case 4
                Call Excel_Tanadata_Rtn()
            Case 5
                Call Excel_Make_Rtn()
            Case 6
                Call Excel_Syo_Rtn()
            Case 7
                Call Excel_Dai_Rtn()
            Case 8
                Call Excel_Tyu_Rtn()
            Case 9
        End Select
        Me.Cursor = Cursors.Default
        If Sw_Rc = 0 Then
            Call MsgBox("正常終了しました｡", MsgBoxStyle.Information, "エクセル作成")
        End If
    End Sub


    Private Sub Cbo_exp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo_exp.SelectedIndexChanged

        ' The folder needs a trailing backslash before a file name is appended; since Sw_DatPath
        ' is shared, the added backslash stays for any later use of it too.
        If Microsoft.VisualBasic.Right$(Sw_DatPath, 1) <> "\" Then
            Sw_DatPath = Sw_DatPath & "\"
        End If

        ' Sw_Excel 3 selects the .xlsx extension and any other value .xls. The garden kinds 0 to 4
        ' add UriName and TenName to the name, joined by "・", while the master tables use a fixed
        ' file name.
        If Sw_Excel = 3 Then
            Select Case Cbo_exp.SelectedIndex
                Case 0
                    Txt_exp_file.Text = Sw_DatPath & "菜園表・" & Trim(UriName) & "・" & Trim(TenName) & ".xlsx"
                Case 1
                    Txt_exp_file.Text = Sw_DatPath & "菜園表(画像)・" & Trim(UriName) & "・" & Trim(TenName) & ".xlsx"
                Case 2
                    Txt_exp_file.Text = Sw_DatPath & "菜園表(実寸)・" & Trim(UriName) & "・" & Trim(TenName) & ".xlsx"
                Case 3
                    Txt_exp_file.Text = Sw_DatPath & "菜園図・" & Trim(UriName) & "・" & Trim(TenName) & ".xlsx"
                Case 4
                    Txt_exp_file.Text = Sw_DatPath & "畝割データ・" & Trim(UriName) & "・" & Trim(TenName) & ".xlsx"
                Case 5
                    Txt_exp_file.Text = Sw_DatPath & "メーカー.xlsx"
                Case 6
                    Txt_exp_file.Text = Sw_DatPath & "野菜.xlsx"
                Case 7
                    Txt_exp_file.Text = Sw_DatPath & "大分類.xlsx"
                Case 8
                    Txt_exp_file.Text = Sw_DatPath & "中分類.xlsx"
                Case 9
                    Txt_exp_file.Text = Sw_DatPath & "ＰＯＰ.xlsx"
            End Select
        Else
            Select Case Cbo_exp.SelectedIndex
                Case 0
                    Txt_exp_file.Text = Sw_DatPath & "菜園表・" & Trim(UriName) & "・" & Trim(TenName) & ".xls"
                Case 1
                    Txt_exp_file.Text = Sw_DatPath & "菜園表(画像)・" & Trim(UriName) & "・" & Trim(TenName) & ".xls"
                Case 2
                    Txt_exp_file.Text = Sw_DatPath & "菜園表(実寸)・" & Trim(UriName) & "・" & Trim(TenName) & ".xls"
                Case 3
                    Txt_exp_file.Text = Sw_DatPath & "菜園図・" & Trim(UriName) & "・" & Trim(TenName) & ".xls"
                Case 4
                    Txt_exp_file.Text = Sw_DatPath & "畝割データ・" & Trim(UriName) & "・" & Trim(TenName) & ".xls"
                Case 5
                    Txt_exp_file.Text = Sw_DatPath & "メーカー.xls"
                Case 6
                    Txt_exp_file.Text = Sw_DatPath & "野菜.xls"
                Case 7
                    Txt_exp_file.Text = Sw_DatPath & "大分類.xls"
                Case 8
                    Txt_exp_file.Text = Sw_DatPath & "中分類.xls"
                Case 9
                    Txt_exp_file.Text = Sw_DatPath & "ＰＯＰ.xls"
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Lets the user browse for the target file; a non-blank path seeds the dialog, and a cancelled
    ''' dialog leaves the path box as it was.
    ''' </summary>
    Private Sub Cmd_exp_open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_exp_open.Click
        Dim msg As Windows.Forms.DialogResult

        OpenFileDialog1.Filter = "エクセル(.xlsx;.xls)|*.xlsx;*.xls"
        OpenFileDialog1.FilterIndex = 1

        If Trim(Txt_exp_file.Text) <> "" Then
            OpenFileDialog1.FileName = Trim(Txt_exp_file.Text)
        Else
            OpenFileDialog1.FileName = ""
        End If
        OpenFileDialog1.Multiselect = False

        msg = OpenFileDialog1.ShowDialog
        If msg = Windows.Forms.DialogResult.OK Then
            Txt_exp_file.Text = OpenFileDialog1.FileName
        Else
        End If

        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Cmd_exp_Text_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_exp_Text.Click
        If Txt_exp_file.Text = "" Then
            MsgBox("テキストファイルが指定されていません。", MsgBoxStyle.Exclamation, "エクスポート")
            Exit Sub
        End If
        If Cbo_exp.SelectedIndex = -1 Then
            MsgBox("データの種類が指定されていません。", MsgBoxStyle.Exclamation, "エクスポート")
            Exit Sub
        End If
        ' Cleared on every click so an unchecked box never inherits the header flag of an earlier
        ' export.
        Sw_Head = 0

        If Txt_exp_file.Text <> "" Then
            Me.Cursor = Cursors.WaitCursor

            If Check_Head.Checked Then
                Sw_Head = 1
            End If

            ' The export routines read FileName1, not the text box, so it has to be assigned
            ' before the call.
            FileName1 = Txt_exp_file.Text
            Call Exp_Excel_Rtn()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_OK.Click

        ' These values are what Form61_Excel_Load reads back to place the window next time.
        SaveSetting(REG_KEY, "SpExp", "Top", Me.Top)
        SaveSetting(REG_KEY, "SpExp", "Left", Me.Left)

        Me.Close()
    End Sub


    ''' <summary>
    ''' Exports the 大分類 table, ordered by code, as two columns (code and name), one sheet row per
    ''' record below the optional header.
    ''' </summary>
    Private Sub Excel_Dai_Rtn()
        Dim i As Integer
        Dim j As Integer
        Dim xlApp1 As Object
        Dim xlBk1 As Object
        Dim xlSht1 As Object

        ' CreateObject binds late, so every call on these Object variables is resolved at run time
        ' and no Excel reference is needed at build time.
        xlApp1 = CreateObject("Excel.Application")

        If xlApp1 Is Nothing Then
            Call MsgBox("Microsoft Excel がインストールされていないか、バージョンが最新ではありません。", MsgBoxStyle.Exclamation, "エクセル作成")
            Exit Sub
        End If

        xlBk1 = xlApp1.Workbooks.Add
        ' The new sheet is inserted before the existing first one, so Worksheets(1) below is this
        ' new, empty sheet.
        xlBk1.Worksheets.Add(before:=xlBk1.Worksheets(1), Count:=1)

        strSQL = "SELECT * FROM 大分類 ORDER BY 大分類"
        datSet1 = New DataSet("大分類")
        datSet1 = sqlDb(1).datasetFetch(1, strSQL, datSet1, "大分類")

        xlSht1 = xlBk1.Worksheets(1)

        xlSht1.Name = "大分類"

        ' ColumnWidth set through one cell applies to its whole column.
        xlSht1.Cells(1, 1).ColumnWidth = 8
        xlSht1.Cells(1, 2).ColumnWidth = 16

        ' i is the last sheet row written: 0 without header and 1 with it, so the first record
        ' lands on row 1 or row 2.
        i = 0
        If Sw_Head = 1 Then
            xlSht1.Cells(1, 1) = "大分類"
            xlSht1.Cells(1, 2) = "大分類名"
            i = i + 1
        End If

        '***** For Next Rtn *****
        For Saiencom.j = 0 To datSet1.Tables("大分類").Rows.Count - 1
            i = i + 1
            j = 1
            ' The all-# format shows the code as whole digits without an exponent.
            xlSht1.Cells(i, j).HorizontalAlignment = xlHAlignRight
            xlSht1.Cells(i, j).NumberFormatLocal = "#############"
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("大分類").Rows(Saiencom.j).Item("大分類"), 0)
            j = 2
            xlSht1.Cells(i, j) = Saiencom.CNull(datSet1.Tables("大分類").Rows(Saiencom.j).Item("大分類名"), "")
        Next

        xlSht1 = Nothing

        ' A failed SaveAs lands in the Catch, where the workbook is closed unsaved and Excel is
        ' quit so no hidden Excel process is left running; Sw_Rc 1 tells Exp_Excel_Rtn to skip its
        ' success message.
        Try
            '＊＊普通Save AS コード （Excel97-2003)＊＊を次に書く
            xlBk1.SaveAs(filename:=FileName1)

            xlBk1.Close()
            xlApp1.Quit()

            xlBk1 = Nothing
            xlApp1 = Nothing

            Sw_Rc = 0
        Catch ex As Exception
            Call MsgBox("保存に失敗しました(Excelのバージョンが違います。オプションで指定してください。)", MsgBoxStyle.Exclamation, "エラー")
            Sw_Rc = 1
            xlBk1.Close(SaveChanges:=False)
            xlApp1.Quit()
        End Try

    End Sub

    ''' <summary>
    ''' Same layout and flow as Excel_Dai_Rtn, applied to the メーカー台帳 table: maker code and name,
    ''' ordered by code, on a sheet named メーカー.
    ''' </summary>
    Private Sub Excel_Make_Rtn()
        Dim i As Integer
        Dim j As Integer
        Dim xlApp1 As Object
        Dim xlBk1 As Object
        Dim xlSht1 As Object

        xlApp1 = CreateObject("Excel.Application")

        If xlApp1 Is Nothing Then
            Call MsgBox("Microsoft Excel がインストールされていないか、バージョンが最新ではありません。", MsgBoxStyle.Exclamation, "エクセル作成")
            Exit Sub
        End If

        xlBk1 = xlApp1.Workbooks.Add
        xlBk1.Worksheets.Add(before:=xlBk1.Worksheets(1), Count:=1)

        strSQL = "SELECT * FROM メーカー台帳 ORDER BY メーカー"
        datSet1 = New DataSet("メーカー台帳")
        datSet1 = sqlDb(1).datasetFetch(1, strSQL, datSet1, "メーカー台帳")

        xlSht1 = xlBk1.Worksheets(1)

        xlSht1.Name = "メーカー"

        xlSht1.Cells(1, 1).ColumnWidth = 8
        xlSht1.Cells(1, 2).ColumnWidth = 16

        i = 0
        If Sw_Head = 1 Then
            xlSht1.Cells(1, 1) = "メーカー"
            xlSht1.Cells(1, 2) = "メーカー名"
            i = i + 1
        End If

        '***** For Next Rtn *****
        For Saiencom.j = 0 To datSet1.Tables("メーカー台帳").Rows.Count - 1
            i = i + 1
            j = 1
            xlSht1.Cells(i, j).HorizontalAlignment = xlHAlignRight
            xlSht1.Cells(i, j).NumberFormatLocal = "#############"
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("メーカー台帳").Rows(Saiencom.j).Item("メーカー"), 0)
            j = 2
            xlSht1.Cells(i, j) = Saiencom.CNull(datSet1.Tables("メーカー台帳").Rows(Saiencom.j).Item("メーカー名"), "")
        Next

        xlSht1 = Nothing

        Try
            '＊＊普通Save AS コード （Excel97-2003)＊＊を次に書く
            xlBk1.SaveAs(filename:=FileName1)

            xlBk1.Close()
            xlApp1.Quit()

            xlBk1 = Nothing
            xlApp1 = Nothing

            Sw_Rc = 0
        Catch ex As Exception
            Call MsgBox("保存に失敗しました(Excelのバージョンが違います。オプションで指定してください。)", MsgBoxStyle.Exclamation, "エラー")
            Sw_Rc = 1
            xlBk1.Close(SaveChanges:=False)
            xlApp1.Quit()
        End Try

    End Sub

    ''' <summary>
    ''' Exports every 品名台帳 record ordered by JAN code, in 22 columns in the same order as the header
    ''' below; each CNull call gets "" as its second argument for text fields and 0 for numeric
    ''' ones.
    ''' </summary>
    Private Sub Excel_Syo_Rtn()
        Dim i As Integer
        Dim j As Integer
        Dim xlApp1 As Object
        Dim xlBk1 As Object
        Dim xlSht1 As Object

        xlApp1 = CreateObject("Excel.Application")

        If xlApp1 Is Nothing Then
            Call MsgBox("Microsoft Excel がインストールされていないか、バージョンが最新ではありません。", MsgBoxStyle.Exclamation, "エクセル作成")
            Exit Sub
        End If

        xlBk1 = xlApp1.Workbooks.Add
        xlBk1.Worksheets.Add(before:=xlBk1.Worksheets(1), Count:=1)

        strSQL = "SELECT * FROM 品名台帳 ORDER BY Janコード"
        datSet1 = New DataSet("品名台帳")
        datSet1 = sqlDb(1).datasetFetch(1, strSQL, datSet1, "品名台帳")

        xlSht1 = xlBk1.Worksheets(1)

        xlSht1.Name = "品名台帳"

        xlSht1.Cells(1, 1).ColumnWidth = 16
        xlSht1.Cells(1, 2).ColumnWidth = 26

        i = 0
        If Sw_Head = 1 Then
            xlSht1.Cells(1, 1) = "Janコード"
            xlSht1.Cells(1, 2) = "野菜名"
            xlSht1.Cells(1, 3) = "メーカー"
            xlSht1.Cells(1, 4) = "横"
            xlSht1.Cells(1, 5) = "縦"
            xlSht1.Cells(1, 6) = "奥"
            xlSht1.Cells(1, 7) = "売価"
            xlSht1.Cells(1, 8) = "原価"
            xlSht1.Cells(1, 9) = "売上数量"
            xlSht1.Cells(1, 10) = "売上金額"
            xlSht1.Cells(1, 11) = "粗利益"
            xlSht1.Cells(1, 12) = "大分類"
            xlSht1.Cells(1, 13) = "中分類"
            xlSht1.Cells(1, 14) = "イメージ"
            xlSht1.Cells(1, 15) = "野菜コード１"
            xlSht1.Cells(1, 16) = "野菜コード２"
            xlSht1.Cells(1, 17) = "野菜コード３"
            xlSht1.Cells(1, 18) = "発注点"
            xlSht1.Cells(1, 19) = "発注単位"
            xlSht1.Cells(1, 20) = "予備１"
            xlSht1.Cells(1, 21) = "予備２"
            xlSht1.Cells(1, 22) = "予備３"
            i = i + 1
        End If

        '***** For Next Rtn *****
        For Saiencom.j = 0 To datSet1.Tables("品名台帳").Rows.Count - 1
            i = i + 1
            j = 1
            ' Only column 1 gets the right alignment and the digit format; the other 21 columns
            ' keep Excel's defaults.
            xlSht1.Cells(i, j).HorizontalAlignment = xlHAlignRight
            xlSht1.Cells(i, j).NumberFormatLocal = "#############"
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("Janコード"), "")
            j = 2
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("野菜名"), "")
            j = 3
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("メーカー"), 0)
            j = 4
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("横"), 0)
            j = 5
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("縦"), 0)
            j = 6
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("奥"), 0)
            j = 7
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("売価"), 0)
            j = 8
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("原価"), 0)
            j = 9
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("売上数量"), 0)
            j = 10
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("売上金額"), 0)
            j = 11
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("粗利益"), 0)
            j = 12
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("大分類"), 0)
            j = 13
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("中分類"), 0)
            j = 14
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("イメージ"), "")
            j = 15
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("野菜コード１"), "")
            j = 16
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("野菜コード２"), "")
            j = 17
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("野菜コード３"), "")
            j = 18
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("発注点"), 0)
            j = 19
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("発注単位"), 0)
            j = 20
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("予備１"), 0)
            j = 21
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("予備２"), 0)
            j = 22
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("品名台帳").Rows(Saiencom.j).Item("予備３"), 0)
        Next

        xlSht1 = Nothing

        Try
            '＊＊普通Save AS コード （Excel97-2003)＊＊を次に書く
            xlBk1.SaveAs(filename:=FileName1)

            xlBk1.Close()
            xlApp1.Quit()

            xlBk1 = Nothing
            xlApp1 = Nothing

            Sw_Rc = 0
        Catch ex As Exception
            Call MsgBox("保存に失敗しました(Excelのバージョンが違います。オプションで指定してください。)", MsgBoxStyle.Exclamation, "エラー")
            Sw_Rc = 1
            xlBk1.Close(SaveChanges:=False)
            xlApp1.Quit()
        End Try

    End Sub

    ''' <summary>
    ''' Same layout and flow as Excel_Dai_Rtn, applied to the 中分類 table.
    ''' </summary>
    Private Sub Excel_Tyu_Rtn()
        Dim i As Integer
        Dim j As Integer
        Dim xlApp1 As Object
        Dim xlBk1 As Object
        Dim xlSht1 As Object

        xlApp1 = CreateObject("Excel.Application")

        If xlApp1 Is Nothing Then
            Call MsgBox("Microsoft Excel がインストールされていないか、バージョンが最新ではありません。", MsgBoxStyle.Exclamation, "エクセル作成")
            Exit Sub
        End If

        xlBk1 = xlApp1.Workbooks.Add
        xlBk1.Worksheets.Add(before:=xlBk1.Worksheets(1), Count:=1)

        strSQL = "SELECT * FROM 中分類 ORDER BY 中分類"
        datSet1 = New DataSet("中分類")
        datSet1 = sqlDb(1).datasetFetch(1, strSQL, datSet1, "中分類")

        xlSht1 = xlBk1.Worksheets(1)

        xlSht1.Name = "中分類"

        xlSht1.Cells(1, 1).ColumnWidth = 8
        xlSht1.Cells(1, 2).ColumnWidth = 16

        i = 0
        If Sw_Head = 1 Then
            xlSht1.Cells(1, 1) = "中分類"
            xlSht1.Cells(1, 2) = "中分類名"
            i = i + 1
        End If

        '***** For Next Rtn *****
        For Saiencom.j = 0 To datSet1.Tables("中分類").Rows.Count - 1
            i = i + 1
            j = 1
            xlSht1.Cells(i, j).HorizontalAlignment = xlHAlignRight
            xlSht1.Cells(i, j).NumberFormatLocal = "#############"
            xlSht1.Cells(i, j).Value = Saiencom.CNull(datSet1.Tables("中分類").Rows(Saiencom.j).Item("中分類"), 0)
            j = 2
            xlSht1.Cells(i, j) = Saiencom.CNull(datSet1.Tables("中分類").Rows(Saiencom.j).Item("中分類名"), "")
        Next

        xlSht1 = Nothing

        Try
            '＊＊普通Save AS コード （Excel97-2003)＊＊を次に書く
            xlBk1.SaveAs(filename:=FileName1)

            xlBk1.Close()
            xlApp1.Quit()

            xlBk1 = Nothing
            xlApp1 = Nothing

            Sw_Rc = 0
        Catch ex As Exception
            Call MsgBox("保存に失敗しました(Excelのバージョンが違います。オプションで指定してください。)", MsgBoxStyle.Exclamation, "エラー")
            Sw_Rc = 1
            xlBk1.Close(SaveChanges:=False)
            xlApp1.Quit()
        End Try

    End Sub

    ''' <summary>
    ''' Writes one sheet line per run of consecutive 区画台帳 records that share 畑番号, 畝番号 and JAN code,
    ''' with the plot name, product and maker looked up for each run. The loop finds where a run
    ''' ends and jumps to KENSAKU to write the run just finished. KENSAKU then jumps back to GOGO to
    ''' open the next run, or to END_RTN after the last one.
    ''' </summary>
    Private Sub Excel_Tanadata_Rtn()
        Dim i As Integer
        Dim j As Integer
        Dim Hat_no As Integer
        Dim Hat_nm As String
        Dim Kou_no As Integer
        Dim Kou_ix As Integer
        Dim Hat_ix As Integer
        Dim maker As Integer
        Dim Maker_nm As String
        Dim Com_ca As String
        Dim Jan_cod As String
        Dim Yasai_nm As String
        Dim Hin_sag As Integer
        Dim Hin_tan As Long
        Dim Kou_tan As Single
        Dim Sek_noQ As String
        Dim Kuk_no As Integer
        Dim Sw_Une_ix As Integer
        Dim KukFlg As Integer
        Dim Face_ix As Integer
        Dim End_Flg As Integer


        Dim xlApp1 As Object
        Dim xlBk1 As Object
        Dim xlSht1 As Object

        xlApp1 = CreateObject("Excel.Application")

        If xlApp1 Is Nothing Then
            Call MsgBox("Microsoft Excel がインストールされていないか、バージョンが最新ではありません。", MsgBoxStyle.Exclamation, "エクセル作成")
            Exit Sub
        End If

        xlBk1 = xlApp1.Workbooks.Add
        xlBk1.Worksheets.Add(before:=xlBk1.Worksheets(1), Count:=1)

        ' This ordering is what makes runs meaningful: sections of one 畝 with the same JAN are
        ' merged only when they sit next to each other in it.
        strSQL = "SELECT * FROM 区画台帳 ORDER BY 畑番号, 畝番号, 区画番号"
        datSet1 = New DataSet("区画台帳")
        datSet1 = sqlDb(0).datasetFetch(0, strSQL, datSet1, "区画台帳")

        xlSht1 = xlBk1.Worksheets(1)

        xlSht1.Name = "陳列データ"

        xlSht1.Cells(1, 1).ColumnWidth = 8
        xlSht1.Cells(1, 2).ColumnWidth = 16
        xlSht1.Cells(1, 5).ColumnWidth = 14
        xlSht1.Cells(1, 8).ColumnWidth = 16

        ' In this routine j is the sheet row and i the column, the reverse of the other export
        ' routines.
        j = 0
        If Sw_Head = 1 Then
            xlSht1.Cells(1, 1) = "畑番号"
            xlSht1.Cells(1, 2) = "畑名"
            xlSht1.Cells(1, 3) = "畝番号"
            xlSht1.Cells(1, 4) = "区画番号"
            xlSht1.Cells(1, 5) = "JANコード"
            xlSht1.Cells(1, 6) = "メーカー"
            xlSht1.Cells(1, 7) = "メーカー名"
            xlSht1.Cells(1, 8) = "野菜名"
            xlSht1.Cells(1, 9) = "フェース数"
            xlSht1.Cells(1, 10) = "売価"
            xlSht1.Cells(1, 11) = "原価"
            xlSht1.Cells(1, 12) = "野菜コード"
            xlSht1.Cells(1, 13) = "陳列面"
            xlSht1.Cells(1, 14) = "積畝数"
            j = j + 1
        End If

        Une_ix = 0
        Kuk_ix = 0
        Sw_Une_ix = 0
        Face_ix = 0
        KukFlg = 0
        End_Flg = 0
        ' The Do loop walks the section rows by this index and advances it by hand at the end of
        ' each pass.
        Saiencom.j = 0

        Dim Box_Wk As Long
        Dim Face_Wk As Long

        Jan_cod = ""
        Com_ca = ""

        Do While (Saiencom.j <= datSet1.Tables("区画台帳").Rows.Count - 1)

            ' Once any row has been read KukFlg is 1, so the final run is written after the loop
            ' only when the table had rows.
            KukFlg = 1
            Hat_no = CNull(datSet1.Tables("区画台帳").Rows(Saiencom.j).Item("畑番号"), 0)
            Kou_no = CNull(datSet1.Tables("区画台帳").Rows(Saiencom.j).Item("畝番号"), 0)
            Kuk_no = CNull(datSet1.Tables("区画台帳").Rows(Saiencom.j).Item("区画番号"), 0)
            Jan_cod = CNull(datSet1.Tables("区画台帳").Rows(Saiencom.j).Item("Janコード"), "")

            ' The first row opens the first run without writing anything, so the comparison below
            ' sees it as a match and counts it.
            If Sw_Une_ix = 0 Then

                Sw_Une_ix = 1
                Hat_ix = Hat_no
                Kou_ix = Kou_no
                Hin_sag = Kuk_no
                Com_ca = Jan_cod
                Face_Wk = CNull(datSet1.Tables("区画台帳").Rows(Saiencom.j).Item("陳列面"), 0)
                ' Keeps only the last digit of 陳列面 padded to four places: 123 becomes "0123" and
                ' then 3, and 12 becomes 2.
                Face_Wk = Microsoft.VisualBasic.Right(Format(Face_Wk, "0000"), 1)
                Box_Wk = CNull(datSet1.Tables("区画台帳").Rows(Saiencom.j).Item("積畝数"), 0)
            End If

            Kuk_no = CNull(datSet1.Tables("区画台帳").Rows(Saiencom.j).Item("区画番号"), 0)

            ' A match extends the current run, and Face_ix counts its sections for the フェース数
            ' column. For example, rows (1,1,1,A), (1,1,2,A), (1,1,3,B) give a line for A at
            ' section 1 with 2 faces, then a line for B at section 3 with 1 face.
            If Hat_no = Hat_ix And Kou_no = Kou_ix And Jan_cod = Com_ca Then

                Face_ix = Face_ix + 1

            Else
                ' The key changed, so KENSAKU writes the run that just ended from Hat_ix, Kou_ix,
                ' Com_ca and Hin_sag, which still hold the old values. It then returns to GOGO,
                ' which opens the new run from the current row.
                GoTo KENSAKU
GOGO:
                Face_ix = 1
                Hat_ix = Hat_no
                Kou_ix = Kou_no
                Com_ca = Jan_cod
                Hin_sag = Kuk_no
                Face_Wk = CNull(datSet1.Tables("区画台帳").Rows(Saiencom.j).Item("陳列面"), 0)
                Face_Wk = Microsoft.VisualBasic.Right(Format(Face_Wk, "0000"), 1)
                Box_Wk = CNull(datSet1.Tables("区画台帳").Rows(Saiencom.j).Item("積畝数"), 0)
            End If

            ' Advanced only here, after GOGO has taken the current row, so the row that broke a
            ' run becomes the first row of the next run.
            Saiencom.j = Saiencom.j + 1
        Loop

        ' ********** END_RTN ****************

        End_Flg = 1
        ' The last run has no key change after it, so it is written here, and End_Flg makes
        ' KENSAKU finish at END_RTN instead of GOGO. With no rows, the sheet holds only the
        ' optional header.
        If KukFlg = 1 Then
            GoTo KENSAKU
        End If

END_RTN:
        datSet1 = Nothing
        datSet2 = Nothing

        '＊＊普通Save AS コード （Excel97-2003)＊＊を次に書く
        Try
            xlBk1.SaveAs(filename:=FileName1)
            xlBk1.Close()
            xlApp1.Quit()

            xlBk1 = Nothing
            xlApp1 = Nothing

            Sw_Rc = 0
        Catch ex As Exception
            Call MsgBox("保存に失敗しました(Excelが起動中であるか、Excelのバージョンが違います。)", MsgBoxStyle.Exclamation, "エラー")
            Sw_Rc = 1
            xlBk1.Close(SaveChanges:=False)
            xlApp1.Quit()
        End Try
        Exit Sub

KENSAKU:

        ' Blank defaults stay in place when a lookup below finds no record.
        Yasai_nm = " "
        Maker_nm = " "
        Hat_nm = " "
        Hin_tan = 0
        Sek_noQ = " "
        Kou_tan = 0

        ' Moves to the next sheet row for the run being written and restarts at column 1.
        j = j + 1
        i = 1

        ' 畑名 comes from sqlDb(0), the same source as the sections, while the product and maker
        ' lookups below use sqlDb(1).
        strSQL = "SELECT * FROM 畑台帳 WHERE 畑番号 =" & Hat_ix
        datSet3 = New DataSet("畑台帳")
        datSet3 = sqlDb(0).datasetFetch(0, strSQL, datSet3, "畑台帳")
        If datSet3.Tables("畑台帳").Rows.Count > 0 Then
            Hat_nm = CNull(datSet3.Tables("畑台帳").Rows(0).Item("畑名"), "")
        Else
            Hat_nm = ""
        End If
        datSet3 = Nothing

        xlSht1.Cells(j, i).Value = CNull(Hat_ix, 0)

        i = 2
        xlSht1.Cells(j, i) = Hat_nm

        i = 3
        xlSht1.Cells(j, i) = Kou_ix

        i = 4
        xlSht1.Cells(j, i) = Hin_sag

        i = 5
        xlSht1.Cells(j, i).HorizontalAlignment = xlHAlignRight
        xlSht1.Cells(j, i).NumberFormatLocal = "#############"
        xlSht1.Cells(j, i) = Com_ca

        ' Single quotes inside the JAN code are doubled so the value stays one valid SQL string
        ' literal.
        strSQL = "SELECT * FROM 品名台帳 WHERE Janコード = '" & Replace(Com_ca, "'", "''") & "'"
        datSet2 = New DataSet("品名台帳")
        datSet2 = sqlDb(1).datasetFetch(1, strSQL, datSet2, "品名台帳")
        ' An unknown JAN leaves the name empty and maker 0, so the maker lookup that follows runs
        ' with code 0.
        If datSet2.Tables("品名台帳").Rows.Count > 0 Then
            Yasai_nm = CNull(datSet2.Tables("品名台帳").Rows(0).Item("品名"), "")
            maker = CNull(datSet2.Tables("品名台帳").Rows(0).Item("メーカー"), 0)
            Hin_tan = CNull(datSet2.Tables("品名台帳").Rows(0).Item("売価"), 0)
            Kou_tan = CNull(datSet2.Tables("品名台帳").Rows(0).Item("原価"), 0)
        Else
            Yasai_nm = ""
            maker = 0
            Hin_tan = 0
            Kou_tan = 0
        End If
        datSet2 = Nothing

        strSQL = "SELECT * FROM メーカー台帳 WHERE メーカー = " & maker
        datSet4 = New DataSet("メーカー台帳")
        datSet4 = sqlDb(1).datasetFetch(1, strSQL, datSet4, "メーカー台帳")
        If datSet4.Tables("メーカー台帳").Rows.Count > 0 Then
            Maker_nm = CNull(datSet4.Tables("メーカー台帳").Rows(0).Item("メーカー名"), " ")
        Else
            Maker_nm = " "
        End If
        datSet4 = Nothing

        i = 6
        xlSht1.Cells(j, i) = maker

        i = 7
        xlSht1.Cells(j, i) = Maker_nm
        i = 8
        xlSht1.Cells(j, i) = Yasai_nm
        i = 9
        ' Written as text through the ### format, so a count of 2 is written as "2".
        xlSht1.Cells(j, i) = Format(Face_ix, "###")
        i = 10
        xlSht1.Cells(j, i) = Hin_tan
        i = 11
        xlSht1.Cells(j, i) = Kou_tan
        i = 12
        xlSht1.Cells(j, i) = Sek_noQ
        i = 13
        xlSht1.Cells(j, i) = Face_Wk
        i = 14
        xlSht1.Cells(j, i) = Box_Wk

        ' KENSAKU is entered from two places, and End_Flg decides whether it goes back into the
        ' loop or on to the save.
        If End_Flg = 1 Then
            GoTo END_RTN
        End If
        GoTo GOGO

    End Sub

    ''' <summary>
    ''' Kinds 0 to 3 differ only in the number passed; this one writes the plain 菜園表 lines.
    ''' </summary>
    Private Sub Excel_Tana_Rtn()
        Call Excel_Hyo_Rtn(0)
    End Sub

    Private Sub Excel_Tana1_Rtn()
        Call Excel_Hyo_Rtn(1)
    End Sub

    Private Sub Excel_Tana2_Rtn()
        Call Excel_Hyo_Rtn(2)
    End Sub

    Private Sub Excel_Tana3_Rtn()
        Call Excel_Hyo_Rtn(3)
    End Sub

    ''' <summary>
    ''' Writes the garden that is open to FileName1: 菜園表 (kinds 0 to 2) or 菜園図 (kind 3).
    ''' </summary>
    Private Sub Excel_Hyo_Rtn(ByVal Kind As Integer)
        Dim xlApp1 As Object
        Dim xlBk1 As Object
        Dim xlSht1 As Object

        xlApp1 = CreateObject("Excel.Application")

        If xlApp1 Is Nothing Then
            Call MsgBox("Microsoft Excel がインストールされていないか、バージョンが最新ではありません。", MsgBoxStyle.Exclamation, "エクセル作成")
            Exit Sub
        End If

        xlBk1 = xlApp1.Workbooks.Add
        xlBk1.Worksheets.Add(before:=xlBk1.Worksheets(1), Count:=1)

        xlSht1 = xlBk1.Worksheets(1)

        ' Kind 3 draws the 菜園図; kinds 0 to 2 share the table layout and differ only in extra
        ' columns and pictures.
        If Kind = 3 Then
            Call Excel_Zu_Sheet_Rtn(xlSht1)
        Else
            Call Excel_Hyo_Sheet_Rtn(xlSht1, Kind)
        End If

        xlSht1 = Nothing

        ' Handles a save failure the same way as the table exports: Sw_Rc 1, and Excel closed
        ' without saving.
        Try
            xlBk1.SaveAs(filename:=FileName1)

            xlBk1.Close()
            xlApp1.Quit()

            xlBk1 = Nothing
            xlApp1 = Nothing

            Sw_Rc = 0
        Catch ex As Exception
            Call MsgBox("保存に失敗しました(Excelが起動中であるか、Excelのバージョンが違います。)", MsgBoxStyle.Exclamation, "エラー")
            Sw_Rc = 1
            xlBk1.Close(SaveChanges:=False)
            xlApp1.Quit()
        End Try

    End Sub

    ''' <summary>
    ''' 菜園表 of the garden that is open on xlSht1: a line per section with 畑番号, 畑名, 畝番号, 区画番号, JANコード,
    ''' 品名, 開始日, 終了日 and the items chosen on the print screen (Sw_Opt3). Kind 1 places each
    ''' vegetable's picture beside its line, kind 2 adds the section's length and width in cm.
    ''' </summary>
    Private Sub Excel_Hyo_Sheet_Rtn(ByVal xlSht1 As Object, ByVal Kind As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim wHat As Integer
        Dim wUne As Integer
        Dim wKuk As Integer
        Dim wSyo As Long
        Dim wPic As String
        Dim wHead As New List(Of String)
        Dim wItem As New List(Of Object)

        xlSht1.Name = "菜園表"

        xlSht1.Cells(1, 2).ColumnWidth = 16
        xlSht1.Cells(1, 5).ColumnWidth = 14
        xlSht1.Cells(1, 6).ColumnWidth = 16

        ' wHead and wItem are built in the same order under the same Sw_Opt3 and Kind tests, so
        ' header and data columns line up; a change to one list needs the matching change in the
        ' other.
        wHead.AddRange(New String() {"畑番号", "畑名", "畝番号", "区画番号", "JANコード", "品名", "開始日", "終了日"})
        ' Sw_Opt3 values 0, 1 and 2 add one column, 3 adds three, and any other value adds the
        ' vegetable's 一口メモ. With Kind 2 and Sw_Opt3 3, a line has 8 + 3 + 2 = 13 columns.
        Select Case Sw_Opt3
            Case 0
                wHead.Add("メモ")
            Case 1
                wHead.Add("施肥")
            Case 2
                wHead.Add("農薬")
            Case 3
                wHead.AddRange(New String() {"メモ", "施肥", "農薬"})
            Case Else
                wHead.Add("一口メモ")
        End Select
        If Kind = 2 Then
            wHead.AddRange(New String() {"長さ(cm)", "幅(cm)"})
        End If

        ' i counts sheet rows as in the other routines, so the data starts on row 1, or on row 2
        ' with a header.
        i = 0
        If Sw_Head = 1 Then
            For j = 1 To wHead.Count
                xlSht1.Cells(1, j) = wHead(j - 1)
            Next j
            i = i + 1
        End If

        ' Walks every section of every 畝 of every plot in table order, one sheet line each, with
        ' the bounds taken from Hat_max, Une_max and Kuk_max.
        For wHat = 1 To Hat_max
            For wUne = 1 To Une_max(wHat)
                For wKuk = 1 To Kuk_max(wHat, wUne)
                    i = i + 1
                    With KukTbl(wHat, wUne, wKuk)
                        ' wSyo is the product's index in SyoTbl; SyoTbl is read only when wSyo is
                        ' above 0, both for the comment and for the picture.
                        wSyo = Syo_Ix_Rtn(.Jan)
                        wItem.Clear()
                        wItem.AddRange(New Object() {HatTbl(wHat).GonNo, HatTbl(wHat).GonMei, wUne, .IX3, .Jan, Syo_Name_Rtn(.Jan), .Sday, .Eday})
                        Select Case Sw_Opt3
                            Case 0
                                wItem.Add(.Memo)
                            Case 1
                                wItem.Add(.Hiryo)
                            Case 2
                                wItem.Add(.Noyaku)
                            Case 3
                                wItem.AddRange(New Object() {.Memo, .Hiryo, .Noyaku})
                            Case Else
                                wItem.Add(If(wSyo > 0, SyoTbl(wSyo).Comment, ""))
                        End Select
                        ' The length runs along the row, as Cal_Tana_Wide lays the sections out.
                        If Kind = 2 And Sw_Hira = 0 Then
                            ' Example: X1 0, X2 30, Y1 0, Y2 90 gives 30 then 90 when Sw_Hira is
                            ' 0, and 90 then 30 otherwise.
                            wItem.AddRange(New Object() {.X2 - .X1, .Y2 - .Y1})
                        ElseIf Kind = 2 Then
                            wItem.AddRange(New Object() {.Y2 - .Y1, .X2 - .X1})
                        End If
                    End With
                    ' When this loop ends, j is wItem.Count + 1, the first empty column, which is
                    ' where the picture below is placed.
                    For j = 1 To wItem.Count
                        xlSht1.Cells(i, j) = wItem(j - 1)
                    Next j
                    ' Applied after the value is written, and only to column 5, which holds the
                    ' JAN code.
                    xlSht1.Cells(i, 5).HorizontalAlignment = xlHAlignRight
                    xlSht1.Cells(i, 5).NumberFormatLocal = "#############"

                    ' The picture is the 品名台帳's イメージ file, else the picture folder & JAN & ".jpg".
                    If Kind = 1 And wSyo > 0 Then
                        wPic = SyoTbl(wSyo).Pic
                        If Trim(wPic) = "" Then
                            wPic = Sw_PicPath
                            If Microsoft.VisualBasic.Right(wPic, 1) <> "\" Then
                                wPic = wPic & "\"
                            End If
                            wPic = wPic & SyoTbl(wSyo).Jan & ".jpg"
                        End If
                        ' A missing picture file is skipped and the line keeps its normal height.
                        If Dir(wPic, vbNormal) <> "" Then
                            ' The row is raised to 48 points to fit the 48 by 48 picture placed at
                            ' the cell's top-left corner; AddPicture's arguments embed the picture
                            ' in the workbook instead of linking to the file.
                            xlSht1.Cells(i, j).RowHeight = 48
                            xlSht1.Shapes.AddPicture(wPic, False, True, xlSht1.Cells(i, j).Left, xlSht1.Cells(i, j).Top, 48, 48)
                        End If
                    End If
                Next wKuk
            Next wUne
        Next wHat

    End Sub

    ''' <summary>
    ''' 菜園図: the garden drawn in the cells of xlSht1. Each plot takes a block of columns, side by side: its name,
    ''' then a sheet row per 畝 with an empty row for the path after it, and a bordered cell per
    ''' section holding its vegetable's name, centred.
    ''' </summary>
    Private Sub Excel_Zu_Sheet_Rtn(ByVal xlSht1 As Object)
        Dim i As Integer
        Dim j As Integer
        Dim wHat As Integer
        Dim wUne As Integer
        Dim wKuk As Integer
        Dim wWide As Integer

        xlSht1.Name = "菜園図"

        ' j is the first column of the current plot's block.
        j = 1
        For wHat = 1 To Hat_max
            ' Row 1 holds the plot name, so the 畝 rows start at row 2.
            xlSht1.Cells(1, j) = HatTbl(wHat).GonMei
            ' wWide tracks the largest section count in any 畝 of this plot; it starts at 1 so a
            ' plot without 畝 still takes one column.
            wWide = 1
            i = 2
            For wUne = 1 To Une_max(wHat)
                For wKuk = 1 To Kuk_max(wHat, wUne)
                    ' Section wKuk goes in column j + wKuk - 1, so the sections of a 畝 read left
                    ' to right from the block's first column.
                    xlSht1.Cells(i, j + wKuk - 1).ColumnWidth = 12
                    xlSht1.Cells(i, j + wKuk - 1) = Syo_Name_Rtn(KukTbl(wHat, wUne, wKuk).Jan)
                    xlSht1.Cells(i, j + wKuk - 1).HorizontalAlignment = xlHAlignCenter
                    xlSht1.Cells(i, j + wKuk - 1).Borders(xlEdgeLeft).LineStyle = xlContinuous
                    xlSht1.Cells(i, j + wKuk - 1).Borders(xlEdgeTop).LineStyle = xlContinuous
                    xlSht1.Cells(i, j + wKuk - 1).Borders(xlEdgeBottom).LineStyle = xlContinuous
                    xlSht1.Cells(i, j + wKuk - 1).Borders(xlEdgeRight).LineStyle = xlContinuous
                Next wKuk
                If Kuk_max(wHat, wUne) > wWide Then
                    wWide = Kuk_max(wHat, wUne)
                End If
                ' The row, then an empty sheet row for the path after it.
                i = i + 2
            Next wUne
            ' The next plot starts after the widest 畝 plus one blank column. A plot at column 1
            ' with 畝 of 3, 5 and 2 sections has wWide 5, puts those 畝 on rows 2, 4 and 6, and the
            ' next plot starts at column 7.
            j = j + wWide + 1
        Next wHat

    End Sub

End Class
