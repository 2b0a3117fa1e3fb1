' Lets the user enter, test and save the application's database connection in one of two modes
' chosen by Modcon.SoftVersion: SQL Server when it is True, an Access .accdb file when it is
' False. Load copies the current settings from Modcon into the text boxes and hides or locks
' fields by mode and by Modcon.IsRegister. Test and Save build the same connection string from the
' boxes. Save writes config.xml through SaveToXml and updates the shared Modcon fields only after
' a connection has opened. Creating a database makes a data folder beside the executable, issues
' CREATE DATABASE, sets Modcon.ConnectString and then calls CreateTable, which runs table and seed
' statements through ClassData in a fixed order.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Management
Imports System.Xml
Imports System.Data.OleDb
''' <summary>
''' Form that edits the connection settings; its only state is the text in its controls and the
''' values it reads from and writes back to Modcon.
''' </summary>
Public Class DatabaseConfig
    Private Sub DatabaseConfig_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Here sender is the form itself, typed as Object, so ImeMode is set through late binding,
        ' which only compiles with Option Strict Off.
        sender.ImeMode = System.Windows.Forms.ImeMode.OnHalf
        ' The icon is loaded from a file in the startup folder; if that file is missing, the Icon
        ' constructor throws and Load stops at this point.
        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\ZalmeLia.ico")

        ' The boxes start from the values already held in Modcon, so opening the form and saving
        ' without edits reconnects with the same settings.
        DatabaseAddressTextBox.Text = Modcon.DatabaseAddress
        DatabaseNameTextBox.Text = Modcon.DatabaseName
        DatabaseUserTextBox.Text = Modcon.DatabaseUser
        DatabasePasswordTextBox.Text = Modcon.DatabasePassword


        ' In SQL Server mode the info labels are hidden and, when unregistered, only the name is
        ' locked. In Access mode the user box is hidden because the Access string always uses User
        ' ID=Admin, and when unregistered both address and name are locked.
        If Modcon.SoftVersion = True Then
            DataBaseAddressInfoLabel.Visible = False
            DataBaseNameInfoLabel.Visible = False
            If Modcon.IsRegister = True Then

            Else
                DatabaseNameTextBox.Enabled = False
            End If
        Else
            DatabaseUserTextBox.Visible = False
            DatabaseUserLabel.Visible = False
            If Modcon.IsRegister = True Then

            Else
                DatabaseAddressTextBox.Enabled = False
                DatabaseNameTextBox.Enabled = False
            End If
        End If
        ' Both creation buttons are hidden on every load, and nothing in this class makes them
        ' visible again.
        CreateDatabaseButton.Visible = False
        CreateTableButton.Visible = False
        Me.Text = "数据库配置-" & Modcon.CompanyName & "-" & Modcon.SoftInfo

    End Sub

    ''' <summary>
    ''' Opens and immediately closes a connection built from the boxes, only to report the result;
    ''' no Modcon value and no file is changed.
    ''' </summary>
    Private Sub TestConnectButton_Click(sender As System.Object, e As System.EventArgs) Handles TestConnectButton.Click

        Dim sqlconnection As SqlConnection = Nothing
        Dim acceeConnection As OleDbConnection = Nothing
        Dim ConnectionString As String = ""

        If Modcon.SoftVersion = True Then
            ' Each box goes through ModFunction.InStringFormat and then Trim. With address ".",
            ' name "Shop", user "sa" and password "pw" the result is Data Source=.;Initial
            ' Catalog=Shop;Persist Security Info=True;User ID=sa;Password=pw.
            ConnectionString = "Data Source=" & Trim(ModFunction.InStringFormat(DatabaseAddressTextBox.Text)) & ";Initial Catalog=" & Trim(ModFunction.InStringFormat(DatabaseNameTextBox.Text)) & ";Persist Security Info=True;User ID=" & Trim(ModFunction.InStringFormat(DatabaseUserTextBox.Text)) & ";Password=" & Trim(ModFunction.InStringFormat(DatabasePasswordTextBox.Text)) & ""
        Else

            ' The file path is the address and the name joined with nothing between them plus
            ' ".accdb", so the address must end with a backslash: address "C:\Data\" and name
            ' "Shop" give C:\Data\Shop.accdb.
            ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0; User ID=Admin ;Persist Security Info=False;Jet OLEDB:Database Password=" & Trim(ModFunction.InStringFormat(DatabasePasswordTextBox.Text)) _
                     & ";data source=" & Trim(ModFunction.InStringFormat(DatabaseAddressTextBox.Text)) & Trim(ModFunction.InStringFormat(DatabaseNameTextBox.Text)) & ".accdb "
        End If
        ' The SQL Server branch ends with Exit Sub, so everything after this block runs only in
        ' Access mode.
        If Modcon.SoftVersion = True Then
            sqlconnection = New SqlConnection(ConnectionString)
            Try
                sqlconnection.Open()
                sqlconnection.Close()
                MsgBox("连接成功！")
            Catch ex As Exception
                MsgBox("连接失败！" & vbLf & ex.Message.ToString)
            End Try
            Exit Sub
        End If
        ' A newly constructed connection is closed, so the State check below always passes and
        ' Open is always tried.
        acceeConnection = New OleDbConnection(ConnectionString)
        If acceeConnection.State <> ConnectionState.Open Then
            Try
                acceeConnection.Open()
                acceeConnection.Close()
                MsgBox("连接成功！")
            Catch ex As Exception
                MsgBox("连接失败！")
                ' A message that names the ACE provider is taken to mean the Access engine is
                ' missing or broken, so the user is offered its installer; the 64-bit file is
                ' picked when the operating system is 64-bit.
                If InStr(1, ex.Message.ToString, "Microsoft.ACE.OLEDB.12.0", CompareMethod.Text) <> 0 Then
                    If (MessageBox.Show(ex.Message.ToString & vbLf & "请修复或重新安装AccessDatabaseEngine！" & vbLf & "是否现在就下载 AccessDatabaseEngine 驱动安装文件?", "注意", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)) = DialogResult.Yes Then
                        ' A failure to start the browser is swallowed, because the user has
                        ' already been told the connection failed.
                        Try
                            If System.Environment.Is64BitOperatingSystem = True Then
                                Call System.Diagnostics.Process.Start("iexplore.exe", "http://download.microsoft.com/download/E/4/2/E4220252-5FAE-4F0A-B1B9-0B48B5FBCCF9/AccessDatabaseEngine_X64.exe")
                            Else
                                Call System.Diagnostics.Process.Start("iexplore.exe", "http://download.microsoft.com/download/E/4/2/E4220252-5FAE-4F0A-B1B9-0B48B5FBCCF9/AccessDatabaseEngine.exe")
                            End If
                        Catch ex2 As Exception

                        End Try
                    End If
                Else
                    ' Any other error shows its raw message after the generic failure box.
                    MsgBox(ex.Message.ToString)
                End If

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Does work only in SQL Server mode and always targets the local server "." whatever the
    ''' address box holds. It checks the login, refuses a name that already opens, refuses an
    ''' existing data folder, creates the database, points Modcon.ConnectString at it and builds the
    ''' tables.
    ''' </summary>
    Private Sub CreateDatabaseButton_Click(sender As System.Object, e As System.EventArgs) Handles CreateDatabaseButton.Click

        If Modcon.SoftVersion = True Then
            Dim sqlconnection As SqlConnection = Nothing
            ' An empty Initial Catalog lets the login connect to its default database, so this
            ' step checks only the user name and password.
            Dim ConnectionString As String = "Data Source=.;Initial Catalog=;User Id=" & Trim(DatabaseUserTextBox.Text) & ";Password=" & Trim(DatabasePasswordTextBox.Text) & ";"
            sqlconnection = New SqlClient.SqlConnection(ConnectionString)
            If sqlconnection.State <> ConnectionState.Open Then
                Try
                    sqlconnection.Open()
                    sqlconnection.Close()
                Catch ex As Exception
                    MsgBox("操作失败！" & vbLf & "请确保数据库登录名及密码正确，并确保已安装数据库软件和数据库服务已启动！")
                    Exit Sub
                End Try
            End If
            ' Here success is the bad case: if a connection to the new name opens, the database
            ' already exists and creation stops. Any failure to open is swallowed and creation
            ' goes on.
            ConnectionString = "Data Source=.;Initial Catalog=" & Trim(DatabaseNameTextBox.Text) & ";Persist Security Info=True;User ID=" & Trim(DatabaseUserTextBox.Text) & ";Password=" & Trim(DatabasePasswordTextBox.Text) & ""
            sqlconnection = New SqlClient.SqlConnection(ConnectionString)
            If sqlconnection.State <> ConnectionState.Open Then
                Try
                    sqlconnection.Open()
                    sqlconnection.Close()
                    MsgBox("操作失败！该数据库名称已经存在！")
                    Exit Sub
                Catch ex As Exception
                End Try
            End If

            Dim DataBasePath As String
            Dim sqlcommand As SqlClient.SqlCommand
            ' The .mdf and .ldf files are placed in this folder, which sits beside the executable.
            DataBasePath = Application.StartupPath & "\" & "ZalmeLiaData"
            ' An existing folder aborts creation so that database files already in it are never
            ' overwritten; the message tells the user to attach them or delete the folder.
            If Not System.IO.Directory.Exists(DataBasePath) Then
                System.IO.Directory.CreateDirectory(DataBasePath)
            Else
                MsgBox("检测到目录(" & DataBasePath & ") 存在！如目录下有数据库文件请直接附加！" & vbLf & "若无数据库文件请先删除目录(注意：删除数据库文件时请谨慎，否则后果自负！！！)。")
                Exit Sub
            End If
            ConnectionString = "Data Source=.;Initial Catalog=;User Id=" & Trim(DatabaseUserTextBox.Text) & ";Password=" & Trim(DatabasePasswordTextBox.Text) & ";"
            sqlconnection = New SqlClient.SqlConnection(ConnectionString)
            If sqlconnection.State <> ConnectionState.Open Then
                ' The same login opened in the first step, so this Open is outside a Try.
                sqlconnection.Open()
            End If
            Dim strsql As String
            sqlcommand = Nothing
            ' The name goes inside [ ] identifiers, so "]" is doubled, and the path goes inside a
            ' '...' literal, so "'" is doubled; name "A]b" becomes [A]]b] and folder "C:\O'Neil"
            ' becomes C:\O''Neil.
            Dim DbName As String = Trim(DatabaseNameTextBox.Text).Replace("]", "]]")
            Dim DbFile As String = (DataBasePath & "\" & Trim(DatabaseNameTextBox.Text)).Replace("'", "''")
            ' Sizes are in MB. The data file starts at 3, has no cap and grows by 10%. The log
            ' starts at 3, is capped at 20 and grows by 1. The logical file names are the database
            ' name plus "_data" and "_log".
            strsql = "CREATE DATABASE [" & DbName & "] ON PRIMARY (Name=[" & DbName & "_data], filename = '" & DbFile & ".mdf', size=3,maxsize=unlimited, filegrowth=10%) log on(name=[" & DbName & "_log], filename='" & DbFile & ".ldf',size=3,maxsize=20,filegrowth=1)"
            ' The command runs on the connection that has no catalog, because the target database
            ' does not exist yet.
            sqlcommand = New SqlClient.SqlCommand(strsql, sqlconnection)
            Try
                sqlcommand.ExecuteNonQuery()
                MsgBox("数据库创建成功！")
            Catch ex As SqlClient.SqlException
                MessageBox.Show(ex.Message.ToString)
                MsgBox("数据库创建失败！" & vbLf & "如有其它问题，请联系技术人员(www.sample-soft.example)！")
                sqlcommand.Dispose()
                sqlconnection.Close()
                Exit Sub
            End Try
            sqlcommand.Dispose()
            sqlconnection.Close()

            ' Modcon.ConnectString is switched to the new catalog on the local server before
            ' CreateTable runs, built from the trimmed boxes.
            Modcon.ConnectString = "Data Source=.;Initial Catalog=" & Trim(DatabaseNameTextBox.Text) & ";Persist Security Info=True;User ID=" & Trim(DatabaseUserTextBox.Text) & ";Password=" & Trim(DatabasePasswordTextBox.Text) & ""
            CreateTable()
            ' The button is hidden after CreateTable whether it returned True or False.
            CreateDatabaseButton.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Saves only when a connection built from the boxes actually opens. SaveToXml runs first, so
    ''' if writing the file throws, the Catch is reached with Modcon still unchanged. After that the
    ''' Modcon fields are set, RefreshCommonConfig runs and the form closes.
    ''' </summary>
    Private Sub SaveButton_Click(sender As System.Object, e As System.EventArgs) Handles SaveButton.Click
        If Modcon.SoftVersion = True Then
            Dim sqlconnection As SqlConnection = Nothing
            Dim ConnectionString As String = ""
            ConnectionString = "Data Source=" & Trim(ModFunction.InStringFormat(DatabaseAddressTextBox.Text)) & ";Initial Catalog=" & Trim(ModFunction.InStringFormat(DatabaseNameTextBox.Text)) & ";Persist Security Info=True;User ID=" & Trim(ModFunction.InStringFormat(DatabaseUserTextBox.Text)) & ";Password=" & Trim(ModFunction.InStringFormat(DatabasePasswordTextBox.Text)) & ""
            sqlconnection = New SqlClient.SqlConnection(ConnectionString)
            If sqlconnection.State <> ConnectionState.Open Then
                Try
                    sqlconnection.Open()
                    SaveToXml()
                    Modcon.ConnectString = ConnectionString
                    ' The address is read from the box after SaveToXml has run; the SQL Server
                    ' branch of SaveToXml never rewrites it, so this matches the string that was
                    ' tested.
                    Modcon.DatabaseAddress = ModFunction.InStringFormat(DatabaseAddressTextBox.Text)
                    Modcon.DatabaseName = ModFunction.InStringFormat(DatabaseNameTextBox.Text)
                    Modcon.DatabaseUser = ModFunction.InStringFormat(DatabaseUserTextBox.Text)
                    Modcon.DatabasePassword = Trim(ModFunction.InStringFormat(DatabasePasswordTextBox.Text))
                    ' IsConfig and DatabaseConnect are set only after the open succeeded and the
                    ' file was written.
                    Modcon.IsConfig = True
                    Modcon.DatabaseConnect = True
                    MsgBox("保存成功！")

                    sqlconnection.Close()
                    RefreshCommonConfig()
                    Me.Close()
                Catch ex As Exception
                    MsgBox(ex.Message.ToString)
                    MsgBox("数据库连接失败！")
                End Try

            End If
        Else
            ' Access mode follows the same order as the SQL Server branch, but the string uses
            ' User ID=Admin and the path is built from address plus name.
            Dim AcceeConnection As OleDbConnection = Nothing
            Dim ConnectionString As String = ""
            ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0; User ID=Admin ;Persist Security Info=False;Jet OLEDB:Database Password=" & Trim(ModFunction.InStringFormat(DatabasePasswordTextBox.Text)) _
                               & ";data source=" & Trim(ModFunction.InStringFormat(DatabaseAddressTextBox.Text)) & Trim(ModFunction.InStringFormat(DatabaseNameTextBox.Text)) & ".accdb "
            AcceeConnection = New OleDbConnection(ConnectionString)
            If AcceeConnection.State <> ConnectionState.Open Then
                Try
                    AcceeConnection.Open()
                    SaveToXml()
                    Modcon.ConnectString = ConnectionString
                    ' SaveToXml may already have replaced a local alias in the address box with
                    ' the startup folder path, so Modcon.DatabaseAddress gets that path while
                    ' ConnectionString keeps the address that was tested.
                    Modcon.DatabaseAddress = ModFunction.InStringFormat(DatabaseAddressTextBox.Text)
                    Modcon.DatabaseName = ModFunction.InStringFormat(DatabaseNameTextBox.Text)
                    Modcon.DatabaseUser = ModFunction.InStringFormat(DatabaseUserTextBox.Text)
                    Modcon.DatabasePassword = Trim(ModFunction.InStringFormat(DatabasePasswordTextBox.Text))
                    Modcon.IsConfig = True
                    Modcon.DatabaseConnect = True
                    MsgBox("保存成功！")

                    AcceeConnection.Close()

                    RefreshCommonConfig()
                    Me.Close()
                Catch ex As Exception
                    MsgBox("数据库连接失败！")
                    ' Provider errors get the same download offer as in the test button; other
                    ' errors show their raw message.
                    If InStr(1, ex.Message.ToString, "Microsoft.ACE.OLEDB.12.0", CompareMethod.Text) <> 0 Then
                        If (MessageBox.Show(ex.Message.ToString & vbLf & "请修复或重新安装AccessDatabaseEngine！" & vbLf & "是否现在就下载 AccessDatabaseEngine 驱动安装文件?", "注意", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)) = DialogResult.Yes Then
                            Try
                                If System.Environment.Is64BitOperatingSystem = True Then
                                    Call System.Diagnostics.Process.Start("iexplore.exe", "http://download.microsoft.com/download/E/4/2/E4220252-5FAE-4F0A-B1B9-0B48B5FBCCF9/AccessDatabaseEngine_X64.exe")
                                Else
                                    Call System.Diagnostics.Process.Start("iexplore.exe", "http://download.microsoft.com/download/E/4/2/E4220252-5FAE-4F0A-B1B9-0B48B5FBCCF9/AccessDatabaseEngine.exe")
                                End If
                            Catch ex2 As Exception

                            End Try
                        End If
                    Else
                        MsgBox(ex.Message.ToString)
                    End If
                End Try

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rewrites config.xml in the startup folder with the values in the boxes. XmlResolver is set
    ''' to Nothing so that loading does not resolve external resources. If the file does not exist,
    ''' Load throws before the Exists check is reached, and the error goes to the caller's Catch.
    ''' </summary>
    Private Sub SaveToXml()
        Dim Path As String = Application.StartupPath & "\config.xml"
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(Path)
        If System.IO.File.Exists(Path) Then
            Dim Nodes As XmlNodeList
            Dim Node1 As XmlNode
            ' Only the direct children of the root element Config are visited, and an element is
            ' updated only when it already exists; none are added. If the root is not named
            ' Config, SelectSingleNode returns Nothing and this line throws.
            Nodes = doc.SelectSingleNode("Config").ChildNodes
            For Each Node1 In Nodes
                If Node1.Name = "DatabaseAddress" Then
                    If Modcon.SoftVersion = False Then
                        If Trim(DatabaseAddressTextBox.Text) = "." Or Trim(DatabaseAddressTextBox.Text) = "(.)" Or Trim(DatabaseAddressTextBox.Text) = "127.0.0.1" Or Trim(DatabaseAddressTextBox.Text) = "localhost" Or Trim(DatabaseAddressTextBox.Text) = "" Then
                            DatabaseAddressTextBox.Text = ModFunction.InStringFormat(Application.StartupPath & "\")
                        End If
                    End If
                    Node1.InnerText = Trim(DatabaseAddressTextBox.Text)
                End If
                If Node1.Name = "DatabaseName" Then
                    Node1.InnerText = Trim(DatabaseNameTextBox.Text)
                End If
                If Node1.Name = "DatabasePassword" Then
                    Node1.InnerText = Trim(DatabasePasswordTextBox.Text)
                End If
                ' IsConfig is written as the text "Yes" on every save, whatever value it held
                ' before.
                If Node1.Name = "IsConfig" Then
                    Node1.InnerText = "Yes"
                End If
                If Node1.Name = "DatabaseUser" Then
                    Node1.InnerText = Trim(DatabaseUserTextBox.Text)
                End If

            Next
        End If
        ' Save writes the whole document back to the same path, so elements this method does not
        ' touch keep their loaded text.
        doc.Save(Path)

    End Sub

    ''' <summary>
    ''' Builds one set of DDL and seed statements per mode and runs them through ClassData. The two
    ''' sets differ only in the date function, getdate() for SQL Server and now() for Access. The
    ''' Manager table is the gate: if creating it fails, nothing else runs and the result is False.
    ''' After it succeeds, the results of the other statements are ignored and the result is True.
    ''' If OpenDB fails, the function reaches End Function without a Return and gives False, the
    ''' default for Boolean.
    ''' </summary>
    Function CreateTable() As Boolean
        '创建表
        Dim table1, table2, table3, table4, table5, table6, table7, table8, table9, table10, table12, table13, table14, table15 As String
        Dim data1, data11, data2, data3, data9, data7 As String
        If Modcon.SoftVersion = True Then
            table1 = "create   table  Manager(id  int identity(1,1) primary key  ,ClassID Int default 0, UserName   varchar(50), UserPassWord   varchar(50),UserLevel Int default 0, LastLoginTime DateTime default getdate(),LastLoginIp varchar(20)) "
            ' The admin row's password is the value ModFunction.MD5 returns for "123" with
            ' argument 16. The update that follows sets the same value on the row with id 1, which
            ' is the first identity value the new table hands out.
            data1 = "insert into Manager (ClassID,UserName,UserPassWord,UserLevel,LastLoginTime,LastLoginIp) values(0,'admin','" & ModFunction.MD5("123", 16) & "',0,getDate(),'127.0.0.1') "
            data11 = "update Manager set UserPassWord='" & ModFunction.MD5("123", 16) & "' where id=1 "
            table2 = "create   table  UserClass(ClassID  int identity(1,1) primary key , ClassName   Nvarchar(50),ParentID Int default 0,ClassDescribe Nvarchar(100),InOrder int default 0) "
            table3 = "create   table  UserMain(ID  int identity(1,1) primary key ,ClassID Int default 0,UserName Nvarchar(50),UserPassWord   varchar(50),UserLevel int default 0,ContactName Nvarchar(50),Area Nvarchar(20),Telephone Nvarchar(50),Address Nvarchar(100),MyDescribe Nvarchar(250))"
            table4 = "create   table  ProductClass(ClassID  int identity(1,1) primary key , ClassName   Nvarchar(50),ParentID Int default 0,ClassDescribe Nvarchar(100),InOrder int default 0) "
            table5 = "create   table  ProductMain(ID  int identity(1,1) primary key ,Barcode varchar(20),ClassID Int default 0, MyName   Nvarchar(50),Brand Nvarchar(20),Model Nvarchar(20),Standard Nvarchar(20),MyDescribe Nvarchar(100),PackageNum int default 0,Unit Nvarchar(5),PriceIn float default 0,PriceIn2 float default 0,PriceOut  float default 0,PriceOutVip float default 0,PriceWholeSale float default 0,PriceWholeSale2 float default 0,PriceWholeSale3 float default 0,InOrder int default 0,StoreNum float default 0,NormalStoreNum float default 0,RecordTime DateTime,IsValid Int default 0)"
            table6 = "create   table  SellerClass(ClassID  int identity(1,1) primary key , ClassName   Nvarchar(50),ParentID Int default 0,ClassDescribe Nvarchar(100),InOrder int default 0) "
            table7 = "create   table  SellerMain(ID  int identity(1,1) primary key,MyName Nvarchar(50),ClassID Int default 0,UserLevel int default 0,Area Nvarchar(20),ContactName Nvarchar(20),Telephone Nvarchar(50),Address Nvarchar(100),MyDescribe Nvarchar(250))"
            table8 = "create   table  SupplierClass(ClassID  int identity(1,1) primary key , ClassName   Nvarchar(50),ParentID Int default 0,ClassDescribe Nvarchar(100),InOrder int default 0) "
            table9 = "create   table  SupplierMain(ID  int identity(1,1) primary key,MyName Nvarchar(50),ClassID Int default 0,UserLevel int default 0,Area Nvarchar(20),ContactName Nvarchar(20),Telephone Nvarchar(50),Address Nvarchar(100),MyDescribe Nvarchar(250))"
            table10 = "create   table  ProductIn(ID  int identity(1,1) primary key ,ProductID Int default 0,InPrice float default 0,InNum  float default 0,ProductInListID Int default 0,RecordTime DateTime,IsValid Int default 0,MyDescribe Nvarchar(50))"
            table12 = "create   table  ProductInList(ID  int identity(1,1) primary key ,CreatorID Int default 0,SupplierID Int default 0,RecordTime DateTime,MyDescribe Nvarchar(50))"
            table13 = "create   table  ProductOut(ID  int identity(1,1) primary key ,ProductID Int default 0,OutPrice float default 0,OutNum  float default 0,ProductOutListID Int default 0,RecordTime DateTime,IsValid Int default 0,MyDescribe Nvarchar(50))"
            table14 = "create   table  ProductOutList(ID  int identity(1,1) primary key ,CreatorID Int default 0,SellerID Int default 0,RecordTime DateTime,MyDescribe Nvarchar(50))"

            ' The Config table holds company details and print margins; one row is seeded with
            ' margins of 5 and 5.
            table15 = "create   table  Config(ID  int identity(1,1) primary key ,CompanyName Nvarchar(50),ContactName Nvarchar(20),Telephone Nvarchar(50),Facsimile Nvarchar(50), MobileTelephone Nvarchar(50),PostalCode Nvarchar(10),Address Nvarchar(100),WebAddress Nvarchar(100),MyDescribe Nvarchar(250),MyNote Nvarchar(250),OtherInfo  Nvarchar(250),LeftMargin Int default 0,TopMargin Int default 0)"
            data2 = "insert into Config (CompanyName,ContactName,Telephone,Facsimile,MobileTelephone,PostalCode,Address,WebAddress,MyDescribe,MyNote,OtherInfo,LeftMargin,TopMargin) values('ZS8进销存管理系统','示例','000-0000000','000-0000000','000-0000000','510000','中国广东','http://www.sample-soft.example/','备注：本公司以电脑出单为准，请保留原单。          示例科技(TEL:000-0000000)','','',5,5) "
            ' The user, supplier and seller seeds all use ClassID 1 and pass numbers as quoted
            ' strings, which the database converts to the int columns.
            data3 = "insert into UserMain(ClassID,UserName,UserPassWord,UserLevel,ContactName,Area,Telephone,Address,MyDescribe) values('1','无名用户','123','1','NoName','NoArea','NoTelphone','NoAddress','NoDescribe')"
            data9 = "insert into SupplierMain(MyName,ClassID,UserLevel,Area,ContactName,Telephone,Address,MyDescribe) values('无名供应商','1','1','NoArea','NoName','NoTelephone','NoAddress','NoDescribe')"
            data7 = "insert into SellerMain(MyName,ClassID,UserLevel,Area,ContactName,Telephone,Address,MyDescribe)  values('无名代理商','1','1','NoArea','NoName','NoTelephone','NoAddress','NoDescribe')"
        Else
            ' Same statements as the SQL Server set, except the LastLoginTime default and the
            ' admin insert use now().
            table1 = "create   table  Manager(id  int identity(1,1) primary key  ,ClassID Int default 0, UserName   varchar(50), UserPassWord   varchar(50),UserLevel Int default 0, LastLoginTime DateTime default now(),LastLoginIp varchar(20)) "
            data1 = "insert into Manager (ClassID,UserName,UserPassWord,UserLevel,LastLoginTime,LastLoginIp) values(0,'admin','" & ModFunction.MD5("123", 16) & "',0,Now(),'127.0.0.1') "
            data11 = "update Manager set UserPassWord='" & ModFunction.MD5("123", 16) & "' where id=1 "
            table2 = "create   table  UserClass(ClassID  int identity(1,1) primary key , ClassName   Nvarchar(50),ParentID Int default 0,ClassDescribe Nvarchar(100),InOrder int default 0) "
            table3 = "create   table  UserMain(ID  int identity(1,1) primary key ,ClassID Int default 0,UserName Nvarchar(50),UserPassWord   varchar(50),UserLevel int default 0,ContactName Nvarchar(50),Area Nvarchar(20),Telephone Nvarchar(50),Address Nvarchar(100),MyDescribe Nvarchar(250))"
            table4 = "create   table  ProductClass(ClassID  int identity(1,1) primary key , ClassName   Nvarchar(50),ParentID Int default 0,ClassDescribe Nvarchar(100),InOrder int default 0) "
            table5 = "create   table  ProductMain(ID  int identity(1,1) primary key ,Barcode varchar(20),ClassID Int default 0, MyName   Nvarchar(50),Brand Nvarchar(20),Model Nvarchar(20),Standard Nvarchar(20),MyDescribe Nvarchar(100),PackageNum int default 0,Unit Nvarchar(5),PriceIn float default 0,PriceIn2 float default 0,PriceOut  float default 0,PriceOutVip float default 0,PriceWholeSale float default 0,PriceWholeSale2 float default 0,PriceWholeSale3 float default 0,InOrder int default 0,StoreNum float default 0,NormalStoreNum float default 0,RecordTime DateTime,IsValid Int default 0)"
            table6 = "create   table  SellerClass(ClassID  int identity(1,1) primary key , ClassName   Nvarchar(50),ParentID Int default 0,ClassDescribe Nvarchar(100),InOrder int default 0) "
            table7 = "create   table  SellerMain(ID  int identity(1,1) primary key,MyName Nvarchar(50),ClassID Int default 0,UserLevel int default 0,Area Nvarchar(20),ContactName Nvarchar(20),Telephone Nvarchar(50),Address Nvarchar(100),MyDescribe Nvarchar(250))"
            table8 = "create   table  SupplierClass(ClassID  int identity(1,1) primary key , ClassName   Nvarchar(50),ParentID Int default 0,ClassDescribe Nvarchar(100),InOrder int default 0) "
            table9 = "create   table  SupplierMain(ID  int identity(1,1) primary key,MyName Nvarchar(50),ClassID Int default 0,UserLevel int default 0,Area Nvarchar(20),ContactName Nvarchar(20),Telephone Nvarchar(50),Address Nvarchar(100),MyDescribe Nvarchar(250))"
            table10 = "create   table  ProductIn(ID  int identity(1,1) primary key ,ProductID Int default 0,InPrice float default 0,InNum  float default 0,ProductInListID Int default 0,RecordTime DateTime,IsValid Int default 0,MyDescribe Nvarchar(50))"
            table12 = "create   table  ProductInList(ID  int identity(1,1) primary key ,CreatorID Int default 0,SupplierID Int default 0,RecordTime DateTime,MyDescribe Nvarchar(50))"
            table13 = "create   table  ProductOut(ID  int identity(1,1) primary key ,ProductID Int default 0,OutPrice float default 0,OutNum  float default 0,ProductOutListID Int default 0,RecordTime DateTime,IsValid Int default 0,MyDescribe Nvarchar(50))"
            table14 = "create   table  ProductOutList(ID  int identity(1,1) primary key ,CreatorID Int default 0,SellerID Int default 0,RecordTime DateTime,MyDescribe Nvarchar(50))"

            table15 = "create   table  Config(ID  int identity(1,1) primary key ,CompanyName Nvarchar(50),ContactName Nvarchar(20),Telephone Nvarchar(50),Facsimile Nvarchar(50), MobileTelephone Nvarchar(50),PostalCode Nvarchar(10),Address Nvarchar(100),WebAddress Nvarchar(100),MyDescribe Nvarchar(250),MyNote Nvarchar(250),OtherInfo  Nvarchar(250),LeftMargin Int default 0,TopMargin Int default 0)"
            data2 = "insert into Config (CompanyName,ContactName,Telephone,Facsimile,MobileTelephone,PostalCode,Address,WebAddress,MyDescribe,MyNote,OtherInfo,LeftMargin,TopMargin) values('ZS8进销存管理系统','示例','000-0000000','000-0000000','000-0000000','510000','中国广东','http://www.sample-soft.example/','备注：本公司以电脑出单为准，请保留原单。          示例科技(TEL:000-0000000)','','',5,5) "
            data3 = "insert into UserMain(ClassID,UserName,UserPassWord,UserLevel,ContactName,Area,Telephone,Address,MyDescribe) values('1','无名用户','123','1','NoName','NoArea','NoTelphone','NoAddress','NoDescribe')"
            data9 = "insert into SupplierMain(MyName,ClassID,UserLevel,Area,ContactName,Telephone,Address,MyDescribe) values('无名供应商','1','1','NoArea','NoName','NoTelephone','NoAddress','NoDescribe')"
            data7 = "insert into SellerMain(MyName,ClassID,UserLevel,Area,ContactName,Telephone,Address,MyDescribe)  values('无名代理商','1','1','NoArea','NoName','NoTelephone','NoAddress','NoDescribe')"
        End If
        ' ClassData's OpenDB runs after the caller has set Modcon.ConnectString, so the
        ' create-database path calls this only after switching to the new catalog.
        Dim DataClass As New ClassData
        If DataClass.OpenDB = True Then
            ' A True result from creating Manager lets the rest run; a table that already exists
            ' makes this step fail, so a second run stops here.
            If DataClass.ExecuteCommand(table1) = True Then
                DataClass.ExecuteCommand(data1)
                DataClass.ExecuteCommand(data11)

                DataClass.ExecuteCommand(table2)
                DataClass.ExecuteCommand(table3)
                DataClass.ExecuteCommand(table4)
                DataClass.ExecuteCommand(table5)
                DataClass.ExecuteCommand(table6)
                DataClass.ExecuteCommand(table7)
                DataClass.ExecuteCommand(table8)
                DataClass.ExecuteCommand(table9)
                DataClass.ExecuteCommand(table10)
                DataClass.ExecuteCommand(table12)
                DataClass.ExecuteCommand(table13)
                DataClass.ExecuteCommand(table14)
                DataClass.ExecuteCommand(table15)
                ' The seed inserts come after every CREATE TABLE, because each one writes into a
                ' table created just above.
                DataClass.ExecuteCommand(data2)
                DataClass.ExecuteCommand(data3)
                DataClass.ExecuteCommand(data9)
                DataClass.ExecuteCommand(data7)
                MsgBox("表创建成功!")
                ' The connection is closed on both the success and the failure paths of the
                ' Manager gate.
                DataClass.CloseDB()
                Return True
            Else
                MsgBox("数据表创建失败！" & vbLf & "如有其它问题，请联系技术人员(www.sample-soft.example)！")
                DataClass.CloseDB()
                Return False
            End If
        Else
        End If
    End Function


    ''' <summary>
    ''' Runs CreateTable against whatever Modcon.ConnectString currently holds; the Boolean result
    ''' is discarded.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles CreateTableButton.Click
        CreateTable()
    End Sub

    Private Sub DatabaseAddressTextBox_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub DatabaseAddressLabel_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles DatabaseAddressLabel.MouseDoubleClick
        If Modcon.IsRegister = False Then
            If DatabaseAddressTextBox.Text = "127.0.0.1" Then
                DatabaseAddressTextBox.Text = "localhost"
            Else
                If DatabaseAddressTextBox.Text = "." Then
                    DatabaseAddressTextBox.Text = "127.0.0.1"
                Else
                    If DatabaseAddressTextBox.Text = "localhost" Then
                        DatabaseAddressTextBox.Text = "."
                    Else
                        Return
                    End If
                End If
            End If
        Else
            Return
        End If

    End Sub

    ''' <summary>
    ''' Same cycle as the label handler, triggered by double-clicking the address box; for example
    ''' "localhost" becomes ".", which SaveToXml in Access mode then treats as a local alias.
    ''' </summary>
    Private Sub DatabaseAddressTextBox_MouseDoubleClick_1(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles DatabaseAddressTextBox.MouseDoubleClick
        If Modcon.IsRegister = False Then
            If DatabaseAddressTextBox.Text = "127.0.0.1" Then
                DatabaseAddressTextBox.Text = "localhost"
            Else
                If DatabaseAddressTextBox.Text = "." Then
                    DatabaseAddressTextBox.Text = "127.0.0.1"
                Else
                    If DatabaseAddressTextBox.Text = "localhost" Then
                        DatabaseAddressTextBox.Text = "."
                    Else
                        Return
                    End If
                End If
            End If
        Else
            Return
        End If
    End Sub
End Class
