' Sets up a SQL Server store from a form with two buttons. Button2 opens its own SqlConnection
' from ConnectionString, creates a folder and then issues CREATE DATABASE with data and log files
' inside that folder. Button1 goes through ClassData instead, calling OpenDB, then ExecuteCommand
' once per CREATE TABLE or seed statement, then CloseDB. The two handlers share no state: conn and
' cmd are only touched by Button2, and Button1 works on whatever database ClassData.OpenDB
' reaches.
Imports System.Data.SqlClient
Imports System.IO

Public Class TestTable

    ''' <summary>
    ''' Built once, when the form instance is created, from DatabaseUser and DatabasePassword. A
    ''' later change to those values does not reach this string until a new form is made.
    ''' </summary>
    Dim ConnectionString As String = "Data Source=.;Initial Catalog=;User Id=" & DatabaseUser & ";Password=" & DatabasePassword & ";"
    Dim reader As SqlDataReader = Nothing
    ''' <summary>
    ''' Button2 replaces conn and cmd on each click, so they hold only the most recent connection
    ''' and command.
    ''' </summary>
    Dim conn As SqlConnection = Nothing
    Dim cmd As SqlCommand = Nothing
    Dim sql As String = Nothing

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' Each statement is kept as plain text and run in the order of the calls below. Every seed
        ' insert comes after the CREATE TABLE for its table.
        Dim manager As String = "create   table  Manager(id  int identity(1,1) primary key ,ClassID Int default 0, UserName   varchar(50), UserPassWord   varchar(50),UserLevel Int default 0, LastLoginTime   DateTime,LastLoginIp varchar(20)) "
        Dim managerdefault As String = "insert into Manager (ClassID,UserName,UserPassWord,UserLevel,LastLoginTime,LastLoginIp) values('0','admin','" & MD5("123", 16) & "',0,GETDATE(),'127.0.0.1') "
        ' Manager's id is identity(1,1), so on a freshly created table the row inserted just
        ' before gets id 1. This update therefore targets that same row and writes the password
        ' hash again.
        Dim managerdefault2 As String = "update Manager set UserPassWord='" & MD5("123", 16) & "' where id=1 "
        Dim userclass As String = "create   table  UserClass(ClassID  int identity(1,1) primary key , ClassName   Nvarchar(50),ParentID Int default 0,ClassDescribe Nvarchar(100),InOrder int default 0) "
        Dim usermain As String = "create   table  UserMain(ID  int identity(1,1) primary key,ClassID Int default 0,UserName Nvarchar(50),UserPassWord   varchar(50),UserLevel int default 0,ContactName Nvarchar(50),Area Nvarchar(20),Telephone Nvarchar(20),Address Nvarchar(50),MyDescribe Nvarchar(100))"
        Dim productclass As String = "create   table  ProductClass(ClassID  int identity(1,1) primary key , ClassName   Nvarchar(50),ParentID Int default 0,ClassDescribe Nvarchar(100),InOrder int default 0) "
        Dim productmain As String = "create   table  ProductMain(ID  int identity(1,1) primary key ,Barcode varchar(20),ClassID Int default 0, MyName   Nvarchar(50),Model Nvarchar(20),Standard Nvarchar(20),MyDescribe Nvarchar(100),PackageNum int default 0,Unit Nvarchar(5),PriceIn float default 0,PriceIn2 float default 0,PriceOut  float default 0,PriceOutVip float default 0,PriceWholeSale float default 0,PriceWholeSale2 float default 0,PriceWholeSale3 float default 0,InOrder int default 0,StoreNum float default 0,NormalStoreNum float default 0,RecordTime DateTime,IsValid Int default 0)"
        Dim sellerclass As String = "create   table  SellerClass(ClassID  int identity(1,1) primary key , ClassName   Nvarchar(50),ParentID Int default 0,ClassDescribe Nvarchar(100),InOrder int default 0) "
        Dim sellermain As String = "create   table  SellerMain(ID  int identity(1,1) primary key,MyName Nvarchar(50),ClassID Int default 0,UserLevel int default 0,Area Nvarchar(20),ContactName Nvarchar(20),Telephone Nvarchar(20),Address Nvarchar(50),MyDescribe Nvarchar(100))"
        Dim supplierclass As String = "create   table  SupplierClass(ClassID  int identity(1,1) primary key , ClassName   Nvarchar(50),ParentID Int default 0,ClassDescribe Nvarchar(100),InOrder int default 0) "
        Dim suppliermain As String = "create   table  SupplierMain(ID  int identity(1,1) primary key,MyName Nvarchar(50),ClassID Int default 0,UserLevel int default 0,Area Nvarchar(20),ContactName Nvarchar(20),Telephone Nvarchar(20),Address Nvarchar(50),MyDescribe Nvarchar(100))"
        Dim productin As String = "create   table  ProductIn(ID  int identity(1,1) primary key ,ProductID Int default 0,InPrice float default 0,InNum  float default 0,ProductInListID Int default 0,RecordTime DateTime,IsValid Int default 0)"
        Dim productinlist As String = "create   table  ProductInList(ID  int identity(1,1) primary key ,CreatorID Int default 0,SupplierID Int default 0,RecordTime DateTime)"
        Dim productout As String = "create   table  ProductOut(ID  int identity(1,1) primary key ,ProductID Int default 0,OutPrice float default 0,OutNum  float default 0,ProductOutListID Int default 0,RecordTime DateTime,IsValid Int default 0)"
        Dim productoutlist As String = "create   table  ProductOutList(ID  int identity(1,1) primary key ,CreatorID Int default 0,SellerID Int default 0,RecordTime DateTime)"
        Dim config As String = "create   table  Config(ID  int identity(1,1) primary key ,CompanyName Nvarchar(50),ContactName Nvarchar(20),Telephone Nvarchar(30),Facsimile Nvarchar(30), MobileTelephone Nvarchar(30),PostalCode Nvarchar(10),Address Nvarchar(100),WebAddress Nvarchar(100))"
        Dim configdefault As String = "insert into Config (CompanyName,ContactName,Telephone,Facsimile,MobileTelephone,PostalCode,Address,WebAddress) values('ZS8进销存管理系统','DRAMEZA','13800000000','13800000000','13800000000','510000','中国广东','http://www.sample-erp.example/') "

        Dim usermaindefault As String = "insert into UserMain(ClassID,UserName,UserPassWord,UserLevel,ContactName,Area,Telephone,Address,MyDescribe) values('1','无名用户','123','1','NoName','NoArea','NoTelphone','NoAddress','NoDescribe')"
        Dim suppliermaindefault As String = "insert into SupplierMain(MyName,ClassID,UserLevel,Area,ContactName,Telephone,Address,MyDescribe) values('无名供应商','1','1','NoArea','NoName','NoTelephone','NoAddress','NoDescribe')"
        Dim sellermaindefault As String = "insert into SellerMain(MyName,ClassID,UserLevel,Area,ContactName,Telephone,Address,MyDescribe)  values('无名代理商','1','1','NoArea','NoName','NoTelephone','NoAddress','NoDescribe')"

        ' OpenDB gates everything. If it returns False, no statement runs, no message is shown and
        ' CloseDB is not called.
        Dim DbStr As New ClassData
        If DbStr.OpenDB() Then
            ' Only the result of creating Manager is checked. If it fails, for example because the
            ' table already exists, nothing else runs and the failure message is shown. Once it
            ' succeeds, the results of the remaining calls are ignored and the success message
            ' appears even if some of them failed.
            If DbStr.ExecuteCommand(manager) Then
                DbStr.ExecuteCommand(managerdefault)
                DbStr.ExecuteCommand(managerdefault2)
                DbStr.ExecuteCommand(userclass)
                DbStr.ExecuteCommand(usermain)
                DbStr.ExecuteCommand(productclass)
                DbStr.ExecuteCommand(productmain)
                DbStr.ExecuteCommand(sellerclass)
                DbStr.ExecuteCommand(sellermain)
                DbStr.ExecuteCommand(supplierclass)
                DbStr.ExecuteCommand(suppliermain)
                DbStr.ExecuteCommand(productin)
                DbStr.ExecuteCommand(productinlist)
                DbStr.ExecuteCommand(productout)
                DbStr.ExecuteCommand(productoutlist)
                DbStr.ExecuteCommand(config)
                DbStr.ExecuteCommand(configdefault)
                DbStr.ExecuteCommand(usermaindefault)
                DbStr.ExecuteCommand(suppliermaindefault)
                DbStr.ExecuteCommand(sellermaindefault)
                MsgBox("表创建成功!")
            Else
                MsgBox("SQL操作失败!")
            End If

            ' Runs on both branches, so every successful OpenDB is paired with a CloseDB.
            DbStr.CloseDB()

        End If


    End Sub

    Private Sub TestTable_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Creates the ZalmeLia database with its files under D:\ZalmeLiaData, only when that folder
    ''' does not exist yet.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        ' The connection is opened before the folder check. The early-exit path below must
        ' therefore close it itself.
        conn = New SqlConnection(ConnectionString)

        ' A newly constructed SqlConnection starts closed, so this always opens it here. An Open
        ' failure is not inside the Try below.
        If conn.State <> ConnectionState.Open Then : conn.Open() : End If

        ' The folder's existence is the only test for whether the database was already made. If
        ' the folder exists, the handler closes the connection and exits without sending any SQL.
        If Not Directory.Exists("D:\ZalmeLiaData") Then
            Directory.CreateDirectory("D:\ZalmeLiaData")
        Else
            MsgBox("检测到目录(D:\ZalmeLiaData) 存在！如目录下有数据库请直接附加！若无请先删除目录。")
            conn.Close()
            Exit Sub
        End If

        ' Sizes are in MB. The data file starts at 3 MB, grows by 10% (0.3 MB at first) and has no
        ' cap. The log starts at 3 MB, grows 1 MB at a time and is capped at 20 MB. The
        ' paths must match the folder created above.
        Dim sqlCreateDB As String = "CREATE DATABASE ZalmeLia ON PRIMARY " & _
        "(Name=ZalmeLia_data, filename = 'D:\ZalmeLiaData\ZalmeLia.mdf', size=3,maxsize=unlimited, filegrowth=10%) " & _
        "log on(name=ZalmeLia_log, filename='D:\ZalmeLiaData\ZalmeLia.ldf',size=3,maxsize=20,filegrowth=1)"

        ' The command runs on the connection opened above. Its text targets the server level, not
        ' a particular catalog.
        cmd = New SqlCommand(sqlCreateDB, conn)

        Try
            ' If CREATE DATABASE fails, the folder made above is left in place. A second click
            ' then takes the existing-folder branch and exits, so the folder must be removed
            ' before retrying.
            cmd.ExecuteNonQuery()
            MsgBox("数据库创建成功！")
        Catch ex As SqlException
            MessageBox.Show(ex.Message.ToString)
        Finally
            conn.Close()
        End Try


    End Sub

End Class
