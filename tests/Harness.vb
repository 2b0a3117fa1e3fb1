' Helpers shared by every test.
'   UI.Run(Sub() ... End Sub)   runs a test's body on the one UI thread (STA, with a message loop) where the
'                               program's forms live.
'   UI.Forms.X                  the program's default instance of form X there (what My.Forms.X, or plain X,
'                               is in the program's code): open a form as the program does, UI.Forms.X.Show().
'   UI.StartProgram()           closes every open form, deletes config.xml and ZalmeLia.accdb in the program
'                               folder and shows My.Forms.Login as My.Application shows its main form: Login
'                               writes a new config.xml and copies the built ZalmeLiaBasic.accdb, and makes its
'                               connection test anew (Modcon.DatabaseConnect starts False). Returns Login.
'   UI.Seen                     text of each message box (MsgBox, MessageBox) closed since the test began, and
'                               "[title]" of each other modal form closed unasked. Boxes are answered OK, or
'                               with what a test put in UI.Replies first (e.g. UI.Replies.Enqueue(DialogResult.Yes)).
'   UI.OnDialog(Sub(f) ...)     when the next modal form (ShowDialog) opens, runs this on it; the form is closed
'                               afterwards unless the action closed it. Queue one per dialog the test expects.
' The program finds its files in Application.StartupPath, the runner's folder: tests/run runs the runner from
' a copy beside this build. Module variables (Modcon) keep their values from test to test, as in one session.
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module UI
    Public ReadOnly Seen As New List(Of String)
    Public ReadOnly Replies As New Queue(Of DialogResult)
    Private ReadOnly Dialogs As New Queue(Of Action(Of Form))
    Private ReadOnly Handled As New HashSet(Of Form)
    Private Context As SynchronizationContext
    Private DialogError As ExceptionDispatchInfo
    Private Watch As Windows.Forms.Timer

    Public ReadOnly Property Forms As Global.ZalmeLia.My.MyProject.MyForms
        Get
            Return Global.ZalmeLia.My.MyProject.Forms
        End Get
    End Property

    Public Sub OnDialog(action As Action(Of Form))
        Dialogs.Enqueue(action)
    End Sub

    Public Sub Run(body As Action)
        If Context Is Nothing Then StartThread()
        Dim err As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim
        Context.Post(Sub()
                         Seen.Clear() : Replies.Clear() : Dialogs.Clear() : DialogError = Nothing
                         Try
                             body()
                         Catch ex As Exception
                             err = ExceptionDispatchInfo.Capture(ex)
                         End Try
                         If err Is Nothing Then err = DialogError
                         done.Set()
                     End Sub, Nothing)
        If Not done.Wait(TimeSpan.FromMinutes(2)) Then
            Throw New TimeoutException("UI thread still busy; open: " & String.Join(", ", From f In Application.OpenForms.Cast(Of Form)() Select f.Text))
        End If
        If err IsNot Nothing Then err.Throw()
    End Sub

    Public Function StartProgram() As Login
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        File.Delete(Path.Combine(Application.StartupPath, "config.xml"))
        File.Delete(Path.Combine(Application.StartupPath, "ZalmeLia.accdb"))
        Modcon.DatabaseConnect = False
        Forms.Login.Show()
        Return Forms.Login
    End Function

    Private Sub StartThread()
        Dim ready As New ManualResetEventSlim
        Dim t As New Thread(Sub()
                                Application.EnableVisualStyles()
                                Dim c As New Control
                                c.CreateControl()
                                Context = New WindowsFormsSynchronizationContext
                                Watch = New Windows.Forms.Timer With {.Interval = 50}
                                AddHandler Watch.Tick, AddressOf CloseModals
                                Watch.Start()
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ready.Wait()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                           Context.Post(Sub() Application.ExitThread(), Nothing)
                                                           t.Join(5000)
                                                       End Sub
    End Sub

    ' Runs in every message loop of the UI thread, the modal ones included; the action runs as a message of
    ' the dialog's own loop, so that boxes it opens are caught too.
    Private Sub CloseModals(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible AndAlso Handled.Add(x)).ToList()
            Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Seen.Add(CStr(text.GetValue(f)))
                f.DialogResult = If(Replies.Count > 0, Replies.Dequeue(), DialogResult.OK)
            ElseIf Dialogs.Count > 0 Then
                Dim action = Dialogs.Dequeue()
                f.BeginInvoke(Sub()
                                  Try
                                      action(f)
                                  Catch ex As Exception
                                      ' A failed assertion in a dialog's action fails the test once its body ends.
                                      If DialogError Is Nothing Then DialogError = ExceptionDispatchInfo.Capture(ex)
                                  End Try
                                  If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                  Handled.Remove(f)
                              End Sub)
            Else
                Seen.Add("[" & f.Text & "]")
                f.Close()
            End If
        Next
        Handled.RemoveWhere(Function(x) x.IsDisposed OrElse Not x.Visible)
    End Sub
End Module
