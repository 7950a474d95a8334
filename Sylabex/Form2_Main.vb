''' <summary>
''' The main window: the garden drawn on a picture that scrolls in the canvas, the tree of its plots,
''' rows and sections, and the menu that opens the other screens.
''' </summary>
Public Class Form2_Main

    Private Sub Form2_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor
            Width = C_FRM_WIDTH1
            Height = C_FRM_HEIGHT1
            Me.Text = "菜園プランナー  " & DB_File_Name & "　" & MyUser

            Sw_Err_Msg = ""
            Call Read_All_Rtn()
            Call Refresh_Tree_A_Rtn()
            Call Paint_Rtn()
            Me.Cursor = Cursors.Default
            If Sw_Err_Msg <> "" Then
                MsgBox(Sw_Err_Msg, MsgBoxStyle.Exclamation, "菜園プランナー")
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ErrorMessage(ex), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tree: the garden, its plots, their rows and their sections with each
    ''' vegetable's 品名.
    ''' </summary>
    Public Sub Refresh_Tree_A_Rtn()
        Dim wHat As Integer
        Dim wUne As Integer
        Dim wKuk As Integer
        Dim wRoot As TreeNode
        Dim wHatNode As TreeNode
        Dim wUneNode As TreeNode

        TreeView1.BeginUpdate()
        TreeView1.Nodes.Clear()
        wRoot = TreeView1.Nodes.Add(UriName)
        For wHat = 1 To Hat_max
            wHatNode = wRoot.Nodes.Add(HatTbl(wHat).GonMei)
            For wUne = 1 To Une_max(wHat)
                wUneNode = wHatNode.Nodes.Add(wUne & "畝")
                For wKuk = 1 To Kuk_max(wHat, wUne)
                    wUneNode.Nodes.Add(KukTbl(wHat, wUne, wKuk).IX3 & " " & Syo_Name_Rtn(KukTbl(wHat, wUne, wKuk).Jan))
                Next wKuk
            Next wUne
        Next wHat
        wRoot.ExpandAll()
        TreeView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Draws every plot side by side on the picture in the display scale, with the display font
    ''' size and line spacing, then shows it.
    ''' </summary>
    Public Sub Paint_Rtn()
        Dim wFontNum As Long = ww_FontNum
        Dim wGyokan As Integer = Sw_Gyokan
        Dim wHat As Integer
        Dim wBmp As New Bitmap(C_PIC_WIDTH1, C_PIC_HEIGHT1)

        Call Chg_Mode_Disp()
        ww_FontNum = ww_FontNum1
        Sw_Gyokan = Sw_Gyokan1
        fntX = New Font(C_Font_Name, CC_Font(ww_FontNum))
        Using gr As Graphics = Graphics.FromImage(wBmp)
            gr.Clear(Color.White)
            For wHat = 1 To Hat_max
                ww_Hat_Sta = wHat
                WW_Hat_End = wHat
                Call Paint_Zu_Rtn(gr)
                C_Left = C_Left + HatTbl(wHat).X2 * 3 * C_Pix + 60
            Next wHat
        End Using
        ww_FontNum = wFontNum
        Sw_Gyokan = wGyokan
        fntX = New Font(C_Font_Name, CC_Font(ww_FontNum))
        Pic_Zu.Image = wBmp
    End Sub

    Private Sub Menu_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Print.Click
        Form3_Print.ShowDialog(Me)
    End Sub

    Private Sub Menu_Exp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Exp.Click
        Form6_Exp.ShowDialog(Me)
    End Sub

    Private Sub Menu_Imp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Imp.Click
        Form7_Imp.ShowDialog(Me)
    End Sub

    Private Sub Menu_Excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Excel.Click
        Form61_Excel.ShowDialog(Me)
    End Sub

    Private Sub Menu_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Close.Click
        Me.Close()
    End Sub

    Private Sub Menu_Syo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Syo.Click
        Form51_syo.ShowDialog(Me)
        ' Close hides a dialog without disposing it: a new instance starts the next opening afresh.
        Form51_syo.Dispose()
    End Sub

    Private Sub Menu_Dai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Dai.Click
        Form52_dai.ShowDialog(Me)
        Form52_dai.Dispose()
    End Sub

    Private Sub Menu_Tin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Tin.Click
        Form54_tin.ShowDialog(Me)
        Form54_tin.Dispose()
    End Sub

    Private Sub Menu_Slist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Slist.Click
        Form21_Slist.ShowDialog(Me)
    End Sub

    Private Sub Menu_Key_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Key.Click
        Form91_key.ShowDialog(Me)
    End Sub

    Private Sub Menu_VL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_VL.Click
        Form9_VL.ShowDialog(Me)
    End Sub

End Class
