''' <summary>
''' Shows either the user's name or the trial's remaining days, plus the version, after restoring
''' the window position saved under the "SpMake" settings. OK closes the form, and the web button
''' opens a page through xdg-open.
''' </summary>
Public Class Form9_VL

    Private Sub Form9_VL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor = Cursors.WaitCursor
        Cursor = Cursors.Default

        '表示位置を復元する
        Dim X As Integer = Val(GetSetting(REG_KEY, "SpMake", "Left", "0"))
        Dim Y As Integer = Val(GetSetting(REG_KEY, "SpMake", "Top", "0"))
        ' A saved position of (0,0) means none was stored, and a sum above 2000 (such as 1500 and
        ' 600) is treated as off-screen, so in both cases the form is centered instead.
        If (X = 0 And Y = 0) Or (X + Y > 2000) Then
            StartPosition = FormStartPosition.CenterScreen
        Else
            Me.Left = X
            Me.Top = Y
        End If
        Sw_Mak_update = 0
        Cursor = Cursors.Default
        If SW_Otameshi = "Yes" Then
            ' The days left are 32 minus SV_DATE3, so a value of 10 shows 22.
            LabelUser.Text = "=== 試用版 ===(あと、" & 32 - SV_DATE3 & "日)"
        Else
            LabelUser.Text = MyUser & "　様"
        End If
        Label_Version.Text = C_Version
        Height = 463 : Width = 472
    End Sub

    Private Sub Cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_OK.Click
        Me.Close()
    End Sub

    Private Sub Cmd_Web_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Web.Click
        '既定のブラウザでホームページを開く
        ' Mono's Process.Start of an address fails even where xdg-open is installed: hand it the address.
        System.Diagnostics.Process.Start("xdg-open", "http://www.vendor.example/")
    End Sub
End Class
