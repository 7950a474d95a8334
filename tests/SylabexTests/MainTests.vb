''' <summary>
''' Checks what opening a garden builds: the main screen's tree and drawing, and the section and
''' layout tables in Saiencom. Some tests change the database or Saiencom's switches directly and
''' then call Read_Tin_Rtn or Cal_Tana_Wide, so the tables can be compared against hand-worked
''' numbers. The last test closes the main screen and opens a second garden, to show that no table
''' or tree entry carries over.
''' </summary>
Public Class MainTests
    Inherits GardenTest

    <Fact>
    Public Sub The_tree_holds_the_plots_rows_and_sections_with_their_vegetables()
        OpenGarden()

        Ui.Run(Sub()
                   ' The root is the garden, its children are the plots, then come the rows as N畝
                   ' and the sections as number and name.
                   Dim root As TreeNode = Forms.Form2_Main.TreeView1.Nodes(0)
                   Assert.Equal("見本の菜園", root.Text)
                   Assert.Equal({"東の畑", "西の畑"}, root.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                   Assert.Equal({"1畝", "2畝", "3畝"}, root.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                   Assert.Equal({"1 トマト", "2 ナス", "3 キュウリ"}, root.Nodes(0).Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
               End Sub)
    End Sub

    <Fact>
    Public Sub The_garden_is_drawn_on_the_picture()
        OpenGarden()

        Ui.Run(Sub()
                   Dim picture As Bitmap = DirectCast(Forms.Form2_Main.Pic_Zu.Image, Bitmap)
                   ' The stored colours are OLE values, so FromOle turns them into ARGB for
                   ' comparison with the pixels.
                   Dim ground As Integer = ColorTranslator.FromOle(Saiencom.HatTbl(1).Sokocol).ToArgb()
                   Dim row As Integer = ColorTranslator.FromOle(Saiencom.gUne).ToArgb()
                   ' A line down the middle of the first plot crosses its rows and the paths between them.
                   Dim colours As New HashSet(Of Integer)
                   ' x 136 falls inside the first plot, and y 0 to 300 covers its height, 300
                   ' being the HatTbl(1).Y2 checked in the layout test.
                   For y As Integer = 0 To 300
                       colours.Add(picture.GetPixel(136, y).ToArgb())
                   Next
                   Assert.Contains(ground, colours)
                   Assert.Contains(row, colours)
               End Sub)
    End Sub

    <Fact>
    Public Sub Reading_the_sections_counts_orders_and_clears()
        OpenGarden()

        Ui.Run(Sub()
                   ' Row 3 loses section 2 and row 2 gains a section numbered 0.
                   Saiencom.sqlDb(0).sqlExecute(0, "DELETE FROM 区画台帳 WHERE 畑番号 = 1 AND 畝番号 = 3 AND 区画番号 = 2").ExecuteNonQuery()
                   Saiencom.sqlDb(0).sqlExecute(0, "INSERT INTO 区画台帳 (畑番号, 畝番号, 区画番号, JANコード) VALUES (1, 2, 0, '3001')").ExecuteNonQuery()
                   Saiencom.DSP_Kuk_max = 0
                   Saiencom.Hat_ix = 1
                   Saiencom.Read_Tin_Rtn()

                   Assert.Equal(1, Saiencom.Kuk_max(1, 3))
                   Assert.Equal(3, Saiencom.Kuk_max(1, 2))
                   ' Sections are held from index 1 in section-number order, so the new section 0
                   ' comes first.
                   Assert.Equal({0L, 1L, 2L}, {Saiencom.KukTbl(1, 2, 1).IX3, Saiencom.KukTbl(1, 2, 2).IX3, Saiencom.KukTbl(1, 2, 3).IX3})
                   Assert.Equal("3001", Saiencom.KukTbl(1, 2, 1).Jan)
                   ' 東の畑 still has 7 sections: one removed, one added.
                   Assert.Equal(7, Saiencom.TinA_max)
               End Sub)
    End Sub

    <Fact>
    Public Sub The_layout_stacks_the_rows_and_splits_them_evenly()
        OpenGarden()

        Ui.Run(Sub()
                   ' 東の畑 is 400 cm wide; its rows are 60 cm with a 40 cm path after each.
                   Assert.Equal({100L, 160L}, {Saiencom.UneTbl(1, 2).Y1, Saiencom.UneTbl(1, 2).Y2})
                   ' 400 cm over 3 sections gives 133 and 266 as whole numbers.
                   Assert.Equal({133L, 266L}, {Saiencom.KukTbl(1, 1, 2).X1, Saiencom.KukTbl(1, 1, 2).X2})
                   ' Three rows of 60 cm, each followed by a 40 cm path, make 300.
                   Assert.Equal(300L, Saiencom.HatTbl(1).Y2)

                   Saiencom.Sw_Hira = 1
                   ' With Sw_Hira at 1 the axes swap, so rows run along X and sections along Y,
                   ' and the plot's Y2 becomes its 400 cm width.
                   Saiencom.Cal_Tana_Wide()
                   Assert.Equal({100L, 160L}, {Saiencom.UneTbl(1, 2).X1, Saiencom.UneTbl(1, 2).X2})
                   Assert.Equal({133L, 266L}, {Saiencom.KukTbl(1, 1, 2).Y1, Saiencom.KukTbl(1, 1, 2).Y2})
                   Assert.Equal(400L, Saiencom.HatTbl(1).Y2)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_second_garden_shows_nothing_of_the_first()
        ' A copy of SAIENDB.MDB from beside the test binaries serves as the second garden.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SAIENDB.MDB"), DataDir & "新規.mdb")
        OpenGarden()
        Ui.Run(Sub() Forms.Form2_Main.Close())
        OpenGarden("新規.mdb")

        Ui.Run(Sub()
                   Assert.Equal(1, Saiencom.Hat_max)
                   Assert.Equal(0, Saiencom.TinA_max)
                   ' Plot 2, row 1 had sections in the first garden; here the count is 0.
                   Assert.Equal(0, Saiencom.Kuk_max(2, 1))
                   Assert.Equal(0, Forms.Form2_Main.TreeView1.Nodes(0).Nodes(0).Nodes(0).Nodes.Count)
               End Sub)
    End Sub
End Class
