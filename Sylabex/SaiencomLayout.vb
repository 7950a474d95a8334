''' <summary>
''' Reading the sections, laying the garden out in cm and drawing it: the part of Saiencom that the
''' main screen, the print screen and the Excel exports share.
''' </summary>
Partial Module Saiencom

    ''' <summary>
    ''' Reloads the whole 区画台帳 and keeps the sections of plot Hat_ix, as Read_Tana_Rtn reads the
    ''' rows: KukTbl(Hat_ix, 畝番号, k) with k = 1, 2, ... in 区画番号 order. DSP_Kuk_max counts every
    ''' section read since the caller set it to 0, and TinA_max follows it.
    ''' </summary>
    Public Sub Read_Tin_Rtn()
        Dim wRow As Integer
        Dim wUne As Long
        Dim wKuk As Integer

        For wUne = 0 To 20
            Kuk_max(Hat_ix, wUne) = 0
        Next wUne

        strSQL = "SELECT * FROM 区画台帳 ORDER BY 畝番号, 区画番号"
        datSet1 = New DataSet("区画台帳")
        datSet1 = sqlDb(0).datasetFetch(0, strSQL, datSet1, "区画台帳")
        For wRow = 0 To datSet1.Tables("区画台帳").Rows.Count - 1
            With datSet1.Tables("区画台帳").Rows(wRow)
                If Hat_ix = CNull(.Item("畑番号"), 0) Then
                    wUne = CNull(.Item("畝番号"), 0)
                    Kuk_max(Hat_ix, wUne) = Kuk_max(Hat_ix, wUne) + 1
                    wKuk = Kuk_max(Hat_ix, wUne)
                    If wKuk > Kuk_maxmax Then
                        Kuk_maxmax = wKuk
                    End If
                    KukTbl(Hat_ix, wUne, wKuk).ID = CNull(.Item("連番"), 0)
                    KukTbl(Hat_ix, wUne, wKuk).IX1 = Hat_ix
                    KukTbl(Hat_ix, wUne, wKuk).IX2 = wUne
                    KukTbl(Hat_ix, wUne, wKuk).IX3 = CNull(.Item("区画番号"), 0)
                    KukTbl(Hat_ix, wUne, wKuk).Jan = CNull(.Item("ＪＡＮコード"), "")
                    KukTbl(Hat_ix, wUne, wKuk).Sday = CNull(.Item("開始日"), 0)
                    KukTbl(Hat_ix, wUne, wKuk).Eday = CNull(.Item("終了日"), 0)
                    KukTbl(Hat_ix, wUne, wKuk).Rensaku = CNull(.Item("連作間隔"), 0)
                    KukTbl(Hat_ix, wUne, wKuk).Hiryo = CNull(.Item("施肥"), "")
                    KukTbl(Hat_ix, wUne, wKuk).Noyaku = CNull(.Item("農薬"), "")
                    KukTbl(Hat_ix, wUne, wKuk).Memo = CNull(.Item("メモ"), "")
                    DSP_Kuk_max = DSP_Kuk_max + 1
                End If
            End With
        Next wRow
        TinA_max = DSP_Kuk_max

        datSet1 = Nothing

    End Sub

    Public Sub Zero_Tana_Rtn()
        Array.Clear(UneTbl, 0, UneTbl.Length)
        Array.Clear(Une_max, 0, Une_max.Length)
        Une_maxmax = 0
    End Sub

    Public Sub Zero_Tin_Rtn()
        Array.Clear(KukTbl, 0, KukTbl.Length)
        Array.Clear(Kuk_max, 0, Kuk_max.Length)
        Kuk_maxmax = 0
        DSP_Kuk_max = 0
        TinA_max = 0
    End Sub

    ''' <summary>
    ''' Lays every plot out in cm from its own top-left corner. With Sw_Hira 0 the plot is 横幅 wide
    ''' and its rows lie one under another, each 畝幅 deep and followed by its 畦間 path; otherwise
    ''' the rows run down the plot side by side and the plot is 横幅 long. The sections of a row
    ''' share the row's length evenly in 区画番号 order.
    ''' </summary>
    Public Sub Cal_Tana_Wide()
        Dim wHat As Integer
        Dim wUne As Integer
        Dim wKuk As Integer
        Dim wPos As Long
        Dim wLen As Long

        For wHat = 1 To Math.Min(Hat_max, 30)
            HatTbl(wHat).X1 = 0
            HatTbl(wHat).Y1 = 0
            If Sw_Hira = 0 Then
                HatTbl(wHat).X2 = HatTbl(wHat).Wide
                HatTbl(wHat).Y2 = HatTbl(wHat).Height
            Else
                HatTbl(wHat).X2 = HatTbl(wHat).Height
                HatTbl(wHat).Y2 = HatTbl(wHat).Wide
            End If
            wPos = 0
            wLen = HatTbl(wHat).Wide
            For wUne = 1 To Une_max(wHat)
                If Sw_Hira = 0 Then
                    UneTbl(wHat, wUne).X1 = 0
                    UneTbl(wHat, wUne).X2 = wLen
                    UneTbl(wHat, wUne).Y1 = wPos
                    UneTbl(wHat, wUne).Y2 = wPos + UneTbl(wHat, wUne).Height
                Else
                    UneTbl(wHat, wUne).X1 = wPos
                    UneTbl(wHat, wUne).X2 = wPos + UneTbl(wHat, wUne).Height
                    UneTbl(wHat, wUne).Y1 = 0
                    UneTbl(wHat, wUne).Y2 = wLen
                End If
                wPos = wPos + UneTbl(wHat, wUne).Height + UneTbl(wHat, wUne).Itaatu
                For wKuk = 1 To Kuk_max(wHat, wUne)
                    If Sw_Hira = 0 Then
                        KukTbl(wHat, wUne, wKuk).X1 = wLen * (wKuk - 1) \ Kuk_max(wHat, wUne)
                        KukTbl(wHat, wUne, wKuk).X2 = wLen * wKuk \ Kuk_max(wHat, wUne)
                        KukTbl(wHat, wUne, wKuk).Y1 = UneTbl(wHat, wUne).Y1
                        KukTbl(wHat, wUne, wKuk).Y2 = UneTbl(wHat, wUne).Y2
                    Else
                        KukTbl(wHat, wUne, wKuk).X1 = UneTbl(wHat, wUne).X1
                        KukTbl(wHat, wUne, wKuk).X2 = UneTbl(wHat, wUne).X2
                        KukTbl(wHat, wUne, wKuk).Y1 = wLen * (wKuk - 1) \ Kuk_max(wHat, wUne)
                        KukTbl(wHat, wUne, wKuk).Y2 = wLen * wKuk \ Kuk_max(wHat, wUne)
                    End If
                Next wKuk
            Next wUne
        Next wHat

    End Sub

    ''' <summary>
    ''' C_Left, C_Top and the lengths below are twips (1/1440 inch). Mono's print preview ignores
    ''' PageUnit, so the units are set with ScaleTransform, and fonts are sized in world units.
    ''' </summary>
    Private Function Twips_Rtn(ByVal gr As Graphics) As Font
        If gr.PageUnit = GraphicsUnit.Display Then
            gr.ScaleTransform(100.0F / 1440, 100.0F / 1440)
        ElseIf gr.PageUnit = GraphicsUnit.Point Then
            gr.ScaleTransform(72.0F / 1440, 72.0F / 1440)
        Else
            gr.ScaleTransform(gr.DpiX / 1440, gr.DpiY / 1440)
        End If
        Return New Font(fntX.FontFamily, fntX.SizeInPoints * 20, fntX.Style, GraphicsUnit.World)
    End Function

    ''' <summary>
    ''' Draws plots ww_Hat_Sta to WW_Hat_End side by side from (C_Left, C_Top): the plot's name, its
    ''' ground, its rows, and each section outlined with the lines Edit_Hinmei_Rtn makes for it. x cm
    ''' is x * 3 * C_Pix twips across and x * 3 * C_Piy down. For 菜園図＋菜園表 of one plot the table
    ''' stands beside the map, in the room Chg_Mode_List leaves for it.
    ''' </summary>
    Public Sub Paint_Zu_Rtn(ByVal gr As Graphics)
        Dim wState As Drawing2D.GraphicsState = gr.Save()
        Dim wFont As Font = Twips_Rtn(gr)
        Dim wLine As Single = wFont.GetHeight(gr) + Sw_Gyokan * 20
        Dim wHat As Long
        Dim wUne As Integer
        Dim wKuk As Integer
        Dim wGyo As Integer
        Dim x0 As Single
        Dim y0 As Single
        Dim wRect As RectangleF

        x0 = C_Left
        y0 = C_Top + wLine
        For wHat = ww_Hat_Sta To WW_Hat_End
            gr.DrawString(HatTbl(wHat).GonMei, wFont, Brushes.Black, x0, C_Top)
            Using wBrush As New SolidBrush(ColorTranslator.FromOle(HatTbl(wHat).Sokocol))
                gr.FillRectangle(wBrush, Zu_Rect(x0, y0, HatTbl(wHat).X1, HatTbl(wHat).Y1, HatTbl(wHat).X2, HatTbl(wHat).Y2))
            End Using
            For wUne = 1 To Une_max(wHat)
                Using wBrush As New SolidBrush(ColorTranslator.FromOle(gUne))
                    gr.FillRectangle(wBrush, Zu_Rect(x0, y0, UneTbl(wHat, wUne).X1, UneTbl(wHat, wUne).Y1, UneTbl(wHat, wUne).X2, UneTbl(wHat, wUne).Y2))
                End Using
                For wKuk = 1 To Kuk_max(wHat, wUne)
                    With KukTbl(wHat, wUne, wKuk)
                        wRect = Zu_Rect(x0, y0, .X1, .Y1, .X2, .Y2)
                        gr.DrawRectangle(Pens.Black, wRect.X, wRect.Y, wRect.Width, wRect.Height)
                        ww_jan = .Jan
                        ww_WakuWide = .X2 - .X1
                        ww_WakuHeight = .Y2 - .Y1
                        ww_SDay = .Sday Mod 1000000
                        ww_EDay = .Eday Mod 1000000
                    End With
                    Call Edit_Hinmei_Rtn()
                    For wGyo = 1 To 20
                        If ww_Hinmei(wGyo) <> "" Then
                            gr.DrawString(ww_Hinmei(wGyo), wFont, Brushes.Black, wRect.X + 30, wRect.Y + 30 + (wGyo - 1) * wLine)
                        End If
                    Next wGyo
                Next wKuk
            Next wUne
            x0 = x0 + HatTbl(wHat).X2 * 3 * C_Pix + 60
        Next wHat
        gr.Restore(wState)

        If Sw_HyoName = "ZU+" And (Sw_Insatu = 2 Or Sw_Insatu = 4) Then
            Dim wLeft As Long = C_Left
            C_Left = x0
            Call Paint_Hyo_Rtn(gr)
            C_Left = wLeft
        End If

    End Sub

    Private Function Zu_Rect(ByVal x0 As Single, ByVal y0 As Single, ByVal X1 As Long, ByVal Y1 As Long, ByVal X2 As Long, ByVal Y2 As Long) As RectangleF
        Return New RectangleF(x0 + X1 * 3 * C_Pix, y0 + Y1 * 3 * C_Piy, (X2 - X1) * 3 * C_Pix, (Y2 - Y1) * 3 * C_Piy)
    End Function

    ''' <summary>
    ''' The table of plot Hat_ix from (C_Left, C_Top), as wide as the plot is drawn: its name, then
    ''' a line per section with 畝-区画, 品名, 開始日 and 終了日 as yy/mm/dd.
    ''' </summary>
    Public Sub Paint_Hyo_Rtn(ByVal gr As Graphics)
        Dim wState As Drawing2D.GraphicsState = gr.Save()
        Dim wFont As Font = Twips_Rtn(gr)
        Dim wLine As Single = wFont.GetHeight(gr) + Sw_Gyokan * 20
        Dim wWide As Single = HatTbl(Hat_ix).Wide * 3 * C_Pix
        Dim wUne As Integer
        Dim wKuk As Integer
        Dim y As Single

        gr.SetClip(New RectangleF(C_Left, C_Top, wWide, 1000000))
        gr.DrawString(HatTbl(Hat_ix).GonMei, wFont, Brushes.Black, C_Left, C_Top)
        y = C_Top + wLine
        For wUne = 1 To Une_max(Hat_ix)
            For wKuk = 1 To Kuk_max(Hat_ix, wUne)
                With KukTbl(Hat_ix, wUne, wKuk)
                    gr.DrawString(wUne & "-" & .IX3, wFont, Brushes.Black, C_Left, y)
                    gr.DrawString(Syo_Name_Rtn(.Jan), wFont, Brushes.Black, C_Left + wWide * 0.15F, y)
                    gr.DrawString(Format(.Sday Mod 1000000, "00/00/00"), wFont, Brushes.Black, C_Left + wWide * 0.58F, y)
                    gr.DrawString(Format(.Eday Mod 1000000, "00/00/00"), wFont, Brushes.Black, C_Left + wWide * 0.79F, y)
                End With
                y = y + wLine
            Next wKuk
        Next wUne
        gr.Restore(wState)

    End Sub

    ''' <summary>The SyoTbl index of a JAN code, or 0 when it is not there.</summary>
    Public Function Syo_Ix_Rtn(ByVal Jan As String) As Long
        Dim wSyo As Long
        For wSyo = 1 To Syo_max
            If SyoTbl(wSyo).Jan = Jan Then
                Return wSyo
            End If
        Next wSyo
        Return 0
    End Function

    ''' <summary>品名 of a JAN code from SyoTbl, or "" when it is not there.</summary>
    Public Function Syo_Name_Rtn(ByVal Jan As String) As String
        Dim wSyo As Long = Syo_Ix_Rtn(Jan)
        If wSyo = 0 Then
            Return ""
        End If
        Return SyoTbl(wSyo).Hinmei
    End Function

End Module
