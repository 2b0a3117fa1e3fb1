' Runs the login window: on load it reads or creates the XML settings file, derives a machine code
' from a disk signature to decide whether the stored registration code is valid, builds a
' connection string for either SQL Server or a local Access file, and tests that connection before
' enabling login. Logging in looks up the user name and password in a table chosen by the selected
' radio button, copies the matched row into shared module variables, records the login count, time
' and address, and hands over to the main form. Much of the state lives in module variables such
' as SoftVersion, IsRegister and DatabaseConnect, so ReadConfig must run before anything that
' reads them.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Data.OleDb


Public Class Login
    ''' <summary>
    ''' Set to 1 by LoginCheck when a row matches and to 0 when none does; LoginSystem opens the
    ''' main form only when it is 1.
    ''' </summary>
    Dim LoginCheckStr As Integer
    Dim MyDiskID2 As String = ""
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf '窗体载入时默认启用半角输入
        Me.Icon = New Icon(Application.StartupPath & "\ZalmeLia.ico")
        DatabaseConfigButton.Visible = False
        ' Must run before the steps below, because SoftVersion, the database settings and
        ' RegisterCode it loads drive every one of them.
        ReadConfig() '读取配置文件
        Dim wmi As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive") '定义并创建一个ManagementObjectSearcher查询
        Dim a As UInteger
        Dim MyDiskID As String
        Dim mo As System.Management.ManagementObject
        ' Each disk overwrites a, so only the last disk listed supplies the signature; with no
        ' disks a stays 0.
        For Each mo In wmi.Get() '遍历查询集
            a = CUInt(mo("signature")) '将获取的内容取整数
        Next
        ' Hex converts the decimal text back to a number, so a signature of 305419896 becomes
        ' "12345678".
        MyDiskID = Hex(a.ToString()) '转化为字符串显示
        MachineCode = FormatRegisterCode(BuildMachineCode(MyDiskID))
        Dim RegisterCode_2 As String = RegisterCode & "ZS8"
        ' The stored code is accepted only if it equals the code rebuilt from this machine's code;
        ' the same suffix is added to both sides before they are compared.
        Dim CheckNum2 As String = FormatRegisterCode(BuildRegisterCode(NoFormatRegisterCode(MachineCode))) & "ZS8"
        RegisterLabel.Visible = 0
        If RegisterCode_2 = CheckNum2 Then
            IsRegister = 1
        Else
            ' Unregistered SQL Server builds show the link to the registration dialog;
            ' unregistered file builds do not.
            If SoftVersion Then
                RegisterLabel.Visible = 1
            End If
        End If
        If IsConfig Then '如果已配置数据库，就隐藏关于用户第一次初始化登录，点击配置数据库更新数据的的文字提示
            InfoLabel.Visible = 0
        End If
        ConfigDatabaseLabel.Visible = 1
        If SoftVersion Then
            ConnectString = "Data Source=" & InStringFormat(DatabaseAddress) & ";Initial Catalog=" & InStringFormat(DatabaseName) & ";Persist Security Info=True;User ID=" & InStringFormat(DatabaseUser) & ";Password=" & InStringFormat(DatabasePassword) & ""
        Else
            Dim FilePath As String
            ' For the file database, DatabaseAddress is a folder path ending in a backslash (see
            ' ReadConfig), so address plus name plus .accdb gives the full file path.
            FilePath = InStringFormat(DatabaseAddress) & InStringFormat(DatabaseName) & ".accdb"
            ' A missing database file is created by copying the blank template kept next to the
            ' program; if the copy fails, the message is shown and the connection test below then
            ' fails.
            If File.Exists(FilePath) = 0 Then
                Try
                    Dim OriginCheckValue As String
                    OriginCheckValue = Application.StartupPath & "\" & "ZalmeLiaBasic.accdb"
                    FileCopy(OriginCheckValue, FilePath)
                Catch ex As Exception
                    MsgBox(ex.Message.ToString)
                End Try
            End If
            ConnectString = "Provider=Microsoft.ACE.OLEDB.12.0; User ID=Admin ;Persist Security Info=False;Jet OLEDB:Database Password=" & InStringFormat(DatabasePassword) & ";data source=" & InStringFormat(DatabaseAddress) & InStringFormat(DatabaseName) & ".accdb "
        End If
        If SoftVersion Then
            Dim conn As SqlConnection = Nothing
            conn = New SqlConnection(ConnectString)
            ' DatabaseConnect is only ever set to 1 in this method; a failed open shows the
            ' configuration dialog modally, and the connection is not tested again after that
            ' dialog closes.
            If conn.State <> ConnectionState.Open Then
                Try
                    conn.Open()
                    DatabaseConnect = 1
                    conn.Close()
                Catch exV2 As Exception
                    DatabaseConfig.ShowDialog()
                End Try
            End If
        Else
            Dim conn As OleDbConnection = Nothing
            conn = New OleDbConnection(ConnectString)
            If conn.State <> ConnectionState.Open Then
                Try
                    conn.Open()
                    DatabaseConnect = 1
                    conn.Close()
                Catch exV As Exception
                    DatabaseConfig.ShowDialog()
                End Try
            End If
        End If
        If DatabaseConnect Then
            LoginButton.Enabled = 1
        Else
            MsgBox("数据库连接失败！")
            LoginButton.Enabled = 0
        End If

        UserRadioButton.Select()
        If SoftVersion Then
            If IsRegister Then
                Modcon.SoftInfo = "ZS8进销存管理系统7.7(MSSQL版)"
                SoftInfoVersion = "7.7(MSSQL版)"
            Else
                Modcon.SoftInfo = "ZS8进销存管理系统7.7(MSSQL试用版)"
                SoftInfoVersion = "7.7(MSSQL试用版)"
            End If
        Else
            If IsRegister Then
                Modcon.SoftInfo = "ZS8进销存管理系统7.7(ACCESS版)"
                SoftInfoVersion = "7.7(ACCESS版)"
            Else
                Modcon.SoftInfo = "ZS8进销存管理系统7.7(ACCESS免费版)"
                SoftInfoVersion = "7.7(ACCESS免费版)"
            End If
        End If
        Me.Text = "登录框" + "-" + Modcon.SoftInfo

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoginButton.Click
        LoginSystem()
    End Sub
    Sub LoginSystem()
        ' Input containing an apostrophe is refused outright; an empty password is allowed, and
        ' only the user name must be filled in.
        If InStr(TextBox1.Text.Trim, "'") >= 1 Or InStr(TextBox2.Text.Trim, "'") >= 1 Then
            MsgBox("登录错误", MsgBoxStyle.Information, "警告")
        ElseIf TextBox1.Text.Trim = "" Then
            MsgBox("用户名不能为空", MsgBoxStyle.Information, "提示")
        Else
            LoginCheck(TextBox1.Text.Trim, TextBox2.Text.Trim)
            If LoginCheckStr = 1 Then
                MsgBox("欢迎进入系统!", MsgBoxStyle.Information, "提示")
                Me.Hide()
                MainManage.Show()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Chooses the account table from the selected radio button, queries for a matching user name
    ''' and password, and on a match copies the row's fields into module variables and updates the
    ''' login counter, time and address.
    ''' </summary>
    Sub LoginCheck(ByVal UserName, ByVal UserPassWord)
        Dim SqlQuery As String
        Dim SqlList As OleDbDataReader
        Dim o As Integer
        Dim LoginUsers As String = ""
        UserName = InStringFormat(UserName)
        UserPassWord = InStringFormat(UserPassWord)
        If UserRadioButton.Checked Then
            LoginUsers = "UserMain" '用户
        ElseIf SellerRadioButton.Checked Then
            LoginUsers = "SellerMain"
            ' Seller and supplier logins stop here without querying, so LoginCheckStr keeps
            ' whatever value it already had.
            MsgBox("暂未开放！")
            Return
        ElseIf SupplierRadioButton.Checked Then
            LoginUsers = "SupplierMain"
            MsgBox("暂未开放！")
            Return
        ElseIf ManageRadioButton.Checked Then
            LoginUsers = "Manager"
            ' The typed manager password is hashed with MD5 in its 16-character form before the
            ' query, so both the lookup and the update below compare against the hash.
            UserPassWord = MD5(Trim(UserPassWord), 16) '是管理员则加密登录
        End If

        ' Single quotes in both values are doubled so they stay inside the SQL string literals.
        SqlQuery = "select * From " & LoginUsers & " where UserName='" & Replace(UserName, "'", "''") & "' and UserPassWord='" & Replace(UserPassWord, "'", "''") & "'"

        Dim ttData As New ClassData
        ' If the database cannot be opened, no message is shown and LoginCheckStr is left
        ' unchanged.
        If ttData.OpenDB Then
            SqlList = ttData.GetDataReader(SqlQuery)
            If SqlList.Read = True Then
                LoginCheckStr = 1

                UserID = InNumFormat(SqlList("ID"))
                Modcon.UserName = InStringFormat(SqlList("UserName"))
                UserRealName = InStringFormat(SqlList("ContactName"))
                UserLevel = InNumFormat(SqlList("UserLevel"))
                LastLoginTime = InStringFormat(SqlList("LastLoginTime"))
                LastLoginIP = InStringFormat(SqlList("LastLoginIP"))
                MyCount = InNumFormat(SqlList("MyCount"))

                If SoftVersion Then
                    ' The SQL Server form stores the time as text in style 120 (yyyy-mm-dd
                    ' hh:mi:ss) and the Access form uses Now(); the address recorded is the first
                    ' one the DNS lookup of this host returns; MyCount is the value read above
                    ' plus one, so 4 becomes 5.
                    SqlQuery = "Update " & LoginUsers & "  set MyCount=" & (MyCount + 1) & "," & "LastLoginTime=convert(varchar(100),getdate(),120),LastLoginIp='" & System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(0).ToString & "' where UserName='" & Replace(UserName, "'", "''") & "' and UserPassWord='" & Replace(UserPassWord, "'", "''") & "'"
                Else
                    SqlQuery = "Update " & LoginUsers & "  set MyCount=" & (MyCount + 1) & "," & "LastLoginTime=Now(),LastLoginIp='" & System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(0).ToString & "' where UserName='" & Replace(UserName, "'", "''") & "' and UserPassWord='" & Replace(UserPassWord, "'", "''") & "'"
                End If
                ' All fields have already been copied out above, so the reader is closed before
                ' the update runs.
                SqlList.Close()
                Try
                    ttData.ExecuteCommand(SqlQuery)

                Catch ex As Exception
                    ' A failed update only shows a message; the login still counts as successful.
                    MsgBox("数据操作失败！", MsgBoxStyle.Information, "系统消息")

                End Try
                o = MsgBox("恭喜你已成功登录", MsgBoxStyle.Information, "系统消息")

            Else
                LoginCheckStr = 0
                ' Each failure spends one attempt; with 1 left, the count drops to 0 and the form
                ' closes.
                TryLoginNum = TryLoginNum - 1
                o = MsgBox("密码和账号不符，请重试，并检查该账号是否存在。" & vbLf & "你当前还有" & TryLoginNum & "次尝试登录机会！", MsgBoxStyle.Information, "系统登录失败")
                If TryLoginNum <= 0 Then
                    Me.Close()
                End If

            End If
            ttData.CloseDB()      '操作完后关闭数据库
        End If
    End Sub
    ''' <summary>
    ''' Creates config.xml beside the program from the current module values if it is absent, then
    ''' loads it and assigns each known child element of Config to its module variable; elements
    ''' with other names are ignored.
    ''' </summary>
    Sub ReadConfig()
        Dim ConfigPath = Application.StartupPath & "\" & "config" & ".xml"
        Dim xmlDoc = New XmlDocument
        Try
            If File.Exists(ConfigPath) = 0 Then
                Dim rootContent As String = ""
                rootContent &= "<?xml version=""1.0""?>"
                rootContent &= Environment.NewLine & "<Config>"
                ' Reading treats only the exact text MSSQL as SQL Server, so any other text
                ' written here selects the file database on load.
                rootContent &= Environment.NewLine & "<SoftVersion>" & SoftVersion & "</SoftVersion>"
                rootContent &= Environment.NewLine & "<DatabaseAddress>" & DatabaseAddress & "</DatabaseAddress>"
                rootContent &= Environment.NewLine & "<DatabaseName>" & DatabaseName & "</DatabaseName>"
                rootContent &= Environment.NewLine & "<DatabaseUser>" & DatabaseUser & "</DatabaseUser>"
                rootContent &= Environment.NewLine & "<DatabasePassword>" & Trim(DatabasePassword) & "</DatabasePassword>"
                rootContent &= Environment.NewLine & "<RegisterCode>" & RegisterCode & "</RegisterCode>"
                ' A new file is marked as not configured, which keeps the first-run hint label
                ' visible on load.
                rootContent &= Environment.NewLine & "<IsConfig>No</IsConfig>"
                rootContent &= "</Config>"
                File.WriteAllText(ConfigPath, rootContent) '写入文件
            End If
        Catch ExV As Exception
            MsgBox("读取配置文件错误")
        End Try

        If File.Exists(ConfigPath) Then
            xmlDoc.Load(ConfigPath)
            ' Elements are handled in file order, so SoftVersion must come before DatabaseAddress
            ' for the local-address rule below to see the right database type; the generated file
            ' writes it first.
            Dim nodeList As XmlNodeList = xmlDoc.SelectSingleNode("Config").ChildNodes '打开xml文件函数
            For Each xn As XmlNode In nodeList
                If xn.Name = "SoftVersion" Then
                    If xn.InnerText = "MSSQL" Then
                        SoftVersion = 1
                    Else
                        SoftVersion = 0
                    End If
                End If
                If xn.Name = "DatabaseAddress" Then
                    DatabaseAddress = InStringFormat(xn.InnerText)
                    If SoftVersion = 0 Then
                        ' For the file database, a blank address or any local-host style address
                        ' becomes the program folder with a trailing backslash, which Form1_Load
                        ' joins directly with the database name.
                        If DatabaseAddress = "." Or DatabaseAddress = "(.)" Or DatabaseAddress = "127.0.0.1" Or DatabaseAddress = "localhost" Or Trim(DatabaseAddress) = "" Then
                            DatabaseAddress = InStringFormat(Application.StartupPath & "\")
                        End If
                    End If
                End If

                If xn.Name = "DatabaseName" Then DatabaseName = InStringFormat(xn.InnerText)
                If xn.Name = "DatabaseUser" Then DatabaseUser = InStringFormat(xn.InnerText)
                If xn.Name = "DatabasePassword" Then DatabasePassword = Trim(InStringFormat(xn.InnerText))
                If xn.Name = "RegisterCode" Then RegisterCode = InStringFormat(xn.InnerText)
                If xn.Name = "IsConfig" Then
                    If xn.InnerText = "Yes" Then
                        IsConfig = 1
                    Else
                        IsConfig = 0
                    End If
                End If
            Next
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatabaseRevertButton.Click
        MainManage.DataBaseRevert()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateTableButton.Click
        TestTable.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatabaseConfigButton.Click
        DatabaseConfig.ShowDialog()
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        XMLTest.Show()
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        My.Forms.SoftInfo.ShowDialog()
    End Sub

    Private Sub ManageRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManageRadioButton.CheckedChanged
        ' CheckedChanged also fires when a button is unchecked, so this handler and the clearing
        ' handlers below run both on leaving an option and on entering it.
        TextBox1.Text = "admin"
        TextBox2.Text = ""
    End Sub

    Private Sub UserRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserRadioButton.CheckedChanged
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub ConfigDatabaseLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigDatabaseLabel.Click
        DatabaseConfig.ShowDialog()
    End Sub

    Private Sub RegisterLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterLabel.Click
        RegisterInfo.ShowDialog()

    End Sub

    Private Sub SellerRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SellerRadioButton.CheckedChanged
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub SupplierRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupplierRadioButton.CheckedChanged
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Handled is set before the check so that Enter is swallowed with no beep or inserted
        ' character; any other key is passed on by resetting Handled to False.
        e.Handled = True
        If e.KeyChar = Chr(Keys.Return) Then    '如按下的是回车键，等效于单击“登录”按钮
            e.Handled = True

            ' Enter logs in only when the connection test at load succeeded, matching the state of
            ' the login button.
            If DatabaseConnect Then
                LoginSystem()
            End If
        Else
            e.Handled = False
        End If
    End Sub
End Class
