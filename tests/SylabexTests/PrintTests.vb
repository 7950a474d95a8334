Imports System.Drawing.Printing

Public Class PrintTests
    Inherits GardenTest

    ''' <summary>Previews with 印刷とﾌﾟﾚﾋﾞｭｰ's own controls, then renders the pages the preview shows.</summary>
    Private Shared Function Preview(ByVal kind As RadioButton, ByVal plot As Integer) As PreviewPageInfo()
        Dim screen As Form3_Print = Forms.Form3_Print
        ' The radio button chooses the report and the combo index chooses the plot; index Hat_max
        ' + 1 gives one page per plot, as a later test shows.
        kind.Checked = True
        screen.Cbo_Gon.SelectedIndex = plot
        ' The preview button prepares the document, and the print that follows goes to a
        ' PreviewPrintController, which renders each page into an image instead of sending it to a
        ' printer.
        screen.Cmd_PV.PerformClick()
        Dim controller As New PreviewPrintController
        screen.PrintDocument1.PrintController = controller
        screen.PrintDocument1.Print()
        ' There is one entry per rendered page, each with its image.
        Return controller.GetPreviewPageInfo()
    End Function

    ''' <summary>The box around everything drawn on a page image.</summary>
    Private Shared Function Drawn(ByVal page As Bitmap) As Rectangle
        Dim box As Rectangle = Rectangle.Empty
        ' Only every second pixel in each direction is tested, so the box is accurate to about 2
        ' pixels.
        For y As Integer = 0 To page.Height - 1 Step 2
            For x As Integer = 0 To page.Width - 1 Step 2
                Dim pixel As Color = page.GetPixel(x, y)
                ' Transparent and white pixels count as background; any other pixel grows the box,
                ' which starts from the first such pixel found.
                If pixel.A > 0 AndAlso pixel.ToArgb() <> Color.White.ToArgb() Then
                    box = If(box.IsEmpty, New Rectangle(x, y, 1, 1), Rectangle.Union(box, New Rectangle(x, y, 1, 1)))
                End If
            Next
        Next
        Return box
    End Function

    Private Shared Function Lines() As String()
        Return Forms.Form3_Print.Viewer1.Document.Lines.Select(Function(l) String.Join("|", l.Select(Function(c) c.Text))).ToArray()
    End Function

    ''' <summary>The jobs the PDF printer that .ci/run sets up has completed.</summary>
    Private Shared Function Completed_Jobs() As String()
        ' lpstat lists the completed jobs of the queue named PDF, one per line.
        Dim start As New ProcessStartInfo("lpstat", "-W completed -o PDF") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using lpstat As Process = Process.Start(start)
            ' The output is read to its end before waiting, so a full pipe cannot block lpstat
            ' while the test waits for it to exit.
            Dim output As String = lpstat.StandardOutput.ReadToEnd()
            lpstat.WaitForExit()
            Return output.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    <Fact>
    Public Sub Print_after_a_preview_sends_each_plot_to_the_printer_on_the_chosen_paper()
        OpenGarden()
        ' The jobs completed before the test are counted so the new one can be told apart.
        Dim before As Integer = Completed_Jobs().Length
        ' cups-pdf writes the PDF into the job owner's home, in PDF/.
        Dim home As String = IO.File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(f) f(0) = Environment.UserName)(5)
        Dim pdfs As New IO.DirectoryInfo(IO.Path.Combine(home, "PDF"))
        Dim started As Date = Date.Now

        Ui.Run(Sub()
                   Dim screen As Form3_Print = Forms.Form3_Print
                   screen.Show()
                   screen.Opt_Zu1.Checked = True
                   ' Index Hat_max + 1 selects each plot separately.
                   screen.Cbo_Gon.SelectedIndex = Saiencom.Hat_max + 1
                   ' B4, landscape.
                   screen.Opt1_2.Checked = True
                   screen.Opt2_1.Checked = True
                   screen.Cmd_PV.PerformClick()
                   ' DoEvents lets the preview finish showing before printing.
                   Application.DoEvents()
                   ' OK in the print dialog, once it shows.
                   Dim answer As New Timer With {.Interval = 50}
                   AddHandler answer.Tick, Sub()
                                               For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Text = "Print").ToList()
                                                   answer.Stop()
                                                   DirectCast(dialog.AcceptButton, Button).PerformClick()
                                               Next
                                           End Sub
                   answer.Start()
                   screen.Cmd_PRT.PerformClick()
                   answer.Dispose()
               End Sub)

        ' The test waits up to 100 × 200 ms, 20 seconds, for one more completed job.
        For wait As Integer = 1 To 100
            If Completed_Jobs().Length > before Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Assert.Equal(before + 1, Completed_Jobs().Length)
        ' Exactly one PDF may be newer than the start, with one second allowed for the file time.
        Dim pdf As IO.FileInfo = pdfs.GetFiles("*.pdf").Where(Function(p) p.LastWriteTime >= started.AddSeconds(-1)).Single()
        ' Code page 28591 maps each byte to one character, so the PDF's ASCII keywords can be
        ' searched in the text.
        Dim content As String = IO.File.ReadAllText(pdf.FullName, Text.Encoding.GetEncoding(28591))
        ' The PDF holds one page object per plot.
        Assert.Equal(Saiencom.Hat_max, Text.RegularExpressions.Regex.Matches(content, "/Type\s*/Page\b").Count)
        ' JIS B4 (257 x 364 mm) across.
        Assert.Contains("/MediaBox [0 0 1028 726]", content)
    End Sub

    <Fact>
    Public Sub The_map_and_table_land_on_the_page_at_each_paper_size_and_orientation()
        OpenGarden()

        Ui.Run(Sub()
                   Dim screen As Form3_Print = Forms.Form3_Print
                   screen.Show()
                   ' 4 paper sizes by 2 orientations give 8 previews.
                   For Each paper As RadioButton In {screen.Opt1_0, screen.Opt1_1, screen.Opt1_2, screen.Opt1_3}
                       For Each turn As RadioButton In {screen.Opt2_0, screen.Opt2_1}
                           paper.Checked = True
                           turn.Checked = True
                           Dim pages As PreviewPageInfo() = Preview(screen.Opt_Zu0, 0)
                           Dim page As Bitmap = DirectCast(pages(0).Image, Bitmap)
                           Dim box As Rectangle = Drawn(page)
                           ' Names the case and the sizes in any failure message.
                           Dim where As String = paper.Text & turn.Text & " " & box.ToString() & " in " & page.Size.ToString()
                           Assert.Single(pages)
                           ' Something covering more than a quarter of the page in each direction
                           ' was drawn.
                           Assert.True(box.Width > page.Width \ 4 AndAlso box.Height > page.Height \ 4, where)
                           ' Nothing reaches the last 2 pixels of the right or bottom edge, so the
                           ' drawing is not cut off.
                           Assert.True(box.Right < page.Width - 2 AndAlso box.Bottom < page.Height - 2, where)
                       Next
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub Each_plot_separately_gives_a_page_a_plot()
        OpenGarden()

        Ui.Run(Sub()
                   Forms.Form3_Print.Show()
                   Dim pages As PreviewPageInfo() = Preview(Forms.Form3_Print.Opt_Zu1, Saiencom.Hat_max + 1)
                   ' There is one page for each of the sample's 2 plots.
                   Assert.Equal(2, pages.Length)
                   Assert.Equal(2, Saiencom.MaxPageCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_section_whose_vegetable_is_not_listed_shows_its_dates_in_the_map()
        ' The sample garden's database is changed before it is opened.
        Dim garden As New MDBDB.MDBDB(0, DataDir & "菜園プラン見本.mdb")
        garden.open(0)
        ' The name is long enough to take three lines in a map section.
        garden.sqlExecute(0, "INSERT INTO 品名台帳 (JANコード, 品名) VALUES ('9001', '名前がとても長い野菜で三行にわたって書かれる品種の名前です')").ExecuteNonQuery()
        garden.sqlExecute(0, "UPDATE 区画台帳 SET JANコード = '9001' WHERE 畑番号 = 1 AND 畝番号 = 3 AND 区画番号 = 1").ExecuteNonQuery()
        ' No item row has the code 9999, so this section has no name to show.
        garden.sqlExecute(0, "UPDATE 区画台帳 SET JANコード = '9999' WHERE 畑番号 = 1 AND 畝番号 = 3 AND 区画番号 = 2").ExecuteNonQuery()
        garden.close(0)
        OpenGarden()

        Ui.Run(Sub()
                   Forms.Form3_Print.Show()
                   ' 東の畑's map ends with that section, after one whose name takes several lines.
                   Preview(Forms.Form3_Print.Opt_Zu1, 1)
                   ' ww_Hinmei holds the lines of the last section drawn: its dates, where a name
                   ' would be, between empty lines.
                   Assert.Equal({"", "", "25/08/01", "25/11/20", ""}, Saiencom.ww_Hinmei.Take(5))
               End Sub)
    End Sub

    <Fact>
    Public Sub The_print_scale_fits_a_plot_and_its_table_on_the_paper()
        OpenGarden()

        Ui.Run(Sub()
                   ' 東の畑 (400 cm) with its table beside it on A4 portrait: 5 x 1800 / (400 x 2.1 x 3).
                   Saiencom.Hat_ix = 1
                   Saiencom.Sw_Insatu = 2
                   Saiencom.Sw_HyoName = "ZU+"
                   Saiencom.PP_Size = 1
                   Saiencom.PP_Tate = 0
                   Saiencom.Sw_Bairitu = 100
                   Saiencom.Chg_Mode_List()
                   ' 5 × 1800 / 2520 = 3.5714…, which C_Pix holds as 3.571.
                   Assert.Equal(3.571F, Saiencom.C_Pix)
               End Sub)
    End Sub

    <Fact>
    Public Sub The_schedule_marks_the_start_the_days_between_and_the_end()
        OpenGarden()

        Ui.Run(Sub()
                   Forms.Form3_Print.Show()
                   Saiencom.Sw_DATE = 20260101
                   Preview(Forms.Form3_Print.Opt_Zu3, 0)
                   Dim tomato As String = Lines().First(Function(l) l.StartsWith("1-1-1 トマト|"))
                   ' From 2026-01: the start falls in May's first period (13th), the end in August's last (24th).
                   Assert.Equal("1-1-1 トマト|26/05/01|26/08/31|" & String.Join("|", Enumerable.Repeat("　", 12)) & "|●|" &
                                String.Join("|", Enumerable.Repeat("…", 10)) & "|■|" & String.Join("|", Enumerable.Repeat("　", 15)), tomato)
                   ' The preview also shows the viewer.
                   Assert.True(Forms.Form3_Print.Viewer1.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub The_history_lists_the_chosen_years_with_the_chosen_item()
        OpenGarden()

        Ui.Run(Sub()
                   Dim screen As Form3_Print = Forms.Form3_Print
                   screen.Show()
                   ' Sw_DATE and the period of 1 set the years to list, and Opt3_2 chooses the
                   ' item shown in the last column.
                   Saiencom.Sw_DATE = 20261215
                   screen.Txt_KikanY.Text = "1"
                   screen.Opt3_2.Checked = True
                   Preview(screen.Opt_Zu4, 0)
                   ' Each line holds the section, the vegetable, the start, the end and the chosen
                   ' item, which is empty where a section has none.
                   Assert.Equal({"1-1-1 トマト|26/05/01|26/08/31|なし", "1-1-2 ナス|26/05/10|26/10/10|なし", "1-1-3 キュウリ|26/05/20|26/08/20|",
                                 "1-2-2 ほうれん草|26/11/10|27/01/15|", "1-3-1 ダイコン|26/09/20|26/12/20|", "2-1-3 キャベツ|26/09/05|27/02/10|防虫ネット",
                                 "2-1-2 レタス|26/09/15|26/11/30|", "2-2-2 ダイコン|25/10/01|25/12/25|"}, Lines())
               End Sub)
    End Sub

    <Fact>
    Public Sub The_settings_are_read_again_on_the_next_load()
        OpenGarden()

        Ui.Run(Sub()
                   Dim screen As Form3_Print = Forms.Form3_Print
                   screen.Show()
                   screen.Opt1_3.Checked = True
                   screen.Opt2_1.Checked = True
                   screen.Txt_Bairitu.Text = "150"
                   screen.Opt3_4.Checked = True
                   screen.Txt_KikanY.Text = "3"
                   ' Cancel hides the screen, and the settings entered are loaded again when it
                   ' next shows.
                   screen.Cmd_Can.PerformClick()
                   Assert.False(screen.Visible)

                   screen = Forms.Form3_Print
                   screen.Show()
                   Assert.True(screen.Opt1_3.Checked AndAlso screen.Opt2_1.Checked AndAlso screen.Opt3_4.Checked)
                   Assert.Equal({"150", "3"}, {screen.Txt_Bairitu.Text, screen.Txt_KikanY.Text})

                   ' A zoom below 10 % and a spacing below 0 are kept at the bars' ends.
                   screen.Txt_Bairitu.Text = "5"
                   screen.Txt_Gyokan.Text = "-1"
                   screen.Cmd_Can.PerformClick()
                   screen = Forms.Form3_Print
                   screen.Show()
                   ' A zoom of 5 comes back as 10 and a spacing of -1 as 0.
                   Assert.Equal({"10", "0"}, {screen.Txt_Bairitu.Text, screen.Txt_Gyokan.Text})
                   Assert.Equal(10, screen.cbo_Pg_big.Items.Count)
                   ' Neither out-of-range value showed a message.
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub
End Class
