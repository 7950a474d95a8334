Imports NPOI.SS.UserModel

Public Class ExcelTests
    Inherits GardenTest

    ''' <summary>Writes the chosen kind through エクセル作成's own controls to the given file.</summary>
    Private Shared Sub Export(ByVal kind As Integer, ByVal file As String)
        Dim screen As Form61_Excel = Forms.Form61_Excel
        screen.Show()
        ' The kind indexes used here are 2 for the real-size table, 3 for the map, 4 for row data
        ' and 6 for vegetable data.
        screen.Cbo_exp.SelectedIndex = kind
        screen.Txt_exp_file.Text = file
        screen.Cmd_exp_Text.PerformClick()
    End Sub

    Private Shared Function Sheet(ByVal file As String) As String()()
        Using stream As New IO.FileStream(file, IO.FileMode.Open)
            ' WorkbookFactory.Create detects the format from the stream, so both the .xls and the
            ' .xlsx files open the same way.
            Dim book As IWorkbook = WorkbookFactory.Create(stream)
            Dim first As ISheet = book.GetSheetAt(0)
            ' LastRowNum is the index of the last row, hence the + 1; a missing row becomes an
            ' empty array, so each array index stays equal to its sheet row, and a present row
            ' gives only the cells it holds.
            Return Enumerable.Range(0, first.LastRowNum + 1).Select(
                Function(r) If(first.GetRow(r) Is Nothing, New String() {},
                               first.GetRow(r).Cells.Select(Function(c) c.ToString()).ToArray())).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub Row_data_lists_the_runs_of_equal_vegetables_with_their_faces()
        OpenGarden()

        Ui.Run(Sub()
                   ' A third section holding 3002 is added after the existing one, making a run of
                   ' two equal vegetables.
                   Saiencom.sqlDb(0).sqlExecute(0, "INSERT INTO 区画台帳 (畑番号, 畝番号, 区画番号, JANコード) VALUES (1, 3, 3, '3002')").ExecuteNonQuery()
                   Export(4, IO.Path.GetFullPath("runs.xlsx"))
                   Dim rows As String()() = Sheet("runs.xlsx")
                   Assert.Equal("畑番号", rows(0)(0))
                   ' 東の畑's third row holds ダイコン, then ニンジン twice.
                   Assert.Equal({"1", "東の畑", "3", "2", "3002", "0", " ", "ニンジン", "2"}, rows(7).Take(9))
                   ' The sample's 12 sections plus this one make 13, and the two neighbouring ones
                   ' merge into one run, so 12 lines follow the heading.
                   Assert.Equal(1 + 12, rows.Length)
                   Assert.Equal({"正常終了しました｡"}, Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub The_real_size_table_holds_each_section_with_its_size()
        OpenGarden()

        Ui.Run(Sub()
                   Export(2, IO.Path.GetFullPath("table.xls"))
                   Dim rows As String()() = Sheet("table.xls")
                   Assert.Equal({"畑番号", "畑名", "畝番号", "区画番号", "JANコード", "品名", "開始日", "終了日", "メモ", "長さ(cm)", "幅(cm)"}, rows(0))
                   ' The length 133 is the plot's 400 cm split over its 3 sections and cut to a
                   ' whole number; the width is the row's 60 cm.
                   Assert.Equal({"1", "東の畑", "1", "1", "2001", "トマト", "20260501", "20260831", "支柱を立てる", "133", "60"}, rows(1))
                   ' The heading is followed by one line per section.
                   Assert.Equal(13, rows.Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub The_garden_map_puts_each_row_on_a_sheet_row_and_the_plots_side_by_side()
        OpenGarden()

        Ui.Run(Sub()
                   Export(3, IO.Path.GetFullPath("map.xlsx"))
                   Dim rows As String()() = Sheet("map.xlsx")
                   Assert.Equal({"東の畑", "西の畑"}, rows(0))
                   ' Each plot's first row contributes its 3 sections, 東の畑 first.
                   Assert.Equal({"トマト", "ナス", "キュウリ", "ジャガイモ", "レタス", "キャベツ"}, rows(1))
                   ' A blank sheet row separates the garden rows, and Sheet returns it as an empty
                   ' array.
                   Assert.Empty(rows(2))
                   Assert.Equal({"キャベツ", "ほうれん草", "トマト", "ダイコン"}, rows(3))
                   ' Only 東の畑 has a third row.
                   Assert.Equal({"ダイコン", "ニンジン"}, rows(5))
               End Sub)
    End Sub

    <Fact>
    Public Sub The_picture_table_places_each_vegetables_picture_beside_its_line()
        IO.Directory.CreateDirectory("C:/菜園プランナー/PIC")
        Using picture As New Bitmap(40, 40)
            ' The picture is named by トマト's code, 2001.
            picture.Save("C:/菜園プランナー/PIC/2001.jpg", Imaging.ImageFormat.Jpeg)
        End Using
        OpenGarden()

        Ui.Run(Sub()
                   ' The trial refuses this kind, so the test begins behind that check.
                   Dim screen As Form61_Excel = Forms.Form61_Excel
                   screen.Show()
                   screen.Txt_exp_file.Text = IO.Path.GetFullPath("pictures.xlsx")
                   ' FileName1 is set through reflection because the button is not used here, and
                   ' then the routine is called directly.
                   GetType(Form61_Excel).GetField("FileName1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(screen, screen.Txt_exp_file.Text)
                   GetType(Form61_Excel).GetMethod("Excel_Tana1_Rtn", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(screen, Nothing)
                   Using stream As New IO.FileStream("pictures.xlsx", IO.FileMode.Open)
                       Dim book As IWorkbook = WorkbookFactory.Create(stream)
                       ' Row1 and Col1 are zero-based, so row 1 is the first line under the
                       ' heading and column 9 is the tenth column.
                       Dim anchors = DirectCast(book.GetSheetAt(0), NPOI.XSSF.UserModel.XSSFSheet).GetDrawingPatriarch().GetShapes().
                           Cast(Of NPOI.XSSF.UserModel.XSSFPicture)().Select(Function(p) p.ClientAnchor.Row1 & "," & p.ClientAnchor.Col1)
                       ' トマト stands on the first and the eleventh line; the picture goes after the memo column.
                       Assert.Equal({"1,9", "11,9"}, anchors)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub The_trial_refuses_the_vegetable_data()
        OpenGarden()

        Ui.Run(Sub()
                   Export(6, IO.Path.GetFullPath("items.xlsx"))
                   Assert.Equal({"この機能は試用版ではできません！"}, Ui.Shown)
                   ' The refusal comes before any file is written.
                   Assert.False(IO.File.Exists("items.xlsx"))
               End Sub)
    End Sub

    <Fact>
    Public Sub A_save_that_fails_shows_no_success()
        OpenGarden()

        Ui.Run(Sub()
                   ' The folder none does not exist, so the save fails; Sw_Rc becomes 1 and only
                   ' the failure message shows.
                   Export(3, IO.Path.GetFullPath("none/map.xlsx"))
                   Assert.Equal(1, Saiencom.Sw_Rc)
                   Assert.Equal({"保存に失敗しました(Excelが起動中であるか、Excelのバージョンが違います。)"}, Ui.Shown)
               End Sub)
    End Sub
End Class
