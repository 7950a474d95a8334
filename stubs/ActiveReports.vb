' Stand-in for ActiveReports 3, a report renderer that can't be had here. It does what the
' reports of this program use: Run fills Fields row by row, raises DataInitialize and FetchData,
' and adds to the Document a line of what the detail section's controls show; the Viewer shows
' those lines and Document.Print prints them.
Imports System.Drawing.Printing

Namespace DataDynamics.ActiveReports

    Public Class ActiveReport3
        Inherits System.ComponentModel.Component

        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean
        End Class
        Public Delegate Sub FetchEventHandler(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public Event DataInitialize As EventHandler
        Public Event FetchData As FetchEventHandler

        Public ReadOnly Property Fields As New FieldCollection
        Public ReadOnly Property Sections As New List(Of Section)
        Public ReadOnly Property Document As New Document.Document("ARNet Document")
        Public Property DataSource As Object

        ''' <summary>
        ''' syncDocument is ignored, and each DataTable row gives one line. Only the Detail section
        ''' is rendered, whereas ActiveReports also lays out the header and footer sections.
        ''' </summary>
        Public Sub Run(ByVal syncDocument As Boolean)
            Document.Lines.Clear()
            RaiseEvent DataInitialize(Me, EventArgs.Empty)
            Dim table As DataTable = DirectCast(DataSource, DataTable)
            For Each row As DataRow In table.Rows
                For Each column As DataColumn In table.Columns
                    Fields(column.ColumnName).Value = row(column)
                Next
                ' A handler's EOF is never read, so the loop runs once per table row, unlike
                ' ActiveReports, where setting EOF ends the data.
                RaiseEvent FetchData(Me, New FetchEventArgs)
                Dim line As New List(Of Document.Cell)
                For Each section As Section In Sections
                    If TypeOf section Is Detail Then
                        For Each control As ARControl In section.Controls
                            If control.Visible AndAlso Not TypeOf control Is Line AndAlso Not TypeOf control Is Shape Then
                                line.Add(New Document.Cell(control.Left, Shown(control), control.ForeColor))
                            End If
                        Next
                    End If
                Next
                ' Top is ignored: all shown Detail controls of a row land on one line, ordered by
                ' Left.
                line.Sort(Function(a, b) a.Left.CompareTo(b.Left))
                Document.Lines.Add(line)
            Next
        End Sub

        ''' <summary>A bound control shows its field's value, any other its own Value, else its Text.</summary>
        Private Function Shown(ByVal control As ARControl) As String
            Dim value As Object = control.Value
            If control.DataField <> "" Then value = Fields(control.DataField).Value
            If value Is Nothing Then value = control.Text
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return value.ToString()
        End Function
    End Class

    Public Class Field
        Public Property Value As Object
    End Class

    ''' <summary>Field names are matched as the database matches its columns: width and case aside.</summary>
    Public Class FieldCollection
        Private ReadOnly items As New Dictionary(Of String, Field)

        Public Sub Add(ByVal name As String)
            items(Key(name)) = New Field
        End Sub

        Private Shared Function Key(ByVal name As String) As String
            Return OleDb.OleDbConnection.Fold(name).ToLowerInvariant()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Field
            Get
                If Not items.ContainsKey(Key(name)) Then Add(name)
                Return items(Key(name))
            End Get
        End Property
    End Class

    Public Class Section
        Public Property Name As String
        Public ReadOnly Property Controls As New List(Of ARControl)
    End Class
    Public Class ReportHeader : Inherits Section : End Class
    Public Class PageHeader : Inherits Section : End Class
    Public Class Detail : Inherits Section : End Class
    Public Class PageFooter : Inherits Section : End Class
    Public Class ReportFooter : Inherits Section : End Class

    Public Class ARControl
        Public Property Name As String
        Public Property Left As Single
        Public Property Top As Single
        Public Property Visible As Boolean = True
        Public Property ForeColor As Color = Color.Black
        Public Property DataField As String = ""
        Public Property Value As Object
        Public Property Text As String
    End Class
    Public Class TextBox : Inherits ARControl : End Class
    Public Class Line : Inherits ARControl : End Class
    Public Class Shape : Inherits ARControl : End Class
    Public Class Label : Inherits ARControl : End Class

End Namespace

Namespace DataDynamics.ActiveReports.Document

    Public Class Cell
        Public ReadOnly Left As Single
        Public ReadOnly Text As String
        Public ReadOnly Color As Color
        Public Sub New(ByVal left As Single, ByVal text As String, ByVal color As Color)
            Me.Left = left
            Me.Text = text
            Me.Color = color
        End Sub
    End Class

    Public Class Document
        Public Property Name As String
        Public ReadOnly Property Lines As New List(Of List(Of Cell))

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        ''' <summary>Draws the lines from (x, y), one line every lineHeight, each cell at its Left (inches).</summary>
        Public Sub Draw(ByVal gr As Graphics, ByVal font As Font, ByVal x As Single, ByVal y As Single, ByVal lineHeight As Single)
            For Each line As List(Of Cell) In Lines
                For Each cell As Cell In line
                    Using brush As New SolidBrush(cell.Color)
                        gr.DrawString(cell.Text, font, brush, x + cell.Left * 100, y)
                    End Using
                Next
                y += lineHeight
            Next
        End Sub

        ''' <summary>
        ''' All three arguments are ignored, so it prints straight to the default printer with no
        ''' dialog, even when showPrintDialog is True.
        ''' </summary>
        Public Sub Print(ByVal showPrintDialog As Boolean, ByVal showStatusDialog As Boolean, ByVal usePrintingThread As Boolean)
            Using printDoc As New PrintDocument, font As New Font(FontFamily.GenericSansSerif, 9)
                AddHandler printDoc.PrintPage, Sub(sender, e) Draw(e.Graphics, font, e.MarginBounds.Left, e.MarginBounds.Top, font.GetHeight(e.Graphics) + 2)
                printDoc.Print()
            End Using
        End Sub
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Viewer

    Public Enum ViewType
        Normal
    End Enum

    Public Class ReportViewerSettings
        Public Property CurrentPage As Integer
        Public Property MultiplePageCols As Integer
        Public Property MultiplePageRows As Integer
        Public Property ViewType As ViewType
    End Class

    Public Class TableOfContentsSettings
        Public Property Text As String
        Public Property Width As Integer
    End Class

    Public Class ToolbarSettings
        Public Property Font As Font
    End Class

    ''' <summary>Shows the Document's lines.</summary>
    Public Class Viewer
        Inherits System.Windows.Forms.Panel

        Private shownDocument As Document.Document

        Public Sub New()
            DoubleBuffered = True
            AutoScroll = True
        End Sub

        Public Property Document As Document.Document
            Get
                Return shownDocument
            End Get
            Set(ByVal value As Document.Document)
                shownDocument = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' OnPaint reads none of these settings, so setting them changes nothing shown.
        ''' </summary>
        Public ReadOnly Property ReportViewer As New ReportViewerSettings
        Public ReadOnly Property TableOfContents As New TableOfContentsSettings
        Public ReadOnly Property Toolbar As New ToolbarSettings
        Public Property TabTitleLength As Integer

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            If shownDocument Is Nothing Then Return
            e.Graphics.Clear(Color.White)
            shownDocument.Draw(e.Graphics, Font, 10 + AutoScrollPosition.X, 10 + AutoScrollPosition.Y, Font.GetHeight(e.Graphics) + 4)
            AutoScrollMinSize = New Size(1100, CInt(shownDocument.Lines.Count * (Font.GetHeight(e.Graphics) + 4)) + 20)
        End Sub
    End Class

End Namespace
