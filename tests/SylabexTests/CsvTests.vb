''' <summary>
''' Round-trips the garden's item and class registers through the export and import screens, driving
''' each screen's own controls and checking the database, the name lookup and the messages. Items
''' reads the item register as comma-joined text so a before and an after can be compared, and
''' Import fills in the import screen, clicks its button and returns what the screen listed. Each
''' test opens the sample garden first and runs its steps inside Ui.Run. Files the tests write
''' themselves are Shift_JIS, like the file the export writes.
''' </summary>
Public Class CsvTests
    Inherits GardenTest

    Private Shared ReadOnly ShiftJis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>The items as text; an empty text field comes back from a CSV as a space.</summary>
    Private Shared Function Items() As String()
        ' Rows are ordered by JAN code so two calls line up position by position, and each value
        ' is trimmed so one that differs only by surrounding spaces compares equal.
        Return Query("SELECT JANコード, 品名, 品名カナ, 大分類, 収穫日数, 連作間隔, 提供, コメント FROM 品名台帳 ORDER BY JANコード").Cast(Of DataRow)().
            Select(Function(r) String.Join(",", r.ItemArray.Select(Function(v) Trim(CStr(v))))).ToArray()
    End Function

    ''' <summary>Imports a file through インポート's own controls and returns what its list shows.</summary>
    Private Shared Function Import(ByVal kind As Integer, ByVal file As String, ByVal replace As Boolean) As String()
        Dim screen As Form7_Imp = Forms.Form7_Imp
        screen.Show()
        ' In these tests kind 0 is the item register and 1 the class register.
        screen.Cbo_imp.SelectedIndex = kind
        screen.Txt_imp_file.Text = file
        ' Both options are set so the choice never depends on the screen's earlier state; with
        ' replace True only the file's rows remain afterwards, as the held-file test shows, while
        ' False adds new codes and updates existing ones.
        screen.Opt_Add2.Checked = replace
        screen.Opt_Add1.Checked = Not replace
        screen.Cmd_imp_Text.PerformClick()
        ' The list holds the lines the import wrote, such as the line-numbered errors checked
        ' below.
        Return screen.List1.Items.Cast(Of Object)().Select(Function(i) CStr(i)).ToArray()
    End Function

    <Fact>
    Public Sub Exported_items_import_back_as_they_were()
        OpenGarden()

        Ui.Run(Sub()
                   Dim before As String() = Items()
                   Dim screen As Form6_Exp = Forms.Form6_Exp
                   screen.Show()
                   ' Choosing kind 0 fills in the default file name checked next.
                   screen.Cbo_exp.SelectedIndex = 0
                   Assert.Equal("C:\菜園プランナー\DATA\Hinmei.CSV", screen.Txt_exp_file.Text)
                   screen.Cmd_exp_Text.PerformClick()
                   ' The export writes Shift_JIS, so the file is read back with that encoding for
                   ' the text comparisons.
                   Dim lines As String() = IO.File.ReadAllLines(DataDir & "Hinmei.CSV", ShiftJis)
                   ' Text fields are quoted, and the heading spells the first column differently
                   ' from the table's column name.
                   Assert.Equal("""Janコード"",""品名"",""品名カナ"",""大分類"",""収穫日数"",""連作間隔"",""提供"",""コメント""", lines(0))
                   ' Numeric fields such as class, days and interval are written unquoted.
                   Assert.Equal("""1001"",""キャベツ"",""キャベツ"",1,90,2,0,""寒さに強い""", lines(1))

                   ' Every name is overwritten, so only a working import can bring back the
                   ' original values.
                   Saiencom.sqlDb(1).sqlExecute(1, "UPDATE 品名台帳 SET 品名 = 'x'").ExecuteNonQuery()
                   Import(0, screen.Txt_exp_file.Text, True)
                   ' Replacing from the exported file restores every field, and the name lookup
                   ' sees the restored name too.
                   Assert.Equal(before, Items())
                   Assert.Equal("キャベツ", Saiencom.Syo_Name_Rtn("1001"))
                   Assert.Equal({"正常終了しました｡", "終了しました｡"}, Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub Export_asks_for_a_file_name_and_a_kind()
        OpenGarden()

        Ui.Run(Sub()
                   Dim screen As Form6_Exp = Forms.Form6_Exp
                   screen.Show()
                   ' The first click has neither file nor kind and the second has only the file,
                   ' which gives the two messages in turn.
                   screen.Cmd_exp_Text.PerformClick()
                   screen.Txt_exp_file.Text = DataDir & "x.CSV"
                   screen.Cmd_exp_Text.PerformClick()
                   Assert.Equal({"テキストファイルが指定されていません。", "データの種類が指定されていません。"}, Ui.Shown)
                   Assert.False(IO.File.Exists(DataDir & "x.CSV"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Export_to_a_file_that_cannot_be_written_reports_the_failure()
        OpenGarden()

        Ui.Run(Sub()
                   Dim screen As Form6_Exp = Forms.Form6_Exp
                   screen.Show()
                   screen.Cbo_exp.SelectedIndex = 0
                   ' The folder none does not exist under the working directory, so the write
                   ' fails.
                   screen.Txt_exp_file.Text = IO.Path.GetFullPath("none/Hinmei.CSV")
                   screen.Cmd_exp_Text.PerformClick()
                   Assert.Equal({"エクスポートに失敗しました！"}, Ui.Shown)
                   Assert.Equal(Cursors.Default, screen.Cursor)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_file_that_cannot_be_opened_leaves_the_items_and_a_click_meanwhile_waits()
        IO.File.WriteAllLines("items.csv", {"""4001"",""枝豆""", """4002"",""空豆"""}, ShiftJis)
        OpenGarden()

        Ui.Run(Sub()
                   ' Another program holds the file.
                   Using held As New IO.FileStream("items.csv", IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                       Import(0, IO.Path.GetFullPath("items.csv"), True)
                   End Using
                   ' All 9 sample items remain, so the failed replace removed nothing.
                   Assert.Equal(9L, Query("SELECT COUNT(*) FROM 品名台帳")(0)(0))
                   Assert.Equal({"エラーがありました！"}, Ui.Shown)

                   ' A second click on the import while it runs is not taken.
                   Dim screen As Form7_Imp = Forms.Form7_Imp
                   ' The queued click runs only when the message loop is pumped, which happens
                   ' while the next import is running.
                   screen.BeginInvoke(New Action(AddressOf screen.Cmd_imp_Text.PerformClick))
                   Assert.Equal(2, Import(0, IO.Path.GetFullPath("items.csv"), True).Length)
                   ' Only one more finish message appears, so the queued click did not start a
                   ' second import.
                   Assert.Equal({"エラーがありました！", "終了しました｡"}, Ui.Shown)
                   Assert.Equal(2L, Query("SELECT COUNT(*) FROM 品名台帳")(0)(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub Headings_and_fields_of_the_wrong_length_are_listed_and_skipped()
        ' The lines are a heading, a 14-digit code, a valid 8-field line and a line whose name is
        ' empty.
        IO.File.WriteAllLines("items.csv", {"""Janコード"",""品名""", """12345678901234"",""長い""", """4001"",""枝豆"",""エダマメ"",2,80,2,0,""""", """4002"","""""}, ShiftJis)
        OpenGarden()

        Ui.Run(Sub()
                   Dim listed As String() = Import(0, IO.Path.GetFullPath("items.csv"), False)
                   ' Lines are counted from 1, and each rejected line names its field and value.
                   Assert.Contains("第1行目 見出し項目です", listed)
                   Assert.Contains("第2行目[ＪＡＮコード]""12345678901234""桁数の誤り", listed)
                   Assert.Contains("第4行目[品名]""""桁数の誤り", listed)
                   Assert.Equal({"4001"}, Query("SELECT JANコード FROM 品名台帳 WHERE JANコード > '4000'").Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
                   Assert.Equal("枝豆", Saiencom.Syo_Name_Rtn("4001"))
                   ' Skipped lines alone leave Sw_Rc at 0, unlike the stop in the next test, where
                   ' it is 2.
                   Assert.Equal(0, Saiencom.Sw_Rc)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_line_with_an_empty_first_field_stops_the_import()
        IO.File.WriteAllLines("classes.csv", {"4,豆類", ",名前なし", "5,香味野菜"}, ShiftJis)
        OpenGarden()

        Ui.Run(Sub()
                   Import(1, IO.Path.GetFullPath("classes.csv"), False)
                   Assert.Equal(2, Saiencom.Sw_Rc)
                   Assert.Equal({"エラーがありました！"}, Ui.Shown)
                   ' Class 4, from the line before the empty field, is stored and class 5, after
                   ' it, is not, so the import stops there and keeps the lines already read.
                   Assert.Equal({"1", "2", "3", "4"}, Query("SELECT 大分類 FROM 大分類 ORDER BY 大分類").Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
               End Sub)
    End Sub

    <Fact>
    Public Sub Adding_updates_an_existing_code_and_adds_a_new_one()
        IO.File.WriteAllLines("classes.csv", {"1,""葉物野菜""", "4,""豆類"""}, ShiftJis)
        OpenGarden()

        Ui.Run(Sub()
                   Import(1, IO.Path.GetFullPath("classes.csv"), False)
                   Assert.Equal({"1 葉物野菜", "2 果菜類", "3 根菜類", "4 豆類"}, Query("SELECT 大分類, 大分類名 FROM 大分類 ORDER BY 大分類").Cast(Of DataRow)().Select(Function(r) r(0) & " " & r(1)))
                   ' Dai_max now counts the 4 classes.
                   Assert.Equal(4, Saiencom.Dai_max)
               End Sub)
    End Sub
End Class
