''' <summary>
''' Startup form that finds the data files and lets the user open or create one before the main menu
''' appears. On load it blocks a second running copy and applies the trial-period check. It reads
''' the folder paths and other settings from the registry, writing defaults where they are missing.
''' It then scans the data folder for .mdb files and lists each one's garden name and address.
''' Selecting a row sets the chosen file name and draws a matching .jpg thumbnail. Next (or a
''' double-click) records the file in the recent-file list, opens it in two sqlDb slots and shows
''' Form2_Main. All state is shared through the Saiencom module, including the loop counter
''' Saiencom.i, which several methods here reuse.
''' </summary>
Public Class Form1_Open
    ''' <summary>
    ''' Counts Timer1 ticks; Load resets it to 0, and once it passes 3 the timer turns itself off,
    ''' so the thumbnail is redrawn on the first three ticks only.
    ''' </summary>
    Dim sw_Init1 As Integer

    Public Sub New()
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim bmp As New Bitmap(Pic_Gazou.Size.Width, Pic_Gazou.Size.Height)
        Pic_Gazou.Image = bmp
    End Sub

    Private Sub Form1_Open_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The AppStarting cursor shows while the scan runs; Finally restores it even when
            ' initialisation throws.
            Me.Cursor = Cursors.AppStarting
            StartPosition = FormStartPosition.CenterScreen
            ' InitForm must run before AllRefresh, because its Clear removes items and columns
            ' that Open_Disp_Rtn adds later.
            Call InitForm()                                '初期化
            sw_Init1 = 0
            Call AllRefresh()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(Saiencom.ErrorMessage(ex), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)   'ショートメッセージ
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub InitForm()

        '▼▼▼注(1)▼▼▼
        ListView1.HoverSelection = False
        '▲▲▲▲▲▲▲▲▲▲
        ListView1.Activation = ItemActivation.OneClick
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.GridLines = True
        ListView1.MultiSelect = False
        ' Clear on a ListView also drops its columns, so the three columns are re-added at the end
        ' of Open_Disp_Rtn.
        ListView1.Clear()
    End Sub
    Private Sub AllRefresh()
        ' Declared As Object, so the Show call on it below is late-bound.
        Dim Form91_key As Object = New Form91_key

        ' Counts the running processes that share this executable's name; more than one means
        ' another copy is open, so this one closes before touching any settings.
        If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
            MsgBox("このソフトを複数起動することはできません。", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal Or MsgBoxStyle.MsgBoxSetForeground)
            Me.Close()
            Exit Sub
        End If

        Width = 640
        Height = 448

        Label_Version.Text = "Ver." & Saiencom.C_Version

        ' The Init_rtn call and the trial check run only when Sw_Kidou_Menu is 0.
        If Saiencom.Sw_Kidou_Menu = 0 Then
            ' 初期設定を実行
            Saiencom.Init_rtn()

            ' 試用モードであれば、期間チェックを行う
            If Saiencom.SW_Otameshi = "Yes" Then
                ' 期限切れチェック
                If Saiencom.SV_DATE3 > 31 Then
                    ' Past the limit: Yes opens Form91_key modelessly and No closes this form;
                    ' either way the method stops before any settings are loaded.
                    Saiencom.rc = MsgBox("試用期間が過ぎました。ﾕｰｻﾞｰ登録しますか？", MsgBoxStyle.YesNo, "菜園プランナー")
                    If Saiencom.rc = vbYes Then
                        Form91_key.Show()
                    Else
                        Me.Close()
                    End If
                    Exit Sub
                End If
                ' 残り少なくなったよメッセージ
                If Saiencom.SV_DATE3 > 24 Then
                    ' The remaining days are 32 minus SV_DATE3. For example, SV_DATE3 = 28 gives
                    ' "あと4日". The warning covers values 25 through 31, since anything above 31 has
                    ' already exited.
                    MsgBox("試用期間が残り少なくなりました。(あと、" & (32 - Saiencom.SV_DATE3) & "日)", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal Or MsgBoxStyle.MsgBoxSetForeground, "菜園プランナー")
                End If
            End If
        End If

        ' グローバル変数の初期値設定
        Saiencom.Sw_Detail = 0
        ' An empty registry value means first run, so the default folder is both saved and used.
        Saiencom.Sw_PathW = GetSetting(Saiencom.REG_KEY, "SpMain", "DPath", "")
        If Saiencom.Sw_PathW = "" Then
            SaveSetting(Saiencom.REG_KEY, "SpMain", "DPath", "C:\菜園プランナー\DATA\")
            Saiencom.Sw_PathW = "C:\菜園プランナー\DATA\"
        End If
        ' Forces a trailing backslash so file names can be appended directly, as the
        ' list-selection handler does with Sw_PathW & FName.
        If Strings.Right(Saiencom.Sw_PathW, 1) <> "\" Then Saiencom.Sw_PathW = Saiencom.Sw_PathW & "\"
        Saiencom.Sw_DatPath = Saiencom.Sw_PathW

        Saiencom.Sw_PathX = GetSetting(Saiencom.REG_KEY, "SpMain", "GPath", "")
        If Saiencom.Sw_PathX = "" Then
            SaveSetting(Saiencom.REG_KEY, "SpMain", "GPath", "C:\菜園プランナー\PIC\")
            Saiencom.Sw_PathX = "C:\菜園プランナー\PIC\"
        End If
        If Strings.Right(Saiencom.Sw_PathX, 1) <> "\" Then Saiencom.Sw_PathX = Saiencom.Sw_PathX & "\"
        Saiencom.Sw_PicPath = Saiencom.Sw_PathX

        Dim MasData As String
        ' The missing-value default is "0", and that value is written back. "1" and "2" map to
        ' Sw_Mas directly, and any other string leaves Sw_Mas unchanged.
        MasData = GetSetting(Saiencom.REG_KEY, "SpMain", "Master", "0")

        If MasData = "0" Then
            SaveSetting(Saiencom.REG_KEY, "SpMain", "Master", "0")
            Saiencom.Sw_Mas = 0
        End If

        If MasData = "1" Then
            Saiencom.Sw_Mas = 1
        End If

        If MasData = "2" Then
            Saiencom.Sw_Mas = 2
        End If

        Saiencom.Sw_Size = 0
        Saiencom.Sw_BackColor = Saiencom.gTuti

        ' CLng throws on a non-numeric value, and the error lands in Load's Catch. A stored 0 (or
        ' a missing value) is replaced by 33 and saved.
        Saiencom.Sw_ABC_A = CLng(GetSetting(Saiencom.REG_KEY, "SpMain", "ABCA", "0"))
        If Saiencom.Sw_ABC_A = "0" Then
            SaveSetting(Saiencom.REG_KEY, "SpMain", "ABCA", "33")
            Saiencom.Sw_ABC_A = 33
        End If
        Saiencom.Sw_ABC_B = CLng(GetSetting(Saiencom.REG_KEY, "SpMain", "ABCB", "0"))
        If Saiencom.Sw_ABC_B = "0" Then
            SaveSetting(Saiencom.REG_KEY, "SpMain", "ABCB", "33")
            Saiencom.Sw_ABC_B = 33
        End If

        ' These layout values are reset to fixed numbers on every start, not read from the
        ' registry.
        Saiencom.Sw_G_Wide = 400
        Saiencom.Sw_G_Sokohei = 30
        Saiencom.Sw_G_Sokocol = Saiencom.gTuti

        Saiencom.Sw_T_ItaCol = 0
        Saiencom.Sw_T_Height = 90
        Saiencom.Sw_T_Oku = 9
        Saiencom.Sw_T_Itaatu = 2
        Saiencom.Sw_Jikai = 1

        Call Open_Disp_Rtn()
        ' When Sw_Jikai is 0 at first start, this form is skipped: the main form opens and this
        ' one is minimized.
        If Saiencom.Sw_Kidou_Menu = 0 AndAlso Saiencom.Sw_Jikai = "0" Then
            Call ToMainForm()
            WindowState = FormWindowState.Minimized
            Exit Sub
        End If
        If Saiencom.SW_Otameshi = "Yes" Then
            Label_Siyo.Text = " === 試用中 ===（機能制限があります） "
        Else
            Label_Siyo.Text = " "

        End If
        ' Cleared here; Cmd_Next_Click sets it to 1.
        Saiencom.Sw_Next = 0
    End Sub

    Private Sub ComboBox_Set()

    End Sub

    ''' <summary>
    ''' Builds the file list. It finds the folder to scan, opens every candidate .mdb to read its
    ''' first 菜園台帳 row, stores the successes in Saiencom.MdbTbl and shows them in ListView1.
    ''' </summary>
    Private Sub Open_Disp_Rtn()
        Dim FileSys() As String
        Dim FileSucc As String
        Dim K As Integer
        Dim myStr(3) As String
        Dim TestData4 As String

        ' If the saved data path names an .mdb file, the characters from the right are blanked up
        ' to the last backslash. For example, "C:\D\a.mdb" becomes "C:\D\" plus five spaces, and
        ' RTrim then leaves "C:\D\".
        If UCase(Strings.Right(Saiencom.Sw_PathW, 4)) = ".MDB" Then
            FileSucc = Saiencom.Sw_PathW

            K = 0
            Saiencom.i = Len(FileSucc)
            TestData4 = FileSucc
            K = 0
            ' K becomes 1 at the first backslash found from the right, which stops the blanking so
            ' the folder part survives.
            Do Until Saiencom.i = 0 Or K = 1
                If Mid(TestData4, Saiencom.i, 1) <> "\" Then
                    Mid(TestData4, Saiencom.i, 1) = " "
                Else
                    K = 1
                End If
                Saiencom.i = Saiencom.i - 1
            Loop
        Else
            TestData4 = RTrim(Saiencom.Sw_PathW)
        End If

        TestData4 = RTrim(TestData4)

        If Strings.Right(TestData4, 1) <> "\" Then TestData4 = TestData4 & "\"

        ' ﾃﾞｰﾀﾌｧｲﾙの取得と制限
        FileSys = System.IO.Directory.GetFiles(Replace(TestData4, "\", IO.Path.DirectorySeparatorChar), "*", System.IO.SearchOption.AllDirectories)
        ' MdbTbl is used from index 1; each successful file increments Mdb_max before its entry is
        ' written, so index 0 stays unused.
        Saiencom.Mdb_max = 0
        For Saiencom.i = 0 To FileSys.Length - 1
            ' Skips SAIENDB.MDB and SAIPLAN.MDB and every non-.mdb file. The test compares only
            ' the last 11 characters, so any name ending in those strings is skipped too.
            If UCase(Strings.Right(FileSys(Saiencom.i), 11)) = "SAIENDB.MDB" Or UCase(Strings.Right(FileSys(Saiencom.i), 11)) = "SAIPLAN.MDB" Or Not (UCase(Strings.Right(FileSys(Saiencom.i), 4)) = ".MDB") Then
                Continue For
            End If
            ' ファイルを開いて、場所情報を取得する
            Try

                ' Any failure here closes the file and skips it silently: it cannot be opened, it
                ' has no 菜園台帳 table, or the table is empty, in which case Rows(0) throws.
                Saiencom.sqlDb(0) = New MDBDB.MDBDB(0, FileSys(Saiencom.i))
                Call Saiencom.sqlDb(0).open(0)
                ' ORDER BY 菜園 makes Rows(0) the row with the lowest 菜園 value, and that row
                ' supplies the name and address shown.
                Saiencom.strSQL = "SELECT * FROM 菜園台帳 ORDER BY 菜園"
                Saiencom.datSet1 = New DataSet("菜園台帳")
                Saiencom.datSet1 = Saiencom.sqlDb(0).datasetFetch(0, Saiencom.strSQL, Saiencom.datSet1, "菜園台帳")
                Saiencom.UriNameW = Saiencom.CNull(Saiencom.datSet1.Tables("菜園台帳").Rows(0)("菜園名"), "")
                Saiencom.TenNameW = Saiencom.CNull(Saiencom.datSet1.Tables("菜園台帳").Rows(0)("住所"), "")
                Saiencom.datSet1 = Nothing
                Call Saiencom.sqlDb(0).close(0)

                ' Reached only when the read succeeded, so files that failed never get a table
                ' entry.
                Saiencom.Mdb_max = Saiencom.Mdb_max + 1
                ReDim Preserve Saiencom.MdbTbl(Saiencom.Mdb_max)
                ' Stores the path relative to the scanned folder. For example, "C:\D\sub\x.mdb"
                ' scanned from "C:\D\" gives "sub\x.mdb". The selection handler later prefixes
                ' this with Sw_PathW.
                Saiencom.MdbTbl(Saiencom.Mdb_max).FileN = Mid(FileSys(Saiencom.i), Len(TestData4) + 1)
                Saiencom.MdbTbl(Saiencom.Mdb_max).Tenpo = Saiencom.TenNameW
                Saiencom.MdbTbl(Saiencom.Mdb_max).Uriba = Saiencom.UriNameW

            Catch ex As Exception
                Call Saiencom.sqlDb(0).close(0)
            End Try
        Next

        ListView1.Items.Clear()
        With ListView1
            .BeginUpdate()

            For Saiencom.i = 1 To Saiencom.Mdb_max
                myStr(1) = Saiencom.CNull(Saiencom.MdbTbl(Saiencom.i).Uriba, "")
                myStr(2) = Saiencom.CNull(Saiencom.MdbTbl(Saiencom.i).Tenpo, "")
                myStr(3) = Saiencom.CNull(Saiencom.MdbTbl(Saiencom.i).FileN, "")
                ' Subitem order is name, address, file; the selection handler reads the file name
                ' from SubItems(2).
                .Items.Add(New ListViewItem(New String() {myStr(1), myStr(2), myStr(3)}))
            Next

            ' Columns are added after the items, inside BeginUpdate, and their order matches the
            ' subitem order above.
            Call .Columns.Add("菜園名", 120, HorizontalAlignment.Left)
            Call .Columns.Add("住所", 120, HorizontalAlignment.Left)
            Call .Columns.Add("ファイル名", 215, HorizontalAlignment.Left)
            Call .EndUpdate()

        End With

        If Saiencom.Mdb_max > 0 Then
            ' Selecting the first row raises SelectedIndexChanged, which sets DB_File_Name and
            ' draws its thumbnail without a click.
            ListView1.Items.Item(0).Selected = True
        End If

        Pic_Gazou.Visible = True

    End Sub

    Private Sub Cmd_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Next.Click
        Dim TestData As String

        ' With the list option, an empty DB_File_Name_Nm means no row has ever been selected.
        If Opt_File2.Checked = True AndAlso Saiencom.DB_File_Name_Nm = "" Then
            MsgBox("ファイルの一覧表を選択してください。", MsgBoxStyle.Exclamation, "オープン")
            Exit Sub
        End If

        Me.TopMost = False

        ' Sw_Cansel and Sw_Next are set to 1 as soon as the open proceeds.
        Saiencom.Sw_Cansel = 1

        Saiencom.Sw_Next = 1

        Saiencom.Sw_Mas = 0
        Saiencom.Sw_Size = 0

        If Opt_File1.Checked = True Then
            ' New_Click leaves rc at 0 when the save dialog is cancelled, which aborts the open.
            Call New_Click()
            If Saiencom.rc = 0 Then Exit Sub
        End If

        'パスを設定する
        SaveSetting(Saiencom.REG_KEY, "SpMain", "DPath", Saiencom.Sw_DatPath)
        Call Check_DB_Rtn()
        ' Sw_INV reports the file check: 1 means a broken or wrong file, 2 means the old format
        ' that needs conversion. Both stop the open.
        If Saiencom.Sw_INV = 1 Then
            Cursor = Cursors.Default
            MsgBox("ファイルが壊れているか、誤っています。正しいファイルを選択してください。", MsgBoxStyle.Exclamation, "オープン")
            Exit Sub
        End If
        If Saiencom.Sw_INV = 2 Then
            Cursor = Cursors.Default
            MsgBox("古い形式のファイルです。「旧ﾃﾞｰﾀ変換」を実行してください。", MsgBoxStyle.Exclamation, "オープン")
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor

        ' Reg_Set_Rtn and the open below read DB_File_Name as set by the list selection or
        ' New_Click, whose file may lie outside the data folder.
        Call Reg_Set_Rtn()

        'パス設定
        Call Path_Set_Rtn()

        '選択したﾃﾞｰﾀﾍﾞｰｽを開く
        Saiencom.sqlDb(0) = New MDBDB.MDBDB(0, Saiencom.DB_File_Name)
        Saiencom.sqlDb(0).open(0)
        Saiencom.NOW_FileName = Saiencom.DB_File_Name

        Saiencom.sqlDb(1) = New MDBDB.MDBDB(1, Saiencom.DB_File_Name)
        Saiencom.sqlDb(1).open(1)

        ' ファイル名のみ取り出す
        TestData = ""
        ' Resets the collected text at every backslash, so only the part after the last one
        ' remains; "C:\D\x.mdb" gives "x.mdb". NOW_FileNameM gets the same treatment next.
        For Saiencom.i = 1 To Len(Saiencom.NOW_FileName)
            If Mid(Saiencom.NOW_FileName, Saiencom.i, 1) = "\" Then
                TestData = ""
            Else
                TestData = TestData & Mid(Saiencom.NOW_FileName, Saiencom.i, 1)
            End If
        Next Saiencom.i
        Saiencom.NOW_FileName = TestData

        TestData = ""
        For Saiencom.i = 1 To Len(Saiencom.NOW_FileNameM)
            If Mid(Saiencom.NOW_FileNameM, Saiencom.i, 1) = "\" Then
                TestData = ""
            Else
                TestData = TestData & Mid(Saiencom.NOW_FileNameM, Saiencom.i, 1)
            End If
        Next Saiencom.i
        Saiencom.NOW_FileNameM = TestData

        'グローバル変数の初期化
        Saiencom.Zero_All_Rtn()

        Cursor = Cursors.WaitCursor

        'フォントタイトル初期化
        Saiencom.ww_Font_Max = 0

        ' Runs only after the database is open and the globals are reset, because the main form is
        ' shown from here.
        Call ToMainForm()
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shows the default Form2_Main instance in normal size and sets the read, menu and ledger
    ''' flags it starts from.
    ''' </summary>
    Private Sub ToMainForm()
        'メニュー画面の表示
        Form2_Main.Show()
        Form2_Main.WindowState = FormWindowState.Normal
        'ﾃﾞｰﾀを既に読み込んでいる
        Saiencom.Sw_Read = 1

        Saiencom.Hat_now = 1               '番号選択
        Saiencom.Sw_Menu = 0            'メニュー開き

        Saiencom.Sw_Dai = 0             '台帳初期値セット
        Saiencom.Sw_Tyu = 0             '苗植付け初期値セット
    End Sub

    Private Sub Check_DB_Rtn()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Keeps a four-entry recent-file list in MyPath(0..3), with the newest entry at 0, and saves
    ''' it as Path, Path1, Path2 and Path3. On Error Resume Next lets any failure pass silently.
    ''' </summary>
    Private Sub Reg_Set_Rtn()

        Dim j As Long
        Dim kk As Integer

        On Error Resume Next

        kk = 99
        For Saiencom.i = 0 To 3
            If Saiencom.DB_File_Name = Saiencom.MyPath(Saiencom.i) Then kk = Saiencom.i
        Next Saiencom.i

        ' A new file shifts every entry down one place and drops MyPath(3).
        If kk = 99 Then
            Saiencom.MyPath(3) = Saiencom.MyPath(2)
            Saiencom.MyPath(2) = Saiencom.MyPath(1)
            Saiencom.MyPath(1) = Saiencom.MyPath(0)
            Saiencom.MyPath(0) = Saiencom.DB_File_Name
        Else
            ' A file already listed at position kk is swapped with entry 0 instead of shifted. For
            ' example, A,B,C,D with C opened becomes C,B,A,D.
            If kk = 0 Then Exit Sub
            For Saiencom.i = 3 To 1 Step -1
                If Saiencom.i = kk Then
                    Dim tmp As String = Saiencom.MyPath(0)
                    Saiencom.MyPath(0) = Saiencom.MyPath(Saiencom.i)
                    Saiencom.MyPath(Saiencom.i) = tmp
                End If
            Next Saiencom.i
        End If

        ' Each blank entry found pulls the later entries up one place and blanks the last. For
        ' example, A,"",B,"" becomes A,B,"","".
        For Saiencom.i = 0 To 3
            If Trim(Saiencom.MyPath(Saiencom.i)) = "" Then
                kk = Saiencom.i
                For Saiencom.j = Saiencom.i + 1 To 3
                    Saiencom.MyPath(kk) = Saiencom.MyPath(Saiencom.j)
                    kk = kk + 1
                Next Saiencom.j
                Saiencom.MyPath(3) = ""
            End If
        Next Saiencom.i

        SaveSetting(Saiencom.REG_KEY, "SpMain", "Path3", Saiencom.MyPath(3))
        SaveSetting(Saiencom.REG_KEY, "SpMain", "Path2", Saiencom.MyPath(2))
        SaveSetting(Saiencom.REG_KEY, "SpMain", "Path1", Saiencom.MyPath(1))
        SaveSetting(Saiencom.REG_KEY, "SpMain", "Path", Saiencom.MyPath(0))
    End Sub
    Private Sub Path_Set_Rtn()
        '今設定してるパス

    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        Call Cmd_Next_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Draws the thumbnail for the selected row directly on Pic_Gazou's surface via CreateGraphics.
    ''' It also sets DB_File_Name_Nm and DB_File_Name, which Cmd_Next_Click uses. Errors are
    ''' swallowed, and the Graphics is disposed in Finally.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Dim a As System.Drawing.Image ' 画像オブジェクト
        Dim destWidth, destHeight As Long
        Dim g As System.Drawing.Graphics
        g = Pic_Gazou.CreateGraphics

        Try
            For Each Fitem As ListViewItem In ListView1.SelectedItems


                'MDBファイルを開く
                Dim dbData, FName As String
                FName = Fitem.SubItems(2).Text

                ' Rows with an empty file column are skipped, leaving the earlier selection in
                ' place.
                If Len(FName) < 1 Then Continue For
                Saiencom.DB_File_Name_Nm = Saiencom.CNull(FName, "")
                Saiencom.DB_File_Name = Saiencom.Sw_PathW & Saiencom.CNull(FName, "")

                dbData = Saiencom.Sw_PicPath
                If Strings.Right(dbData, 1) <> "\" Then dbData = dbData & "\"
                ' Drops the last four characters (".mdb") and adds ".jpg" under the picture
                ' folder. For example, "sub\x.mdb" gives Sw_PicPath & "sub\x.jpg".
                dbData = dbData & Strings.Left(Saiencom.DB_File_Name_Nm, Len(Saiencom.DB_File_Name_Nm) - 4) & ".jpg"


                If Dir(dbData) <> "" Then
                    a = System.Drawing.Image.FromFile(Replace(dbData, "\", IO.Path.DirectorySeparatorChar))

                    ' 画像を作成する
                    destWidth = 101
                    destHeight = 113
                    g.DrawImage(a, 0, 0, destWidth, destHeight)

                    ' 画像を解放
                    a.Dispose()

                Else
                    ' With no matching image, the same 101×113 area is painted white so an older
                    ' thumbnail does not linger.
                    g.FillRectangle(Brushes.White, 0, 0, 101, 113)
                End If
            Next

        Catch ex As Exception
        Finally
            g.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new database by copying the SAIENDB.MDB template beside the executable to a name
    ''' picked in a save dialog. It sets rc to -1 on success and to 0 on cancel.
    ''' </summary>
    Private Sub New_Click()
        '新しいデータベースを作成する
        Dim TestData, NewDBFileName As String
        Dim result As DialogResult
        Dim FileSucc As Integer

        '雛形ファイルの位置を指定する
        Dim fn As String
        fn = System.IO.Path.GetDirectoryName( _
                        System.Reflection.Assembly.GetExecutingAssembly().Location)
        fn = fn & "\SAIENDB.MDB"

        ' 新規ファイル名の存在チェック
        NewDBFileName = ""

        FileSucc = 0
        If Strings.Right(Saiencom.Sw_DatPath, 1) = "\" Then
            TestData = Saiencom.Sw_DatPath
        Else
            TestData = Saiencom.Sw_DatPath + "\"
        End If

        ' Proposes the first free name out of 新規.mdb, 新規1.mdb … 新規20.mdb; if all exist, the
        ' proposal stays 新規20.mdb.
        For Saiencom.i = 0 To 20
            If Saiencom.i = 0 Then
                NewDBFileName = TestData + "新規.mdb"
            Else
                NewDBFileName = TestData + "新規" & Saiencom.i & ".mdb"
            End If

            If Dir(NewDBFileName) = "" And FileSucc = 0 Then
                FileSucc = 1
                Exit For
            End If
        Next Saiencom.i

        SaveFileDialog1.Filter = "データベース(.mdb)|*.MDB"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.FileName = NewDBFileName
        result = SaveFileDialog1.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            NewDBFileName = SaveFileDialog1.FileName
            If Dir(fn) = "" Then
                MsgBox("ファイルが壊れているか、誤っています。SAIENDB.MDB", MsgBoxStyle.Exclamation, "オープン")
                Exit Sub
            End If

            ' Copy overwrites an existing file of the chosen name, since the dialog has already
            ' let the user pick it.
            System.IO.File.Copy(fn, NewDBFileName, True)

            Saiencom.DB_File_Name = NewDBFileName         '== ｵｰﾌﾟﾝ==

            Saiencom.i = Len(NewDBFileName)
            TestData = NewDBFileName
            FileSucc = 0
            ' Scanning from the right, the first backslash switches on blanking for itself and
            ' everything left of it, so Trim leaves only the name; "C:\D\a.mdb" gives "a.mdb".
            While Saiencom.i <> 0
                If Mid(TestData, Saiencom.i, 1) = "\" Then
                    FileSucc = 1
                    Mid(TestData, Saiencom.i, 1) = " "
                Else
                    If FileSucc = 1 Then
                        Mid(TestData, Saiencom.i, 1) = " "
                    End If
                End If
                Saiencom.i = Saiencom.i - 1
            End While

            Saiencom.DB_File_Name_Nm = Trim(TestData)

            Saiencom.rc = -1
        Else
            Saiencom.rc = 0
            Exit Sub
        End If
    End Sub

    Private Sub Cmd_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Windows.Forms.Help.ShowHelp(New Control(), "TanaHelp.chm")


    End Sub

    ''' <summary>
    ''' Repeats the thumbnail draw on the first three ticks, then disables the timer. Exceptions are
    ''' ignored.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            sw_Init1 = sw_Init1 + 1
            If sw_Init1 > 3 Then
                Timer1.Enabled = False
                Exit Sub
            End If
            ListView1_SelectedIndexChanged(sender, e)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick the data folder, starting from the current one. It stores the result in
    ''' Sw_PathW with a trailing backslash; the list and the registry are not touched here.
    ''' </summary>
    Private Sub Cmd_Ref_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim result As DialogResult
        Try
            If Saiencom.Sw_PathW <> "" Then
                FolderBrowserDialog1.SelectedPath = Saiencom.Sw_PathW
            Else
                FolderBrowserDialog1.SelectedPath = ""
            End If

            FolderBrowserDialog1.Description = "データファイルの参照先を指定してください。"
            FolderBrowserDialog1.ShowNewFolderButton = False

            result = FolderBrowserDialog1.ShowDialog()

            If result = Windows.Forms.DialogResult.OK Then
                If Strings.Right(FolderBrowserDialog1.SelectedPath, 1) <> "\" Then
                    Saiencom.Sw_PathW = FolderBrowserDialog1.SelectedPath & "\"
                Else
                    Saiencom.Sw_PathW = FolderBrowserDialog1.SelectedPath
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same as the data-folder picker, but for Sw_PicPath, which the thumbnail lookup uses.
    ''' </summary>
    Private Sub Cmd_Pic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim result As DialogResult

        Try
            If Saiencom.Sw_PicPath <> "" Then
                FolderBrowserDialog1.SelectedPath = Saiencom.Sw_PicPath
            Else
                FolderBrowserDialog1.SelectedPath = ""
            End If

            FolderBrowserDialog1.Description = "野菜画像ファイルの参照先を指定してください。"
            FolderBrowserDialog1.ShowNewFolderButton = False

            result = FolderBrowserDialog1.ShowDialog()

            If result = Windows.Forms.DialogResult.OK Then
                If Strings.Right(FolderBrowserDialog1.SelectedPath, 1) <> "\" Then
                    Saiencom.Sw_PicPath = FolderBrowserDialog1.SelectedPath & "\"
                Else
                    Saiencom.Sw_PicPath = FolderBrowserDialog1.SelectedPath
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Cmd_Navi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The help file is named without a folder, so it is resolved relative to the current
        ' directory.
        System.Windows.Forms.Help.ShowHelp(New Control(), "NaviSys.chm")

    End Sub

End Class
