' Imports a Shift_JIS CSV file into one of two database tables chosen in Cbo_imp, listing each
' line read and each rejected field in List1. Choosing a type fills in a default file name, and
' Cmd_imp_open lets the user pick another. Cmd_imp_Text checks the inputs, sets the shared Sw_Csv
' mode, runs the matching Csv_*_Rtn import and then the matching Read_*_Rtn reread. The import
' routines share state with the rest of the program: each line lands in Buf, Csv_Henkan is called,
' and the fields are read from ON_text, while Sw_Rc carries the outcome back to the click handler
' for its final message. The form position is kept in the registry under "SpImp", restored on load
' and saved when Cmd_OK closes the form.
Option Strict Off
Option Explicit On
Imports System
Imports System.Text
Imports System.IO

Public Class Form7_Imp

    Private Sub Form7_Imp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor = Cursors.WaitCursor

        '位置の復元 
        Dim wleft As Integer = Val(GetSetting(REG_KEY, "SpImp", "Left", "0"))
        Dim wtop As Integer = Val(GetSetting(REG_KEY, "SpImp", "Top", "0"))
        ' A stored pair of zeros, which is the GetSetting default when nothing was saved, or a sum
        ' above 2000 falls back to centering; e.g. Left 1500 and Top 600 give 2100, so the form is
        ' centered.
        If (wleft = 0 And wtop = 0) Or (wleft + wtop > 2000) Then
            StartPosition = FormStartPosition.CenterScreen
        Else
            Left = wleft
            Top = wtop
        End If

        ' Item order fixes the index that Cmd_imp_Text and Cbo_imp_SelectedIndexChanged switch on:
        ' 0 is 品名データ and 1 is 大分類データ.
        Cbo_imp.Items.Clear()
        Cbo_imp.Items.Add("品名データ")
        Cbo_imp.Items.Add("大分類データ")

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Pre-fills the dialog with the current path so it opens there; the text box only changes when
    ''' the user confirms with OK, so cancelling keeps the earlier path.
    ''' </summary>
    Private Sub Cmd_imp_open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_imp_open.Click
        Dim ret As DialogResult

        OpenFileDialog1.Filter = "ﾃｷｽﾄ(.csv)|*.csv"
        OpenFileDialog1.FilterIndex = 1
        If Trim(Txt_imp_file.Text) <> "" Then
            OpenFileDialog1.FileName = Trim(Txt_imp_file.Text)
        Else
            OpenFileDialog1.FileName = ""
        End If
        OpenFileDialog1.Multiselect = False
        ret = OpenFileDialog1.ShowDialog()
        If ret = System.Windows.Forms.DialogResult.OK Then
            Txt_imp_file.Text = OpenFileDialog1.FileName
        End If

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Checks run in order: a path is given, Dir finds the file, and a data type is chosen. The
    ''' first failure shows a message and returns before any table is touched.
    ''' </summary>
    Private Sub Cmd_imp_Text_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_imp_Text.Click
        Dim wFn As Integer

        If Txt_imp_file.Text = "" Then
            MsgBox("テキストファイルが指定されていません。", MsgBoxStyle.Exclamation, "インポート")
            Exit Sub
        End If
        If Dir(Txt_imp_file.Text) = "" Then
            MsgBox("テキストファイルが存在しません。", MsgBoxStyle.Exclamation, "インポート")
            Exit Sub
        End If
        If Cbo_imp.SelectedIndex = -1 Then
            MsgBox("データの種類が指定されていません。", MsgBoxStyle.Exclamation, "インポート")
            Exit Sub
        End If

        ' Opt_Add1 checked gives Sw_Csv = 0, which keeps the table's rows and updates or inserts
        ' line by line; otherwise Sw_Csv = 1 makes the import routine delete every row of the
        ' table first.
        If Opt_Add1.Checked = True Then
            Sw_Csv = 0
        Else
            Sw_Csv = 1
        End If

        ' For .xls/.xlsx files the CSV routines are skipped, so only the reread runs. Sw_Rc is
        ' set to 1, since nothing was read, and the error message is shown.
        If UCase(Strings.Right(Txt_imp_file.Text, 3)) = "XLS" Or UCase(Strings.Right(Txt_imp_file.Text, 4)) = "XLSX" Then
            wFn = 1
        Else
            wFn = 0
        End If

        Cursor = Cursors.WaitCursor

        List1.Items.Clear()
        ' Sw_Rc is reset before each run, and the import routines set it to 2 when reading stops
        ' early, or to 1 when the file or the database fails. The buttons stay off while the
        ' import lets other clicks through.
        Sw_Rc = 0
        Cmd_imp_Text.Enabled = False
        Cmd_OK.Enabled = False
        Try
            ' Each case runs the import and then the reread. An exception from either jumps to
            ' Catch, so in case 0 a failing Csv_Syo_Rtn also skips Read_Syo_Rtn, and Sw_Rc becomes
            ' 1.
            Select Case Cbo_imp.SelectedIndex
                Case 0
                    '   CSVの場合
                    If wFn = 0 Then
                        Call Csv_Syo_Rtn()
                    Else
                        Sw_Rc = 1
                    End If

                    ' Pauses through Sleep for ww_MdbTime scaled by 1000 between writing and
                    ' rereading.
                    Sleep(ww_MdbTime * 1000)
                    ' Read_Syo_Rtn runs only while Syo_max is below 10000; at 10000 or more the
                    ' reread is skipped and Sw_Rc is left as it was.
                    If Syo_max < 10000 Then
                        Call Read_Syo_Rtn()
                    End If

                Case 1
                    '   CSVの場合
                    If wFn = 0 Then
                        Call Csv_Dai_Rtn()
                    Else
                        Sw_Rc = 1
                    End If

                    Sleep(ww_MdbTime * 1000)

                    Call Read_Dai_Rtn()

            End Select
        Catch ex As Exception
            Sw_Rc = 1
        End Try
        Cmd_imp_Text.Enabled = True
        Cmd_OK.Enabled = True
        Cursor = Cursors.Default
        ' Any nonzero Sw_Rc, whether 1 or 2, gives the same error message; the per-line details
        ' are in List1.
        If Sw_Rc = 0 Then
            MsgBox("終了しました｡", MsgBoxStyle.Information, "インポート")
        Else
            MsgBox("エラーがありました！", MsgBoxStyle.Exclamation, "インポート")
        End If
    End Sub
    ''' <summary>
    ''' Writes the position that Form7_Imp_Load reads back under the same "SpImp" keys.
    ''' </summary>
    Private Sub Cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_OK.Click
        '位置の保存 
        SaveSetting(REG_KEY, "SpImp", "Top", Me.Top)
        SaveSetting(REG_KEY, "SpImp", "Left", Me.Left)

        Me.Close()
    End Sub
    Private Sub Cbo_imp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo_imp.SelectedIndexChanged
        ' Changes the shared Sw_DatPath itself, so later users of it see the trailing backslash;
        ' e.g. "Data" becomes "Data\" and index 0 then proposes "Data\Hinmei.CSV". Selecting a
        ' type overwrites any path typed or picked before.
        If Not Strings.Right(Sw_DatPath, 1) = "\" Then
            Sw_DatPath = Sw_DatPath & "\"
        End If
        Select Case Cbo_imp.SelectedIndex
            Case 0
                Txt_imp_file.Text = Sw_DatPath & "Hinmei.CSV"
            Case 1
                Txt_imp_file.Text = Sw_DatPath & "Daibun.CSV"
        End Select
    End Sub
    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted SQL literal; e.g. A'B becomes
    ''' A''B. Numeric columns do not use it, because they are built with Val, which yields only a
    ''' number.
    ''' </summary>
    Private Function SqlStr(ByVal value As Object) As String
        Return Replace(CStr(value), "'", "''")
    End Function
    ''' <summary>
    ''' Reads the file line by line and writes one 品名台帳 row per valid line, keyed on Janコード from the
    ''' first field: a SELECT on that key decides between UPDATE and INSERT. Fields 4 to 7 go
    ''' through Val, so text that does not start with a number is stored as 0, e.g. "abc" gives 0
    ''' and "12kg" gives 12.
    ''' </summary>
    Private Sub Csv_Syo_Rtn()
        Dim wrecCnt As Integer
        Dim wmode As Integer
        Dim ss As String

        '===>V6.0.4 Str
        '   指定ファイル名をセット
        Dim fname As String = Txt_imp_file.Text
        '   読込用ファイルをオープン
        ' The file is opened before the delete, so a file that cannot be opened leaves the table
        ' as it was. It is closed however the import ends.
        Using sr As New IO.StreamReader(fname, Encoding.GetEncoding("Shift_JIS"))
            '===>V6.0.4 End

            If Sw_Csv <> 0 Then
                ' The delete is committed in its own transaction before any line is read. The
                ' writes that follow run outside it, so a later stop leaves the emptied table
                ' holding only the lines already written.
                sqlDb(1).BeginTransaction(1)
                strSQL = "DELETE FROM 品名台帳 "
                sqlCmd = sqlDb(1).sqlExecute(1, strSQL)
                sqlCmd.ExecuteNonQuery()
                sqlDb(1).CommitTransaction(1)
                List1.Items.Clear()
                wrecCnt = 0
            End If

            ' Peek returns -1 at end of stream, so the loop runs until the last line or until a
            ' stop row exits it.
            Do While sr.Peek >= 0
                wrecCnt = wrecCnt + 1
                wmode = 0

                Buf = sr.ReadLine()
                Call Csv_Henkan()
                System.Console.WriteLine("■read_csv■" & Buf & ON_text(1))
                ' An empty first field stops reading the whole file and sets Sw_Rc = 2, so the final
                ' message reports an error. Lines before it have already been written and stay
                ' written.
                If Trim(ON_text(1)) = "" Then
                    Sw_Rc = 2       '入力エラー
                    Exit Do
                End If
                ' Shift_JIS uses two bytes for full-width characters, so a byte count larger than
                ' the character count means the first field holds one, and the line is taken as a
                ' heading and skipped. E.g. "JANコード" is 7 characters but 10 bytes.
                If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(ON_text(1)) <> Len(ON_text(1)) Then
                    ss = "第" & wrecCnt & "行目 見出し項目です"
                    List1.Items.Add(ss)
                    wmode = 3
                Else
                    ' Both field checks always run, so one line can log two messages; either
                    ' failure sets wmode = 1 and the line is not written. A 14-character code, for
                    ' example, fails here.
                    If Len(ON_text(1)) > 0 And Len(ON_text(1)) <= 13 Then
                        '   OK =無処理
                    Else
                        ss = "第" & wrecCnt & "行目" & "[ＪＡＮコード]" & Chr(34) & ON_text(1) & Chr(34) & "桁数の誤り"
                        List1.Items.Add(ss)
                        wmode = 1
                    End If
                    If Len(ON_text(2)) > 0 And Len(ON_text(2)) <= 50 Then
                        '   OK =無処理
                    Else
                        ss = "第" & wrecCnt & "行目" & "[品名]" & Chr(34) & ON_text(2) & Chr(34) & "桁数の誤り"
                        List1.Items.Add(ss)
                        wmode = 1
                    End If
                End If
                ' Only wmode 0 reaches the database; headings (3) and length errors (1) are
                ' skipped, but reading goes on with the next line.
                If wmode = 0 Then
                    strSQL = "SELECT * FROM 品名台帳 WHERE Janコード = '" & SqlStr(ON_text(1)) & "'"
                    datSet1 = New DataSet("品名台帳")
                    datSet1 = sqlDb(1).datasetFetch(1, strSQL, datSet1, "品名台帳")
                    If datSet1.Tables("品名台帳").Rows.Count > 0 Then
                        strSQL = "UPDATE 品名台帳 SET "
                        ' Names are stored up to the 50 characters the check allows.
                        strSQL = strSQL & " 品名 = '" & SqlStr(CNull(Strings.Left(ON_text(2), 50), " ")) & "',"
                        strSQL = strSQL & " 品名カナ = '" & SqlStr(CNull(Strings.Left(ON_text(3), 48), " ")) & "',"
                        strSQL = strSQL & " 大分類 = " & Val(ON_text(4)) & ","
                        strSQL = strSQL & " 収穫日数 = " & Val(ON_text(5)) & ","
                        strSQL = strSQL & " 連作間隔 = " & Val(ON_text(6)) & ","
                        strSQL = strSQL & " 提供 = " & Val(ON_text(7)) & ","
                        strSQL = strSQL & " コメント = '" & SqlStr(CNull(ON_text(8), " ")) & "'"
                        strSQL = strSQL & "  WHERE Janコード = '" & SqlStr(ON_text(1)) & "'"
                    Else
                        strSQL = "INSERT INTO 品名台帳 ("
                        strSQL = strSQL & "Janコード,"
                        strSQL = strSQL & "品名,"
                        strSQL = strSQL & "品名カナ,"
                        strSQL = strSQL & "大分類,"
                        strSQL = strSQL & "収穫日数,"
                        strSQL = strSQL & "連作間隔,"
                        strSQL = strSQL & "提供,"
                        strSQL = strSQL & "コメント"
                        strSQL = strSQL & ") VALUES ('"
                        strSQL = strSQL & SqlStr(ON_text(1)) & "',"
                        strSQL = strSQL & "'" & SqlStr(CNull(Strings.Left(ON_text(2), 50), " ")) & "',"
                        strSQL = strSQL & "'" & SqlStr(CNull(Strings.Left(ON_text(3), 48), " ")) & "',"
                        strSQL = strSQL & Val(ON_text(4)) & ","
                        strSQL = strSQL & Val(ON_text(5)) & ","
                        strSQL = strSQL & Val(ON_text(6)) & ","
                        strSQL = strSQL & Val(ON_text(7)) & ","
                        strSQL = strSQL & "'" & SqlStr(CNull(ON_text(8), " ")) & "'"
                        strSQL = strSQL & ")"
                    End If
                    sqlCmd = sqlDb(1).sqlExecute(1, strSQL)
                    sqlCmd.ExecuteNonQuery()
                    datSet1 = Nothing
                End If
                ' The raw line is listed for every line read, including skipped ones, so each
                ' message appears just before the line it describes.
                List1.Items.Add(Buf)
                ' DoEvents lets List1 repaint while the loop is still running.
                System.Windows.Forms.Application.DoEvents()
            Loop

        End Using

    End Sub
    ''' <summary>
    ''' Follows the same flow as Csv_Syo_Rtn for the 大分類 table, with the same stop, heading and name
    ''' checks, but the key is a code of 1 to 8 characters used as a number.
    ''' </summary>
    Private Sub Csv_Dai_Rtn()
        Dim wrecCnt As Integer
        Dim wmode As Integer
        Dim ss As String

        '===>V6.0.4 Str
        '   指定ファイル名をセット
        Dim fname As String = Txt_imp_file.Text
        '   読込用ファイルをオープン
        Using sr As New IO.StreamReader(fname, Encoding.GetEncoding("Shift_JIS"))
            '===>V6.0.4 End


            If Sw_Csv <> 0 Then
                sqlDb(1).BeginTransaction(1)
                strSQL = "DELETE FROM 大分類 "
                sqlCmd = sqlDb(1).sqlExecute(1, strSQL)
                sqlCmd.ExecuteNonQuery()
                sqlDb(1).CommitTransaction(1)
                List1.Items.Clear()
                wrecCnt = 0
            End If

            Do While sr.Peek >= 0
                wrecCnt = wrecCnt + 1
                wmode = 0

                Buf = sr.ReadLine()
                Call Csv_Henkan()
                System.Console.WriteLine("■read_csv■" & Buf & ON_text(1))
                If Trim(ON_text(1)) = "" Then
                    Sw_Rc = 2       '入力エラー
                    Exit Do
                End If
                If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(ON_text(1)) <> Len(ON_text(1)) Then
                    ss = "第" & wrecCnt & "行目 見出し項目です"
                    List1.Items.Add(ss)
                    wmode = 3
                Else
                    If Len(ON_text(1)) > 0 And Len(ON_text(1)) <= 8 Then
                        '   OK =無処理
                    Else
                        ss = "第" & wrecCnt & "行目" & "[大分類コード]" & Chr(34) & ON_text(1) & Chr(34) & "桁数の誤り"
                        List1.Items.Add(ss)
                        wmode = 1
                    End If
                    If Len(ON_text(2)) > 0 And Len(ON_text(2)) <= 50 Then
                        '   OK =無処理
                    Else
                        ss = "第" & wrecCnt & "行目" & "[大分類名]" & Chr(34) & ON_text(2) & Chr(34) & "桁数の誤り"
                        List1.Items.Add(ss)
                        wmode = 1
                    End If
                End If
                ' Besides the length check, the code must evaluate by Val to 1 through 99,999,999.
                ' "ABC" passes the length test but gives 0 and is skipped with no message, while
                ' "007" is stored as 7.
                If wmode = 0 And Val(ON_text(1)) >= 1 And Val(ON_text(1)) < 100000000 Then
                    ' The key is compared as a number, so "7" and "007" address the same row.
                    strSQL = "SELECT * FROM 大分類 WHERE 大分類 = " & Val(ON_text(1))
                    datSet2 = New DataSet("大分類")
                    datSet2 = sqlDb(1).datasetFetch(1, strSQL, datSet2, "大分類")
                    If datSet2.Tables("大分類").Rows.Count > 0 Then
                        strSQL = "UPDATE 大分類 SET "
                        strSQL = strSQL & " 大分類名 = '" & SqlStr(CNull(ON_text(2), " ")) & "'"
                        strSQL = strSQL & "  WHERE 大分類 = " & Val(ON_text(1))
                    Else
                        strSQL = "INSERT INTO 大分類 ("
                        strSQL = strSQL & "大分類,"
                        strSQL = strSQL & "大分類名"
                        strSQL = strSQL & ") VALUES ("
                        strSQL = strSQL & Val(ON_text(1)) & ","
                        strSQL = strSQL & "'" & SqlStr(CNull(ON_text(2), " ")) & "'"
                        strSQL = strSQL & ")"
                    End If
                    sqlCmd = sqlDb(1).sqlExecute(1, strSQL)
                    sqlCmd.ExecuteNonQuery()
                    datSet2 = Nothing
                End If
                List1.Items.Add(Buf)
                System.Windows.Forms.Application.DoEvents()
            Loop

        End Using

    End Sub
    ''' <summary>
    ''' Imports into 区画台帳 through sqlDb(0) instead of sqlDb(1), reading with Encoding.Default rather
    ''' than Shift_JIS. Rows are matched on the three numbers 畑番号, 畝番号 and 区画番号 taken from fields 1
    ''' to 3, and fields 4 to 10 fill the other columns.
    ''' </summary>
    Private Sub Csv_Tin_Rtn()
        Dim wrecCnt As Integer
        Dim wmode As Integer
        Dim ss As String

        '===>V6.0.4 Str
        '   指定ファイル名をセット
        Dim fname As String = Txt_imp_file.Text
        '   読込用ファイルをオープン
        Dim sr As New IO.StreamReader(fname, Encoding.Default)
        '===>V6.0.4 End

        If Sw_Csv <> 0 Then
            sqlDb(0).BeginTransaction(0)
            strSQL = "DELETE FROM 区画台帳 "
            sqlCmd = sqlDb(0).sqlExecute(0, strSQL)
            sqlCmd.ExecuteNonQuery()
            sqlDb(0).CommitTransaction(0)
            List1.Items.Clear()
            wrecCnt = 0
        End If

        Do While sr.Peek >= 0
            wrecCnt = wrecCnt + 1
            wmode = 0

            Buf = sr.ReadLine()
            Call Csv_Henkan()

            System.Console.WriteLine("■read_csv■" & Buf & ON_text(1))
            ' Reading stops only when the first field is exactly one space, not on the empty or
            ' blank field that stops the other routines.
            If ON_text(1) = " " Then
                Sw_Rc = 2       '入力エラー
                Exit Do
            End If
            If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(ON_text(1)) <> Len(ON_text(1)) Then
                ss = "第" & wrecCnt & "行目 見出し項目です"
                List1.Items.Add(ss)
                wmode = 3
            Else
                ' The same 1-to-8 and 1-to-50 length limits apply to fields 1 and 2, even though
                ' both are then used as numbers in the key.
                If Len(ON_text(1)) > 0 And Len(ON_text(1)) <= 8 Then
                    '   OK =無処理
                Else
                    ss = "第" & wrecCnt & "行目" & "[区画台帳コード]" & Chr(34) & ON_text(1) & Chr(34) & "桁数の誤り"
                    List1.Items.Add(ss)
                    wmode = 1
                End If
                If Len(ON_text(2)) > 0 And Len(ON_text(2)) <= 50 Then
                    '   OK =無処理
                Else
                    ss = "第" & wrecCnt & "行目" & "[区画台帳名]" & Chr(34) & ON_text(2) & Chr(34) & "桁数の誤り"
                    List1.Items.Add(ss)
                    wmode = 1
                End If
            End If
            ' Only field 1 is range-checked; fields 2 and 3 reach the key through Val as they are,
            ' so non-numeric text there becomes 0.
            If wmode = 0 And Val(ON_text(1)) >= 1 And Val(ON_text(1)) < 100000000 Then
                strSQL = "SELECT * FROM 区画台帳 " &
                         "WHERE 畑番号 = " & Val(ON_text(1)) &
                         " AND 畝番号 = " & Val(ON_text(2)) &
                         " AND 区画番号 = " & Val(ON_text(3))
                datSet2 = New DataSet("区画台帳")
                datSet2 = sqlDb(0).datasetFetch(0, strSQL, datSet2, "区画台帳")
                If datSet2.Tables("区画台帳").Rows.Count > 0 Then
                    strSQL = "UPDATE 区画台帳 SET "
                    strSQL = strSQL & " ＪＡＮコード = '" & SqlStr(CNull(ON_text(4), " ")) & "',"
                    strSQL = strSQL & " 開始日 = " & Val(ON_text(5)) & ","
                    strSQL = strSQL & " 終了日 = " & Val(ON_text(6)) & ","
                    strSQL = strSQL & " 連作間隔 = " & Val(ON_text(7)) & ","
                    ' The UPDATE branch cuts 施肥, 農薬 and メモ to 48 characters, while the INSERT
                    ' branch passes them whole.
                    strSQL = strSQL & " 施肥 = '" & SqlStr(CNull(Strings.Left(ON_text(8), 48), " ")) & "',"
                    strSQL = strSQL & " 農薬 = '" & SqlStr(CNull(Strings.Left(ON_text(9), 48), " ")) & "',"
                    strSQL = strSQL & " メモ = '" & SqlStr(CNull(Strings.Left(ON_text(10), 48), " ")) & "'"
                    strSQL = strSQL & "  WHERE 畑番号 = " & Val(ON_text(1))
                    strSQL = strSQL & "  AND   畝番号 = " & Val(ON_text(2))
                    strSQL = strSQL & "  AND   区画番号 = " & Val(ON_text(3))
                Else
                    strSQL = "INSERT INTO 区画台帳 ("
                    strSQL = strSQL & "畑番号,畝番号,区画番号,ＪＡＮコード,開始日,終了日,連作間隔,施肥,農薬,メモ"
                    strSQL = strSQL & ") VALUES ("
                    strSQL = strSQL & Val(ON_text(1)) & ","
                    strSQL = strSQL & Val(ON_text(2)) & ","
                    strSQL = strSQL & Val(ON_text(3)) & ","
                    strSQL = strSQL & "'" & SqlStr(CNull(ON_text(4), " ")) & "',"
                    strSQL = strSQL & Val(ON_text(5)) & ","
                    strSQL = strSQL & Val(ON_text(6)) & ","
                    strSQL = strSQL & Val(ON_text(7)) & ","
                    strSQL = strSQL & "'" & SqlStr(CNull(ON_text(8), " ")) & "',"
                    strSQL = strSQL & "'" & SqlStr(CNull(ON_text(9), " ")) & "',"
                    strSQL = strSQL & "'" & SqlStr(CNull(ON_text(10), " ")) & "'"
                    strSQL = strSQL & ")"
                End If
                sqlCmd = sqlDb(0).sqlExecute(0, strSQL)
                sqlCmd.ExecuteNonQuery()
                datSet2 = Nothing
            End If
            List1.Items.Add(Buf)
            System.Windows.Forms.Application.DoEvents()
        Loop

        ' The reader is closed once the loop ends, either at end of file or at the stop row.
        sr.Close()

    End Sub
End Class
