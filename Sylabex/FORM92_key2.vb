Public Class Form92_key2

    Private Sub Cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_OK.Click
        Me.Close()
    End Sub

    Private Sub Cmd_Web_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Web.Click
        ' Mono's Process.Start of an address fails even where xdg-open is installed: hand it the address.
        System.Diagnostics.Process.Start("xdg-open", "http://www.vendor.example/torokusp.htm")
    End Sub
End Class
