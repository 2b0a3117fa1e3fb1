-- The database the program ships with (ZalmeLiaBasic.accdb), as SQLite for the stand-in of the
-- Access engine (stubs/OleDb). The build makes the file with sqlite3; Login copies it to
-- ZalmeLia.accdb on the first start. Types carry Access's names (int, float, datetime, text,
-- image); every ID is an AutoNumber; text compares without case, as in Access.
CREATE TABLE CommonSetting(ID integer primary key autoincrement, ItemKey text COLLATE NOCASE UNIQUE, ItemValue text);
CREATE TABLE Manager(ID integer primary key autoincrement, ClassID int default 0, UserName text COLLATE NOCASE, UserPassWord text, UserLevel int default 0,
 ContactName text COLLATE NOCASE, LastLoginTime datetime, LastLoginIp text, MyCount int default 0);
CREATE TABLE UserMain(ID integer primary key autoincrement, ClassID int default 0, UserName text COLLATE NOCASE, UserPassWord text, UserLevel int default 0,
 ContactName text COLLATE NOCASE, SearchWord text COLLATE NOCASE, Area text COLLATE NOCASE, Telephone text, Address text COLLATE NOCASE, MyDescribe text COLLATE NOCASE,
 LastLoginTime datetime, LastLoginIp text, MyCount int default 0);
CREATE TABLE SellerMain(ID integer primary key autoincrement, MyName text COLLATE NOCASE, MyPassword text, ClassID int default 0, UserLevel int default 0,
 Area text COLLATE NOCASE, ContactName text COLLATE NOCASE, SearchWord text COLLATE NOCASE, Telephone text, Address text COLLATE NOCASE, MyDescribe text COLLATE NOCASE);
CREATE TABLE SupplierMain(ID integer primary key autoincrement, MyName text COLLATE NOCASE, MyPassword text, ClassID int default 0, UserLevel int default 0,
 Area text COLLATE NOCASE, ContactName text COLLATE NOCASE, SearchWord text COLLATE NOCASE, Telephone text, Address text COLLATE NOCASE, MyDescribe text COLLATE NOCASE);
CREATE TABLE UserClass(ClassID integer primary key autoincrement, ClassName text COLLATE NOCASE, ParentID int default 0, ClassDescribe text COLLATE NOCASE, InOrder int default 0);
CREATE TABLE SellerClass(ClassID integer primary key autoincrement, ClassName text COLLATE NOCASE, ParentID int default 0, ClassDescribe text COLLATE NOCASE, InOrder int default 0);
CREATE TABLE SupplierClass(ClassID integer primary key autoincrement, ClassName text COLLATE NOCASE, ParentID int default 0, ClassDescribe text COLLATE NOCASE, InOrder int default 0);
CREATE TABLE ProductClass(ClassID integer primary key autoincrement, ClassName text COLLATE NOCASE, ParentID int default 0, ClassDescribe text COLLATE NOCASE, InOrder int default 0);
CREATE TABLE ProductMain(ID integer primary key autoincrement, Barcode text COLLATE NOCASE, ClassID int default 0, MyName text COLLATE NOCASE, SearchWord text COLLATE NOCASE,
 Brand text COLLATE NOCASE, Model text COLLATE NOCASE, Standard text COLLATE NOCASE, MyDescribe text COLLATE NOCASE, PackageNum int default 0, Unit text COLLATE NOCASE,
 StoreNum float default 0, StoreNum1 float default 0, NormalStoreNum float default 0, MinStoreNum float default 0, MaxStoreNum float default 0,
 PriceIn float default 0, PriceOut float default 0, Price1 float default 0, Price2 float default 0, Price3 float default 0, Price4 float default 0,
 MyPicture image, RecordTime datetime, IsValid int default 0, MakeUpType int default 0, MakeUpList text default '0',
 PriceIn2 float default 0, PriceOutVip float default 0, PriceWholeSale float default 0, PriceWholeSale2 float default 0, PriceWholeSale3 float default 0, InOrder int default 0);
CREATE TABLE ProductInList(ID integer primary key autoincrement, CreatorID int default 0, SupplierID int default 0, RecordTime datetime, MyDescribe text COLLATE NOCASE,
 MakeUpLevel int default 0, MakeUpLevelDepth int default 0, IsValid int default 0, StoreType int default 0, ProductOutListID int default 0);
CREATE TABLE ProductOutList(ID integer primary key autoincrement, CreatorID int default 0, SellerID int default 0, RecordTime datetime, MyDescribe text COLLATE NOCASE,
 MakeUpLevel int default 0, MakeUpLevelDepth int default 0, IsValid int default 0, StoreType int default 0, ProductInListID int default 0);
CREATE TABLE ProductInListDraft(ID integer primary key autoincrement, CreatorID int default 0, SupplierID int default 0, RecordTime datetime, MyDescribe text COLLATE NOCASE,
 MakeUpLevel int default 0, MakeUpLevelDepth int default 0, StoreType int default 0);
CREATE TABLE ProductOutListDraft(ID integer primary key autoincrement, CreatorID int default 0, SellerID int default 0, RecordTime datetime, MyDescribe text COLLATE NOCASE,
 MakeUpLevel int default 0, MakeUpLevelDepth int default 0, StoreType int default 0);
CREATE TABLE ProductIn(ID integer primary key autoincrement, ProductID int default 0, InPrice float default 0, InNum float default 0, ProductInListID int default 0,
 RecordTime datetime, IsValid int default 0, MyDescribe text COLLATE NOCASE, MakeUpLevel int default 0, MakeUpLevelDepth int default 0, StoreType int default 0);
CREATE TABLE ProductInDraft(ID integer primary key autoincrement, ProductID int default 0, InPrice float default 0, InNum float default 0, ProductInListID int default 0,
 RecordTime datetime, IsValid int default 0, MyDescribe text COLLATE NOCASE, MakeUpLevel int default 0, MakeUpLevelDepth int default 0, StoreType int default 0);
CREATE TABLE ProductOut(ID integer primary key autoincrement, ProductID int default 0, ThenInPrice float default 0, OutPrice float default 0, OutNum float default 0,
 ProductOutListID int default 0, RecordTime datetime, IsValid int default 0, MyDescribe text COLLATE NOCASE, MakeUpLevel int default 0, MakeUpLevelDepth int default 0, StoreType int default 0);
CREATE TABLE ProductOutDraft(ID integer primary key autoincrement, ProductID int default 0, ThenInPrice float default 0, OutPrice float default 0, OutNum float default 0,
 ProductOutListID int default 0, RecordTime datetime, IsValid int default 0, MyDescribe text COLLATE NOCASE, MakeUpLevel int default 0, MakeUpLevelDepth int default 0, StoreType int default 0);

-- The rows that login and the first jobs need. The admin password is ModFunction.MD5("123",16).
INSERT INTO Manager(ClassID,UserName,UserPassWord,UserLevel,ContactName,LastLoginTime,LastLoginIp,MyCount) VALUES(0,'admin','ac59075b964b0715',0,'系统管理员','2024-01-01 00:00:00','127.0.0.1',0);
INSERT INTO UserClass(ClassName,ParentID,ClassDescribe,InOrder) VALUES('默认用户类别',0,'',0);
INSERT INTO SellerClass(ClassName,ParentID,ClassDescribe,InOrder) VALUES('默认代理商类别',0,'',0);
INSERT INTO SupplierClass(ClassName,ParentID,ClassDescribe,InOrder) VALUES('默认供应商类别',0,'',0);
INSERT INTO ProductClass(ClassName,ParentID,ClassDescribe,InOrder) VALUES('默认商品类别',0,'',0);
INSERT INTO UserMain(ClassID,UserName,UserPassWord,UserLevel,ContactName,SearchWord,Area,Telephone,Address,MyDescribe,LastLoginTime,LastLoginIp,MyCount)
 VALUES(1,'无名用户','123',1,'NoName','','NoArea','NoTelphone','NoAddress','NoDescribe','2024-01-01 00:00:00','127.0.0.1',0);
INSERT INTO SupplierMain(MyName,MyPassword,ClassID,UserLevel,Area,ContactName,SearchWord,Telephone,Address,MyDescribe) VALUES('无名供应商','',1,1,'NoArea','NoName','','NoTelephone','NoAddress','NoDescribe');
INSERT INTO SellerMain(MyName,MyPassword,ClassID,UserLevel,Area,ContactName,SearchWord,Telephone,Address,MyDescribe) VALUES('无名代理商','',1,1,'NoArea','NoName','','NoTelephone','NoAddress','NoDescribe');

-- Every key that Modcon reads; Config saves them by UPDATE only. PriceTypeArray names Price1..4
-- and StoreTypeArray StoreNum1 of ProductMain.
INSERT INTO CommonSetting(ItemKey,ItemValue) VALUES
('CompanyName','示例公司'),('ContactName','示例'),('Telephone','000-0000000'),('Facsimile','000-0000000'),('MobileTelephone','000-0000000'),
('PostalCode','510000'),('Address','中国广东'),('WebAddress','http://www.sample-soft.example/'),
('MyDescribe','备注：本公司以电脑出单为准，请保留原单。          示例科技(TEL:000-0000000)'),('MyNote',''),('OtherInfo',''),
('LockScreenPassword',''),('LockScreenPasswordNote',''),('AutoLockScreenWaitTime','0'),
('Unit','个|件|箱|包|套|台'),('ListDescribe','|现金|月结'),('PriceTypeArray','批发价|批发价2|批发价3|会员价'),('StoreTypeArray','副仓库'),
('DefaultPriceType','0'),('DefaultStoreType','0'),('DefaultUserId','1'),('DefaultSellerId','1'),('DefaultSupplierId','1'),('MakeUpLevel','0'),
('LeftMargin','5'),('TopMargin','0'),('RightMargin','5'),('BottomMargin','0'),
('PrintType','0'),('PrintPaperType','1'),('PrintPaperWidth','210'),('PrintPaperHeight','297'),('PrintPaperNum','1'),
('SmallPrintPaperWidth','80'),('SmallPrintPaperHeight','0'),('SmallPrintPaperNum','1'),
('IDColumnWidth','6'),('IDColumnInOrder','1'),('BarcodeColumnWidth','14'),('BarcodeColumnInOrder','2'),('NameColumnWidth','18'),('NameColumnInOrder','3'),
('TypeColumnWidth','11'),('TypeColumnInOrder','4'),('ModelStandardColumnWidth','18'),('ModelStandardColumnInOrder','5'),
('PriceColumnWidth','8'),('PriceColumnInOrder','6'),('NumColumnWidth','8'),('NumColumnInOrder','7'),('UnitColumnWidth','6'),('UnitColumnInOrder','8'),
('SubtotalColumnWidth','8'),('SubtotalColumnInOrder','9'),('DescribeColumnWidth','9'),('DescribeColumnInOrder','10'),
('PackageNumColumnWidth','0'),('PackageNumColumnInOrder','9'),('StoreTypeColumnWidth','0'),('StoreTypeColumnInOrder','11'),
('MakeUpLevelColumnWidth','0'),('MakeUpLevelColumnInOrder','12'),('BarcodeAutoCreate','1');
