' Stand-in for Microsoft Excel's automation object, which can't be had here (there is no COM).
' CreateObject("Excel.Application") makes this class through its ProgId. It keeps the cells that
' the program writes and, on SaveAs, writes a real workbook through NPOI: .xls by the file name's
' ending, else .xlsx. Only the members that Form61_Excel calls are here.
Imports System.Runtime.InteropServices
Imports NPOI.SS.UserModel

Namespace Excel

    <ProgId("Excel.Application"), ComVisible(True)>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks

        ''' <summary>
        ''' Does nothing in this stub, while Excel's Quit closes the application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Add() As Workbook
            Return New Workbook
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets

        Public Sub New()
            Worksheets.Add()
        End Sub

        Public Sub SaveAs(ByVal filename As String)
            Dim book As IWorkbook
            If filename.EndsWith(".xls", StringComparison.OrdinalIgnoreCase) Then
                book = New NPOI.HSSF.UserModel.HSSFWorkbook
            Else
                book = New NPOI.XSSF.UserModel.XSSFWorkbook
            End If
            For Each sheet As Worksheet In Worksheets.Items
                sheet.WriteTo(book)
            Next
            Using stream As New IO.FileStream(filename.Replace("\", "/"), IO.FileMode.Create)
                book.Write(stream)
            End Using
        End Sub

        ''' <summary>The workbook is only written by SaveAs, so closing unsaved leaves no file.</summary>
        Public Sub Close(Optional ByVal SaveChanges As Boolean = True)
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly Items As New List(Of Worksheet)

        Default Public ReadOnly Property Item(ByVal index As Integer) As Worksheet
            Get
                Return Items(index - 1)
            End Get
        End Property

        ''' <summary>Adds Count sheets before the given one, or at the end.</summary>
        Public Function Add(Optional ByVal before As Worksheet = Nothing, Optional ByVal Count As Integer = 1) As Worksheet
            Dim sheet As Worksheet = Nothing
            ' With no before sheet the new sheets go at the end, whereas Excel inserts them before
            ' the active sheet.
            Dim at As Integer = If(before Is Nothing, Items.Count, Items.IndexOf(before))
            For n As Integer = 1 To Count
                sheet = New Worksheet With {.Name = "Sheet" & (Items.Count + 1)}
                Items.Insert(at, sheet)
            Next
            Return sheet
        End Function
    End Class

    Public Class Worksheet
        Public Property Name As String
        Public ReadOnly Property Shapes As New Shapes(Me)
        Friend ReadOnly Ranges As New Dictionary(Of Long, Range)
        Friend ReadOnly ColumnWidths As New Dictionary(Of Integer, Double)
        Friend ReadOnly RowHeights As New Dictionary(Of Integer, Double)

        ''' <summary>Reading gives the cell; assigning sets its value, as Excel's default member does.</summary>
        Public Property Cells(ByVal row As Integer, ByVal column As Integer) As Object
            Get
                Dim key As Long = CLng(row) * 100000 + column
                If Not Ranges.ContainsKey(key) Then Ranges(key) = New Range(Me, row, column)
                Return Ranges(key)
            End Get
            Set(ByVal value As Object)
                Cells(row, column).Value = value
            End Set
        End Property

        ''' <summary>Column width in points, from its width in characters (8.43 unless set).</summary>
        Friend Function ColumnPoints(ByVal column As Integer) As Double
            ' Each character of width counts as six points here, whereas Excel measures width with
            ' the workbook's standard font. Left and picture placement therefore only come close
            ' to Excel's.
            Return If(ColumnWidths.ContainsKey(column), ColumnWidths(column), 8.43) * 6
        End Function

        Friend Function RowPoints(ByVal row As Integer) As Double
            Return If(RowHeights.ContainsKey(row), RowHeights(row), 15)
        End Function

        Friend Sub WriteTo(ByVal book As IWorkbook)
            Dim sheet As ISheet = book.CreateSheet(Name)
            Dim styles As New Dictionary(Of String, ICellStyle)
            For Each pair As KeyValuePair(Of Integer, Double) In ColumnWidths
                sheet.SetColumnWidth(pair.Key - 1, CInt(pair.Value * 256))
            Next
            For Each range As Range In Ranges.Values
                Dim row As IRow = If(sheet.GetRow(range.Row - 1), sheet.CreateRow(range.Row - 1))
                If RowHeights.ContainsKey(range.Row) Then row.HeightInPoints = CSng(RowHeights(range.Row))
                Dim cell As ICell = row.CreateCell(range.Column - 1)
                Dim number As Double
                If range.Value Is Nothing Then
                ElseIf TypeOf range.Value Is String AndAlso Not Double.TryParse(range.Value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number) Then
                    cell.SetCellValue(CStr(range.Value))
                Else
                    cell.SetCellValue(Convert.ToDouble(range.Value, Globalization.CultureInfo.InvariantCulture))
                End If
                Dim styleKey As String = range.HorizontalAlignment & "|" & range.NumberFormatLocal & "|" & String.Join(",", range.Borders.Edges.Keys)
                If Not styles.ContainsKey(styleKey) Then styles(styleKey) = range.CreateStyle(book)
                cell.CellStyle = styles(styleKey)
            Next
            Shapes.WriteTo(book, sheet)
        End Sub
    End Class

    Public Class Range
        Private ReadOnly sheet As Worksheet
        Friend ReadOnly Row As Integer
        Friend ReadOnly Column As Integer

        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal column As Integer)
            Me.sheet = sheet
            Me.Row = row
            Me.Column = column
        End Sub

        ''' <summary>Like Excel, a string that reads as a number is kept as a number when saved.</summary>
        Public Property Value As Object
        Public Property HorizontalAlignment As Integer
        Public Property NumberFormatLocal As String = ""
        Public ReadOnly Property Borders As New Borders

        Public WriteOnly Property ColumnWidth As Double
            Set(ByVal value As Double)
                sheet.ColumnWidths(Column) = value
            End Set
        End Property

        Public WriteOnly Property RowHeight As Double
            Set(ByVal value As Double)
                sheet.RowHeights(Row) = value
            End Set
        End Property

        ''' <summary>Distance in points from the sheet's left edge.</summary>
        Public ReadOnly Property Left As Double
            Get
                Return Enumerable.Range(1, Column - 1).Sum(Function(c) sheet.ColumnPoints(c))
            End Get
        End Property

        Public ReadOnly Property Top As Double
            Get
                Return Enumerable.Range(1, Row - 1).Sum(Function(r) sheet.RowPoints(r))
            End Get
        End Property

        Friend Function CreateStyle(ByVal book As IWorkbook) As ICellStyle
            Dim style As ICellStyle = book.CreateCellStyle()
            Select Case HorizontalAlignment
                Case -4108
                    style.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
                Case -4131
                    style.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Left
                Case -4152
                    style.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Right
            End Select
            If NumberFormatLocal <> "" Then style.DataFormat = book.CreateDataFormat().GetFormat(NumberFormatLocal)
            ' Any edge that was touched gets a thin border, because LineStyle is never read: even
            ' an edge set to xlNone draws a line, unlike Excel. Only indexes 7 to 10 are drawn, so
            ' diagonal and inside borders are dropped.
            For Each edge As Integer In Borders.Edges.Keys
                Select Case edge
                    Case 7
                        style.BorderLeft = BorderStyle.Thin
                    Case 8
                        style.BorderTop = BorderStyle.Thin
                    Case 9
                        style.BorderBottom = BorderStyle.Thin
                    Case 10
                        style.BorderRight = BorderStyle.Thin
                End Select
            Next
            Return style
        End Function
    End Class

    ''' <summary>The edges of a cell, by Excel's XlBordersIndex (xlEdgeLeft 7 ... xlEdgeRight 10).</summary>
    Public Class Borders
        Friend ReadOnly Edges As New SortedDictionary(Of Integer, Border)

        Default Public ReadOnly Property Item(ByVal index As Integer) As Border
            Get
                If Not Edges.ContainsKey(index) Then Edges(index) = New Border
                Return Edges(index)
            End Get
        End Property
    End Class

    Public Class Border
        Public Property LineStyle As Integer
    End Class

    Public Class Shapes
        Private ReadOnly sheet As Worksheet
        Private ReadOnly pictures As New List(Of Object())

        Friend Sub New(ByVal sheet As Worksheet)
            Me.sheet = sheet
        End Sub

        ''' <summary>Places a picture file with its top-left corner at Left, Top (points).</summary>
        Public Sub AddPicture(ByVal Filename As String, ByVal LinkToFile As Boolean, ByVal SaveWithDocument As Boolean,
                              ByVal Left As Double, ByVal Top As Double, ByVal Width As Double, ByVal Height As Double)
            ' Width, Height, LinkToFile and SaveWithDocument are ignored. The picture snaps to the
            ' cell that holds Left, Top, and WriteTo stretches it over that one cell, whereas
            ' Excel places and sizes it in points.
            Dim column As Integer = 1
            Dim row As Integer = 1
            Dim points As Double = sheet.ColumnPoints(1)
            Do While points <= Left
                column += 1
                points += sheet.ColumnPoints(column)
            Loop
            points = sheet.RowPoints(1)
            Do While points <= Top
                row += 1
                points += sheet.RowPoints(row)
            Loop
            pictures.Add(New Object() {IO.File.ReadAllBytes(Filename.Replace("\", "/")), column, row})
        End Sub

        Friend Sub WriteTo(ByVal book As IWorkbook, ByVal target As ISheet)
            If pictures.Count = 0 Then Return
            Dim drawing As IDrawing = target.CreateDrawingPatriarch()
            For Each picture As Object() In pictures
                ' Every picture is stored as JPEG whatever its file holds, whereas Excel takes the
                ' format from the file.
                Dim index As Integer = book.AddPicture(DirectCast(picture(0), Byte()), PictureType.JPEG)
                Dim anchor As IClientAnchor = book.GetCreationHelper().CreateClientAnchor()
                anchor.Col1 = CInt(picture(1)) - 1
                anchor.Row1 = CInt(picture(2)) - 1
                anchor.Col2 = anchor.Col1 + 1
                anchor.Row2 = anchor.Row1 + 1
                drawing.CreatePicture(anchor, index)
            Next
        End Sub
    End Class

End Namespace
