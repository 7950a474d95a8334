''' <summary>
''' Edits the 大分類 table as a two-column grid of number and name. Load restores the window position
''' saved in the registry, reloads DaiTbl through Read_Dai_Rtn and copies it into the grid. Entering
''' the grid sets the shared flag Sw_Dai_update to 1. If the flag is set, OK deletes every row of
''' the table and inserts the grid rows again in one transaction. OK then refreshes the main tree,
''' saves the position and closes.
''' </summary>
Public Class Form52_dai

    Private Sub Form52_dai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        Dim i As Integer
        Me.Cursor = Cursors.Default
        '起動位置選択
        'レジストリから起動位置を取得
        Dim X As Integer = Val(GetSetting(REG_KEY, "SpDai", "Left", "0"))
        Dim Y As Integer = Val(GetSetting(REG_KEY, "SpDai", "Top", "0"))

        ' And binds tighter than Or, so this reads as (both zero) or (sum above 2000). For
        ' example, a stored 1500 and 800 sum to 2300, so the form opens centred.
        If X = 0 And Y = 0 Or X + Y > 2000 Then
            Me.StartPosition = FormStartPosition.CenterScreen
        Else
            Me.Left = X
            Me.Top = Y
        End If
        '更新なし
        Sw_Dai_update = 0

        Me.Cursor = Cursors.Default

        With DataGridView1

            .EnableHeadersVisualStyles = False      'VisualStyleBackColor を使用しない
            .MultiSelect = False
            .BorderStyle = BorderStyle.Fixed3D     'スタイルを変更
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Lavender   'デフォルトのbackcolor
            '見出し位置
            .Columns.Item("Column1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item("Column2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            .AllowUserToAddRows = False                       '行追加を無効とする

        End With
        Call Read_Dai_Rtn()
        '件数設定
        DataGridView1.RowCount = Dai_max + 50       '最終行設定

        ' DaiTbl is read from index 1, while grid rows start at 0.
        For i = 1 To Dai_max
            DataGridView1.Item(0, i - 1).Value = CNull(DaiTbl(i).Bum, 0)
            DataGridView1.Item(1, i - 1).Value = CNull(DaiTbl(i).Bummei, "")

        Next i

        Sw_Dai_update = 0

        DataGridView1.Focus()
        Grid_Text_Rtn(DataGridView1)
        ' Mono starts editing the first cell before it is filled: show it its value, or leaving the grid blanks it.
        DataGridView1.RefreshEdit()

    End Sub

    Private Sub Cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_OK.Click
        Try
            '読みかえすか調べる
            If Sw_Dai_update = 1 Then
                Call sqlDb(1).BeginTransaction(1)
                strSQL = "DELETE FROM 大分類 "

                sqlCmd = sqlDb(1).sqlExecute(1, strSQL)
                sqlCmd.ExecuteNonQuery()

                For i As Integer = 1 To DataGridView1.RowCount
                    ' A row is written only when its first cell does not give back the 999999
                    ' default, which skips the blank spare rows.
                    If CNull(DataGridView1.Item(0, i - 1).Value, 999999) <> 999999 Then

                        strSQL = "INSERT INTO 大分類 ("
                        strSQL &= "大分類,"
                        strSQL &= "大分類名"
                        strSQL &= ") VALUES ("

                        ' The number goes in unquoted after Val, so "12abc" becomes 12.
                        strSQL &= Val(CNull(DataGridView1.Item(0, i - 1).Value, 0)) & ","
                        '項目名
                        strSQL &= "'" & Replace(CNull(DataGridView1.Item(1, i - 1).Value, " "), "'", "''") & "'"

                        strSQL &= ")"

                        sqlCmd = sqlDb(1).sqlExecute(1, strSQL)
                        sqlCmd.ExecuteNonQuery()
                    End If
                Next i
                Call sqlDb(1).CommitTransaction(1)

                ' Waits ww_MdbTime × 1000 through Sleep before DaiTbl is read back.
                Call Sleep(ww_MdbTime * 1000)

                Call Read_Dai_Rtn()

            End If
            ' Runs whether or not the table was rewritten.
            Form2_Main.Refresh_Tree_A_Rtn()
            Me.Cursor = Cursors.Default

            '終了処理
            Call SaveSetting(REG_KEY, "SpDai", "Top", Me.Top)
            Call SaveSetting(REG_KEY, "SpDai", "Left", Me.Left)

            Me.Close()

        Catch ex As Exception
            ' Rolls back only while a transaction is open, so a failure after the commit leaves
            ' the saved rows in place.
            If sqlDb(1).TransactionState(1) Then sqlDb(1).RollbackTransaction(1)
            MessageBox.Show(ErrorMessage(ex), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DataGridView1_Enter1(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Enter
        ' Entering the grid counts as a change even if nothing is edited, so OK will rewrite the
        ' whole table.
        Sw_Dai_update = 1
    End Sub

End Class
