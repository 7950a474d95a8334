''' <summary>
''' Shows the section ledger (区画台帳) in an editable grid and, on OK, writes any edits back to the
''' database. Load restores the saved window position, then fills one grid row per section by
''' walking Saiencom's field, row and section tables in that nesting order. Sw_Tin_update is cleared
''' after filling and set to 1 when the grid gains focus. Cmd_OK_Click reads that flag: when it is 1
''' the handler rebuilds the whole table from the grid inside one transaction, then reloads the
''' in-memory tables and redraws the main form. On every successful OK the window position is saved
''' and the form closes.
''' </summary>
Public Class Form54_tin
    Private Sub Form54_tin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SW_Left As Integer
        Dim SW_Top As Integer
        ' マルチドキュメント有効性判定
        Cursor = Cursors.WaitCursor
        Cursor = Cursors.Default
        ' 区画台帳ウインド位置指定
        SW_Left = Val(GetSetting(Saiencom.REG_KEY, "SpTin", "Left", "0"))
        SW_Top = Val(GetSetting(Saiencom.REG_KEY, "SpTin", "Top", "0"))
        ' And binds tighter than Or, so this reads (both zero) Or (sum over 2000); for example,
        ' Left 1500 and Top 600 sum to 2100, so the form is centred rather than placed off screen.
        If SW_Left = 0 And SW_Top = 0 Or SW_Left + SW_Top > 2000 Then
            Me.StartPosition = FormStartPosition.CenterScreen
        Else
            Left = SW_Left
            Top = SW_Top
        End If

        ' *** 更新時以外、各テーブルを再読込みしない
        Sw_Tin_update = 0
        Me.Cursor = Cursors.Default
        With DataGridView1     ' データグリッドビューの編集
            .EnableHeadersVisualStyles = False          '列ヘッダー、行ヘッダーのテーマを解除
            .MultiSelect = False                        '複数行選択を不可とする
            .BorderStyle = BorderStyle.Fixed3D          '枠の表示
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Lavender   '交互に異なった色にする

            '文字位置（列指定）
            .Columns.Item("Column1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item("Column2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item("Column3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item("Column4").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item("Column5").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item("Column6").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item("Column7").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item("Column8").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item("Column9").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            '文字位置（行ヘッダー指定）
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            '文字位置（列ヘッダー指定）
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' 列ヘッダーの文字位置を個々に設定
            .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AllowUserToAddRows = False   '最下行の追加を禁止する
        End With
        ' Adding rows is disabled, so these 50 spare rows are the only room for new entries; save
        ' skips any row whose first column is 0 or empty.
        DataGridView1.RowCount = Saiencom.TinA_max + 50   ' データグリッドの行数指定

        '設定読み込み
        Dim tinSU As Integer = 0
        ' The grid order follows this nesting: every section of row 1 of field 1 comes first, then
        ' row 2, and so on through each field's Dansuu rows.
        For Hat_ix = 1 To Saiencom.Hat_max
            For Saiencom.Une_ix = 1 To Saiencom.HatTbl(Saiencom.Hat_ix).Dansuu
                For Saiencom.Kuk_ix = 1 To Saiencom.Kuk_max(Saiencom.Hat_ix, Saiencom.Une_ix)
                    tinSU += 1
                    ' Column 0 holds the ID and only decides whether save keeps the row, since the
                    ' INSERT does not write it. Columns 1 to 10 map in order to the ten inserted
                    ' fields.
                    DataGridView1.Item(0, tinSU - 1).Value = Saiencom.CNull(Saiencom.KukTbl(Saiencom.Hat_ix, Saiencom.Une_ix, Saiencom.Kuk_ix).ID, 0)
                    DataGridView1.Item(1, tinSU - 1).Value = Saiencom.CNull(Saiencom.KukTbl(Saiencom.Hat_ix, Saiencom.Une_ix, Saiencom.Kuk_ix).IX1, 0)
                    DataGridView1.Item(2, tinSU - 1).Value = Saiencom.CNull(Saiencom.KukTbl(Saiencom.Hat_ix, Saiencom.Une_ix, Saiencom.Kuk_ix).IX2, 0)
                    DataGridView1.Item(3, tinSU - 1).Value = Saiencom.CNull(Saiencom.KukTbl(Saiencom.Hat_ix, Saiencom.Une_ix, Saiencom.Kuk_ix).IX3, 0)
                    DataGridView1.Item(4, tinSU - 1).Value = Saiencom.CNull(Saiencom.KukTbl(Saiencom.Hat_ix, Saiencom.Une_ix, Saiencom.Kuk_ix).Jan, "")
                    DataGridView1.Item(5, tinSU - 1).Value = Saiencom.CNull(Saiencom.KukTbl(Saiencom.Hat_ix, Saiencom.Une_ix, Saiencom.Kuk_ix).Sday, 0)
                    DataGridView1.Item(6, tinSU - 1).Value = Saiencom.CNull(Saiencom.KukTbl(Saiencom.Hat_ix, Saiencom.Une_ix, Saiencom.Kuk_ix).Eday, 0)
                    DataGridView1.Item(7, tinSU - 1).Value = Saiencom.CNull(Saiencom.KukTbl(Saiencom.Hat_ix, Saiencom.Une_ix, Saiencom.Kuk_ix).Rensaku, 0)
                    DataGridView1.Item(8, tinSU - 1).Value = Saiencom.CNull(Saiencom.KukTbl(Saiencom.Hat_ix, Saiencom.Une_ix, Saiencom.Kuk_ix).Hiryo, "")
                    DataGridView1.Item(9, tinSU - 1).Value = Saiencom.CNull(Saiencom.KukTbl(Saiencom.Hat_ix, Saiencom.Une_ix, Saiencom.Kuk_ix).Noyaku, "")
                    DataGridView1.Item(10, tinSU - 1).Value = Saiencom.CNull(Saiencom.KukTbl(Saiencom.Hat_ix, Saiencom.Une_ix, Saiencom.Kuk_ix).Memo, "")
                Next Saiencom.Kuk_ix
            Next Saiencom.Une_ix
        Next Hat_ix
        ' The fill above must not count as an edit, so the flag is cleared again once every row is
        ' written.
        Sw_Tin_update = 0                        ' 数値更新に変わったのかを判定する様、クリア　
        DataGridView1.Focus()
        Grid_Text_Rtn(DataGridView1)
        ' Mono starts editing the first cell before it is filled: show it its value, or leaving the grid blanks it.
        DataGridView1.RefreshEdit()

    End Sub

    ''' <summary>
    ''' If an exception occurs, the form stays open with the grid unchanged, so the user can press
    ''' OK again.
    ''' </summary>
    Private Sub Cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_OK.Click
        Dim i As Integer
        Try
            ' 区画台帳更新有り？
            If Sw_Tin_update = 1 Then
                ' The delete and all inserts share this transaction, so a failure part way leaves
                ' the earlier table contents in place after the rollback in the Catch.
                sqlDb(0).BeginTransaction(0)       '「トランザクション開始」
                ' 区画台帳を全件クリアする
                strSQL = "DELETE FROM 区画台帳 "
                sqlCmd = sqlDb(0).sqlExecute(0, strSQL)
                sqlCmd.ExecuteNonQuery()
                ' 各レコードを登録する（データグリッドから）
                For i = 1 To DataGridView1.RowCount
                    ' Spare and blanked rows have 0 here and produce no record, so clearing a
                    ' row's ID removes that section on save.
                    If CNull(DataGridView1.Item(0, i - 1).Value, 0) <> 0 Then
                        strSQL = "INSERT INTO 区画台帳 ("
                        strSQL = strSQL & "畑番号,"           ' 畑番号
                        strSQL = strSQL & "畝番号,"           ' 畝番号
                        strSQL = strSQL & "区画番号,"              ' 区画番号
                        strSQL = strSQL & "JANコード,"                    ' JANコード
                        strSQL = strSQL & "開始日,"                    ' 開始日
                        strSQL = strSQL & "終了日,"                    ' 終了日
                        strSQL = strSQL & "連作間隔,"                    ' 連作
                        strSQL = strSQL & "施肥,"                    ' 施肥
                        strSQL = strSQL & "農薬,"                    ' 農薬
                        strSQL = strSQL & "メモ"                   ' メモ
                        strSQL = strSQL & ") VALUES ("
                        ' Numeric columns pass through Val, so text such as "12abc" stores 12 and
                        ' non-numeric text stores 0.
                        strSQL = strSQL & Val(CNull(DataGridView1.Item(1, i - 1).Value, 0)) & ","           ' 畑
                        strSQL = strSQL & Val(CNull(DataGridView1.Item(2, i - 1).Value, 0)) & ","           ' 畝
                        strSQL = strSQL & Val(CNull(DataGridView1.Item(3, i - 1).Value, 0)) & ","              ' 区画
                        ' For text columns, an empty cell becomes a single space and each quote is
                        ' doubled, so it's is written as 'it''s'.
                        strSQL = strSQL & "'" & Replace(CNull(DataGridView1.Item(4, i - 1).Value, " "), "'", "''") & "',"            ' JANコード
                        strSQL = strSQL & Val(CNull(DataGridView1.Item(5, i - 1).Value, 0)) & ","             ' 開始日
                        strSQL = strSQL & Val(CNull(DataGridView1.Item(6, i - 1).Value, 0)) & ","             ' 終了日
                        strSQL = strSQL & Val(CNull(DataGridView1.Item(7, i - 1).Value, 0)) & ","             ' 連作間隔
                        strSQL = strSQL & "'" & Replace(CNull(DataGridView1.Item(8, i - 1).Value, " "), "'", "''") & "',"             ' 施肥
                        strSQL = strSQL & "'" & Replace(CNull(DataGridView1.Item(9, i - 1).Value, " "), "'", "''") & "',"             ' 農薬
                        strSQL = strSQL & "'" & Replace(CNull(DataGridView1.Item(10, i - 1).Value, " "), "'", "''") & "'"            ' メモ
                        strSQL = strSQL & ")"
                        sqlCmd = sqlDb(0).sqlExecute(0, strSQL)
                        sqlCmd.ExecuteNonQuery()
                    End If
                Next
                sqlDb(0).CommitTransaction(0)    '「コミット」
                ' The pause scales with ww_MdbTime and comes after the commit, before any re-read
                ' of the table.
                Saiencom.Sleep(ww_MdbTime * 1000)

                ' *** 区画レイアウト更新
                DSP_Kuk_max = 0
                ' Read_Tana_Rtn and Read_Tin_Rtn take no arguments; they run once for each Hat_ix
                ' value from 1 to Hat_max, after the display count was reset to 0 above.
                For Hat_ix = 1 To Saiencom.Hat_max
                    Read_Tana_Rtn()       '棚レコード読込ＳＵＢ
                    Read_Tin_Rtn() '区画レコード読込ＳＵＢ
                Next Hat_ix

                ' *** 木リスト更新
                Form2_Main.Refresh_Tree_A_Rtn()

                ' *** 状態表示を更新
                Read_All_Rtn()  '台帳読込
                ' This paint comes after Read_All_Rtn, so the section display is drawn from the
                ' freshly read ledgers.
                Form2_Main.Paint_Rtn()        '区画表示

            End If

            ' 区画台帳ウインド位置保存
            SaveSetting(Saiencom.REG_KEY, "SpTin", "Top", Top)
            SaveSetting(Saiencom.REG_KEY, "SpTin", "Left", Left)
            Me.Close()              ' 閉じる
        Catch ex As Exception
            ' A rollback is attempted only while a transaction is open. A failure during the
            ' reload after the commit therefore leaves the new table contents in place.
            If sqlDb(0).TransactionState(0) Then sqlDb(0).RollbackTransaction(0)
            '--*** エラーメッセージ表示 ***
            MessageBox.Show(Saiencom.ErrorMessage(ex), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Focus alone sets the flag, so pressing OK after entering the grid rewrites the table even if
    ''' no cell value changed.
    ''' </summary>
    Private Sub DataGridView1_Enter1(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Enter
        Sw_Tin_update = 1
    End Sub
End Class
