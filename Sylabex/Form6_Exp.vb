''' <summary>
''' Exports one of two master tables from the database to a Shift_JIS CSV file chosen on this form.
''' Choosing a data kind in the combo box fills in a default file name under the shared data path,
''' and the browse button can replace it. The export button checks both choices, records the header
''' option in the shared Sw_Head and hands off to Exp_Text_Rtn. That routine dispatches by combo
''' index to a writer routine, which fetches rows into the shared datSet1, builds each line in the
''' shared Buf and overwrites the file; any exception becomes Sw_Rc = 1 and a failure message. The
''' window position is restored on load and saved when the OK button closes the form.
''' </summary>
Public Class Form6_Exp

    Private Sub Form6_Exp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tl, tt As Integer

        Cursor = Cursors.WaitCursor

        ' A missing registry value defaults to "0", so on a first run both values are zero and the
        ' form is centered.
        tl = Val(GetSetting(REG_KEY, "TmExp", "Left", "0"))
        tt = Val(GetSetting(REG_KEY, "TmExp", "Top", "0"))
        ' A sum above 2000 is also treated as off-screen: Left 1500 and Top 600 give 2100, so the
        ' form is centered instead of placed there.
        If (tl = 0 And tt = 0) Or (tl + tt > 2000) Then
            StartPosition = FormStartPosition.CenterScreen
            GoTo LndForm
        End If
        Left = tl
        Top = tt
LndForm:

        Cbo_exp.Items.Clear()
        Cbo_exp.Items.Add("品名データ")
        Cbo_exp.Items.Add("大分類データ")

        Cursor = Cursors.Default

    End Sub

    Private Sub Exp_Text_Rtn()

        Cursor = Cursors.WaitCursor
        ' Sw_Rc is shared, so it is reset here before each export decides between success and
        ' failure.
        Sw_Rc = 0

        ' There is no case for -1; the click handler rejects an unselected kind before this is
        ' reached. A file that cannot be written sets the failure flag.
        Try
            Select Case Cbo_exp.SelectedIndex
                Case 0
                    Call Exp_Syo_Rtn()
                Case 1
                    Call Exp_Dai_Rtn()
            End Select
        Catch ex As Exception
            Sw_Rc = 1
        End Try

        Cursor = Cursors.Default

        If Sw_Rc = 0 Then
            MsgBox("正常終了しました｡", MsgBoxStyle.Information, "エクスポート")
        Else
            MsgBox("エクスポートに失敗しました！", MsgBoxStyle.Exclamation, "エクスポート")
        End If

    End Sub

    Private Sub Cbo_exp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo_exp.SelectedIndexChanged

        ' Sw_DatPath is shared and is changed in place, so the trailing backslash stays for later
        ' users; "C:\Data" becomes "C:\Data\" and index 0 then yields "C:\Data\Hinmei.CSV".
        If Strings.Right(Sw_DatPath, 1) <> "\" Then Sw_DatPath = Sw_DatPath & "\"

        Select Case Cbo_exp.SelectedIndex
            Case 0
                Txt_exp_file.Text = Sw_DatPath & "Hinmei.CSV"
            Case 1
                Txt_exp_file.Text = Sw_DatPath & "Daibun.CSV"
        End Select

    End Sub

    Private Sub Cmd_exp_open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_exp_open.Click
        Dim rt As DialogResult

        OpenFileDialog1.Filter = "テキスト(.csv)|*.csv"
        OpenFileDialog1.FilterIndex = 1
        ' Text of only spaces is treated like an empty box, so the dialog opens with no preset
        ' name.
        If Trim(Txt_exp_file.Text) <> "" Then
            OpenFileDialog1.FileName = Trim(Txt_exp_file.Text)
        Else
            OpenFileDialog1.FileName = ""
        End If
        OpenFileDialog1.Multiselect = False
        ' An OpenFileDialog by default accepts only an existing file, so a new export file name
        ' has to be typed into the text box; cancelling leaves the current text unchanged.
        rt = OpenFileDialog1.ShowDialog
        If rt = DialogResult.OK Then Txt_exp_file.Text = OpenFileDialog1.FileName
        Cursor = Cursors.Default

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

        ' Reset on every click so a header choice from an earlier export does not carry over.
        Sw_Head = 0
        If Txt_exp_file.Text <> "" Then
            Cursor = Cursors.WaitCursor
            If Check_Head.Checked = True Then Sw_Head = 1
            Call Exp_Text_Rtn()
        End If

        Cursor = Cursors.Default

    End Sub

    Private Sub Cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_OK.Click

        ' Within this form's code the position is saved only here, so closing the window another
        ' way keeps the previously saved values.
        SaveSetting(REG_KEY, "TmExp", "Top", Me.Top)
        SaveSetting(REG_KEY, "TmExp", "Left", Me.Left)

        Me.Close()

    End Sub

    Private Sub Exp_Syo_Rtn()
        Dim strTxt As String
        Dim sw As System.IO.StreamWriter

        strSQL = "SELECT * FROM 品名台帳 ORDER BY Janコード"

        datSet1 = New DataSet("品名台帳")
        ' The fetch result replaces the empty DataSet, and the loop below looks the table up by
        ' the same name passed here.
        datSet1 = sqlDb(1).datasetFetch(1, strSQL, datSet1, "品名台帳")

        strTxt = Txt_exp_file.Text

        ' False overwrites any existing file rather than appending; an exception from here or from
        ' the fetch propagates to Exp_Text_Rtn, which reports failure.
        sw = New System.IO.StreamWriter(strTxt, False, System.Text.Encoding.GetEncoding("shift_jis"))

        If Sw_Head = 1 Then
            ' The header names the eight columns in the same order as the fields written for each
            ' row below.
            Buf = """Janコード"",""品名"",""品名カナ"",""大分類"",""収穫日数"",""連作間隔"",""提供"",""コメント"""
            sw.WriteLine(Buf)
        End If

        For j = 0 To datSet1.Tables("品名台帳").Rows.Count - 1
            ' Text columns are wrapped in double quotes, with their own quotes doubled, while
            ' numeric columns are written bare.
            Buf = """" & Replace(CNull(datSet1.Tables("品名台帳").Rows(j).Item("Janコード"), ""), """", """""") & """"
            Buf = Buf & ",""" & Replace(CNull(datSet1.Tables("品名台帳").Rows(j).Item("品名"), ""), """", """""") & """"
            Buf = Buf & ",""" & Replace(CNull(datSet1.Tables("品名台帳").Rows(j).Item("品名カナ"), ""), """", """""") & """"
            ' Numeric columns come out bare, so a row with JAN 4901, name ab"c and kind 3 reads
            ' "4901","ab""c", then the kana field, then 3, and so on.
            Buf = Buf & "," & CNull(datSet1.Tables("品名台帳").Rows(j).Item("大分類"), 0)
            Buf = Buf & "," & CNull(datSet1.Tables("品名台帳").Rows(j).Item("収穫日数"), 0)
            Buf = Buf & "," & CNull(datSet1.Tables("品名台帳").Rows(j).Item("連作間隔"), 0)
            Buf = Buf & "," & CNull(datSet1.Tables("品名台帳").Rows(j).Item("提供"), 0)
            Buf = Buf & ",""" & Replace(CNull(datSet1.Tables("品名台帳").Rows(j).Item("コメント"), ""), """", """""") & """"
            sw.WriteLine(Buf)
        Next

        sw.Close()

        ' Clears the shared reference so the next export starts from a fresh DataSet.
        datSet1 = Nothing

    End Sub

    Private Sub Exp_Tin_Rtn()
        Dim strTxt As String
        Dim sw As System.IO.StreamWriter

        ' Plots come out sorted by field, row and plot number, and this table is read through
        ' sqlDb(0), unlike the other two exports.
        strSQL = "SELECT * FROM 区画台帳 ORDER BY 畑番号, 畝番号, 区画番号"

        datSet1 = New DataSet("区画台帳")
        datSet1 = sqlDb(0).datasetFetch(0, strSQL, datSet1, "区画台帳")

        strTxt = Txt_exp_file.Text

        sw = New System.IO.StreamWriter(strTxt, False, System.Text.Encoding.GetEncoding("shift_jis"))

        If Sw_Head = 1 Then
            Buf = """畑番号"",""畝番号"",""区画番号"",""ＪＡＮコード"",""開始日"",""終了日"",""連作間隔"",""施肥"",""農薬"",""メモ"""
            sw.WriteLine(Buf)
        End If

        For j = 0 To datSet1.Tables("区画台帳").Rows.Count - 1
            ' The first column is numeric, so each line starts without a quote; the start and end
            ' dates are also written bare, as whatever value CNull returns for them.
            Buf = CNull(datSet1.Tables("区画台帳").Rows(j).Item("畑番号"), 0)
            Buf = Buf & "," & CNull(datSet1.Tables("区画台帳").Rows(j).Item("畝番号"), 0)
            Buf = Buf & "," & CNull(datSet1.Tables("区画台帳").Rows(j).Item("区画番号"), 0)
            Buf = Buf & ",""" & Replace(CNull(datSet1.Tables("区画台帳").Rows(j).Item("Janコード"), ""), """", """""") & """"
            Buf = Buf & "," & CNull(datSet1.Tables("区画台帳").Rows(j).Item("開始日"), 0)
            Buf = Buf & "," & CNull(datSet1.Tables("区画台帳").Rows(j).Item("終了日"), 0)
            Buf = Buf & "," & CNull(datSet1.Tables("区画台帳").Rows(j).Item("連作間隔"), 0)
            Buf = Buf & ",""" & Replace(CNull(datSet1.Tables("区画台帳").Rows(j).Item("施肥"), ""), """", """""") & """"
            Buf = Buf & ",""" & Replace(CNull(datSet1.Tables("区画台帳").Rows(j).Item("農薬"), ""), """", """""") & """"
            Buf = Buf & ",""" & Replace(CNull(datSet1.Tables("区画台帳").Rows(j).Item("メモ"), ""), """", """""") & """"
            sw.WriteLine(Buf)
        Next

        sw.Close()

        datSet1 = Nothing

    End Sub

    Private Sub Exp_Dai_Rtn()
        Dim strTxt As String
        Dim sw As System.IO.StreamWriter

        strSQL = "SELECT * FROM 大分類 ORDER BY 大分類"

        datSet1 = New DataSet("大分類")
        ' Categories are written in the order of the 大分類 key.
        datSet1 = sqlDb(1).datasetFetch(1, strSQL, datSet1, "大分類")

        strTxt = Txt_exp_file.Text

        sw = New System.IO.StreamWriter(strTxt, False, System.Text.Encoding.GetEncoding("shift_jis"))

        If Sw_Head = 1 Then
            Buf = """大分類"",""大分類名"""
            sw.WriteLine(Buf)
        End If

        For j = 0 To datSet1.Tables("大分類").Rows.Count - 1
            ' Each line has two fields, the bare category number and the quoted name, so category
            ' 2 named ab"c is written as 2,"ab""c".
            Buf = CNull(datSet1.Tables("大分類").Rows(j).Item("大分類"), 0)
            Buf = Buf & ",""" & Replace(CNull(datSet1.Tables("大分類").Rows(j).Item("大分類名"), ""), """", """""") & """"
            sw.WriteLine(Buf)
        Next

        sw.Close()

        datSet1 = Nothing

    End Sub

End Class
