Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs every test's forms on one thread, as the program's own UI thread would, and answers the
''' message boxes the program shows: each is recorded in Shown and answered with Answer.
''' </summary>
Public Module Ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Private ReadOnly answered As New HashSet(Of Form)

    Public Answer As DialogResult = DialogResult.OK
    ''' <summary>Also writes each message to standard output, for a parent process to read.</summary>
    Public Echo As Boolean
    ''' <summary>The program's default form instances, as its own code reaches them.</summary>
    Friend ReadOnly Property Forms As Global.Sylabex.My.MyProject.MyForms
        Get
            Return Global.Sylabex.My.MyProject.Forms
        End Get
    End Property
    Public ReadOnly Shown As New List(Of String)

    Public Sub Run(ByVal body As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(AddressOf Loop_Rtn) With {.IsBackground = True}
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            If Not done.Wait(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("the form did not return")
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub Loop_Rtn()
        Dim answerer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler answerer.Tick, AddressOf Answer_Rtn
        answerer.Start()
        For Each action As Action In work.GetConsumingEnumerable()
            action()
        Next
    End Sub

    Private Sub Answer_Rtn(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible AndAlso answered.Add(box) Then
                Shown.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                If Echo Then Console.WriteLine(Shown.Last())
                box.DialogResult = Answer
            End If
        Next
    End Sub

    ''' <summary>Closes every form the test left open.</summary>
    Public Sub CloseAll()
        Run(Sub()
                For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    open.Close()
                Next
                Application.DoEvents()
            End Sub)
    End Sub
End Module

''' <summary>
''' Each test starts in a working folder of its own with no settings, where the program's first
''' run has made C:\菜園プランナー and copied the sample garden, and closes its forms after.
''' </summary>
Public MustInherit Class GardenTest
    Implements IDisposable

    Public Const DataDir As String = "C:/菜園プランナー/DATA/"
    Protected ReadOnly Folder As String

    Protected Sub New()
        Folder = IO.Path.Combine(IO.Path.GetTempPath(), "sylabex-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        Try
            DeleteSetting("Saiplan")
        Catch ex As ArgumentException
        End Try
        Ui.Shown.Clear()
        Ui.Answer = DialogResult.OK
        Ui.Run(Sub() Saiencom.MkDir_rtn())
    End Sub

    ''' <summary>Opens the program's start screen, then the listed garden file, as 次へ does.</summary>
    Protected Sub OpenGarden(Optional ByVal fileName As String = "菜園プラン見本.mdb")
        Ui.Run(Sub()
                   Forms.Form1_Open.Show()
                   With Forms.Form1_Open
                       .ListView1.Items.Cast(Of ListViewItem)().First(Function(item) item.SubItems(2).Text = fileName).Selected = True
                       .Cmd_Next.PerformClick()
                   End With
                   Saiencom.ww_MdbTime = 0
               End Sub)
    End Sub

    ''' <summary>Rows of a query on the garden's own connection (0: the plan, 1: the masters).</summary>
    Protected Shared Function Query(ByVal sql As String, Optional ByVal db As Integer = 1) As DataRowCollection
        Return Saiencom.sqlDb(db).datasetFetch(db, sql, New DataSet, "t").Tables("t").Rows
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.CloseAll()
    End Sub
End Class
