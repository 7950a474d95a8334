''' <summary>
''' 栽培履歴表: a line per record of Print_Rireki_Rtn's query, with the item that the print screen's
''' choice (Sw_Opt3) selects.
''' </summary>
Partial Public Class Report3_Rireki : Inherits DataDynamics.ActiveReports.ActiveReport3

    ''' <summary>
    ''' Adds the four computed fields that FetchData fills for each row. The heading chosen below
    ''' has to describe the column FetchData picks.
    ''' </summary>
    Private Sub Report3_Rireki_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        Fields.Add("HINMEI")
        Fields.Add("SDATE")
        Fields.Add("EDATE")
        Fields.Add("KOUMOKU")

        ' The case numbers here must match the Select Case in FetchData. Otherwise the heading
        ' names a different column from the values printed under it.
        Select Case Sw_Opt3
            Case 0
                Label5.Text = "メモ"
            Case 1
                Label5.Text = "施肥"
            Case 2
                Label5.Text = "農薬"
            Case 3
                Label5.Text = "メモ/施肥/農薬"
            Case Else
                Label5.Text = "一口メモ"
        End Select

        ' The test label is only shown here and is never hidden again.
        If SW_Otameshi = "Yes" Then
            Label_test.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the plot label, the dates and the chosen column for each record of the query.
    ''' </summary>
    Private Sub Report3_Rireki_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport3.FetchEventArgs) Handles Me.FetchData
        Dim wSyo As Long
        Dim wwHimei As String

        txtDate.Value = Format(Date.Now, "yyyy.MM.dd")

        ' A result above 0 indexes SyoTbl. Otherwise the name and the comment are left out.
        wSyo = Syo_Ix_Rtn(CNull(Fields("ＪＡＮコード").Value, ""))
        ' Format "0" prints the numbers unpadded, e.g. 1-2-3 and then the name. The label is not
        ' cut short.
        wwHimei = Fields("畑番号").Value
        wwHimei = wwHimei & "-" & Format(Fields("畝番号").Value, "0")
        wwHimei = wwHimei & "-" & Format(Fields("区画番号").Value, "0")
        If wSyo > 0 Then
            wwHimei = wwHimei & " " & SyoTbl(wSyo).Hinmei
        End If
        Fields("HINMEI").Value = wwHimei

        ' yyyymmdd is shown as yy/mm/dd.
        Fields("SDATE").Value = Format(CNull(Fields("開始日").Value, 0) Mod 1000000, "00/00/00")
        ' A missing date is 0 through CNull and prints as 00/00/00. 20130224 Mod 1000000 is
        ' 130224, which prints as 13/02/24.
        Fields("EDATE").Value = Format(CNull(Fields("終了日").Value, 0) Mod 1000000, "00/00/00")

        Select Case Sw_Opt3
            Case 0
                Fields("KOUMOKU").Value = CNull(Fields("メモ").Value, "")
            Case 1
                Fields("KOUMOKU").Value = CNull(Fields("施肥").Value, "")
            Case 2
                Fields("KOUMOKU").Value = CNull(Fields("農薬").Value, "")
            Case 3
                ' The separators are always written, so a memo "a" with the other two fields empty
                ' gives "a /  / ".
                Fields("KOUMOKU").Value = CNull(Fields("メモ").Value, "") & " / " & CNull(Fields("施肥").Value, "") & " / " & CNull(Fields("農薬").Value, "")
            Case Else
                ' Any other option shows the item's comment as Read_Syo_Rtn loaded it.
                If wSyo > 0 Then
                    Fields("KOUMOKU").Value = SyoTbl(wSyo).Comment
                Else
                    Fields("KOUMOKU").Value = ""
                End If
        End Select
    End Sub

End Class
