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
'   UI.LogInAsAdmin()           UI.StartProgram(), then logs in on Login as administrator admin/123; returns MainManage.
'   UI.Raise(c, "OnX", e)       calls control c's protected handler OnX(e), as a user's mouse or keyboard would.
'   UI.ClickRow(grid, row[, "OnMouseDoubleClick"]), UI.DoubleClickRow(grid, row)   a user's click on a grid row.
'   UI.Pdfs()                   the PDF files the print queue has written to ~/PDF so far; UI.NewPdfs(before, n)
'                               waits up to 20 s for n of them not in before and returns those it found.
'   UI.TicketEnd(dialog)        the closing lines (实款, 应款, 找回) of the ticket that this print dialog is to print.
'   Database.Scalar(sql)        first value of the query's first row as text (Nothing when there is no row).
'   Database.Exec(sql, values...)  runs SQL with ? placeholders, the values bound in order; asserts it succeeded.
' The members of both modules are in reach without the module's name.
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

    Public Function LogInAsAdmin() As MainManage
        Dim login = StartProgram()
        login.ManageRadioButton.Checked = True
        login.TextBox1.Text = "admin" : login.TextBox2.Text = "123"
        login.LoginButton.PerformClick()
        Return Forms.MainManage
    End Function

    Public Sub Raise(c As Control, handler As String, args As EventArgs)
        c.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {args.GetType()}, Nothing).Invoke(c, {args})
    End Sub

    Public Sub ClickRow(grid As DataGridView, row As Integer, Optional handler As String = "OnMouseClick")
        grid.CurrentCell = grid.Rows(row).Cells(0)
        Raise(grid, handler, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0))
    End Sub

    Public Sub DoubleClickRow(grid As DataGridView, row As Integer)
        ClickRow(grid, row, "OnMouseDoubleClick")
    End Sub

    Public Function Pdfs() As String()
        Dim dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Return If(Directory.Exists(dir), Directory.GetFiles(dir, "*.pdf"), {})
    End Function

    Public Function NewPdfs(before As String(), count As Integer) As String()
        Dim found As String() = {}
        For i = 1 To 100
            found = Pdfs().Except(before).ToArray()
            If found.Length >= count Then Exit For
            Thread.Sleep(200)
        Next
        Return found
    End Function

    Public Function TicketEnd(dialog As Form) As String
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim document = DirectCast(dialog.GetType().GetField("owner", flags).GetValue(dialog), PrintDialog).Document
        Return CStr(GetType(StringPrintDocumentSmall).GetField("StrEnd", flags).GetValue(document))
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

Friend Module Database
    Public Function Scalar(sql As String) As String
        Dim db As New ClassData
        db.OpenDB()
        Dim t = db.GetDateSetNoName(sql).Tables(0)
        db.CloseDB()
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0)(0).ToString())
    End Function

    Public Sub Exec(sql As String, ParamArray values() As Object)
        Dim t = GetType(ClassData).Assembly.GetType("System.Data.OleDb.OleDbParameter")
        Dim ps = Array.CreateInstance(t, values.Length)
        For i = 0 To values.Length - 1
            Dim p = Activator.CreateInstance(t)
            p.Value = values(i)
            ps.SetValue(p, i)
        Next
        Dim db As Object = New ClassData
        db.OpenDB()
        Assert.True(db.ExecuteCommandEx(sql, ps))
        db.CloseDB()
    End Sub
End Module
