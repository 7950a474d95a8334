' Fills a 13-month timeline report. DataInitialize registers the calculated fields and turns the
' base date Sw_DATE into thirteen consecutive month keys, which it stores in WW_HDAY and WW_HMM.
' FetchData then runs for each record and reads those arrays, so DataInitialize must fill them
' first. For each record it looks up the product name by JAN code, builds a short label and
' two-digit-year start and end dates, and splits the record's start-to-end span into 39 ten-day
' cells, three per month. Each cell gets a mark character and a matching colour through the colr
' array, which feed the N01–N39 fields and the txt01–txt39 boxes.
Partial Public Class Report2_Nittei : Inherits DataDynamics.ActiveReports.ActiveReport3

    ''' <summary>
    ''' FetchData writes each of these fields by name, and the 39 N fields match the 39 ten-day
    ''' cells it builds.
    ''' </summary>
    Private Sub Report2_Nittei_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        Fields.Add("HINMEI")
        Fields.Add("SDATE")
        Fields.Add("EDATE")
        Fields.Add("YM1")
        Fields.Add("YM2")
        Fields.Add("YM3")
        Fields.Add("YM4")
        Fields.Add("YM5")
        Fields.Add("YM6")
        Fields.Add("YM7")
        Fields.Add("YM8")
        Fields.Add("YM9")
        Fields.Add("YM10")
        Fields.Add("YM11")
        Fields.Add("YM12")
        Fields.Add("YM13")
        Fields.Add("N01")
        Fields.Add("N02")
        Fields.Add("N03")
        Fields.Add("N04")
        Fields.Add("N05")
        Fields.Add("N06")
        Fields.Add("N07")
        Fields.Add("N08")
        Fields.Add("N09")
        Fields.Add("N10")
        Fields.Add("N11")
        Fields.Add("N12")
        Fields.Add("N13")
        Fields.Add("N14")
        Fields.Add("N15")
        Fields.Add("N16")
        Fields.Add("N17")
        Fields.Add("N18")
        Fields.Add("N19")
        Fields.Add("N20")
        Fields.Add("N21")
        Fields.Add("N22")
        Fields.Add("N23")
        Fields.Add("N24")
        Fields.Add("N25")
        Fields.Add("N26")
        Fields.Add("N27")
        Fields.Add("N28")
        Fields.Add("N29")
        Fields.Add("N30")
        Fields.Add("N31")
        Fields.Add("N32")
        Fields.Add("N33")
        Fields.Add("N34")
        Fields.Add("N35")
        Fields.Add("N36")
        Fields.Add("N37")
        Fields.Add("N38")
        Fields.Add("N39")

        ' Sw_DATE is read as an eight-digit yyyymmdd number, the same shape FetchData prints as
        ' the base date. If WW_YY and WW_MM hold whole numbers, 20131124 gives year 2013 and month
        ' 11.
        WW_YY = Sw_DATE / 10000
        WW_MM = Sw_DATE / 100 - WW_YY * 100
        ' Builds thirteen month keys of the form yyyymm00, starting at the base month, so any day
        ' of month i lies between WW_HDAY(i)+1 and WW_HDAY(i)+31. Starting from November 2013,
        ' this gives 20131100, then 20131200, then 20140100.
        For i = 1 To 13
            WW_HDAY(i) = WW_YY * 10000 + WW_MM * 100
            WW_HMM(i) = WW_MM
            WW_MM = WW_MM + 1
            ' After December the month goes back to 1 and the year moves on, which keeps the keys
            ' in ascending order for the range tests in FetchData.
            If WW_MM > 12 Then
                WW_YY = WW_YY + 1
                WW_MM = 1
            End If
        Next i

        ' Only the exact string Yes shows the test label, and any other value leaves the label as
        ' designed.
        If SW_Otameshi = "Yes" Then
            Label_test.Visible = True
        End If
    End Sub
    Private Sub Report2_Nittei_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport3.FetchEventArgs) Handles Me.FetchData
        ' The print date is read from the clock on every fetch. The base date is printed with
        ' dots, so 20131124 shows as 2013.11.24.
        txtDate.Value = Format(Date.Now, "yyyy.MM.dd")
        TextKijyun.Value = Format(Sw_DATE, "0000\.00\.00")

        ' Month headers are the month number without a leading zero followed by the month
        ' character, so 7 becomes 7月. They are the same for every record.
        Fields("YM1").Value = Format(WW_HMM(1), "#") & "月"
        Fields("YM2").Value = Format(WW_HMM(2), "#") & "月"
        Fields("YM3").Value = Format(WW_HMM(3), "#") & "月"
        Fields("YM4").Value = Format(WW_HMM(4), "#") & "月"
        Fields("YM5").Value = Format(WW_HMM(5), "#") & "月"
        Fields("YM6").Value = Format(WW_HMM(6), "#") & "月"
        Fields("YM7").Value = Format(WW_HMM(7), "#") & "月"
        Fields("YM8").Value = Format(WW_HMM(8), "#") & "月"
        Fields("YM9").Value = Format(WW_HMM(9), "#") & "月"
        Fields("YM10").Value = Format(WW_HMM(10), "#") & "月"
        Fields("YM11").Value = Format(WW_HMM(11), "#") & "月"
        Fields("YM12").Value = Format(WW_HMM(12), "#") & "月"
        Fields("YM13").Value = Format(WW_HMM(13), "#") & "月"

        Dim wkJan As String = CNull(Fields("ＪＡＮコード").Value, "")
        ' Single quotes in the JAN code are doubled so the whole value stays inside one SQL string
        ' literal.
        strSQL = "SELECT * FROM 品名台帳 WHERE Janコード = '" & Replace(wkJan, "'", "''") & "'"
        datSet2 = New DataSet("品名台帳")
        datSet2 = sqlDb(1).datasetFetch(1, strSQL, datSet2, "品名台帳")
        '↓↓↓2013/02/24 ADD↓↓↓
        Dim wHimei As String
        ' When no row matches, the product name stays empty, and the label below then ends with a
        ' bare space.
        If datSet2.Tables("品名台帳").Rows.Count > 0 Then
            wHimei = CNull(datSet2.Tables("品名台帳").Rows(0)("品名"), "")
        Else
            wHimei = ""
        End If
        '↑↑↑2013/02/24 ADD↑↑↑
        datSet2 = Nothing

        Dim wwHimei As String
        ' The label joins field number, ridge number and plot number with hyphens, then adds the
        ' product name. The last two numbers are formatted without padding.
        wwHimei = Fields("畑番号").Value
        wwHimei = wwHimei & "-" & Format(Fields("畝番号").Value, "0")
        wwHimei = wwHimei & "-" & Format(Fields("区画番号").Value, "0")
        '↓↓↓2013/02/24 ADD↓↓↓
        wwHimei = wwHimei & " " & wHimei
        '↑↑↑2013/02/24 ADD↑↑↑
        Fields("HINMEI").Value = Left(wwHimei, 15)

        Dim STDay As Long
        Dim EDDay As Long
        Dim wwSTDay As Long
        Dim wwEDDay As Long

        ' The full values are kept in wwSTDay and wwEDDay for the cell tests. Only the displayed
        ' copies are cut to their last six digits, so 20130715 shows as 13/07/15.
        STDay = CNull(Fields("開始日").Value, 0)
        wwSTDay = STDay
        STDay = Right(STDay, 6)
        Fields("SDATE").Value = Format(STDay, "00/00/00")
        EDDay = CNull(Fields("終了日").Value, 0)
        wwEDDay = EDDay
        EDDay = Right(EDDay, 6)
        Fields("EDATE").Value = Format(EDDay, "00/00/00")


        Dim wwSW As String
        Dim wwDay1 As Long
        Dim wwDay2 As Long
        Dim wwARROW As String

        ' wwSW collects one mark per ten-day cell, three per month in month order, 39 in all. The
        ' loops below read these marks back by position.
        wwSW = ""
        ' For a span from 20130715 to 20130905 with July 2013 as the base month, July's cells are
        ' blank, ●, …; August's are all …; September's first cell is ■ and the rest are blank.
        For i = 1 To 13
            wwDay1 = WW_HDAY(i) + 1
            wwDay2 = WW_HDAY(i) + 10
            ' The full-width space marks a cell outside the span, so wwSW always gains one
            ' character per cell.
            wwARROW = "　"
            ' The first cell covers days 1 to 10. A cell overlaps the span when the start is not
            ' after its last day and the end is not before its first day. Inside that overlap, a
            ' start within the cell gives ●, an end within it gives ■, and ■ wins when both fall
            ' in one cell.
            If wwSTDay <= wwDay2 And wwEDDay >= wwDay1 Then
                wwARROW = "…"
                If wwSTDay >= wwDay1 Then
                    wwARROW = "●"
                End If
                If wwEDDay <= wwDay2 Then
                    wwARROW = "■"
                End If
            End If
            wwSW = wwSW & wwARROW

            ' The second cell covers days 11 to 20, with the same tests.
            wwDay1 = WW_HDAY(i) + 11
            wwDay2 = WW_HDAY(i) + 20
            wwARROW = "　"
            If wwSTDay <= wwDay2 And wwEDDay >= wwDay1 Then
                wwARROW = "…"
                If wwSTDay >= wwDay1 Then
                    wwARROW = "●"
                End If
                If wwEDDay <= wwDay2 Then
                    wwARROW = "■"
                End If
            End If
            wwSW = wwSW & wwARROW

            ' The third cell runs from day 21 to day 31 whatever the month's length.
            wwDay1 = WW_HDAY(i) + 21
            wwDay2 = WW_HDAY(i) + 31
            wwARROW = "　"
            If wwSTDay <= wwDay2 And wwEDDay >= wwDay1 Then
                wwARROW = "…"
                If wwSTDay >= wwDay1 Then
                    wwARROW = "●"
                End If
                If wwEDDay <= wwDay2 Then
                    wwARROW = "■"
                End If
            End If
            wwSW = wwSW & wwARROW
        Next i

        Dim wwS As String
        ' Each mark sets the colour of its box: ● is orange-red, … is black, ■ is lime green, and
        ' the blank is white.
        For i = 1 To 39
            wwS = Mid(wwSW, i, 1)
            If wwS = "●" Then
                colr(i) = Color.OrangeRed
            ElseIf wwS = "…" Then
                colr(i) = Color.Black
            ElseIf wwS = "■" Then
                colr(i) = Color.LimeGreen
            Else
                colr(i) = Color.White
            End If

        Next i

        ' N01 takes the first cell, days 1 to 10 of the base month, and each following field takes
        ' the next ten-day cell.
        Fields("N01").Value = Mid(wwSW, 1, 1)
        Fields("N02").Value = Mid(wwSW, 2, 1)
        Fields("N03").Value = Mid(wwSW, 3, 1)
        Fields("N04").Value = Mid(wwSW, 4, 1)
        Fields("N05").Value = Mid(wwSW, 5, 1)
        Fields("N06").Value = Mid(wwSW, 6, 1)
        Fields("N07").Value = Mid(wwSW, 7, 1)
        Fields("N08").Value = Mid(wwSW, 8, 1)
        Fields("N09").Value = Mid(wwSW, 9, 1)
        Fields("N10").Value = Mid(wwSW, 10, 1)
        Fields("N11").Value = Mid(wwSW, 11, 1)
        Fields("N12").Value = Mid(wwSW, 12, 1)
        Fields("N13").Value = Mid(wwSW, 13, 1)
        Fields("N14").Value = Mid(wwSW, 14, 1)
        Fields("N15").Value = Mid(wwSW, 15, 1)
        Fields("N16").Value = Mid(wwSW, 16, 1)
        Fields("N17").Value = Mid(wwSW, 17, 1)
        Fields("N18").Value = Mid(wwSW, 18, 1)
        Fields("N19").Value = Mid(wwSW, 19, 1)
        Fields("N20").Value = Mid(wwSW, 20, 1)
        Fields("N21").Value = Mid(wwSW, 21, 1)
        Fields("N22").Value = Mid(wwSW, 22, 1)
        Fields("N23").Value = Mid(wwSW, 23, 1)
        Fields("N24").Value = Mid(wwSW, 24, 1)
        Fields("N25").Value = Mid(wwSW, 25, 1)
        Fields("N26").Value = Mid(wwSW, 26, 1)
        Fields("N27").Value = Mid(wwSW, 27, 1)
        Fields("N28").Value = Mid(wwSW, 28, 1)
        Fields("N29").Value = Mid(wwSW, 29, 1)
        Fields("N30").Value = Mid(wwSW, 30, 1)
        Fields("N31").Value = Mid(wwSW, 31, 1)
        Fields("N32").Value = Mid(wwSW, 32, 1)
        Fields("N33").Value = Mid(wwSW, 33, 1)
        Fields("N34").Value = Mid(wwSW, 34, 1)
        Fields("N35").Value = Mid(wwSW, 35, 1)
        Fields("N36").Value = Mid(wwSW, 36, 1)
        Fields("N37").Value = Mid(wwSW, 37, 1)
        Fields("N38").Value = Mid(wwSW, 38, 1)
        Fields("N39").Value = Mid(wwSW, 39, 1)

        ' Box txt01 takes colour 1 and so on, matching the N field with the same number. Every box
        ' is set on every fetch, so no record keeps the previous record's colours.
        txt01.ForeColor = colr(1)
        txt02.ForeColor = colr(2)
        txt03.ForeColor = colr(3)
        txt04.ForeColor = colr(4)
        txt05.ForeColor = colr(5)
        txt06.ForeColor = colr(6)
        txt07.ForeColor = colr(7)
        txt08.ForeColor = colr(8)
        txt09.ForeColor = colr(9)
        txt10.ForeColor = colr(10)
        txt11.ForeColor = colr(11)
        txt12.ForeColor = colr(12)
        txt13.ForeColor = colr(13)
        txt14.ForeColor = colr(14)
        txt15.ForeColor = colr(15)
        txt16.ForeColor = colr(16)
        txt17.ForeColor = colr(17)
        txt18.ForeColor = colr(18)
        txt19.ForeColor = colr(19)
        txt20.ForeColor = colr(20)
        txt21.ForeColor = colr(21)
        txt22.ForeColor = colr(22)
        txt23.ForeColor = colr(23)
        txt24.ForeColor = colr(24)
        txt25.ForeColor = colr(25)
        txt26.ForeColor = colr(26)
        txt27.ForeColor = colr(27)
        txt28.ForeColor = colr(28)
        txt29.ForeColor = colr(29)
        txt30.ForeColor = colr(30)
        txt31.ForeColor = colr(31)
        txt32.ForeColor = colr(32)
        txt33.ForeColor = colr(33)
        txt34.ForeColor = colr(34)
        txt35.ForeColor = colr(35)
        txt36.ForeColor = colr(36)
        txt37.ForeColor = colr(37)
        txt38.ForeColor = colr(38)
        txt39.ForeColor = colr(39)

    End Sub

End Class
