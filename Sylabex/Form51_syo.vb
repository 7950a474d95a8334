''' <summary>
''' Lists the records of the 品名台帳 table in an eight-column grid and, on OK, writes the grid's
''' contents back to that table. Load restores the window position saved under the registry section
''' SpSyo. It then calls Read_Syo_Rtn and copies SyoTbl entries 1 to Syo_max into the grid. The
''' shared flag Sw_Syo_update is cleared after loading and set to 1 whenever the grid gains focus.
''' OK rewrites the table only when that flag is 1, then refreshes the main form's tree, saves the
''' window position and closes.
''' </summary>
Public Class Form51_syo

    Private Sub Form51_syo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intSyoCnt As Integer
        Dim StLeft, StTop As Integer

        Me.Cursor = Cursors.WaitCursor

        ' 画面の位置をレジストリから取得
        StLeft = Val(GetSetting(REG_KEY, "SpSyo", "Left", "0"))
        StTop = Val(GetSetting(REG_KEY, "SpSyo", "Top", "0"))

        '初期位置の設定
        If (StLeft = 0 And StTop = 0) Or (StLeft + StTop > 2000) Then
            StartPosition = FormStartPosition.CenterScreen
        Else
            Left = StLeft
            Top = StTop
        End If
        'DataGridView1 --------------------

        '更新スイッチOFFリセット
        Sw_Syo_update = 0

        ' The wait cursor covers only the registry reads. It is reset before the grid is set up
        ' and filled.
        Me.Cursor = Cursors.Default

        With DataGridView1
            .EnableHeadersVisualStyles = False   'VisualStyles無効
            .MultiSelect = False                 '複数行選択不可
            .BorderStyle = BorderStyle.Fixed3D   '罫線を立体にする
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Lavender '奇数行の色


            'セル文字の位置指定
            .Columns("Column1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Column2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Column3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Column4").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Column5").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Column6").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Column7").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Column8").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            ''行ヘッダー,列ヘッダのセンタリング
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Because users cannot add rows, the spare blank rows created below are the only place
            ' to type new items.
            .AllowUserToAddRows = False
        End With


        'script---
        Read_Syo_Rtn()

        ' The grid gets 50 empty rows after the loaded items. For example, 30 items give 80 rows,
        ' with rows 30 to 79 left blank.
        DataGridView1.RowCount = Syo_max + 50
        'script---

        For intSyoCnt = 1 To Syo_max

            ' SyoTbl is read from index 1, so item n goes to grid row n-1. Numeric columns fall
            ' back to 0 and text columns to "".
            DataGridView1(0, intSyoCnt - 1).Value = CNull(SyoTbl(intSyoCnt).Jan, 0)
            DataGridView1(1, intSyoCnt - 1).Value = CNull(SyoTbl(intSyoCnt).Hinmei, "")
            DataGridView1(2, intSyoCnt - 1).Value = CNull(SyoTbl(intSyoCnt).Kana, "")
            DataGridView1(3, intSyoCnt - 1).Value = CNull(SyoTbl(intSyoCnt).Dai, 0)
            DataGridView1(4, intSyoCnt - 1).Value = CNull(SyoTbl(intSyoCnt).Kday, 0)
            DataGridView1(5, intSyoCnt - 1).Value = CNull(SyoTbl(intSyoCnt).Rensaku, 0)
            DataGridView1(6, intSyoCnt - 1).Value = CNull(SyoTbl(intSyoCnt).Teikyo, 0)
            DataGridView1(7, intSyoCnt - 1).Value = CNull(SyoTbl(intSyoCnt).Comment, "")

        Next intSyoCnt

        '更新スイッチOFFリセット
        Sw_Syo_update = 0

        DataGridView1.Focus() '20100221
        Grid_Text_Rtn(DataGridView1)
        ' Mono starts editing the first cell before it is filled: show it its value, or leaving the grid blanks it.
        DataGridView1.RefreshEdit()

    End Sub

    Private Sub Cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_OK.Click
        Dim intSyoCnt As Integer

        Try

            ' Without focus having entered the grid, the table is left untouched and OK only
            ' refreshes the tree and closes.
            If Sw_Syo_update = 1 Then

                'script---
                sqlDb(1).BeginTransaction(1)
                ' The delete and the inserts share one transaction, so an insert that throws
                ' leaves the table as it was.
                strSQL = "DELETE FROM 品名台帳 "
                ' Every row of the table is deleted and then rebuilt from the grid. Any item not
                ' present in the grid is therefore lost after commit.
                sqlCmd = sqlDb(1).sqlExecute(1, strSQL)
                sqlCmd.ExecuteNonQuery()
                'script---

                For intSyoCnt = 1 To DataGridView1.RowCount

                    ' Rows whose first column is empty or zero are skipped, which drops the unused
                    ' blank rows.
                    If CNull(DataGridView1(0, intSyoCnt - 1).Value, 0) <> 0 Then

                        'script---
                        strSQL = "INSERT INTO 品名台帳 ("             ';ﾌﾟﾛﾊﾟﾃｨｰ
                        strSQL = strSQL + "ＪＡＮコード,"
                        strSQL = strSQL + "品名,"
                        strSQL = strSQL + "品名カナ,"
                        strSQL = strSQL + "大分類,"
                        strSQL = strSQL + "収穫日数,"
                        strSQL = strSQL + "連作間隔,"
                        strSQL = strSQL + "提供,"
                        strSQL = strSQL + "コメント"
                        strSQL = strSQL + ") VALUES ("
                        ' Text values are wrapped in single quotes, with embedded quotes doubled.
                        ' For example, O'Ren becomes 'O''Ren'. An empty cell becomes a single
                        ' space.
                        strSQL = strSQL & "'" & Replace(CNull(DataGridView1(0, intSyoCnt - 1).Value, " "), "'", "''") & "',"
                        strSQL = strSQL & "'" & Replace(CNull(DataGridView1(1, intSyoCnt - 1).Value, " "), "'", "''") & "',"
                        strSQL = strSQL & "'" & Replace(CNull(DataGridView1(2, intSyoCnt - 1).Value, " "), "'", "''") & "',"
                        ' Val keeps only a leading number, so "12abc" is stored as 12 and
                        ' non-numeric text is stored as 0.
                        strSQL = strSQL & Val(CNull(DataGridView1(3, intSyoCnt - 1).Value, 0)) & ","
                        strSQL = strSQL & Val(CNull(DataGridView1(4, intSyoCnt - 1).Value, 0)) & ","
                        strSQL = strSQL & Val(CNull(DataGridView1(5, intSyoCnt - 1).Value, 0)) & ","
                        strSQL = strSQL & Val(CNull(DataGridView1(6, intSyoCnt - 1).Value, 0)) & ","
                        strSQL = strSQL & "'" & Replace(CNull(DataGridView1(7, intSyoCnt - 1).Value, " "), "'", "''") & "'"
                        strSQL = strSQL + ")"

                        sqlCmd = sqlDb(1).sqlExecute(1, strSQL)
                        sqlCmd.ExecuteNonQuery()
                        'script---

                    End If

                Next intSyoCnt

                'script---
                sqlDb(1).CommitTransaction(1)
                'script---

                Sleep(ww_MdbTime * 1000)

                '品名データの更新
                Read_Syo_Rtn()

            End If

            ' The tree on the main form is refreshed on every OK, whether or not the table was
            ' rewritten.
            Form2_Main.Refresh_Tree_A_Rtn()

            Me.Cursor = Cursors.Default
            ' 座標をレジストリに保存
            SaveSetting(REG_KEY, "SpSyo", "Top", Top)
            ' The position is saved only on the OK path, so closing the form any other way keeps
            ' the previous coordinates.
            SaveSetting(REG_KEY, "SpSyo", "Left", Left)

            Close()   '終了

        Catch ex As Exception
            ' The rollback happens only if a transaction is still open. The form stays open after
            ' the error message, so OK can be pressed again.
            If sqlDb(1).TransactionState(1) Then sqlDb(1).RollbackTransaction(1)
            MessageBox.Show(ErrorMessage(ex), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' The flag is raised on focus entry, not on an actual edit. Simply clicking into the grid is
    ''' enough to make OK rewrite the table.
    ''' </summary>
    Private Sub DataGridView1_Enter1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Enter
        'セルに変更があった時
        Sw_Syo_update = 1
    End Sub

End Class
