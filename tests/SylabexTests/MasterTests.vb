''' <summary>
''' Drives the register screens for items, classes and sections through their grids, checking what
''' OK leaves in the database, in Saiencom and on the main screen. Enter shows a screen and moves
''' focus from its OK button into its grid, and Type edits one cell the way a user does. The tests
''' show that a grid's changes are saved only after the grid has been entered this way, that each
''' grid lists the stored rows followed by 50 empty ones, and that clearing a row's first cell
''' deletes that row on OK. A failed save keeps the screen open and leaves the register unchanged.
''' </summary>
Public Class MasterTests
    Inherits GardenTest

    ''' <summary>Shows a screen as the main screen's menu does and enters its grid from its OK button.</summary>
    Private Shared Function Enter(Of T As Form)(ByVal screen As T, ByVal grid As DataGridView, ByVal ok As Button) As T
        screen.Show()
        ' Focus goes to OK first so that moving into the grid raises the grid's focus events as it
        ' does in use, and DoEvents lets them run before any editing.
        ok.Focus()
        grid.Focus()
        Application.DoEvents()
        Return screen
    End Function

    ''' <summary>Types into a cell as its user does: the cell becomes current, its editing control takes the text, the edit ends.</summary>
    Private Shared Sub Type(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer, ByVal text As String)
        grid.CurrentCell = grid(column, row)
        ' BeginEdit(True) selects the cell's text, so setting the editing control's text replaces
        ' it, and EndEdit commits the value to the cell.
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.EndEdit()
    End Sub

    <Fact>
    Public Sub Item_registration_rewrites_the_master_from_the_grid()
        OpenGarden()

        Ui.Run(Sub()
                   Dim screen As Form51_syo = Enter(Forms.Form51_syo, Forms.Form51_syo.DataGridView1, Forms.Form51_syo.Cmd_OK)
                   Dim grid As DataGridView = screen.DataGridView1
                   ' The grid holds every stored item plus 50 empty rows for new entries.
                   Assert.Equal(Saiencom.Syo_max + 50, grid.RowCount)
                   Type(grid, 1, 0, "春キャベツ")
                   ' Clearing the code in the second row deletes 1002, which is missing from the
                   ' result below.
                   Type(grid, 0, 1, "")
                   ' キュウリ (2003) takes 70 days; the leading number of what is typed is stored.
                   Type(grid, 4, 5, "33x")
                   ' Row 9 is the first empty row after the 9 items.
                   Type(grid, 0, 9, "4001")
                   Type(grid, 1, 9, "枝豆")
                   screen.Cmd_OK.PerformClick()

                   Assert.Equal({"1001", "1003", "2001", "2002", "2003", "3001", "3002", "3003", "4001"},
                                Query("SELECT JANコード FROM 品名台帳 ORDER BY JANコード").Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
                   Assert.Equal(33L, Query("SELECT 収穫日数 FROM 品名台帳 WHERE JANコード = '2003'")(0)(0))
                   Assert.Equal("春キャベツ", Saiencom.Syo_Name_Rtn("1001"))
                   ' The main screen's tree shows the new name at section 3 of 西の畑's first row.
                   Assert.Equal("3 春キャベツ", Forms.Form2_Main.TreeView1.Nodes(0).Nodes(1).Nodes(0).Nodes(2).Text)
                   ' OK hides the screen after a successful save.
                   Assert.False(screen.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_row_saved_from_the_menu_is_stored_once_after_the_next_opening()
        OpenGarden()

        Ui.Run(Sub()
                   ' The menu's screen is modal: once it shows, its grid is entered, worked and left with OK.
                   Dim work As Action(Of Form51_syo) = Nothing
                   ' The menu click blocks until the modal screen closes, so a timer polling every
                   ' 50 ms finds the visible screen and does the work from inside it.
                   Dim shown As New Timer With {.Interval = 50}
                   AddHandler shown.Tick, Sub()
                                              Dim screen As Form51_syo = Application.OpenForms.OfType(Of Form51_syo)().FirstOrDefault(Function(f) f.Visible)
                                              If screen Is Nothing Then Return
                                              shown.Stop()
                                              screen.Cmd_OK.Focus()
                                              screen.DataGridView1.Focus()
                                              ' work is read only when the tick fires, so
                                              ' reassigning it before the second click changes
                                              ' what the second opening does.
                                              work(screen)
                                              screen.Cmd_OK.PerformClick()
                                          End Sub
                   ' The first opening types 6001 into the last, empty row.
                   work = Sub(screen) Type(screen.DataGridView1, 0, screen.DataGridView1.RowCount - 1, "6001")
                   shown.Start()
                   Forms.Form2_Main.Menu_Syo.PerformClick()
                   ' The second opening only enters the grid and presses OK.
                   work = Sub(screen)
                          End Sub
                   shown.Start()
                   Forms.Form2_Main.Menu_Syo.PerformClick()
                   shown.Dispose()

                   ' 6001 is stored once, so the second OK did not insert the row again.
                   Assert.Equal(1L, Query("SELECT COUNT(*) FROM 品名台帳 WHERE JANコード = '6001'")(0)(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub Without_entering_the_grid_OK_changes_nothing()
        OpenGarden()

        Ui.Run(Sub()
                   Forms.Form52_dai.Show()
                   Application.DoEvents()
                   ' Sw_Dai_update is set to 0 and the cell is changed directly, without entering
                   ' the grid.
                   Saiencom.Sw_Dai_update = 0
                   Forms.Form52_dai.DataGridView1(1, 0).Value = "葉物"
                   Forms.Form52_dai.Cmd_OK.PerformClick()

                   ' The name is still the sample's, so OK saved nothing.
                   Assert.Equal("葉菜類", Query("SELECT 大分類名 FROM 大分類 WHERE 大分類 = 1")(0)(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub Class_registration_deletes_a_row_whose_code_is_cleared()
        OpenGarden()

        Ui.Run(Sub()
                   Dim screen As Form52_dai = Enter(Forms.Form52_dai, Forms.Form52_dai.DataGridView1, Forms.Form52_dai.Cmd_OK)
                   ' Clearing the code in the third row deletes class 3.
                   Type(screen.DataGridView1, 0, 2, "")
                   Type(screen.DataGridView1, 1, 0, "葉物")
                   screen.Cmd_OK.PerformClick()

                   Assert.Equal({"1 葉物", "2 果菜類"}, Query("SELECT 大分類, 大分類名 FROM 大分類 ORDER BY 大分類").Cast(Of DataRow)().Select(Function(r) r(0) & " " & r(1)))
                   Assert.Equal(2, Saiencom.Dai_max)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_save_that_fails_leaves_each_register_as_it_was()
        OpenGarden()

        Ui.Run(Sub()
                   ' A first code that is no number fails as its row is written.
                   Dim item As Form51_syo = Enter(Forms.Form51_syo, Forms.Form51_syo.DataGridView1, Forms.Form51_syo.Cmd_OK)
                   Type(item.DataGridView1, 0, 0, "x")
                   item.Cmd_OK.PerformClick()
                   ' The item screen stays open and the register keeps its 9 rows.
                   Assert.True(item.Visible)
                   Assert.Equal(9L, Query("SELECT COUNT(*) FROM 品名台帳")(0)(0))
                   item.Close()

                   Dim kind As Form52_dai = Enter(Forms.Form52_dai, Forms.Form52_dai.DataGridView1, Forms.Form52_dai.Cmd_OK)
                   Type(kind.DataGridView1, 0, 0, "x")
                   kind.Cmd_OK.PerformClick()
                   Assert.Equal(3L, Query("SELECT COUNT(*) FROM 大分類")(0)(0))
                   kind.Close()

                   Dim section As Form54_tin = Enter(Forms.Form54_tin, Forms.Form54_tin.DataGridView1, Forms.Form54_tin.Cmd_OK)
                   Type(section.DataGridView1, 0, 0, "x")
                   section.Cmd_OK.PerformClick()
                   ' The section register keeps its 12 rows.
                   Assert.Equal(12L, Query("SELECT COUNT(*) FROM 区画台帳", 0)(0)(0))
                   ' Each of the three failed saves showed one message.
                   Assert.Equal(3, Ui.Shown.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub Section_registration_rewrites_the_sections_and_the_main_screen_shows_them()
        OpenGarden()

        Ui.Run(Sub()
                   Dim screen As Form54_tin = Enter(Forms.Form54_tin, Forms.Form54_tin.DataGridView1, Forms.Form54_tin.Cmd_OK)
                   Dim grid As DataGridView = screen.DataGridView1
                   ' The grid holds 12 sections plus 50 empty rows.
                   Assert.Equal(12 + 50, grid.RowCount)
                   ' Columns 1 to 4 hold plot, row, section and JAN code, so the first line is
                   ' section 1-1-1 with トマト.
                   Assert.Equal({"1", "1", "1", "2001"}, Enumerable.Range(1, 4).Select(Function(c) CStr(grid(c, 0).Value)))
                   Type(grid, 4, 0, "3002")
                   ' Clearing a section's 連番 deletes it.
                   Type(grid, 0, 1, "")
                   ' The current map is kept so the check below can show that OK replaced it.
                   Dim before As Bitmap = DirectCast(Forms.Form2_Main.Pic_Zu.Image, Bitmap)
                   screen.Cmd_OK.PerformClick()

                   Dim rows As DataRowCollection = Query("SELECT 連番, JANコード FROM 区画台帳 WHERE 畑番号 = 1 AND 畝番号 = 1 ORDER BY 区画番号", 0)
                   Assert.Equal({"3002", "2003"}, rows.Cast(Of DataRow)().Select(Function(r) CStr(r(1))))
                   ' The changed section's 連番 is above the sample's 12, so OK stored it as a new
                   ' row.
                   Assert.True(CLng(rows(0)(0)) > 12)
                   ' The tree shows section 1 with its new vegetable and no section 2.
                   Assert.Equal({"1 ニンジン", "3 キュウリ"}, Forms.Form2_Main.TreeView1.Nodes(0).Nodes(0).Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                   Assert.NotSame(before, Forms.Form2_Main.Pic_Zu.Image)
                   ' 11 is the 12 sections less the deleted one.
                   Assert.Equal(11, Saiencom.TinA_max)
               End Sub)
    End Sub
End Class

''' <summary>
''' Checks the vegetable chooser: its list, the picture beside the chosen line, paging by Next and
''' Back, and searches by code and by name.
''' </summary>
Public Class VegetableListTests
    Inherits GardenTest

    ''' <summary>Adds vegetables 5001 to 5040, so the list has more than one page.</summary>
    Private Shared Sub Add_Vegetables()
        ' These 40 codes after the sample's 9 make 49, more than the 28 lines a page shows.
        For code As Integer = 5001 To 5040
            Saiencom.sqlDb(1).sqlExecute(1, "INSERT INTO 品名台帳 (JANコード, 品名) VALUES ('" & code & "', '野菜" & code & "')").ExecuteNonQuery()
        Next
    End Sub

    Private Shared Function Listed() As String()
        ' Each line is the code and the name joined by a space.
        Return Forms.Form21_Slist.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(0).Text & " " & i.SubItems(1).Text).ToArray()
    End Function

    <Fact>
    Public Sub The_list_shows_the_vegetables_and_OK_takes_the_selected_code()
        IO.Directory.CreateDirectory("C:/菜園プランナー/PIC")
        ' The picture is twice as tall as it is wide and is named by the code 1002.
        Using tall As New Bitmap(60, 120)
            tall.Save("C:/菜園プランナー/PIC/1002.jpg", Imaging.ImageFormat.Jpeg)
        End Using
        OpenGarden()

        Ui.Run(Sub()
                   Dim screen As Form21_Slist = Forms.Form21_Slist
                   screen.Show()
                   ' The sample's 9 vegetables fit on one page, in code order.
                   Assert.Equal(9, Listed().Length)
                   Assert.Equal("1001 キャベツ", Listed()(0))
                   Assert.True(screen.Label_Shiyo.Visible)
                   screen.ListView1.Items(1).Selected = True
                   ' A picture twice as tall as wide is drawn 62 wide, centred in the 96-pixel box.
                   Assert.Equal(459, screen.Pic3.Left)
                   screen.Cmd_OK.PerformClick()
                   ' OK leaves the chosen code in ww_jan.
                   Assert.Equal("1002", Saiencom.ww_jan)
               End Sub)
    End Sub

    <Fact>
    Public Sub Pages_follow_the_history_and_a_typed_code_restarts_it()
        OpenGarden()

        Ui.Run(Sub()
                   Add_Vegetables()
                   Dim screen As Form21_Slist = Forms.Form21_Slist
                   screen.Show()
                   ' The first page holds 28 lines: the 9 sample codes and 5001 to 5019.
                   Assert.Equal(28, Listed().Length)
                   screen.Cmd_Next.PerformClick()
                   Dim last As String() = Listed()
                   ' The second page starts again at 5019, the last code of the first page, and
                   ' ends at 5040.
                   Assert.Equal({"5019 野菜5019", "5040 野菜5040"}, {last.First(), last.Last()})
                   screen.Cmd_Next.PerformClick()
                   ' Next on the last page leaves the list as it was.
                   Assert.Equal(last, Listed())
                   screen.Cmd_Back.PerformClick()
                   Assert.Equal("1001 キャベツ", Listed()(0))

                   screen.Txt_Sjan.Text = "3002"
                   screen.Cmd_Serch.PerformClick()
                   Assert.Equal("3002 ニンジン", Listed()(0))
                   screen.Cmd_Back.PerformClick()
                   ' Back after a code search stays on the searched page, since the typed code
                   ' restarted the history.
                   Assert.Equal("3002 ニンジン", Listed()(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub Name_search_lists_the_vegetables_whose_name_holds_the_text()
        OpenGarden()

        Ui.Run(Sub()
                   Dim screen As Form21_Slist = Forms.Form21_Slist
                   screen.Show()
                   screen.Txt_Name.Text = "ン"
                   screen.Cmd_Serch2.PerformClick()
                   ' Only names holding ン are listed, in code order.
                   Assert.Equal({"3001 ダイコン", "3002 ニンジン"}, Listed())
                   ' Another search starts again from the top.
                   screen.Txt_Name.Text = "キャ"
                   screen.Cmd_Serch2.PerformClick()
                   Assert.Equal({"1001 キャベツ"}, Listed())
               End Sub)
    End Sub
End Class
