' Manages up to four OLE DB connections to Jet database files, each held in its own numbered slot
' from 0 to 3. The constructor prepares a slot's connection string, open connects it, and the
' other methods act on that slot's connection and its single pending transaction. The caller
' executes the commands that sqlExecute builds, and those commands join any transaction begun by
' BeginTransaction. Errors are shown in a message box and reported as False or Nothing rather than
' rethrown.
#Region "Importsステートメント"

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports microsoft
Imports system.runtime.InteropServices
Imports System.Data.OleDb

#End Region

Public Class MDBDB

    ''' <summary>
    ''' The three arrays share one index, so a connection string, its connection and its transaction
    ''' are tied together by the database number; an index outside 0-3 throws.
    ''' </summary>
    Dim sqlCon(3) As OleDb.OleDbConnection
    Dim sqlTran(3) As OleDb.OleDbTransaction
    Dim strCon(3) As String

    ''' <summary>
    ''' Only the slot intDBNo is prepared; strServer becomes the data source, typically the path of
    ''' an .mdb file, and other slots need SqlConnectionString before open.
    ''' </summary>
    Public Sub New(Optional ByRef intDBNo As Integer = 0, Optional ByRef strServer As String = "")

        'データベースナンバーに対してコネクションを作る
        sqlCon(intDBNo) = New OleDb.OleDbConnection
        sqlTran(intDBNo) = Nothing
        strCon(intDBNo) = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                          "data source=" & _
                          strServer & _
                          ";Jet OLEDB:Database Password=;"

    End Sub

    Public Function open(Optional ByVal intDBNo As Integer = 0) As Boolean

        Try
            'データベースにコネクト(接続する)
            sqlCon(intDBNo) = New OleDb.OleDbConnection(strCon(intDBNo))
            sqlCon(intDBNo).Open()
            If sqlCon(intDBNo).State = ConnectionState.Open Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Dim msg As String
            msg = ex.StackTrace & vbNewLine & ex.Message
            MsgBox(msg, MsgBoxStyle.Exclamation, "エラー")
            Return False
        End Try

    End Function

    Public Function close(Optional ByVal intDBNo As Integer = 0) As Boolean

        'データベースへ接続していた場合は切断
        Try
            sqlCon(intDBNo).Close()
            If sqlCon(intDBNo).State = ConnectionState.Closed Then
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try

    End Function
    Public Function datasetFetch(ByVal intDBNo As Integer, ByRef strSql As String, ByVal dtset As DataSet, ByVal tableName As String) As DataSet

        '//////////////////////////////////////////////////////////////////////////
        '//SQL文を実行して、データセットに戻す（共通）
        '//////////////////////////////////////////////////////////////////////////

        Dim dtadapt As OleDb.OleDbDataAdapter

        Try
            '//データセットフィル
            dtadapt = New OleDb.OleDbDataAdapter(strSql, sqlCon(intDBNo))
            ' Allows up to 900 seconds; Fill opens and closes the connection itself if it is
            ' closed, and appends rows to tableName.
            dtadapt.SelectCommand.CommandTimeout = 900
            dtadapt.Fill(dtset, tableName)

        Catch ex As Exception

            Dim msg As String
            msg = ex.StackTrace & vbNewLine & ex.Message
            MsgBox(msg, MsgBoxStyle.Exclamation, "エラー")
            dtadapt = Nothing
            ' On failure the caller receives Nothing instead of a partly filled dataset, so the
            ' result must be checked.
            dtset = Nothing

        End Try

        Return dtset

    End Function

    Public Function BeginTransaction(ByVal intDBNo As Integer) As Boolean

        '//////////////////////////////////////////////////////////////////////////
        '//Transactionスタート
        '//////////////////////////////////////////////////////////////////////////

        Try
            ' Needs an open connection; the transaction is kept so later commands from sqlExecute
            ' can enlist in it.
            sqlTran(intDBNo) = sqlCon(intDBNo).BeginTransaction
            Return True
        Catch
            Return False
        End Try

    End Function

    Public Function CommitTransaction(ByVal intDBNo As Integer) As Boolean

        '//////////////////////////////////////////////////////////////////////////
        '//Transactionコミット
        '//////////////////////////////////////////////////////////////////////////

        Try
            ' Returns False if no transaction was begun in this slot.
            sqlTran(intDBNo).Commit()
            Return True
        Catch
            Return False
        End Try

    End Function
    Public Function RollbackTransaction(ByVal intDBNo As Integer) As Boolean

        '//////////////////////////////////////////////////////////////////////////
        '//Transactionロールバック
        '//////////////////////////////////////////////////////////////////////////

        Try
            sqlTran(intDBNo).Rollback()
            Return True
        Catch
            Return False
        End Try

    End Function
    ''' <summary>
    ''' The command is only prepared, not run; the caller executes it, for example with
    ''' ExecuteNonQuery.
    ''' </summary>
    Public Function sqlExecute(ByVal intDBNo As Integer, ByVal cmd As String) As OleDb.OleDbCommand

        '//////////////////////////////////////////////////////////////////////////
        '//insert,update,delete　命令文の実行
        '//////////////////////////////////////////////////////////////////////////

        Dim sqlCmd As OleDb.OleDbCommand

        Try

            'コマンドオブジェクトのインスタンス作成
            sqlCmd = New OleDb.OleDbCommand(cmd, sqlCon(intDBNo))
            ' OleDb rejects commands on a connection with a pending transaction unless this is
            ' set; with no transaction, Nothing is assigned.
            sqlCmd.Transaction = sqlTran(intDBNo)
            sqlCmd.CommandTimeout = 900

        Catch ex As Exception
            sqlCmd = Nothing
            Dim msg As String
            msg = ex.StackTrace & vbNewLine & ex.Message
            MsgBox(msg, MsgBoxStyle.Exclamation, "エラー")
        End Try

        Return sqlCmd

    End Function

    '//プロパティ定義！！！！！！
    '//プロパティ定義！！！！！！
    Default Public ReadOnly Property DataBaseState(ByVal intDBNo As Integer) As ConnectionState
        Get
            Return sqlCon(intDBNo).State
        End Get
    End Property

    Public ReadOnly Property TransactionState(ByVal intDBNo As Integer) As Boolean
        Get
            ' After Commit or Rollback the transaction's Connection becomes Nothing, so this is
            ' True only while a transaction is pending.
            If IsNothing(sqlTran(intDBNo)) OrElse IsNothing(sqlTran(intDBNo).Connection) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property OleDbConnection(ByVal intDBNo As Integer) As OleDb.OleDbConnection
        Get
            Return sqlCon(intDBNo)
        End Get
    End Property
    Public Property SqlConnectionString(ByVal iCon As Integer) As String
        Get
            Return strCon(iCon)
        End Get
        Set(ByVal Value As String)
            ' A new string takes effect only at the next open of that slot.
            strCon(iCon) = Value
        End Set
    End Property

End Class
