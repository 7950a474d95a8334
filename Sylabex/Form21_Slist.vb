''' <summary>
''' Shows a paged list of JAN codes and names from the 品名台帳 table, 28 rows per page, and a scaled
''' picture of the selected item. Refresh_Syo_Rtn fills one page from JanStartW, searching by code
''' or, when Sw_Slist is 1, by a name fragment, and leaves the last listed code in JanEndW. Next and
''' Back move through SlistTbl, a history whose slot n keeps the start and end codes of page n, with
''' Slist_now and Slist_max as its cursor and length. Selecting a row stores its code in JanCodeW,
''' and OK copies that to ww_jan; OK and Cancel both save the form position to the registry.
''' </summary>
Public Class Form21_Slist

    Private Sub Form21_Slist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '********************************************************************
        '   処理条件   : Form_Loadイベント
        '   機能       : 商品一覧表示処理
        '*******************************************************************
        Me.Cursor = Cursors.WaitCursor
        '前回位置の復元
        Dim ww_left As Integer
        Dim ww_top As Integer
        ' Val turns a missing or non-numeric setting into 0, which leads to centering below.
        ww_left = Val(GetSetting(REG_KEY, "SpSlist", "Left", "0"))
        ww_top = Val(GetSetting(REG_KEY, "SpSlist", "Top", "0"))
        ' Both values at zero means no position was saved. A sum above 2000 is treated as
        ' off-screen: for example, Left 1500 and Top 600 give 2100, so the form is centered.
        If (ww_left = 0 And ww_top = 0) Or ww_left + ww_top > 2000 Then
            Me.StartPosition = FormStartPosition.CenterScreen
        Else
            Me.Left = ww_left
            Me.Top = ww_top
        End If
        With ListView1
            .HoverSelection = False
            .Activation = ItemActivation.OneClick
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .MultiSelect = False
            .Clear()
            With .Columns
                .Add("ＪＡＮコード", 105, HorizontalAlignment.Left)
                .Add("野菜名", 300, HorizontalAlignment.Left)
            End With
            .EndUpdate()
        End With

        ' Page state starts empty so the first query lists from the lowest code, and the code of
        ' its first row becomes the first page's start.
        JanCodeW = ""

        JanStartW = ""
        Slist_max = 0
        Slist_now = 0

        Slist_EOF = 0
        Sw_Sort = 1
        '表示条件の設定(0-表示コードから)
        Sw_Slist = 0

        ' Must run before the history entry below, since it sets JanStartW and JanEndW for the
        ' first page.
        Refresh_Syo_Rtn()

        '前画面へのＪＡＮコード セット処理
        Slist_max = Slist_max + 1
        ' Slot 0 is never filled and the first page lands in slot 1, so a Slist_now of 1 means the
        ' first page, which Back tests for.
        ReDim Preserve SlistTbl(Slist_max)
        SlistTbl(Slist_max).StartJan = JanStartW
        SlistTbl(Slist_max).EndJan = JanEndW
        Slist_now = Slist_max
        ' An empty end code means the first query returned fewer than 28 rows, so there is no next
        ' page.
        If JanEndW = "" Then
            Slist_EOF = 1
        End If
        '試用認証を行っている場合
        If SW_Otameshi = "Yes" Then
            Label_Shiyo.Visible = True
        Else
            Label_Shiyo.Visible = False
        End If
        'ﾏｳｽカーソル復元
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Lists one page starting at JanStartW and sets JanEndW to the code of the 28th row, or to
    ''' empty when fewer rows follow. A blank JanStartW is replaced by the first listed code.
    ''' </summary>
    Private Sub Refresh_Syo_Rtn()
        '********************************************************************
        '   処理条件   :　再表示
        '   機能       :
        '*******************************************************************
        Dim Dp_Data(2) As String
        '検索条件の設定(0-キー、1-名前)
        If Sw_Slist = 0 Then
            ' Quotes in the start code are doubled so they stay inside the SQL literal.
            strSQL = "SELECT * FROM 品名台帳 WHERE ＪＡＮコード >= '" & Replace(JanStartW, "'", "''") & "'"
            strSQL = strSQL & " ORDER BY ＪＡＮコード "
        Else
            ' Name mode matches the fragment anywhere in 品名 and still pages in code order from
            ' JanStartW.
            strSQL = "SELECT * FROM 品名台帳 WHERE 品名 LIKE '%" & Replace(NameStartW, "'", "''") & "%'"
            strSQL = strSQL & " AND ＪＡＮコード >= '" & Replace(JanStartW, "'", "''") & "'"
            strSQL = strSQL & " ORDER BY ＪＡＮコード "
        End If
        datSet2 = New Data.DataSet("品名台帳")
        datSet2 = sqlDb(1).datasetFetch(1, strSQL, datSet2, "品名台帳")
        If datSet2.Tables("品名台帳").Rows.Count > 0 Then
            With ListView1
                'データの追加
                ListView1.Items.Clear()
                j = 0
                .BeginUpdate()
                For i = 0 To datSet2.Tables("品名台帳").Rows.Count - 1
                    Dp_Data(1) = CNull(datSet2.Tables("品名台帳").Rows.Item(i).Item("ＪＡＮコード"), "")
                    Dp_Data(2) = CNull(datSet2.Tables("品名台帳").Rows.Item(i).Item("品名"), "")
                    .Items.Add(New ListViewItem(New String() {Dp_Data(1), Dp_Data(2)}))
                    If JanStartW = "" Then
                        JanStartW = CNull(datSet2.Tables("品名台帳").Rows.Item(i).Item("ＪＡＮコード"), "")
                    End If
                    j = j + 1
                    ' Page size is 28 rows. Because the next page uses >= on this row's code, that
                    ' row appears again at the top of the next page. With 30 matches, page 1 shows
                    ' rows 1–28 and page 2 shows rows 28–30.
                    If j >= 28 Then
                        JanEndW = CNull(datSet2.Tables("品名台帳").Rows.Item(i).Item("ＪＡＮコード"), "")
                        Exit For
                    End If
                    ' This is reset on every row below the 28th, so a query that runs out early
                    ' leaves JanEndW empty and marks the last page.
                    JanEndW = ""
                Next
                .EndUpdate()

            End With
            ' Selecting the first row raises SelectedIndexChanged, which draws its picture and
            ' sets JanCodeW.
            ListView1.Items.Item(0).Selected = True
        Else
            ' With no rows, JanStartW keeps its value; no end code marks this as the last page,
            ' and no code is selected any more.
            ListView1.Items.Clear()
            JanEndW = ""
            JanCodeW = ""
        End If
        ' Cmd_Next_Click compares this box with the current page's start to tell a newly typed
        ' start code from plain paging.
        Txt_Sjan.Text = JanStartW
        datSet2 = Nothing
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        '********************************************************************
        '   処理条件   : Click処理
        '   機能       : ダブルクリックをクリックに変換
        '*******************************************************************
        Call ListView1_SelectedIndexChanged(sender, e)
        Call Cmd_OK_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Clears the picture area and looks up the selected code. It then draws the image from the
    ''' path in the イメージ column, or from Sw_PicPath plus the code and ".jpg", scaled so its longer
    ''' side is 125 pixels.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        '********************************************************************
        '   処理条件   : SelectedIndexChangedイベント
        '   機能       : 選択行のイメージ表示
        '*******************************************************************

        Dim w_Path As String
        ' Any failure in the lookup or image load ends the handler without a message, leaving the
        ' picture as drawn so far.
        Try
            Dim g As System.Drawing.Graphics
            g = Pic3.CreateGraphics
            Dim cBack As Color
            'ピクチャーの空白化
            cBack = ColorTranslator.FromWin32(RGB(236, 233, 216))
            Dim br As New SolidBrush(Color.FromArgb(255, cBack))
            ' Painting the fixed background color removes the previous picture even when no new
            ' image is found.
            g.FillRectangle(br, 0, 0, 96, 125)
            For Each Item As ListViewItem In ListView1.SelectedItems
                Dim w_Jan As String
                w_Jan = Item.SubItems(0).Text

                'イメージサイズをピクチャBOXに合わせる
                If Len(w_Jan) >= 1 Then
                    Dim w_Height As Long
                    Dim w_width As Long
                    Dim w_Top As Long
                    Dim w_Left As Long
                    ' JanCodeW is set here and cleared by a search that lists nothing, so OK
                    ' returns the code of the last selected row.
                    JanCodeW = CNull(w_Jan, "")
                    strSQL = "SELECT * FROM 品名台帳 WHERE ＪＡＮコード = '" & Replace(JanCodeW, "'", "''") & "'"
                    datSet5 = New Data.DataSet("品名台帳")
                    datSet5 = sqlDb(1).datasetFetch(1, strSQL, datSet5, "品名台帳")
                    If datSet5.Tables("品名台帳").Rows.Count > 0 Then
                        w_Path = Sw_PicPath
                        If Microsoft.VisualBasic.Right(w_Path, 1) <> "\" Then
                            w_Path = w_Path & "\"
                        End If
                        ' A blank イメージ column falls back to the code-named file in the picture
                        ' folder; a non-blank one is used as the full path.
                        If CNull(datSet5.Tables("品名台帳").Rows(0).Item("イメージ"), "") = "" Then
                            w_Path = w_Path & JanCodeW & ".jpg"
                        Else
                            w_Path = CNull(datSet5.Tables("品名台帳").Rows(0).Item("イメージ"), "")
                        End If
                        ' Dir returns an empty string when the file does not exist, so only
                        ' existing files are loaded.
                        If Dir(w_Path, vbNormal) <> "" Then
                            Dim morg As Image = Bitmap.FromFile(Replace(w_Path, "\", IO.Path.DirectorySeparatorChar))
                            '表示位置をクリア
                            w_Top = 0
                            w_Left = 0
                            ' Portrait images get height 125 and a scaled width, then are centered
                            ' in the 96-pixel slot that starts at 442. For example, 300×400 gives
                            ' width 94 and Left 443. A width over 96, such as 124 for a 124×125
                            ' image, would put Left before 442, so it is clamped.
                            If morg.Height > morg.Width Then
                                w_Height = 125
                                w_width = 125 * morg.Width / morg.Height
                                w_Left = 442 + (96 - w_width) / 2
                                If w_Left < 442 Then
                                    w_Left = 442
                                End If
                                Pic3.Left = w_Left
                            Else
                                ' Landscape and square images get width 125 and a scaled height,
                                ' with the box placed at 442.
                                w_Height = 125 * morg.Height / morg.Width
                                w_width = 125
                                Pic3.Left = 442
                            End If
                            g.DrawImage(morg, 0.0F, 0.0F, _
                                        CSng(w_width), _
                                        CSng(w_Height))
                            '	Imageが保持していたファイルに対する参照などを解放している
                            morg.Dispose()
                        Else
                            '背景と同じ色で描画
                            g.FillRectangle(br, 0, 0, 96, 125)
                        End If
                    End If
                End If
            Next

            datSet5 = Nothing
            br.Dispose()
            g.Dispose()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Saves the position for the next Load and closes without touching ww_jan.
    ''' </summary>
    Private Sub Cmd_Can_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Can.Click
        '********************************************************************
        '   処理条件   : Clickイベント
        '   機能       : 戻り処理
        '*******************************************************************
        'フォーム位置の保存
        SaveSetting(REG_KEY, "SpSlist", "Top", Me.Top)
        SaveSetting(REG_KEY, "SpSlist", "Left", Me.Left)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only hands the code over and saves the position; the form stays open.
    ''' </summary>
    Private Sub Cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_OK.Click
        '********************************************************************
        '   処理条件   : Clickイベント
        '   機能       : 選択終了処理
        '*******************************************************************
        'キー取得
        ww_jan = ""
        ' With no row selected, or after a search that listed nothing, ww_jan stays empty.
        If JanCodeW <> "" Then
            ww_jan = JanCodeW
        End If
        'フォーム位置の保存
        SaveSetting(REG_KEY, "SpSlist", "Top", Me.Top)
        SaveSetting(REG_KEY, "SpSlist", "Left", Me.Left)
    End Sub

    Private Sub Cmd_Back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Back.Click
        '********************************************************************
        '   処理条件   : Clickイベント
        '   機能       : 前一覧表示
        '*******************************************************************
        '最初のページならば
        If Slist_now <= 1 Then
            Exit Sub
        End If
        Slist_now = Slist_now - 1
        '前リストのスタートコード 格納
        JanStartW = SlistTbl(Slist_now).StartJan
        ' Re-running the query from the saved start rebuilds the page; the history entries are not
        ' changed.
        Refresh_Syo_Rtn()

    End Sub

    ''' <summary>
    ''' Starts a fresh history when Txt_Sjan no longer matches the current page's start; otherwise
    ''' it moves on from the current page's end code.
    ''' </summary>
    Private Sub Cmd_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Next.Click
        '********************************************************************
        '   処理条件   : Clickイベント
        '   機能       : 次一覧表示処理
        '*******************************************************************
        If Sw_Slist = 0 Then
            ' A differing start means a new code was typed, so the history is cut back to slot 0
            ' and the list restarts from that code.
            If SlistTbl(Slist_now).StartJan <> Txt_Sjan.Text Then
                Slist_max = 0
                ReDim Preserve SlistTbl(0)
                Slist_now = 0
                JanStartW = Txt_Sjan.Text
            Else
                ' An empty end code means the current page is the last one, so there is nothing to
                ' do.
                If SlistTbl(Slist_now).EndJan = "" Then
                    Exit Sub
                End If
                JanStartW = SlistTbl(Slist_now).EndJan
            End If
        Else
            If SlistTbl(Slist_now).StartJan <> Txt_Sjan.Text Then
                Slist_max = 0
                ReDim Preserve SlistTbl(0)
                Slist_now = 0
                JanStartW = Txt_Sjan.Text
            Else
                If SlistTbl(Slist_now).EndJan = "" Then
                    Exit Sub
                End If
                JanStartW = SlistTbl(Slist_now).EndJan
            End If
        End If


        Refresh_Syo_Rtn()
        '次画面へのＪＡＮコード セット処理
        If Slist_now + 1 > Slist_max Then
            Slist_now = Slist_now + 1
            Slist_max = Slist_max + 1
            ReDim Preserve SlistTbl(Slist_max)
            '次リストのスタートコード 格納
            SlistTbl(Slist_max).StartJan = JanStartW
            SlistTbl(Slist_max).EndJan = JanEndW
        Else
            Slist_now = Slist_now + 1
        End If
    End Sub

    Private Sub Cmd_Serch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Serch.Click
        '********************************************************************
        '　　処理条件　：　検索ボタンクリック
        '   機能       :
        '*******************************************************************
        Sw_Slist = 0
        ' Code search goes through Cmd_Next_Click, which restarts the list when Txt_Sjan differs
        ' from the current page's start.
        Cmd_Next_Click(sender, e)
    End Sub

    Private Sub Cmd_Serch2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Serch2.Click
        '********************************************************************
        '　　処理条件　：　名前検索ボタンクリック
        '   機能       :
        '*******************************************************************
        Sw_Slist = 1
        If Txt_Name.Text = "" Then
            Exit Sub
        End If
        NameStartW = Txt_Name.Text
        ' "1" becomes the start code, so the name search lists matching rows whose codes sort at
        ' or after "1".
        Txt_Sjan.Text = "1"
        ' Slot 0 of the history holds no page, so the search starts again from the top.
        Slist_now = 0
        Cmd_Next_Click(sender, e)
    End Sub

End Class
