' Main window of a stock-keeping application. On load it hides or removes menu items and toolbar
' buttons by the signed-in user's role and sums up low-stock product counts from the database. For
' unregistered copies it also counts stored rows and shows advertisement pages. Buttons, menu
' items and shortcut keys open other forms through their VB default instances, so repeated clicks
' reuse one instance. Backup and restore take one of two paths chosen by SoftVersion: T-SQL BACKUP
' and RESTORE through SqlClient, or plain copies of the .accdb file. Backup names carry an SQL or
' ACCDB marker that restore checks before overwriting data.
Imports System.Web
Imports System.Data.OleDb
Imports System.Net

Public Class MainManage

    Dim tAD As System.Threading.Thread
    ''' <summary>
    ''' Ad page address built once, when the form is constructed. The company name and version are
    ''' percent-encoded as GB2312 bytes rather than UTF-8. SetWebBrowser and
    ''' SetWebBrowser_BackgroundWorker read this field, while SetAD builds its own local copy with
    ''' the same text.
    ''' </summary>
    Dim URLColsString As String = "http://www.ads.example/ad1.html?source=" & System.Web.HttpUtility.UrlEncode(Modcon.CompanyName, System.Text.Encoding.GetEncoding("GB2312")) & "&SoftVersion=" & System.Web.HttpUtility.UrlEncode(SoftInfoVersion, System.Text.Encoding.GetEncoding("GB2312")) & "&BrowsType=Cols"
    ''' <summary>
    ''' Same as the column address except that BrowsType=Rows selects the row layout; RowsWebBrowser
    ''' is pointed at it.
    ''' </summary>
    Dim URLRowsString As String = "http://www.ads.example/ad2.html?source=" & System.Web.HttpUtility.UrlEncode(Modcon.CompanyName, System.Text.Encoding.GetEncoding("GB2312")) & "&SoftVersion=" & System.Web.HttpUtility.UrlEncode(SoftInfoVersion, System.Text.Encoding.GetEncoding("GB2312")) & "&BrowsType=Rows"
    ''' <summary>
    ''' Scratch rectangles overwritten on every MainTabControl_DrawItem call; nothing in them
    ''' carries over from one tab to the next.
    ''' </summary>
    Dim tabArea As Rectangle
    Dim tabTextArea As RectangleF
    ''' <summary>
    ''' The desktop folder, used as the starting directory of every backup and restore file dialog.
    ''' </summary>
    Dim strpath As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

    Private Sub MainManage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '增加输入法切换		
        sender.ImeMode = ImeMode.OnHalf
        '添加图标
        Me.Icon = New Icon(Application.StartupPath & "\ZalmeLia.ico")
        Me.Text = " 正在努力加载中，请稍侯...... -" & Modcon.SoftInfo
        ' Both ad browsers start hidden and are shown only after SetAD or one of the SetWebBrowser
        ' methods has assigned their pages.
        ColsWebBrowser.Visible = False
        RowsWebBrowser.Visible = False
        '显示用户信息
        Me.UserInfoLabel.Text = "用户ID:" & UserID & " 用户名:" & UserName & " 真实姓名:" & UserRealName & " 用户等级:"
        ' Levels 0, 1 and 2 get the system, senior and plain administrator titles. Level 3 and
        ' above, and any negative value, fall through to ordinary user, so the last two branches
        ' give the same text.
        Select Case UserLevel
            Case 0
                Me.UserInfoLabel.Text += "系统管理者"
            Case 1
                Me.UserInfoLabel.Text += "高级管理者"
            Case 2
                Me.UserInfoLabel.Text += "管理者"
            Case Is >= 3
                Me.UserInfoLabel.Text += "普通用户"
            Case Else
                Me.UserInfoLabel.Text += "普通用户"
        End Select
        Me.UserInfoLabel2.Text = "上次登录时间:" & LastLoginTime & " 上次登录IP:" & LastLoginIP & " 总登录次数：" & MyCount
        ' Without MainManage rights the user tab page and the top user menu are removed outright,
        ' and every administration menu item and toolbar button is hidden. The SystemManage block
        ' below hides a subset of these same items, so lacking both rights hides nothing beyond
        ' this block.
        If RoleCheck(UserLevel, "MainManage") = False Then
            MainTabControl.TabPages.Remove(MainTabControl.TabPages("UserTabPage"))
            TopMenuStrip.Items.Remove(TopMenuStrip.Items("TopUserToolStripMenuItem"))
            ProductClassManageToolStripMenuItem.Visible = False
            DatabaseConfigToolStripMenuItem.Visible = False
            RegisterInfoToolStripMenuItem.Visible = False
            DataBaseBackupToolStripMenuItem.Visible = False
            DataBaseRevertToolStripMenuItem.Visible = False
            ConfigToolStripMenuItem.Visible = False
            ProductClassManageButton.Visible = False
            SupplierClassManageButton.Visible = False
            SupplierManageButton.Visible = False
            SellerClassManageButton.Visible = False
            SellerManageButton.Visible = False
            UserClassManageButton.Visible = False
            UserManageButton.Visible = False
            DatabaseConfigButton.Visible = False
            RegisterInfoButton.Visible = False
            ConfigButton.Visible = False
            DataBaseBackupButton.Visible = False
            DataBaseRevertButton.Visible = False
        End If
        ' A user who has MainManage but not SystemManage keeps class, supplier, seller and user
        ' management. That user loses database configuration, registration, configuration, backup
        ' and restore.
        If RoleCheck(UserLevel, "SystemManage") = False Then
            DatabaseConfigToolStripMenuItem.Visible = False
            RegisterInfoToolStripMenuItem.Visible = False
            DataBaseBackupToolStripMenuItem.Visible = False
            DataBaseRevertToolStripMenuItem.Visible = False
            ConfigToolStripMenuItem.Visible = False
            DatabaseConfigButton.Visible = False
            RegisterInfoButton.Visible = False
            DataBaseBackupButton.Visible = False
            DataBaseRevertButton.Visible = False
            ConfigButton.Visible = False
        End If

        '提示数据库的库存信息
        RefreshCommonConfig()
        Dim db As New ClassData
        If db.OpenDB Then
            ' StoreTypeArray is a pipe-separated list of store types. The stock column expression
            ' used in the queries below depends on how DefaultStoreType compares with the number
            ' of entries in it.
            Dim MyStoreTypeArray As Object = Split(InStringFormat(StoreTypeArray), "|")
            Dim MyStorrType As String = ""
            ' Worked example with StoreTypeArray "A|B|C" (UBound 2). DefaultStoreType 0 or less
            ' uses StoreNum, and 2 uses StoreNum2. 4 or more exceeds the three types and uses
            ' (StoreNum+StoreNum1+StoreNum2+StoreNum3), the base column plus every numbered one.
            If InNumFormat(DefaultStoreType) <= 0 Then
                MyStorrType = "StoreNum"
            ElseIf InNumFormat(DefaultStoreType) > UBound(MyStoreTypeArray) + 1 Then
                MyStorrType = "StoreNum"
                For i = 0 To UBound(MyStoreTypeArray)
                    MyStorrType &= "+StoreNum" & (i + 1).ToString
                Next
                MyStorrType = "(" & MyStorrType & ")"
            Else
                MyStorrType = "StoreNum" & InNumFormat(DefaultStoreType)
            End If
            Dim str As String = ""
            Dim myreader As OleDbDataReader
            ' The three counts cover active products only (IsValid nonzero): stock at or below
            ' zero, below NormalStoreNum, and below MinStoreNum. Each appends its own phrase to
            ' ProductInfoLabel. Any nonzero count turns the label red, and no later step sets it
            ' back.
            str = "select count(*) as SCount from ProductMain where " & MyStorrType & "<=0 and IsValid<>0 "
            myreader = db.GetDataReader(str)
            If myreader.Read Then
                ProductInfoLabel.Text &= " 库存小于或等于0的商品：" & myreader("SCount") & "件 "
                If myreader("SCount") > 0 Then
                    ProductInfoLabel.ForeColor = Color.Red
                End If
            End If
            myreader.Close()
            str = "select count(*) as SCount from ProductMain where " & MyStorrType & "<NormalStoreNum and IsValid<>0  "
            myreader = db.GetDataReader(str)
            If myreader.Read Then
                ProductInfoLabel.Text &= " 低于正常库存的商品：" & myreader("SCount") & "件 "
                If myreader("SCount") > 0 Then
                    ProductInfoLabel.ForeColor = Color.Red
                End If
            End If
            myreader.Close()
            str = "select count(*) as SCount from ProductMain where " & MyStorrType & "<MinStoreNum and IsValid<>0  "
            myreader = db.GetDataReader(str)
            If myreader.Read Then
                ProductInfoLabel.Text &= " 低于理论最低库存的商品：" & myreader("SCount") & "件 "
                If myreader("SCount") > 0 Then
                    ProductInfoLabel.ForeColor = Color.Red
                End If
            End If
            myreader.Close()

            ' Only unregistered copies total the rows of ProductMain, ProductIn and ProductOut.
            ' Each count is added onto TotalDataCount rather than assigned, so the sum builds on
            ' whatever that shared variable already held.
            If Not IsRegister Then
                str = "select count(*) as TotalCount from ProductMain "
                myreader = db.GetDataReader(str)
                If myreader.Read Then
                    TotalDataCount += InNumFormat(myreader("TotalCount"))
                End If
                myreader.Close()

                str = "select count(*) as TotalCount from ProductIn "
                myreader = db.GetDataReader(str)
                If myreader.Read Then
                    TotalDataCount += InNumFormat(myreader("TotalCount"))
                End If
                myreader.Close()

                str = "select count(*) as TotalCount from ProductOut "
                myreader = db.GetDataReader(str)
                If myreader.Read Then
                    TotalDataCount += InNumFormat(myreader("TotalCount"))
                End If
                myreader.Close()
            End If
            db.CloseDB()
        End If

        TotalDataCountLabel.Text = ""

        ' Above 10000 rows an unregistered copy shows a notice. SoftVersion True asks for
        ' registration, and False suggests the SQL edition or registration. Registered copies, and
        ' totals of 10000 or less, leave the label empty.
        If SoftVersion = True And TotalDataCount > 10000 And Not IsRegister Then
            TotalDataCountLabel.Text = "当前基础数据总量为: " & TotalDataCount & " 条! 请注册软件，以获取完整使用功能! "
        End If
        If SoftVersion = False And TotalDataCount > 10000 And Not IsRegister Then
            TotalDataCountLabel.Text = "当前基础数据总量为: " & TotalDataCount & " 条! 建议使用SQL版或注册本软件! "
        End If
        If Not IsRegister Then
            ' The form is disabled while setADMain and SetAD run their synchronous downloads on
            ' the UI thread, so user input cannot act on it until both return.
            Me.Enabled = False
            setADMain()
            SetAD()
            Me.Enabled = True
        End If
        ' Replaces the loading message in the title once all start-up work has finished.
        Me.Text = "主面板-" & Modcon.CompanyName & "-" & Modcon.SoftInfo
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Checks that the ad site can be reached by downloading its home page and discarding the text.
    ''' A failure clears NetConnectMain, and the external browser then opens the other site instead.
    ''' A successful download leaves the flag unchanged, so the site chosen also depends on the
    ''' flag's earlier value. Errors from starting the external browser are ignored. The method
    ''' touches no controls, so it can run on the worker thread in BackgroundWorker1_DoWork.
    ''' </summary>
    Sub setADMain()
        Dim wc As WebClient = New WebClient()
        Dim htmlCode As String
        Try
            htmlCode = wc.DownloadString("http://www.ads.example/?source=" & System.Web.HttpUtility.UrlEncode(Modcon.CompanyName, System.Text.Encoding.GetEncoding("GB2312")) & "&SoftVersion=" & System.Web.HttpUtility.UrlEncode(SoftInfoVersion, System.Text.Encoding.GetEncoding("GB2312")))
        Catch ex As Exception
            NetConnectMain = False
        End Try
        Try
            If NetConnectMain Then
                System.Diagnostics.Process.Start("iexplore.exe", "http://www.ads.example/?source=" & System.Web.HttpUtility.UrlEncode(Modcon.CompanyName, System.Text.Encoding.GetEncoding("GB2312")) & "&SoftVersion=" & System.Web.HttpUtility.UrlEncode(SoftInfoVersion, System.Text.Encoding.GetEncoding("GB2312")))
            Else
                System.Diagnostics.Process.Start("iexplore.exe", "http://www.vendor.example/?source=" & System.Web.HttpUtility.UrlEncode(Modcon.CompanyName, System.Text.Encoding.GetEncoding("GB2312")) & "&SoftVersion=" & System.Web.HttpUtility.UrlEncode(SoftInfoVersion, System.Text.Encoding.GetEncoding("GB2312")))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same reachability check as setADMain, but against the other site and the NetConnect
    ''' flag. While that site can still be reached, it points both embedded browsers at the column
    ''' and row ad pages, turns off their script error dialogs and shows them. Any error goes to a
    ''' message box. The method touches the controls directly, so it must be called on the UI
    ''' thread, as MainManage_Load does.
    ''' </summary>
    Sub SetAD()
        '网络状态监测
        Dim wc As WebClient = New WebClient()
        Dim htmlCode As String
        Try
            htmlCode = wc.DownloadString("http://www.vendor.example/?source=" & System.Web.HttpUtility.UrlEncode(Modcon.CompanyName, System.Text.Encoding.GetEncoding("GB2312")) & "&SoftVersion=" & System.Web.HttpUtility.UrlEncode(SoftInfoVersion, System.Text.Encoding.GetEncoding("GB2312")))
        Catch ex As Exception
            NetConnect = False
        End Try
        If NetConnect Then
            '显示网络广告
            Try
                ' These local strings are rebuilt on each call, so they pick up the current
                ' company name and version. They hide the fields of the same name.
                Dim URLColsString As String = "http://www.ads.example/ad1.html?source=" & System.Web.HttpUtility.UrlEncode(Modcon.CompanyName, System.Text.Encoding.GetEncoding("GB2312")) & "&SoftVersion=" & System.Web.HttpUtility.UrlEncode(SoftInfoVersion, System.Text.Encoding.GetEncoding("GB2312")) & "&BrowsType=Cols"
                Dim URLRowsString As String = "http://www.ads.example/ad2.html?source=" & System.Web.HttpUtility.UrlEncode(Modcon.CompanyName, System.Text.Encoding.GetEncoding("GB2312")) & "&SoftVersion=" & System.Web.HttpUtility.UrlEncode(SoftInfoVersion, System.Text.Encoding.GetEncoding("GB2312")) & "&BrowsType=Rows"
                ColsWebBrowser.Url = New Uri(URLColsString)
                RowsWebBrowser.Url = New Uri(URLRowsString)
                ColsWebBrowser.ScriptErrorsSuppressed = True
                RowsWebBrowser.ScriptErrorsSuppressed = True
                ColsWebBrowser.Visible = True
                RowsWebBrowser.Visible = True
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Parameterless signature used to call SetWebBrowser again on the UI thread.
    ''' </summary>
    Friend Delegate Sub SetWebBrowserDelegate()
    '委托工作
    Sub SetWebBrowser()
        Try
            ' When called from another thread, Invoke runs this same method synchronously on the
            ' thread that owns the form. There InvokeRequired is False and the first branch sets
            ' the browsers, since WinForms controls may be changed only on their owning thread.
            If Me.InvokeRequired = False Then
                ColsWebBrowser.Url = New Uri(URLColsString)
                RowsWebBrowser.Url = New Uri(URLRowsString)
                ColsWebBrowser.ScriptErrorsSuppressed = True
                RowsWebBrowser.ScriptErrorsSuppressed = True
                ColsWebBrowser.Visible = True
                RowsWebBrowser.Visible = True
            Else
                Me.Invoke(New SetWebBrowserDelegate(AddressOf SetWebBrowser))

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '显示网络广告
    Sub SetWebBrowser_BackgroundWorker()
        ' Called from BackgroundWorker1_ProgressChanged, which BackgroundWorker raises on the
        ' synchronization context that started the worker. That is why the browsers are set
        ' directly here, with no InvokeRequired check. Errors are dropped without any message.
        Try
            ColsWebBrowser.Url = New Uri(URLColsString)
            RowsWebBrowser.Url = New Uri(URLRowsString)
            ColsWebBrowser.ScriptErrorsSuppressed = True
            RowsWebBrowser.ScriptErrorsSuppressed = True
            ColsWebBrowser.Visible = True
            RowsWebBrowser.Visible = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ProductManageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductManageButton.Click
        ' Product management, stock-in, stock-out and the in and out record managers open modeless
        ' with Show. Class, seller, supplier, user, configuration, password, registration and
        ' database forms open modally with ShowDialog. All are default instances, so a modeless
        ' form that is already open is simply shown again.
        ProductManage.Show()
    End Sub

    Private Sub ProductClassManageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductClassManageButton.Click
        ProductClassManage.ShowDialog()
    End Sub

    Private Sub SellerClassManageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SellerClassManageButton.Click
        SellerClassManage.ShowDialog()
    End Sub

    Private Sub SellerManageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SellerManageButton.Click
        SellerManage.ShowDialog()
    End Sub

    Private Sub ProductInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductInButton.Click
        ProductIn.Show()
    End Sub

    Private Sub ProductOutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductOutButton.Click
        ProductOut.Show()
    End Sub

    Private Sub ConfigButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigButton.Click
        Config.ShowDialog()
    End Sub

    Private Sub PasswordManageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasswordManageButton.Click
        PasswordManage.ShowDialog()
    End Sub

    Private Sub ProductOutManageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductOutManageButton.Click
        ProductOutManage.Show()
    End Sub

    Private Sub UserClassManageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserClassManageButton.Click
        UserClassManage.ShowDialog()
    End Sub

    Private Sub UserManageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserManageButton.Click
        UserManage.ShowDialog()
    End Sub

    Private Sub SupplierClassManageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierClassManageButton.Click
        SupplierClassManage.ShowDialog()
    End Sub

    Private Sub SupplierManageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierManageButton.Click
        SupplierManage.ShowDialog()
    End Sub

    Private Sub ProductInManageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductInManageButton.Click
        ProductInManage.Show()
    End Sub

    Private Sub SoftInfoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftInfoButton.Click
        My.Forms.SoftInfo.ShowDialog()
    End Sub

    Private Sub RegisterInfoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterInfoButton.Click
        RegisterInfo.ShowDialog()
    End Sub

    Private Sub DatabaseConfigButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatabaseConfigButton.Click
        DatabaseConfig.ShowDialog()
    End Sub

    '菜单栏
    Private Sub ProductInToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductInToolStripMenuItem.Click
        ' Each menu handler below matches a toolbar button one to one, opening the same
        ' default-instance form in the same Show or ShowDialog mode.
        ProductIn.Show()
    End Sub

    Private Sub ProductOutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductOutToolStripMenuItem.Click
        ProductOut.Show()
    End Sub

    Private Sub ProductClassManageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductClassManageToolStripMenuItem.Click
        ProductClassManage.ShowDialog()
    End Sub

    Private Sub ProductManageToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductManageToolStripMenuItem1.Click
        ProductManage.Show()
    End Sub

    Private Sub ProductInToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductInToolStripMenuItem2.Click
        ProductIn.Show()
    End Sub

    Private Sub ProductOutToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductOutToolStripMenuItem2.Click
        ProductOut.Show()
    End Sub


    Private Sub ProductInManageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductInManageToolStripMenuItem.Click
        ProductInManage.Show()
    End Sub

    Private Sub ProductOutManageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductOutManageToolStripMenuItem.Click
        ProductOutManage.Show()
    End Sub

    Private Sub SellerClassManageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SellerClassManageToolStripMenuItem.Click
        SellerClassManage.ShowDialog()
    End Sub

    Private Sub SellerManageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SellerManageToolStripMenuItem.Click
        SellerManage.ShowDialog()
    End Sub

    Private Sub SupplierClassManageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierClassManageToolStripMenuItem.Click
        SupplierClassManage.ShowDialog()
    End Sub

    Private Sub SupplierManageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierManageToolStripMenuItem.Click
        SupplierManage.ShowDialog()
    End Sub

    Private Sub UserClassManageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserClassManageToolStripMenuItem.Click
        UserClassManage.ShowDialog()
    End Sub

    Private Sub UserManageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserManageToolStripMenuItem.Click
        UserManage.ShowDialog()
    End Sub

    Private Sub ConfigToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigToolStripMenuItem.Click
        Config.ShowDialog()
    End Sub

    Private Sub PasswordManageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasswordManageToolStripMenuItem.Click
        PasswordManage.ShowDialog()
    End Sub

    Private Sub SoftInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftInfoToolStripMenuItem.Click
        My.Forms.SoftInfo.ShowDialog()
    End Sub

    Private Sub RegisterInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterInfoToolStripMenuItem.Click
        RegisterInfo.ShowDialog()
    End Sub

    Private Sub DatabaseConfigToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatabaseConfigToolStripMenuItem.Click
        DatabaseConfig.ShowDialog()
    End Sub

    Private Sub MainTabControl_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MainTabControl.DrawItem
        ' Owner-drawn tab headers: every tab gets a blue outline around its rectangle and its
        ' caption centred both ways in black 9-point Arial. Selected and unselected tabs get the
        ' same style. The pen, font, brush and string format are created and disposed on every
        ' call.
        tabArea = MainTabControl.GetTabRect(e.Index)
        tabTextArea = CType(MainTabControl.GetTabRect(e.Index), RectangleF)
        Dim g As Graphics = e.Graphics
        Dim sf As New StringFormat()
        sf.LineAlignment = StringAlignment.Center
        sf.Alignment = StringAlignment.Center
        Dim selectedTabpen As New Pen(Color.Blue)
        Dim selectedTabFont As New Font("Arial", CType(9, Single))
        Dim selectedTabForeBrush As New SolidBrush(Color.Black)
        g.DrawRectangle(selectedTabpen, Me.tabArea)
        g.DrawString(CType(sender, TabControl).TabPages(e.Index).Text, selectedTabFont, selectedTabForeBrush, Me.tabTextArea, sf)
        selectedTabForeBrush.Dispose()
        selectedTabFont.Dispose()
        selectedTabpen.Dispose()
        sf.Dispose()
    End Sub

    Private Sub TopMenuStrip_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles TopMenuStrip.ItemClicked

    End Sub

    Private Sub MainManage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Mono's menu strip takes the release of an Alt+letter key, so there Alt+L locks on the press.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso e.Alt And e.KeyCode = Keys.L Then
            LockScreen.ShowDialog()
        End If
    End Sub

    Private Sub MainManage_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' Shortcuts act on key release. F1 and F2 open stock-in and stock-out modeless. F3 opens
        ' product management modally, unlike its button and menu item, which use Show. Alt+L opens
        ' the lock screen.
        If e.KeyCode = Keys.F1 Then
            ProductIn.Show()
        ElseIf e.KeyCode = Keys.F2 Then
            ProductOut.Show()
        ElseIf e.KeyCode = Keys.F3 Then
            ProductManage.ShowDialog()
        ElseIf e.Alt And e.KeyCode = Keys.L Then
            LockScreen.ShowDialog()
        End If
    End Sub

    '备份数据库
    Private Sub DataBaseBackupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataBaseBackupButton.Click
        DataBaseBackup()
    End Sub

    '还原数据库
    Private Sub DataBaseRevertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataBaseRevertButton.Click
        DataBaseRevert()
    End Sub

    Private Sub DataBaseBackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataBaseBackupToolStripMenuItem.Click
        DataBaseBackup()
    End Sub


    Private Sub DataBaseRevertToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataBaseRevertToolStripMenuItem.Click
        DataBaseRevert()
    End Sub

    'SQL 标识符加方括号
    Private Function SqlName(ByVal name As String) As String
        ' Puts an identifier in brackets and doubles any closing bracket inside it, so a database
        ' name such as a]b becomes [a]]b] and cannot end the identifier early.
        Return "[" & Replace(name, "]", "]]") & "]"
    End Function

    'SQL 字符串中的单引号转义
    Private Function SqlText(ByVal value As String) As String
        ' Doubles single quotes so the value fits inside a quoted T-SQL literal, for example
        ' C:\it's\x.bak becomes C:\it''s\x.bak; the caller adds the surrounding quotes.
        Return Replace(value, "'", "''")
    End Function

    Function DataBaseBackup() As Boolean
        ' SoftVersion True runs a T-SQL BACKUP through SqlClient, and False copies the .accdb
        ' file. In both cases, cancelling the save dialog leaves without a backup. The suggested
        ' name is DatabaseName, then a yyyyMMddhhmmss timestamp, then SQL or ACCDB, which is the
        ' marker DataBaseRevert looks for.
        If SoftVersion = True Then
            Dim strCmd As String
            Dim blnRet As Boolean
            Dim MySaveName As String = ""
            SaveFileDialog1.InitialDirectory = strpath     '默认路径
            SaveFileDialog1.Filter = "bak files (*.bak)|*.bak"  '过滤器
            SaveFileDialog1.FilterIndex = 2                    '默认文件类型 
            SaveFileDialog1.FileName = "" & InStringFormat(DatabaseName) & "" & Format(Now(), "yyyyMMddhhmmss") & "SQL"       '初始文件名
            SaveFileDialog1.RestoreDirectory = True            '确定保存关闭文件夹     
            SaveFileDialog1.Title = "保存"

            '文件格式化查询
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                MySaveName = SaveFileDialog1.FileName
            Else
                Exit Function
            End If

            ' BACKUP TO DISK adds to an existing backup file rather than replacing it, so an old
            ' file at the chosen path is deleted first and the new file holds only this backup.
            If System.IO.File.Exists(MySaveName) Then
                System.IO.File.Delete(MySaveName)
            End If

            blnRet = False
            Dim computerName As String = SystemInformation.ComputerName
            strCmd = "USE MASTER;"
            ' The SQL Server service, not this program, opens the file named in TO DISK, so the
            ' path must be one that the service can reach and write to. SqlName and SqlText keep
            ' the database name and path from breaking the statement.
            strCmd = strCmd & "Backup DATABASE " & SqlName(InStringFormat(DatabaseName)) & " TO DISK='" & SqlText(MySaveName) & "';"
            Dim objSqlCmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand()
            Dim objConnect As New SqlClient.SqlConnection
            objConnect.ConnectionString = ConnectString
            objSqlCmd.CommandText = strCmd
            objSqlCmd.Connection = objConnect
            ' The waiting form is shown, and DoEvents lets it paint before ExecuteNonQuery blocks
            ' the UI thread for the length of the backup.
            Dim MyWaiting As New frmWaiting
            MyWaiting.Show()
            Application.DoEvents()
            Try
                objConnect.Open()
                objSqlCmd.ExecuteNonQuery()
                blnRet = True
            Catch ex As Exception
                ' The error is rethrown with its source and message after Finally has run, so the
                ' caller receives the exception instead of the failure message box below.
                Throw New Exception("Error In ExecuteTransaction!!!(DataBaseClose)" & vbNewLine & _
                                "Source:" & ex.Source.ToString & " " & _
                                "Message:" & ex.Message.ToString)
            Finally
                ' Runs whether the backup succeeds or fails, so the waiting form is always closed
                ' and the connection, command and form are released before any message appears.
                MyWaiting.Close()
                If MyWaiting IsNot Nothing Then
                    MyWaiting.Dispose()
                End If
                objConnect.Close()
                objConnect.Dispose()
                objSqlCmd.Dispose()
            End Try
            If blnRet = True Then
                MsgBox("备份成功！")
            Else
                MsgBox("备份失败！")
            End If
        Else
            Try
                '-----方法A----
                SaveFileDialog1.InitialDirectory = strpath     '默认路径
                SaveFileDialog1.Filter = "accdb files (*.accdb)|*.accdb|bak files (*.bak)|*.bak"    '过滤器
                ' Two filters are offered, and FilterIndex 2 preselects the .bak one, so the
                ' dialog appends .bak to the suggested name ending in ACCDB.
                SaveFileDialog1.FilterIndex = 2                    '默认文件类型 
                SaveFileDialog1.FileName = "" & InStringFormat(DatabaseName) & "" & Format(Now(), "yyyyMMddhhmmss") & "ACCDB"       '初始文件名
                SaveFileDialog1.RestoreDirectory = True            '确定保存关闭文件夹     
                SaveFileDialog1.Title = "保存"
                '文件格式化查询
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    ' DatabaseAddress and DatabaseName are joined with no separator, so
                    ' DatabaseAddress must already end with one. For example, C:\Data\ and Stock
                    ' give C:\Data\Stock.accdb.
                    Dim DatabaseNameAllAddress As String = InStringFormat(DatabaseAddress) & InStringFormat(DatabaseName) & ".accdb"
                    FileCopy(DatabaseNameAllAddress, SaveFileDialog1.FileName)
                    MsgBox("备份成功！")
                End If
            Catch ex As Exception
                MsgBox("备份失败！")
            End Try
        End If
    End Function

    '还原
    Function DataBaseRevert() As Boolean
        ' Restores from a backup the user picks, after asking to confirm that later changes will
        ' be lost. If the file name lacks the SQL or ACCDB marker that DataBaseBackup writes, a
        ' second warning follows. Both paths first save the current database in the program folder
        ' under a timestamped name and only then replace it. On success the form closes, which
        ' leads through MainManage_FormClosing and FormClosed to application exit, because the
        ' program has to be restarted.
        If SoftVersion = True Then
            '使用sql2000还原
            Dim bakFileSave As String = ""
            Dim strCmd As String
            '先备份现有数据库
            Dim blnRet As Boolean
            OpenFileDialog1.InitialDirectory = strpath     '默认路径
            OpenFileDialog1.Filter = "bak files (*.bak)|*.bak"   '过滤器
            OpenFileDialog1.FilterIndex = 2                    '默认文件类型 
            OpenFileDialog1.FileName = ""       '初始文件名
            OpenFileDialog1.RestoreDirectory = True            '确定保存关闭文件夹     
            If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                If MsgBox("该操作将丢失备份数据库以后的所有操作,确定继续操作吗?", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                    Exit Function
                End If
                ' InStr returns 0 when the marker is missing; a file named like the ones
                ' DataBaseBackup suggests passes with no second question.
                If InStr(OpenFileDialog1.FileName, "SQL") = 0 Then
                    If MsgBox("数据库备份名称没有包含 SQL 字符,可能不是合法的备份文件并会导致数据库错误(严重),确定继续操作吗?", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                        Exit Function
                    End If
                End If
                bakFileSave = OpenFileDialog1.FileName
            Else
                Exit Function
            End If
            blnRet = False

            strCmd = "USE MASTER;"
            Dim objSqlCmd As New System.Data.SqlClient.SqlCommand()
            Dim objConnect As New System.Data.SqlClient.SqlConnection
            objConnect.ConnectionString = ConnectString
            objSqlCmd.Connection = objConnect

            Dim MyWaiting As New frmWaiting
            MyWaiting.Show()
            Application.DoEvents()
            Try
                ' A safety backup of the live database is taken before anything is taken offline.
                ' It is named DatabaseName plus timestamp plus SQL.bak under the startup path, and
                ' if it fails the database has not been touched yet.
                strCmd = "USE MASTER Backup DATABASE " & SqlName(InStringFormat(DatabaseName)) & " TO DISK='" & SqlText(Trim(Application.StartupPath & "\" & InStringFormat(DatabaseName) & Format(Now(), "yyyyMMddhhmmss") & "SQL.bak")) & "';"
                objConnect.Open()
                objSqlCmd.CommandText = strCmd
                objSqlCmd.ExecuteNonQuery()
                ' WITH ROLLBACK IMMEDIATE rolls back open transactions and disconnects other
                ' sessions so the restore gets sole use of the database. This command's own
                ' session is in master, so it does not hold the database open.
                strCmd = " use master ALTER DATABASE " & SqlName(InStringFormat(DatabaseName)) & " SET OFFLINE WITH ROLLBACK IMMEDIATE"
                objSqlCmd.CommandText = strCmd
                objSqlCmd.ExecuteNonQuery()

                ' WITH REPLACE lets RESTORE overwrite the existing database even when the backup
                ' set came from a database of another name.
                strCmd = "restore DATABASE " & SqlName(InStringFormat(DatabaseName)) & " FROM DISK='" & SqlText(bakFileSave) & "' WITH REPLACE;"
                objSqlCmd.CommandText = strCmd
                objSqlCmd.ExecuteNonQuery()
                ' The database is brought back online here after a successful restore. If any
                ' earlier step throws, Catch tries to bring it back online before rethrowing.
                strCmd = "ALTER DATABASE " & SqlName(InStringFormat(DatabaseName)) & " SET ONLINE WITH ROLLBACK IMMEDIATE"
                objSqlCmd.CommandText = strCmd
                objSqlCmd.ExecuteNonQuery()
                blnRet = True
            Catch ex As Exception
                Try
                    ' The empty inner Catch swallows any failure of this online attempt, so the
                    ' exception thrown below carries the original error and not the online error.
                    objSqlCmd.CommandText = " use master ALTER DATABASE " & SqlName(InStringFormat(DatabaseName)) & " SET ONLINE"
                    objSqlCmd.ExecuteNonQuery()
                Catch
                End Try
                Throw New Exception("Error In ExecuteTransaction!!!(DataBaseClose)" & vbNewLine & _
                                "Source:" & ex.Source.ToString & " " & _
                                "Message:" & ex.Message.ToString)
            Finally
                MyWaiting.Close()
                If MyWaiting IsNot Nothing Then
                    MyWaiting.Dispose()
                End If
                objConnect.Close()
                objConnect.Dispose()
                objSqlCmd.Dispose()
            End Try

            If blnRet = True Then
                ' RefreshCommonConfig runs before closing. Me.Close then raises
                ' MainManage_FormClosing, which can still ask about a backup or cancel, and
                ' FormClosed ends the application.
                MsgBox("恢复完成，请重新启动程序！")
                RefreshCommonConfig()
                Me.Close()
            Else
                MsgBox("还原失败！")
            End If
        Else
            Try
                '-----方法A----
                '将数据库全部复制到程序目录下的还原数据目录下
                OpenFileDialog1.InitialDirectory = strpath     '默认路径
                OpenFileDialog1.Filter = "accdb files (*.accdb)|*.accdb|bak files (*.bak)|*.bak"     '过滤器
                OpenFileDialog1.FilterIndex = 2                    '默认文件类型 
                OpenFileDialog1.FileName = ""       '初始文件名
                OpenFileDialog1.RestoreDirectory = True            '确定保存关闭文件夹                
                If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                    If MsgBox("该操作将丢失备份数据库以后的所有操作,确定继续操作吗?", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                        Exit Function
                    End If
                    If InStr(OpenFileDialog1.FileName, "ACCDB") = 0 Then
                        If MsgBox("数据库备份名称没有包含 ACCDB 字符,可能不是合法的备份文件并会导致数据库错误(严重),确定继续操作吗?", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                            Exit Function
                        End If
                    End If
                    Dim DatabaseNameAllAddress As String = InStringFormat(DatabaseAddress) & InStringFormat(DatabaseName) & ".accdb"
                    ' The live file is copied out first, under DatabaseName plus timestamp plus
                    ' ACCDB.bak, and only then is the chosen file copied over it. If the first
                    ' copy throws, the live database is left as it was.
                    Dim FileNameAddress As String = Application.StartupPath & "\" & InStringFormat(DatabaseName) & Format(Now(), "yyyyMMddhhmmss") & "ACCDB.bak"
                    FileCopy(DatabaseNameAllAddress, FileNameAddress)
                    FileCopy(OpenFileDialog1.FileName, DatabaseNameAllAddress)
                    MsgBox("恢复完成，请重新启动程序！")
                    RefreshCommonConfig()
                    Me.Close()
                End If
            Catch ex As Exception
                MsgBox("还原失败！")
            End Try
        End If
    End Function

    Private Sub NormalTabPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NormalTabPage.Click

    End Sub

    Private Sub MainManage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing goes in stages. ProductIn is closed first, and ProductOut only if ProductIn is
        ' then gone from OpenForms, which finds forms by their Name. If either is still open, the
        ' main form stays open through e.Cancel. Only after both are closed does the user's role
        ' decide which prompt appears.
        ProductIn.Close()
        If My.Application.OpenForms("ProductIn") Is Nothing Then
            ProductOut.Close()
        End If
        If My.Application.OpenForms("ProductIn") Is Nothing And My.Application.OpenForms("ProductOut") Is Nothing Then
            If RoleCheck(UserLevel, "SystemManage") Then
                ' SystemManage users choose Yes to back up and then exit, No to exit directly, or
                ' Cancel to keep the form open. Other users get a plain OK/Cancel confirmation.
                Select Case MsgBox("退出前是否进行数据库备份？点击 否(N) 可直接退出。", MsgBoxStyle.YesNoCancel, "注意！")
                    Case MsgBoxResult.Yes
                        ' Exit goes ahead once DataBaseBackup returns, including when the user
                        ' cancelled its save dialog.
                        DataBaseBackup()
                        ProductManage.Close()
                        ProductInManage.Close()
                        ProductOutManage.Close()
                        ' Login is closed and disposed last, because FormClosed calls
                        ' Application.Exit right after this handler.
                        Login.Close()
                        Login.Dispose()
                    Case MsgBoxResult.No
                        ProductManage.Close()
                        ProductInManage.Close()
                        ProductOutManage.Close()
                        Login.Close()
                        Login.Dispose()
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                End Select
            Else
                If MessageBox.Show("确定退出？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
                    e.Cancel = True
                Else
                    ProductManage.Close()
                    ProductInManage.Close()
                    ProductOutManage.Close()
                    Login.Close()
                    Login.Dispose()
                End If
            End If
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' CancelAsync only sets CancellationPending on the worker; the browsers are set here
        ' because this event runs on the context that started the worker.
        SetWebBrowser_BackgroundWorker()
        BackgroundWorker1.CancelAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Runs setADMain on a thread-pool thread, keeping its download and browser launch off the
        ' UI thread. It writes only the NetConnectMain flag and touches no control.
        setADMain()
        BackgroundWorker1.CancelAsync()
    End Sub

    Private Sub MainManage_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Application.Exit closes every remaining open form and stops the message loop, so a
        ' hidden form such as Login cannot keep the process running.
        Application.Exit()
    End Sub

    Private Sub MainManage_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout

    End Sub

    Private Sub ProductInfoLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductInfoLabel.Click
        ' The stock warning label also works as a shortcut to product management.
        ProductManage.Show()
    End Sub

    Private Sub LockScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LockScreenToolStripMenuItem.Click
        ' The lock screen can be opened from this menu item, from Button1 and with Alt+L.
        LockScreen.ShowDialog()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        LockScreen.ShowDialog()
    End Sub
End Class
