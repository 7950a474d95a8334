' Stand-in for the Jet OLE DB engine (Microsoft.Jet.OLEDB.4.0), which can't be had here.
' It keeps the garden files as SQLite databases and hands the work to Mono.Data.Sqlite.
' Only the members that MDBDB.vb and Saiencom.vb call are here.
Imports Mono.Data.Sqlite

Namespace OleDb

    Public Class OleDbConnection
        Private ReadOnly connectionText As String
        Friend Inner As SqliteConnection

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(ByVal connectionString As String)
            connectionText = connectionString
        End Sub

        ''' <summary>
        ''' Opens the file named by "data source=", with backslashes read as /, as MONO_IOMAP reads
        ''' them; a file that does not exist is refused, not made.
        ''' </summary>
        Public Sub Open()
            Dim source As String = ""
            For Each part As String In connectionText.Split(";"c)
                Dim pair() As String = part.Split(New Char() {"="c}, 2)
                If pair.Length = 2 AndAlso pair(0).Trim().ToLowerInvariant() = "data source" Then
                    source = pair(1).Trim().Replace("\", "/")
                End If
            Next
            Inner = New SqliteConnection("Data Source=" & source & ";FailIfMissing=True")
            Inner.Open()
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If Inner Is Nothing Then Return ConnectionState.Closed
                Return Inner.State
            End Get
        End Property

        Public Sub Close()
            If Inner IsNot Nothing Then Inner.Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Me, Inner.BeginTransaction())
        End Function

        ''' <summary>
        ''' Jet reads ＪＡＮコード and JANコード as one name: full-width ASCII is folded to half width
        ''' outside quoted literals before SQLite sees the SQL.
        ''' </summary>
        Friend Shared Function Fold(ByVal sql As String) As String
            Dim text As New System.Text.StringBuilder(sql.Length)
            Dim quoted As Boolean = False
            For Each ch As Char In sql
                If ch = "'"c Then quoted = Not quoted
                If Not quoted AndAlso ch >= ChrW(&HFF01) AndAlso ch <= ChrW(&HFF5E) Then
                    ch = ChrW(AscW(ch) - &HFEE0)
                End If
                text.Append(ch)
            Next
            Return text.ToString()
        End Function
    End Class

    Public Class OleDbTransaction
        Private inner As SqliteTransaction

        Friend Sub New(ByVal connection As OleDbConnection, ByVal transaction As SqliteTransaction)
            Me.Connection = connection
            inner = transaction
        End Sub

        ''' <summary>Nothing once the transaction has been committed or rolled back.</summary>
        Public Property Connection As OleDbConnection

        Public Sub Commit()
            inner.Commit()
            Connection = Nothing
        End Sub

        Public Sub Rollback()
            inner.Rollback()
            Connection = Nothing
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly commandText As String
        Private ReadOnly connection As OleDbConnection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            commandText = cmdText
            Me.connection = connection
        End Sub

        Public Property Transaction As OleDbTransaction
        Public Property CommandTimeout As Integer

        ''' <summary>SQLite keeps one transaction a connection, so the command takes part in the open one.</summary>
        Friend Function Prepare() As SqliteCommand
            Return New SqliteCommand(OleDbConnection.Fold(commandText), connection.Inner)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = Prepare()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Property SelectCommand As OleDbCommand

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Using adapter As New SqliteDataAdapter(SelectCommand.Prepare())
                Return adapter.Fill(dataSet, srcTable)
            End Using
        End Function
    End Class

End Namespace
