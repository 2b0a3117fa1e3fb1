' Drives the program's administration screens through their own controls, inside UI.Run, with
' every test starting from UI.StartProgram and most logging in through LogIn. A dialog's handler
' is registered with UI.OnDialog before the click that opens it, because the dialog is modal and
' the click only returns once it has closed. Message boxes are answered from UI.Replies, and their
' texts are checked in UI.Seen. Several tests write config.xml or the database and then call
' Restart, so that the next login reads back what was saved. Later tests run on those same files,
' so a test that changes a shared setting such as Modcon.DatabaseName sets it back.
Imports System.Reflection

' Settings and administration as the main window opens them: the main window itself, Config, PasswordManage,
' LockScreen, DatabaseConfig, backup and restore, RegisterInfo, the about form; and MoneyCountForm on its own.
Public Class AdminTests
    ' Logs in through the login form (administrator by default) and returns the main window.
    Private Shared Function LogIn(Optional admin As Boolean = True, Optional name As String = "admin", Optional pwd As String = "123") As MainManage
        Dim f = UI.Forms.Login
        If admin Then f.ManageRadioButton.Checked = True
        f.TextBox1.Text = name : f.TextBox2.Text = pwd
        f.LoginButton.PerformClick()
        ' Seen is cleared after the click so the login's own boxes (the two welcome messages
        ' DatabaseTests checks) are not part of what the calling test asserts.
        UI.Seen.Clear()
        Return UI.Forms.MainManage
    End Function

    ' Starts the program again on the files it left behind (config.xml and the database).
    Private Shared Sub Restart()
        ' ToList copies the open forms first, because disposing a form removes it from
        ' Application.OpenForms, which would change the collection while it is being walked.
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        ' The flag is reset before the login form is shown again, so the new start does not
        ' inherit it from the run being thrown away.
        Modcon.DatabaseConnect = False
        UI.Forms.Login.Show()
    End Sub

    ' Opens a job of the 其它 tab from its button, with this action on the dialog it shows.
    Private Shared Sub OpenOther(b As Button, action As Action(Of Form))
        ' The 其它 tab is selected before the click as a user would select it, and the handler is
        ' registered before PerformClick because the job's dialog blocks that call until it
        ' closes.
        UI.Forms.MainManage.MainTabControl.SelectedTab = UI.Forms.MainManage.OtherTabPage
        UI.OnDialog(action)
        b.PerformClick()
    End Sub

    ' Alt+L as Mono hands it on: the main window sees the press (its menu strip takes the release), the lock screen the release.
    Private Shared Sub AltL(f As Form)
        Raise(f, If(TypeOf f Is MainManage, "OnKeyDown", "OnKeyUp"), New KeyEventArgs(Keys.Alt Or Keys.L))
    End Sub

    ' Lets the harness's watch tick, so that it sees a dialog closed before the same dialog opens again.
    Private Shared Sub Pump()
        ' The test waits 150 ms of wall time while processing messages instead of sleeping, so
        ' timers and anything else queued on this thread keep running.
        Dim t = Now.AddMilliseconds(150)
        While Now < t
            Application.DoEvents()
        End While
    End Sub

    ' Types a file name into the open/save dialog the program shows and presses its Open/Save button.
    Private Shared Sub Choose(d As FileDialog, name As String)
        ' The dialog's private controls are found by field name through reflection. If a name is
        ' absent, GetField gives Nothing and the call fails here with a NullReferenceException.
        Dim field = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)
        DirectCast(field("fileNameComboBox"), ComboBox).Text = name
        DirectCast(field("openSaveButton"), Button).PerformClick()
    End Sub

    Private Shared Function ConfigXml() As String
        ' The whole file is returned as text, so tests check saved settings with Assert.Contains
        ' on the raw XML elements.
        Return File.ReadAllText(Path.Combine(Application.StartupPath, "config.xml"))
    End Function

    <Fact>
    Public Sub MainWindowShowsUserAndStockCountsTheAlertOpensProductsAndClosingOffersABackup()
        UI.Run(Sub()
                   UI.StartProgram()
                   ' The row is added before login so the stock summary counts it. StoreNum 0 is
                   ' at or below 0, below NormalStoreNum 5 and below MinStoreNum 1, which is why
                   ' all three counts are expected as 1件.
                   Exec("insert into ProductMain(Barcode,ClassID,MyName,StoreNum,NormalStoreNum,MinStoreNum,RecordTime,IsValid) values(?,?,?,?,?,?,?,?)", "6901", 1, "测试笔", 0, 5, 1, Now, 1)
                   Dim m = LogIn()
                   Assert.Equal("主面板-示例公司-" & Modcon.SoftInfo, m.Text)
                   Assert.StartsWith("用户ID:1 用户名:admin 真实姓名:系统管理员 用户等级:系统管理者", m.UserInfoLabel.Text)
                   Assert.EndsWith(" 库存小于或等于0的商品：1件  低于正常库存的商品：1件  低于理论最低库存的商品：1件 ", m.ProductInfoLabel.Text)
                   Assert.Equal(System.Drawing.Color.Red, m.ProductInfoLabel.ForeColor)
                   Assert.True(m.ConfigToolStripMenuItem.Available And m.MainTabControl.TabPages.ContainsKey("UserTabPage"))
                   ' Raise calls the label's OnClick by name, standing in for a mouse click.
                   Raise(m.ProductInfoLabel, "OnClick", EventArgs.Empty)
                   Assert.True(UI.Forms.ProductManage.Visible)
                   ' Cancel answers the backup question that closing raises. The window is still
                   ' visible afterwards, so Cancel aborts the close instead of exiting without a
                   ' backup, which is what No does according to the message.
                   UI.Replies.Enqueue(DialogResult.Cancel)
                   m.Close()
                   Assert.Equal({"退出前是否进行数据库备份？点击 否(N) 可直接退出。"}, UI.Seen)
                   Assert.True(m.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub OrdinaryUserLosesTheUserTabAndTheSystemJobs()
        UI.Run(Sub()
                   UI.StartProgram()
                   ' The default user is moved to level 3 before logging in. The checks below then
                   ' show that this level loses the user tab, its top menu and the config, backup
                   ' and registration entries, while keeping password change and lock.
                   Exec("update UserMain set UserLevel=? where UserName=?", 3, "无名用户")
                   Dim m = LogIn(False, "无名用户")
                   Assert.False(m.MainTabControl.TabPages.ContainsKey("UserTabPage"))
                   Assert.False(m.TopMenuStrip.Items.ContainsKey("TopUserToolStripMenuItem"))
                   Assert.False(m.ConfigToolStripMenuItem.Available Or m.DataBaseBackupToolStripMenuItem.Available Or m.RegisterInfoToolStripMenuItem.Available)
                   Assert.True(m.PasswordManageToolStripMenuItem.Available And m.LockScreenToolStripMenuItem.Available)
                   ' A control reports Visible only while its parent is shown, so the 其它 tab is
                   ' selected before its buttons are checked.
                   m.MainTabControl.SelectedTab = m.OtherTabPage
                   Assert.False(m.ConfigButton.Visible Or m.DatabaseConfigButton.Visible Or m.DataBaseRevertButton.Visible)
                   Assert.True(m.PasswordManageButton.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ConfigSavesCompanyAndTypesAddingColumnsAndTheTitleShowsItAfterTheNextLogin()
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim m = LogIn()
                   OpenOther(m.ConfigButton, Sub(f)
                                                 Dim c = DirectCast(f, Config)
                                                 ' The supplier box must start on
                                                 ' Modcon.DefaultSupplierId, which is compared as
                                                 ' text with the selected item's value.
                                                 Assert.Equal(CStr(Modcon.DefaultSupplierId), DirectCast(c.SupplierComboBox.SelectedItem, item).value)
                                                 c.CompanyNameTextBox.Text = "测试商店"
                                                 ' Adding one price type and one store type is what
                                                 ' the save turns into new columns: Price5 and
                                                 ' StoreNum2, which are checked once the dialog has
                                                 ' closed.
                                                 c.PriceTypeArrayTextBox.Text &= "|新价"
                                                 c.StoreTypeArrayTextBox.Text &= "|二库"
                                                 ' The checked small-print box is saved as PrintType
                                                 ' 2 and the cleared auto-barcode box as 0, as the
                                                 ' CommonSetting reads below expect.
                                                 c.PrintTypeSmallCheckBox.Checked = True
                                                 c.BarcodeAutoCreateCheckBox.Checked = False
                                                 c.UnitTextBox.Text = "个|盒"
                                                 c.EditButton.PerformClick()
                                             End Sub)
                   Assert.Equal({"操作成功!"}, UI.Seen)
                   Dim db As New ClassData
                   db.OpenDB()
                   Dim cols = db.GetDateSetNoName("select top 1 * from ProductMain").Tables(0).Columns
                   db.CloseDB()
                   Assert.True(cols.Contains("Price5") And cols.Contains("StoreNum2"))
                   Assert.Equal("2", Scalar("select ItemValue from CommonSetting where ItemKey='PrintType'"))
                   Assert.Equal("0", Scalar("select ItemValue from CommonSetting where ItemKey='BarcodeAutoCreate'"))
                   Assert.Equal("个|盒", Scalar("select ItemValue from CommonSetting where ItemKey='Unit'"))
                   ' Restarting and logging in again makes the title come from the saved company
                   ' name, not from values Config left in memory.
                   Restart()
                   Assert.Equal("主面板-测试商店-" & Modcon.SoftInfo, LogIn().Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub LockPasswordSetInConfigUnlocksAfterARestartAndAWrongOneIsRefused()
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenOther(LogIn().ConfigButton, Sub(f)
                                                       DirectCast(f, Config).LockScreenPasswordTextBox.Text = "pw1"
                                                       DirectCast(f, Config).EditButton.PerformClick()
                                                   End Sub)
                   ' The saved value differs from the typed one, so the unlock below only works if
                   ' the program turns the stored form back into something comparable with pw1.
                   Assert.NotEqual("pw1", Scalar("select ItemValue from CommonSetting where ItemKey='LockScreenPassword'"))
                   ' Clearing the in-memory password before Restart leaves the saved setting as
                   ' the only source for the unlock after the next login.
                   Modcon.LockScreenPassword = ""
                   Restart()
                   Dim m = LogIn()
                   Dim closed As Boolean
                   UI.OnDialog(Sub(f)
                                   Dim l = DirectCast(f, LockScreen)
                                   l.LockPasswordTextBox.Text = "bad"
                                   l.LockPasswordButton.PerformClick()
                                   AltL(l)
                                   ' This is read right after Alt+L with a wrong password typed.
                                   ' It must be False, since Alt+L alone does not unlock while a
                                   ' password is set; the next test shows that it does when no
                                   ' password is set.
                                   closed = Not l.Visible
                                   l.LockPasswordTextBox.Text = "pw1"
                                   l.LockPasswordButton.PerformClick()
                               End Sub)
                   ' Alt+L on the main window opens the lock screen, and the handler above runs
                   ' before this call returns.
                   AltL(m)
                   Assert.False(closed)
                   ' There is one box for the one wrong try, leaving 5. The right password then
                   ' closes the screen without any message.
                   Assert.Equal({"解锁密码错误，请重新输入！你还可以尝试5次。"}, UI.Seen)
                   Assert.False(UI.Forms.LockScreen.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub SixWrongLockPasswordsWaitSixtySecondsAndNoPasswordUnlocksWithAltL()
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim m = LogIn()
                   ' The password is set in memory only, so this test saves nothing to the
                   ' database.
                   Modcon.LockScreenPassword = "pw1"
                   Dim note As String = Nothing, waited, stayed As Boolean
                   UI.OnDialog(Sub(f)
                                   Dim l = DirectCast(f, LockScreen)
                                   ' Six clicks with the box empty are six wrong tries: the boxes
                                   ' count down 5, 4, 3, 2, 1, 0, so the sixth (Seen(5)) says 0
                                   ' are left and the button is disabled with a 60-second
                                   ' countdown.
                                   For i = 1 To 6
                                       l.LockPasswordButton.PerformClick()
                                   Next
                                   note = l.NoteLabel.Text & l.LockPasswordButton.Enabled
                                   ' Timer1_Tick is invoked directly 61 times (0 To 60) so the
                                   ' whole wait passes at once. After that the button must be
                                   ' enabled again and TryUnLockLockScreenNum must be back at 5.
                                   For i = 0 To 60
                                       l.GetType().GetMethod("Timer1_Tick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(l, {Nothing, EventArgs.Empty})
                                   Next
                                   waited = l.LockPasswordButton.Enabled And Modcon.TryUnLockLockScreenNum = 5
                                   ' Close is tried while the screen is still locked, and the form
                                   ' must stay visible.
                                   l.Close()
                                   stayed = l.Visible
                                   l.LockPasswordTextBox.Text = "pw1"
                                   l.LockPasswordButton.PerformClick()
                               End Sub)
                   ' The menu item opens the lock screen in the same way that Alt+L does in the
                   ' other tests.
                   m.LockScreenToolStripMenuItem.PerformClick()
                   Assert.Equal("你还可以尝试0次。", Right(UI.Seen(5), 9))
                   Assert.Equal("尝试解锁失败，请稍侯再试。还剩下 60 秒.False", note)
                   Assert.True(waited And stayed)
                   ' With no password set, the next lock screen must hide its password box and
                   ' close on Alt+L alone.
                   Modcon.LockScreenPassword = ""
                   ' This pause is needed because the same LockScreen dialog opens again straight
                   ' away.
                   Pump()
                   Dim hidden As Boolean
                   UI.OnDialog(Sub(f)
                                   hidden = Not DirectCast(f, LockScreen).LockPasswordTextBox.Visible
                                   AltL(f)
                               End Sub)
                   AltL(m)
                   Assert.True(hidden)
                   Assert.False(UI.Forms.LockScreen.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub PasswordChangeNeedsTheOldPasswordAndTheNewOneLogsIn()
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenOther(LogIn().PasswordManageButton, Sub(f)
                                                               Dim p = DirectCast(f, PasswordManage)
                                                               ' The first submit, with a wrong old password, must
                                                               ' be refused. The second uses 123, the password
                                                               ' LogIn used, and saves 456.
                                                               p.OldPasswordTextBox.Text = "bad"
                                                               p.NewPasswordTextBox.Text = "456" : p.NewPasswordTextBox2.Text = "456"
                                                               p.EditSubmitButton.PerformClick()
                                                               p.OldPasswordTextBox.Text = "123"
                                                               p.EditSubmitButton.PerformClick()
                                                           End Sub)
                   Assert.Equal({"旧密码不正确！", "SQL操作成功!"}, UI.Seen)
                   ' The expected value is computed with the same ModFunction.MD5 call, with 16,
                   ' so it must match how the program stores the password.
                   Assert.Equal(ModFunction.MD5("456", 16), Scalar("select UserPassWord from Manager where UserName='admin'"))
                   ' Changing the password also writes IsConfig Yes into config.xml, next to the
                   ' executable.
                   Assert.Contains("<IsConfig>Yes</IsConfig>", ConfigXml())
                   Restart()
                   Assert.True(LogIn(pwd:="456").Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub DatabaseConfigTestsAndSavesAnAccessFileThatTheProgramThenUses()
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim dir = Application.StartupPath
                   ' A second copy of the database file gives DatabaseConfig an existing file to
                   ' switch to. True overwrites a copy left by an earlier run.
                   File.Copy(Path.Combine(dir, "ZalmeLia.accdb"), Path.Combine(dir, "ZalmeLia2.accdb"), True)
                   ' The name box is disabled in an unregistered copy; it is filled here as in a registered one.
                   OpenOther(LogIn().DatabaseConfigButton, Sub(f)
                                                               Dim d = DirectCast(f, DatabaseConfig)
                                                               ' A name with no file behind it must fail the test
                                                               ' connection before the copy succeeds and is saved;
                                                               ' the order of the three boxes checked below depends
                                                               ' on this.
                                                               d.DatabaseNameTextBox.Text = "NoSuchFile"
                                                               d.TestConnectButton.PerformClick()
                                                               d.DatabaseNameTextBox.Text = "ZalmeLia2"
                                                               d.TestConnectButton.PerformClick()
                                                               d.SaveButton.PerformClick()
                                                           End Sub)
                   ' Only boxes containing a full-width ！ are compared, so other messages the save
                   ' may show do not matter.
                   Assert.Equal({"连接失败！", "连接成功！", "保存成功！"}, UI.Seen.Where(Function(s) s.Contains("！")))
                   Assert.Contains("<DatabaseName>ZalmeLia2</DatabaseName>", ConfigXml())
                   Exec("update CommonSetting set ItemValue=? where ItemKey=?", "二号库", "CompanyName")
                   Restart()
                   Dim title = LogIn().Text
                   ' This is reset before the assertion so it is restored even when the assertion
                   ' throws.
                   Modcon.DatabaseName = "ZalmeLia"    ' the name a new config.xml gets, for the tests after this one
                   Assert.Equal("主面板-二号库-" & Modcon.SoftInfo, title)
               End Sub)
    End Sub

    <Fact>
    Public Sub RestoreBringsBackARowDeletedAfterTheBackup()
        UI.Run(Sub()
                   UI.StartProgram()
                   ' The row is added before the backup and deleted after it, so seeing it again
                   ' after the restore shows the backup was used.
                   Exec("insert into ProductMain(Barcode,ClassID,MyName,RecordTime,IsValid) values(?,?,?,?,?)", "6902", 1, "测试本", Now, 1)
                   Dim m = LogIn()
                   ' A fixed file in the temp folder is deleted first, so a backup left by an
                   ' earlier run cannot stand in for this one; File.Delete does not throw when the
                   ' file is absent.
                   Dim bak = Path.Combine(Path.GetTempPath(), "AdminTestsACCDB.bak")
                   File.Delete(bak)
                   ' Choose fills the main window's own SaveFileDialog1, the instance that the
                   ' backup job shows.
                   OpenOther(m.DataBaseBackupButton, Sub(f) Choose(m.SaveFileDialog1, bak))
                   Exec("delete from ProductMain where MyName=?", "测试本")
                   ' The replies are used in order by the three boxes after the restore starts. OK
                   ' confirms the warning and OK acknowledges 恢复完成; Cancel then answers the
                   ' backup-before-exit question, which, as in the first test, stops the close.
                   UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.Cancel)
                   OpenOther(m.DataBaseRevertButton, Sub(f) Choose(m.OpenFileDialog1, bak))
                   Assert.Equal({"备份成功！", "该操作将丢失备份数据库以后的所有操作,确定继续操作吗?", "恢复完成，请重新启动程序！", "退出前是否进行数据库备份？点击 否(N) 可直接退出。"}, UI.Seen)
                   Restart()
                   LogIn()
                   ' After the restart the deleted row must be back, counted as 1.
                   Assert.Equal("1", Scalar("select count(*) from ProductMain where MyName='测试本'"))
               End Sub)
    End Sub

    <Fact>
    Public Sub RegisterInfoShowsTheMachineCodeAndRefusesWrongCodesUntilTheTriesRunOut()
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim m = LogIn()
                   ' Five tries are set so the loop uses them all, and the fifth box reports 0
                   ' left.
                   Modcon.TryRegisterNum = 5
                   Dim shown As String = Nothing, title As String = Nothing
                   OpenOther(m.RegisterInfoButton, Sub(f)
                                                       Dim r = DirectCast(f, RegisterInfo)
                                                       shown = r.MachineCodeTextBox.Text
                                                       title = r.Text
                                                       For i = 1 To 5
                                                           ' This fixed code is expected to be refused every
                                                           ' time, leaving the program unregistered and the
                                                           ' saved code empty.
                                                           r.RegisterCodeTextBox.Text = "0000-0000-0000-0000"
                                                           r.RegisterButton.PerformClick()
                                                       Next
                                                   End Sub)
                   Assert.Equal(Modcon.MachineCode, shown)
                   Assert.NotEmpty(shown)
                   Assert.Equal("注册信息-示例公司-" & Modcon.SoftInfo, title)
                   Assert.Equal(5, UI.Seen.Count)
                   Assert.Equal("注册失败！请输入正确的注册码或联系软件客服！" & Chr(10) & "你还可以再尝试：0 次。", UI.Seen(4))
                   Assert.False(Modcon.IsRegister)
                   Assert.Contains("<RegisterCode></RegisterCode>", ConfigXml())
                   ' With no tries left, opening the job again shows no further box, so Seen stays
                   ' at 5.
                   m.RegisterInfoButton.PerformClick()
                   Assert.Equal(5, UI.Seen.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutFormOpensFromLoginAndFromTheMainWindow()
        UI.Run(Sub()
                   Dim first = UI.StartProgram()
                   Dim titles As New List(Of String)
                   ' This handler takes the dialog opened from the login form's Label3. OpenOther
                   ' registers the second one, for the main window's button.
                   UI.OnDialog(Sub(f) titles.Add(f.Text))
                   Raise(first.Label3, "OnClick", EventArgs.Empty)
                   OpenOther(LogIn().SoftInfoButton, Sub(f) titles.Add(f.Text))
                   Assert.Equal({"软件信息-" & Modcon.SoftInfo, "软件信息-" & Modcon.SoftInfo}, titles)
               End Sub)
    End Sub

    <Fact>
    Public Sub MoneyCountShowsTheChangeAndCapitalAmountsAsTheCashierTypes()
        UI.Run(Sub()
                   UI.StartProgram()
                   ' With 12.5 due and an empty type, the form opens showing 12.50 and, before any
                   ' cash is typed, the change as the negative of that amount.
                   Modcon.MoneyCount = 12.5D : Modcon.MoneyCountType = ""
                   Dim seen As New List(Of String)
                   UI.OnDialog(Sub(f)
                                   Dim c = DirectCast(f, MoneyCountForm)
                                   seen.Add(c.MoneyCountTextBox.Text & " " & c.MoneyCountLabel.Text & " " & c.MoneyResultLabel.Text)
                                   ' Each key goes through the box's KeyPress handler first and is
                                   ' typed only if not handled. 'a' and the second '.' are
                                   ' rejected, so of "2a0.5." only 20.5 remains, and the change is
                                   ' 20.5 − 12.5 = 8.00.
                                   For Each k In "2a0.5."
                                       Dim e = New KeyPressEventArgs(k)
                                       Raise(c.InPutMoneyTextBox, "OnKeyPress", e)
                                       If Not e.Handled Then c.InPutMoneyTextBox.SelectedText = k
                                   Next
                                   seen.Add(c.InPutMoneyTextBox.Text & " " & c.InPutMoneyLabel.Text & " " & c.MoneyResultTextBox.Text & " " & c.MoneyResultLabel.Text)
                               End Sub)
                   ' The form is shown modally by the test itself, not from a button, with the
                   ' handler set up first.
                   UI.Forms.MoneyCountForm.ShowDialog()
                   Assert.Equal({"12.50 壹拾贰元伍角整 负壹拾贰元伍角整", "20.5 贰拾元伍角整 8.00 捌元整"}, seen)
               End Sub)
    End Sub
End Class
