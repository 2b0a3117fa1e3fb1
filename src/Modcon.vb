' Holds the program's shared settings and session state as public module fields, and fills many of
' them from the database. The Access and SQL Server connection strings are built once, when the
' module initializes, from the database name, password and the executable's folder. The NewOpenDB
' routines each open a fresh OleDbConnection from one of those strings and leave it in
' sqlConnectionNew. RefreshCommonConfig opens its own connection through ClassData and reads the
' CommonSetting table one ItemKey at a time, copying each value into the field of the same name.
' The declared defaults below therefore hold only until a CommonSetting row exists for that key.
Imports System.Data.DataTable
Imports System.Data.DataSet
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Management
Imports System.Web

''' <summary>
''' Module members are shared, so every file in the project can read and write these fields without
''' qualifying them by Modcon.
''' </summary>
Module Modcon
    ''' <summary>
    ''' Concatenated into the Access connection strings below. Changing it later at run time does
    ''' not change those strings, because they were built once at module initialization.
    ''' </summary>
    Public DatabaseName As String = "ZalmeLia"
    ''' <summary>
    ''' Goes into the Jet OLEDB:Database Password part of the three Access connection strings. As
    ''' with DatabaseName, only the value it holds at module initialization is used.
    ''' </summary>
    Public DatabasePassword As String = ""
    ''' <summary>
    ''' Has no As clause, so the field's type is Object, although it holds a String. Module fields
    ''' initialize in declaration order, which is why DatabaseName and DatabasePassword must stay
    ''' above this line; moved below, they would still be Nothing when it is built. The text is
    ''' identical to ConnectString, so both point at the same file.
    ''' </summary>
    Public ConnectStringLocal = "Provider=Microsoft.ACE.OLEDB.12.0; User ID=Admin ;Persist Security Info=False;Jet OLEDB:Database Password=" & DatabasePassword & ";data source=" & Application.StartupPath & "\" & DatabaseName & ".accdb "
    ''' <summary>
    ''' Used by NewOpenDB with the ACE 12.0 provider. For example, with StartupPath D:\Shop and
    ''' DatabaseName ZalmeLia, the data source becomes D:\Shop\ZalmeLia.accdb.
    ''' </summary>
    Public ConnectString As String = "Provider=Microsoft.ACE.OLEDB.12.0; User ID=Admin ;Persist Security Info=False;Jet OLEDB:Database Password=" & DatabasePassword & ";data source=" & Application.StartupPath & "\" & DatabaseName & ".accdb "
    ''' <summary>
    ''' Same layout as ConnectString but for the Jet 4.0 provider and the .mdb file format instead
    ''' of .accdb. It reads the same DatabaseName and DatabasePassword values at initialization.
    ''' </summary>
    Public ConnectStringAccessOLD As String = "Provider=microsoft.jet.oledb.4.0; User ID=Admin ;Persist Security Info=False;Jet OLEDB:Database Password=" & DatabasePassword & ";data source=" & Application.StartupPath & "\" & DatabaseName & ".mdb "
    ''' <summary>
    ''' Uses the SQLOLEDB provider with a fixed server and login, and does not depend on
    ''' DatabaseName, DatabasePassword or StartupPath. NewOpenDBSSL is the only routine in this
    ''' module that opens it.
    ''' </summary>
    Public ConnectStringSSL As String = "Provider=SQLOLEDB;Data Source=ADMIN;Persist Security Info=True;User ID=abc;Password=YOUR_DATABASE_PASSWORD"
    Public TestStr As String = ""   'TestStr是测试SQL语句字符串
    Public sqlConnectionA As OleDbConnection
    Public SoftInfo As String = "ZS8进销存管理软件"   '软件介绍
    Public SoftInfoVersion As String = "ZS8商品管理软件"   '版本信息
    Public PrintInfo As String = "备注：本公司以电脑出单为准，请保留原单。          示例科技(www.demo-soft.example)"   '底部打印信息
    Public DataBaseAddressAccess As String = ""   '本机采用Access数据库地址文件列表
    Public LastForm As String = ""   '上一个窗口
    Public LastFormEdit As Boolean = False   '上一个窗口软件变量
    Public LastClassForm As String = ""   '上一个窗口
    Public LastClassFormEdit As Boolean = False   '上一个窗口软件变量
    Public SoftVersion As Boolean = False   '软件版本判断
    Public IsRegister As Boolean = False   '用户注册判断
    Public MachineCode As String = ""   '用户注册机器码
    Public RegisterCode As String = ""   '用户注册序列号
    '连接数据库,是否是多用户自动方式
    Public DatabaseAddress As String = "127.0.0.1"
    Public DatabaseUser As String = "sa"
    Public DatabaseConnect As Boolean = False
    Public IsConfig As Boolean = False
    Public TryRegisterNum As Integer = 5 '尝试注册次数
    Public TryLoginNum As Integer = 5 '尝试登录次数
    Public TotalDataCount As Integer = 0   '数据总条数
    Public NetConnectMain As Boolean = True   '网络连接状态,用于每完成一个网络操作后判断,主线程
    Public NetConnect As Boolean = True   '网络连接状态,用于每完成一个网络操作后判断,副线程
    ''' <summary>
    ''' RefreshCommonConfig passes this value to the Simple3Des constructor before it decrypts the
    ''' stored lock-screen password. The stored text has to match what that object can decrypt with
    ''' this key.
    ''' </summary>
    Public PasswordKey As String = "YOUR_PASSWORD_KEY"   '密码加密用的Key值
    '产品存储缓冲寄存器
    Public ProductAccessState As Integer = 0   '状态 0为未初始化,1 为已初始化
    Public ProductAccessRowID As Integer = 0   '产品的RowID为0说明没找到
    Public ProductAccessPrice As Decimal = 0   '产品价格缓冲寄存器
    Public ProductAccessNum As Decimal = 0   '产品数量缓冲寄存器
    Public ProductAccessUnit As String = ""   '产品单位缓冲寄存器
    Public ProductAccessStoreNum As Decimal = 0   '仓库量缓冲寄存器
    Public ProductAccessName As String = ""   '产品名字缓冲寄存器
    Public ProductAccessID As Integer = 0   '产品ID缓冲寄存器
    Public ProductAccessIOID As Integer = 0   '操作ID缓冲寄存器
    Public ProductAccessStoreTypeNum As Integer = 0   '库存类型代号
    Public ProductAccessStoreTypeString As Integer = 0   '库存类型代号对应的显示字符串
    Public ProductAccessMakeUpLevel As Integer = 0   '产品毛利
    Public ProductAccessDescribe As String = ""
    Public IsProductAccessDescribe As Boolean = False
    Public ListAccessDescribe As String = ""
    Public IsListAccessDescribe As Boolean = False
    '操作人员信息保存初始化
    Public UserID As Integer = 0
    Public UserName As String = ""
    Public UserRealName As String = ""
    Public UserLevel As Integer = 0
    Public LastLoginTime As String = ""
    Public LastLoginIP As String = ""
    Public MyCount As Integer = 0   '统计数
    '共用基本信息保存初始化
    Public DefaultUserId As Integer = 0
    Public DefaultSellerId As Integer = 0
    Public DefaultSupplierId As Integer = 0
    ''' <summary>
    ''' Unit, ListDescribe, PriceTypeArray and StoreTypeArray have no initializer, so they stay
    ''' Nothing until RefreshCommonConfig finds their CommonSetting rows.
    ''' </summary>
    Public Unit As String   '单位
    Public ListDescribe As String   '默认单说明
    Public PriceTypeArray As String   '价格类型格式
    Public StoreTypeArray As String   '库存类型格式
    Public DefaultPriceType As Integer = 0   '价格类型
    Public DefaultStoreType As Integer = 0   '库存类型
    '厂家信息共用设置
    Public CompanyName As String
    ''' <summary>
    ''' These contact fields, like CompanyName, start as Nothing. Only RefreshCommonConfig fills
    ''' them, each from the row whose ItemKey equals the field's name, after passing the text
    ''' through InStringFormat.
    ''' </summary>
    Public ContactName As String
    Public Telephone As String
    Public Facsimile As String
    Public MobileTelephone As String
    Public PostalCode As String
    Public Address As String
    Public WebAddress As String
    Public MyDescribe As String
    Public MyNote As String
    Public OtherInfo As String
    '设置密码锁屏相关
    Public LockScreenPassword As String   '锁屏密码
    Public LockScreenTime As Integer   '多少分钟无响应,自动锁屏
    ''' <summary>
    ''' Declared Integer, but RefreshCommonConfig assigns it text. A stored value that is not
    ''' numeric makes that assignment throw during the refresh.
    ''' </summary>
    Public AutoLockScreenWaitTime As Integer   '多少分钟无响应,自动锁定,单位:分钟
    Public TryUnLockLockScreenNum As Integer = 5   '尝试解除锁屏最大次数
    Public TryUnLockLockWrongWaitTime As Integer = 1   '锁屏密码错误后的间隔时间,等待时间,单位:分钟
    Public LockScreenPasswordNote As String   '锁定密码提示
    '金额相关
    Public MoneyCount As Decimal = 0   '金额大写转换
    Public MoneyInPut As Decimal = 0
    Public MoneyResult As Decimal = 0
    Public MoneyCountType As String = ""   '0返回数字,1返回大写,2返回标准大写,3返回全名大写
    '表单输入参数初始化
    Public MakeUpLevel As Decimal = 0   '商品的利润率,供批量默认设置
    '打印设置选项
    Public LeftMargin As Decimal = 0
    ''' <summary>
    ''' All four margins start at 0 and are replaced when RefreshCommonConfig finds a CommonSetting
    ''' row for them. Because the fields are Decimal, fractional margins can be held.
    ''' </summary>
    Public TopMargin As Decimal = 0
    Public RightMargin As Decimal = 0
    Public BottomMargin As Decimal = 0
    Public PrintType As Decimal   '打印类型选择,0:快递邮寄打印;1:自定义大小打印
    ''' <summary>
    ''' Code 4 selects custom paper, whose size then comes from PrintPaperWidth and
    ''' PrintPaperHeight. All three are loaded by RefreshCommonConfig, as are the Small paper
    ''' variants below.
    ''' </summary>
    Public PrintPaperType As Decimal   '纸张类型,0为A3,1为A4,2为A5,3为A6,4为自定义纸张
    Public PrintPaperWidth As Decimal   '纸张宽度,单位:mm
    Public PrintPaperHeight As Decimal   '纸张高度,单位:mm
    Public PrintPaperNum As Decimal   '纸张数量,打印几个号
    Public SmallPrintPaperWidth As Decimal   '纸张宽度,单位:mm
    Public SmallPrintPaperHeight As Decimal   '纸张高度,单位:mm
    Public SmallPrintPaperNum As Decimal   '纸张数量,打印几个号
    ''' <summary>
    ''' RefreshCommonConfig does not load this setting, so it stays 23 unless it is changed
    ''' elsewhere.
    ''' </summary>
    Public PrintRecordNumber As Decimal = 23  '需要打印的最大行数
    ''' <summary>
    ''' In VB.NET an As clause that follows a list of names applies to every name, so all three are
    ''' String. The same holds for the next two lines and for TTID, TTname and TTDept.
    ''' </summary>
    Public PrintFontTypeArray, PrintFontSizeArray, PrintFontStyleArray As String '打印设置相关
    Public DefaultInNumArray, DefaultOutNumArray, DefaultNumArray As String
    Public PriceMultiplierArray, DefaultPackageNum As String
    '自定义列表显示顺序
    Public IDColumnWidth As Decimal = 6
    ''' <summary>
    ''' Each list column has a width and a display position. These defaults place ID first through
    ''' Describe tenth. They last until RefreshCommonConfig reads rows keyed with the same names as
    ''' these fields.
    ''' </summary>
    Public IDColumnInOrder As Decimal = 1
    Public BarcodeColumnWidth As Decimal = 14
    Public BarcodeColumnInOrder As Decimal = 2
    Public NameColumnWidth As Decimal = 18
    Public NameColumnInOrder As Decimal = 3
    Public TypeColumnWidth As Decimal = 11
    Public TypeColumnInOrder As Decimal = 4
    Public ModelStandardColumnWidth As Decimal = 18
    Public ModelStandardColumnInOrder As Decimal = 5
    Public PriceColumnWidth As Decimal = 8
    Public PriceColumnInOrder As Decimal = 6
    Public NumColumnWidth As Decimal = 8
    Public NumColumnInOrder As Decimal = 7
    Public UnitColumnWidth As Decimal = 6
    Public UnitColumnInOrder As Decimal = 8
    Public SubtotalColumnWidth As Decimal = 8
    Public SubtotalColumnInOrder As Decimal = 9
    Public DescribeColumnWidth As Decimal = 9
    Public DescribeColumnInOrder As Decimal = 10
    ''' <summary>
    ''' PackageNum, StoreType and MakeUpLevel columns default to a width of 0, unlike the ten
    ''' columns above.
    ''' </summary>
    Public PackageNumColumnWidth As Decimal = 0
    Public PackageNumColumnInOrder As Decimal = 9
    Public StoreTypeColumnWidth As Decimal = 0
    Public StoreTypeColumnInOrder As Decimal = 11
    Public MakeUpLevelColumnWidth As Decimal = 0
    Public MakeUpLevelColumnInOrder As Decimal = 12
    ''' <summary>
    ''' Declared String but initialized with the integer 1, which implicit conversion turns into the
    ''' text "1". RefreshCommonConfig later stores InNumFormat's result, also converted to String.
    ''' </summary>
    Public BarcodeAutoCreate As String = 1
    '临时
    Public ProductID As Integer
    Public TTID, TTname, TTDept As String
    '辅助系统参数
    Public strSqlAsk As String '保存查询用的SQL语句
    ''' <summary>
    ''' Counted in milliseconds, so the default of 1000 is one second.
    ''' </summary>
    Public enableIntever As Integer = 1000 '毫秒制数字
    Public strNowTime As Date '保存用户制定系统时间
    ''' <summary>
    ''' Each NewOpenDB routine reassigns this field, so it refers to whichever connection was opened
    ''' most recently.
    ''' </summary>
    Public sqlConnectionNew As OleDbConnection

    '数据库连接
    Public Sub NewOpenDB()
        ' Each call makes a new connection and overwrites the field without closing the connection
        ' it held, so callers must close sqlConnectionNew before opening again. The field is
        ' assigned before Open runs. If Open throws, for example because the .accdb file is
        ' missing, the field is left holding the new, unopened connection.
        sqlConnectionNew = New OleDbConnection(ConnectString)
        sqlConnectionNew.Open()
    End Sub
    ''' <summary>
    ''' Same steps as NewOpenDB, but built from ConnectStringLocal. Because that text matches
    ''' ConnectString, it opens the same file.
    ''' </summary>
    Public Sub NewOpenDBLocal()
        sqlConnectionNew = New OleDbConnection(ConnectStringLocal)
        sqlConnectionNew.Open()
    End Sub
    ''' <summary>
    ''' Same assign-then-open steps, using the SQL Server string. Open throws if that server or
    ''' login cannot be reached, and the field keeps the unopened connection.
    ''' </summary>
    Public Sub NewOpenDBSSL()
        sqlConnectionNew = New OleDbConnection(ConnectStringSSL)
        sqlConnectionNew.Open()
    End Sub
    '刷新所有基础共用设置,每次成功登录后调用.
    Public Sub RefreshCommonConfig()
        ' ClassData supplies and owns the connection used for the whole refresh. Every query below
        ' goes through this one instance, so all readers share its connection.
        Dim newClassData As New ClassData
        Dim readerGet As OleDbDataReader
        Dim GetCommonSQL As String
        ' Both names share the As Boolean clause. i receives each reader's Read result: True when
        ' the key has a row, False when it does not.
        Dim GetCommonConfig, i As Boolean
        Dim newSimple3Des As Simple3Des   '初始化密码加密对象
        ' OpenDB's result gates the entire load. When it is False, nothing is queried and every
        ' field keeps whatever value it held before the call, whether a declared default or a
        ' value from an earlier refresh.
        GetCommonConfig = newClassData.OpenDB
        If GetCommonConfig Then   '成功打开数据库连接
            '基础共用设置
            GetCommonSQL = "select * From CommonSetting where ItemKey='CompanyName'"
            ' Every key follows the same four steps. Query CommonSetting for the key, Read the
            ' first row, copy ItemValue only when a row came back, then Close the reader. A
            ' missing key leaves its field unchanged, and if several rows share a key only the
            ' first one returned is used. For example, a row with ItemKey CompanyName and
            ' ItemValue X sets CompanyName to InStringFormat("X").
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                CompanyName = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            ' The reader is closed before the next GetDataReader call because an OleDbConnection
            ' stays busy while a data reader on it is open, so the next query on the shared
            ' connection would fail.
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='ContactName'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                ContactName = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='Telephone'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                Telephone = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='Facsimile'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                Facsimile = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='MobileTelephone'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                MobileTelephone = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='PostalCode'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                PostalCode = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='Address'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                Address = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='WebAddress'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                WebAddress = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='MyDescribe'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                MyDescribe = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='MyNote'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                MyNote = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='OtherInfo'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                OtherInfo = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            ' Created only after the plain text fields are loaded. It is used for the lock-screen
            ' password below and nowhere else in this routine.
            newSimple3Des = New Simple3Des(PasswordKey)   '传入加密解密基础Key
            '配置软件密码锁屏相关
            GetCommonSQL = "select * From CommonSetting where ItemKey='LockScreenPassword'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                ' The stored text goes through InStringFormat and Trim before DecryptData, so
                ' leading or trailing spaces in ItemValue never reach the decryption step.
                LockScreenPassword = newSimple3Des.DecryptData(Trim(InStringFormat(readerGet.Item("ItemValue").ToString)))   '密码解密
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='LockScreenPasswordNote'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                LockScreenPasswordNote = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='AutoLockScreenWaitTime'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                ' Assigning the String result to an Integer field converts it implicitly. For
                ' example, text "10" gives 10, but non-numeric text such as "ten" throws
                ' InvalidCastException. This key alone is wrapped, so the reader and the ClassData
                ' connection are closed before the exception reaches the caller.
                Try
                    AutoLockScreenWaitTime = InStringFormat(readerGet.Item("ItemValue").ToString)
                Catch
                    readerGet.Close()
                    newClassData.CloseDB()
                    ' Throw with no argument rethrows the original exception with its stack trace
                    ' intact, so the caller sees the real conversion error.
                    Throw
                End Try
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='Unit'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                Unit = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='ListDescribe'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                ListDescribe = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='PriceTypeArray'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                PriceTypeArray = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='StoreTypeArray'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                StoreTypeArray = InStringFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='DefaultPriceType'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                ' From here on, numeric settings go through InNumFormat instead of InStringFormat
                ' before they are stored in the Integer and Decimal fields.
                DefaultPriceType = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='DefaultStoreType'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                DefaultStoreType = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            '默认用户 业务员 供应商
            GetCommonSQL = "select * From CommonSetting where ItemKey='DefaultUserId'"
            ' DefaultUserId, DefaultSellerId and DefaultSupplierId stay 0 unless their rows exist.
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                DefaultUserId = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='DefaultSellerId'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                DefaultSellerId = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='DefaultSupplierId'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                DefaultSupplierId = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            '默认毛利率
            GetCommonSQL = "select * From CommonSetting where ItemKey='MakeUpLevel'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                MakeUpLevel = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            '配置共用打印设置
            GetCommonSQL = "select * From CommonSetting where ItemKey='LeftMargin'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                LeftMargin = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='TopMargin'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                TopMargin = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='RightMargin'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                RightMargin = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='BottomMargin'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                BottomMargin = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='PrintType'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                ' PrintType and PrintPaperType hold the codes described at their declarations,
                ' stored in Decimal fields.
                PrintType = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='PrintPaperType'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                PrintPaperType = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='PrintPaperWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                PrintPaperWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='PrintPaperHeight'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                PrintPaperHeight = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='PrintPaperNum'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                PrintPaperNum = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='SmallPrintPaperWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                SmallPrintPaperWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='SmallPrintPaperHeight'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                SmallPrintPaperHeight = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='SmallPrintPaperNum'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                SmallPrintPaperNum = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            '自定义列表顺序配置
            GetCommonSQL = "select * From CommonSetting where ItemKey='IDColumnWidth'"
            ' Column layout keys come in Width and InOrder pairs for thirteen columns, read in the
            ' same order in which the fields are declared. Any pair missing from the table keeps
            ' the declared default for that column.
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                IDColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='IDColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                IDColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='BarcodeColumnWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                BarcodeColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='BarcodeColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                BarcodeColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='NameColumnWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                NameColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='NameColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                NameColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='TypeColumnWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                TypeColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='TypeColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                TypeColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='ModelStandardColumnWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                ModelStandardColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='ModelStandardColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                ModelStandardColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='PriceColumnWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                PriceColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='PriceColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                PriceColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='NumColumnWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                NumColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='NumColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                NumColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='UnitColumnWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                UnitColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='UnitColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                UnitColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='SubtotalColumnWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                SubtotalColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='SubtotalColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                SubtotalColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='DescribeColumnWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                DescribeColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='DescribeColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                DescribeColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='PackageNumColumnWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                PackageNumColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='PackageNumColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                PackageNumColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='StoreTypeColumnWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                StoreTypeColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='StoreTypeColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                StoreTypeColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='MakeUpLevelColumnWidth'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                MakeUpLevelColumnWidth = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            GetCommonSQL = "select * From CommonSetting where ItemKey='MakeUpLevelColumnInOrder'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                MakeUpLevelColumnInOrder = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            '配置软件默认设置选项
            GetCommonSQL = "select * From CommonSetting where ItemKey='BarcodeAutoCreate'"
            readerGet = newClassData.GetDataReader(GetCommonSQL)
            i = readerGet.Read
            If i Then
                ' The value is converted to String on assignment, as described at the field's
                ' declaration.
                BarcodeAutoCreate = InNumFormat(readerGet.Item("ItemValue").ToString)
            End If
            readerGet.Close()
            ' Reached only when OpenDB succeeded and every read completed. When OpenDB returned
            ' False, this close is skipped along with all the queries.
            newClassData.CloseDB()
        End If
    End Sub
    '设置集成主控窗口地址
    Public Sub SetMainManageWebBrowser(ByVal URLColsString As String, ByVal URLRowsString As String)
    End Sub
End Module
