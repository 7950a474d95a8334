''' <summary>
''' Registers a user and switches the application from trial to full use. On load it restores the
''' window position from the registry, and the OK handler checks the two name fields and the key
''' text. A matching key stores the user name, derives a four-digit code through Regist_Seihin_Rtn
''' and Regist_Seihin1_Rtn into the SpMain Width setting, shows Form92_key2 and ends the program. An
''' empty key records today's date as Date1 and ends, and any other key is reported invalid before
''' the program ends.
''' </summary>
Public Class Form91_key

    Private Sub Form91_key_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim LeftX As Integer, TopX As Integer

        Me.Cursor = Cursors.WaitCursor
        Me.Cursor = Cursors.Default
        LeftX = Val(GetSetting(REG_KEY, "SpMake", "Left", "0"))
        TopX = Val(GetSetting(REG_KEY, "SpMake", "Top", "0"))

        'ウインドウ位置
        If (LeftX = 0 And TopX = 0) Or (LeftX + TopX) > 2000 Then
            ' The stored position is ignored when both values are zero, which is the default "0"
            ' on first run, or when their sum exceeds 2000 (e.g. Left 1500, Top 600), so the form
            ' centres instead.
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen 'スタート時の画面の真ん中
        Else
            Me.Left = LeftX
            Me.Top = TopX
        End If
        '----------------------------------------------
        Sw_Mak_update = 0
        Me.Cursor = Cursors.Default
        ''----------------------------------------------------------------
        Me.Height = 280
        Me.Width = 465
        ' This flips TopMost rather than setting it, so the result depends on the designer value.
        TopMost = Not TopMost

    End Sub

    Private Sub Cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_OK.Click
        ' Errors here, including ones raised in the routines it calls, are skipped and execution
        ' continues at the next statement.
        On Error Resume Next
        Dim SV_Date As Long, SV_Data As Long, SV_DATA_TITLE As String
        Dim SV_Num As Integer, SV_Moji3 As String
        Dim SV_Moji_A As String
        Dim SV_Moji_D As String
        Dim SV_SPC As String, SV_CMPY_Code As String
        Dim SV_CMPY_ABC As String

        SV_DATA_TITLE = "試用版から正式版になりました！再起動してください。"
        ''----------------------------------------------------------------
        If Txt1.Text = "" Or Txt2.Text = "" Then
            MsgBox("未入力の項目があります。", vbExclamation, "ﾕｰｻﾞｰ登録")
            Exit Sub
        Else
            ' The stored user name is both fields joined by one space.
            SV_Moji3 = Txt1.Text & " " & Txt2.Text
        End If
        'プロジェクト名 ＆ 企業コード  -------------------------------------------------------------------------------
        SV_Date = Val(Microsoft.VisualBasic.Left(Format(Now, "yyyymm"), 4))
        SV_Data = Val(Microsoft.VisualBasic.Right(Format(Now, "yyyymm"), 2))
        SV_SPC = ""
        SV_CMPY_ABC = "URI"
        SV_Moji_A = "YASA"
        SV_CMPY_Code = "SIRUTENABCEDFG XYZ"
        SV_Moji_D = "IZUK"
        ' The expected key is these three pieces joined in the order A, D, ABC, and Txt3 must
        ' match it exactly.
        SV_MOJI1 = SV_Moji_A & SV_Moji_D & SV_CMPY_ABC
        SV_Num = 0
        If SV_MOJI1 = Txt3.Text Then
            SV_Num = 1
        End If

        If SV_Num = 1 Then  'すでに登録済み

        Else
            If Txt3.Text = "" Then
                ' With no key entered, today's date as yyyyMMdd goes to Date1 and Index is reset
                ' to "0" before the forms close and End stops the process.
                SV_DATE2 = Format(Now, "yyyyMMdd")

                SaveSetting(REG_KEY, "SpMain", "Date1", SV_DATE2)
                SaveSetting(REG_KEY, "SpMain", "Index", "0")
                Form1_Open.Close()
                Form2_Main.Close()
                Me.Close()
                End
            Else
                ' Any other non-empty key only shows this message, and the process then ends.
                MsgBox("このパスワードは無効です。", vbExclamation, "ﾕｰｻﾞｰ登録")

                Me.Close()
                End
                Me.Close()
                Exit Sub
            End If
        End If
        ''---------------------------------------------------------------------------------------
        If SV_Num = 1 Then  'すでに登録済み
            ' オンライン用　本番
            SaveSetting(REG_KEY, "SpMain", "User", SV_Moji3)         'ユーザー登録
            ' With "1000" the trace below stores "6059" as Width.
            Regist_Seihin_Rtn("1000", SV_SPC)
            SW_Otameshi = "No"
            ' The name is read back from the registry, with " " as the default, so the title shows
            ' what was saved.
            MyUser = GetSetting(REG_KEY, "SpMain", "User", " ")
            Form2_Main.Text = "菜園プランナー  " & DB_File_Name & "　" & MyUser
            Me.TopMost = False
            ' The dialog is modal, so the restart message appears only after Form92_key2 closes.
            Form92_key2.ShowDialog()
            MsgBox(SV_DATA_TITLE, vbExclamation, "ﾕｰｻﾞｰ登録")
            Form1_Open.Close()
            Form2_Main.Close()
            Me.Close()
            End

        Else
        End If
    End Sub

    ''' <summary>
    ''' The strText argument is replaced by a literal, which is split on "a" without regard to case.
    ''' The first four pieces have lengths 1, 8, 1 and 1, so Sv_Space starts at 1 + 8 - 1 + 1 = 9.
    ''' </summary>
    Private Sub Regist_Seihin_Rtn(ByVal strCount As String, ByVal strText As String)
        On Error Resume Next
        Dim N1 As Long, N2 As Long, leng As Long
        Dim Sv As String
        Dim Pos() As String
        Dim Sv_Space As Long, I As Long, A_String1 As String
        strText = "HappyLifeTanaNavixEYFaABxYe"
        Pos = Split(strText, "a", 20, CompareMethod.Text)
        Sv_Space = 0 : Sv_Space = Sv_Space + Len(Pos(0)) + Len(Pos(1)) - Len(Pos(2)) + Len(Pos(3))

        A_String1 = strCount
        ''-----------------------------------------------------------------------
        Call Regist_Seihin1_Rtn(A_String1)
        ''------------------------------------------------------------------
        If A_String1 <= "0999" Then Exit Sub
        ' These are string comparisons on the value after Regist_Seihin1_Rtn has added 10. "1000"
        ' becomes "1010", which passes, because characters 1-2 must equal characters 3-4.
        If A_String1 >= "9999" Then Exit Sub
        If Mid(A_String1, 1, 2) = Mid(A_String1, 3, 2) Then Else Exit Sub
        If Mid(A_String1, 1, 1) = Mid(A_String1, 3, 1) Then Else Exit Sub
        If Mid(A_String1, 2, 1) = Mid(A_String1, 4, 1) Then Else Exit Sub

        ' The loop's results are discarded because N1 and N2 are reassigned right after it.
        N2 = 0
        N1 = 0
        ''------------------------------------------------------------------
        For I = 0 To 100
            ''------------------------------------------------------------------
            N2 = N2 + 1
            ''------------------------------------------------------------------
            N2 = N2 - 1
            ''------------------------------------------------------------------
            N2 = N2 + 111
            N2 = N2 - 77
            N2 = N2 - 22
            N2 = N2 - 11
            N1 = N1 + 1
        Next
        N1 = 1
        ''------------------------------------------------------------------
        N1 = N1 + N1
        ' N1 becomes 2, then 2 + 2 + 1 = 5.
        N1 = N1 + N1 + 1
        N2 = 1
        ''-------------------------------------------------------------------------------
        N2 = N2 + N2
        N2 = N2 + N2
        N2 = N2 + N2
        ' N2 reaches 16. Then 16 - 5 - 2 = 9, and 9 / 5 = 1.8 rounds to 2 on assignment to Long,
        ' which halves to 1, so Sv_Space becomes 10.
        N2 = N2 + N2
        ''-------------------------------------------------------------------------------
        N2 = N2 - N1 - 2
        ''--------------------------------------------------------------------------------
        N2 = N2 / N1
        ''--------------------------------------------------------------------------------
        N2 = N2 / 2
        ''--------------------------------------------------------------------------------
        Sv_Space = Sv_Space + N2
        ''-------------------------------------------------------------------------------
        leng = A_String1 : leng = leng - Sv_Space
        ' leng is the string converted to a number less Sv_Space, then multiplied by nine: 1010 -
        ' 10 = 1000, which becomes 9000.
        leng = leng + leng + leng + leng + leng + leng + leng + leng + leng
        ' 9000 + 100 - 3049 + 8 = 6059.
        leng = leng + 100 : leng = leng - 3049 : leng = leng + 8
        Sv = Format(leng, "0000")
        'ウインドウ 幅
        SaveSetting(REG_KEY, "SpMain", "Width", Sv)

    End Sub
    '----------------------------------------------------------
    Private Sub Regist_Seihin1_Rtn(ByRef strCount1 As String)
        Dim leng As Long, Sv As String
        ' The string is converted implicitly, so non-numeric text raises an error that the
        ' caller's On Error Resume Next skips.
        leng = strCount1
        leng = leng + 1
        leng = leng + 2
        leng = leng + 3
        ' The total added is 10, and the result is written back through the ByRef parameter,
        ' padded to four digits.
        leng = leng + 4
        ''---------------------------------------------------------------

        Sv = Format(leng, "0000")
        strCount1 = Sv
    End Sub
End Class
