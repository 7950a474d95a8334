''' <summary>
''' The program's code that ends its process (End), run by its test in a child process: the first
''' argument names what to do. What the program shows is written to standard output.
''' </summary>
Public Module Child
    ''' <summary>
    ''' The scenario comes from args(0), so starting this without an argument throws; Run_Child
    ''' always passes one.
    ''' </summary>
    Public Sub Main(ByVal args As String())
        ' UTF-8 here matches the StandardOutputEncoding that Run_Child reads with, so the Japanese
        ' message text reaches the parent intact.
        Console.OutputEncoding = Text.Encoding.UTF8
        ' With Echo set, each message box the answerer records is also printed, which is the only
        ' way the parent sees it.
        Ui.Echo = True
        Ui.Run(Sub()
                   Forms.Form1_Open.Show()
                   Select Case args(0)
                       Case "wrong-key"
                           Dim screen As Form91_key = Forms.Form91_key
                           screen.Show()
                           screen.Txt1.Text = "菜園"
                           screen.Txt2.Text = "太郎"
                           screen.Txt3.Text = "WRONG"
                           ' The key does not match the names, so the program's refusal path ends
                           ' the whole process; control never returns from here to Main.
                           screen.Cmd_OK.PerformClick()
                       Case "web"
                           Forms.Form9_VL.Show()
                           ' The parent has put a recording xdg-open first on PATH, so this click
                           ' leaves its target in the "opened" file.
                           Forms.Form9_VL.Cmd_Web.PerformClick()
                   End Select
               End Sub)
        ' Printed only if Ui.Run returns, so its absence proves the process ended inside the
        ' scenario.
        Console.WriteLine("still running")
    End Sub
End Module

Public Class TrialTests
    Inherits GardenTest

    ''' <summary>Stores a first use the given number of days ago, with the Index the program's own check makes for it.</summary>
    Private Shared Sub First_Used(ByVal daysAgo As Integer)
        ' The date is written as yyyyMMdd and set before Check_Date_Rtn runs, so SV_DATE1C comes
        ' from this date and is stored together with it.
        Saiencom.SV_DATE1B = Format(Date.Today.AddDays(-daysAgo), "yyyyMMdd")
        Saiencom.Check_Date_Rtn()
        SaveSetting("Saiplan", "SpMain", "Date1", Saiencom.SV_DATE1B)
        SaveSetting("Saiplan", "SpMain", "Index", Saiencom.SV_DATE1C)
    End Sub

    <Fact>
    Public Sub The_open_screen_shows_the_trial()
        Ui.Run(Sub()
                   Forms.Form1_Open.Show()
                   ' Settings were just deleted, so no first-use date exists yet; the trial label
                   ' shows and no box appears.
                   Assert.Equal(" === 試用中 ===（機能制限があります） ", Forms.Form1_Open.Label_Siyo.Text)
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub From_day_25_the_start_warns_of_the_days_left()
        Ui.Run(Sub()
                   First_Used(26)
                   Forms.Form1_Open.Show()
                   ' The expected counts imply 32 days less the days used: 26 days ago leaves 6,
                   ' and the start screen stays open.
                   Assert.Equal({"試用期間が残り少なくなりました。(あと、6日)"}, Ui.Shown)
                   Assert.True(Forms.Form1_Open.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub Past_day_31_the_start_offers_registration_or_closes()
        Ui.Run(Sub()
                   First_Used(40)
                   ' Answering No makes the start screen close; DoEvents lets that close take
                   ' effect before Visible is checked.
                   Ui.Answer = DialogResult.No
                   Forms.Form1_Open.Show()
                   Application.DoEvents()
                   Assert.Equal({"試用期間が過ぎました。ﾕｰｻﾞｰ登録しますか？"}, Ui.Shown)
                   Assert.False(Forms.Form1_Open.Visible)

                   Ui.Answer = DialogResult.Yes
                   Forms.Form1_Open.Show()
                   Application.DoEvents()
                   Assert.Single(Application.OpenForms.OfType(Of Form91_key)().Where(Function(f) f.Visible))
                   Assert.Equal(0, Forms.Form1_Open.ListView1.Items.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub Registration_asks_for_every_field()
        Ui.Run(Sub()
                   Forms.Form1_Open.Show()
                   Dim screen As Form91_key = Forms.Form91_key
                   screen.Show()
                   screen.Txt1.Text = "菜園"
                   ' Only Txt1 is filled, so OK reports a missing field and leaves the screen
                   ' open.
                   screen.Cmd_OK.PerformClick()
                   Assert.Equal({"未入力の項目があります。"}, Ui.Shown)
                   Assert.True(screen.Visible)
               End Sub)
    End Sub

    ''' <summary>Runs the child with the given scenario in this test's folder and returns what it wrote.</summary>
    Private Function Run_Child(ByVal scenario As String, Optional ByVal path As String = Nothing) As String
        ' Mono runs this test assembly itself, so Child.Main gets the scenario; the path is quoted
        ' in case it contains spaces.
        Dim start As New ProcessStartInfo("mono", """" & Reflection.Assembly.GetExecutingAssembly().Location & """ " & scenario) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8, .WorkingDirectory = Folder}
        If path IsNot Nothing Then start.EnvironmentVariables("PATH") = path
        Using child As Process = Process.Start(start)
            ' The output is read to its end before waiting, so a full pipe cannot keep the child
            ' blocked while the parent waits for it to exit.
            Dim output As String = child.StandardOutput.ReadToEnd()
            Assert.True(child.WaitForExit(60000))
            Return output
        End Using
    End Function

    <Fact>
    Public Sub A_wrong_key_is_refused_and_the_program_ends()
        Dim output As String = Run_Child("wrong-key")
        Assert.Contains("このパスワードは無効です。", output)
        Assert.DoesNotContain("still running", output)
    End Sub

    <Fact>
    Public Sub The_version_screen_shows_the_trial_and_opens_the_web_page()
        OpenGarden()
        Ui.Run(Sub()
                   Dim screen As Form9_VL = Forms.Form9_VL
                   screen.Show()
                   ' First use is today here, so the full 32 days remain.
                   Assert.Equal("=== 試用版 ===(あと、32日)", screen.LabelUser.Text)
                   Assert.Equal("3.01 (4065)", screen.Label_Version.Text)
               End Sub)

        ' The desktop's opener is a recording script, first on the child's PATH.
        Dim opener As String = IO.Path.Combine(Folder, "bin")
        Dim opened As String = IO.Path.Combine(Folder, "opened")
        IO.Directory.CreateDirectory(opener)
        ' The script writes its first argument, the address it was asked to open, into the opened
        ' file.
        IO.File.WriteAllText(IO.Path.Combine(opener, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & opened & """" & vbLf)
        Process.Start(New ProcessStartInfo("chmod", "+x xdg-open") With {.UseShellExecute = False, .WorkingDirectory = opener}).WaitForExit()
        Run_Child("web", opener & ":" & Environment.GetEnvironmentVariable("PATH"))
        ' Waits at most 50 × 100 ms = 5 s, because the opener may finish after the child has
        ' exited.
        For wait As Integer = 1 To 50
            If IO.File.Exists(opened) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' Trim removes the newline that echo adds.
        Assert.Equal("http://www.vendor.example/", IO.File.ReadAllText(opened).Trim())
    End Sub
End Class
