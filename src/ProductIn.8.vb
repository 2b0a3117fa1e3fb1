' Builds and prints goods-receipt slips for the ProductIn form in two layouts, a wide sheet and a
' narrow ticket, and fills the supplier, operator, saved-order and draft-order combo boxes from
' the database. Each print method collects header text from the form's combo boxes and form-level
' fields such as PLID. It recounts totals through ProductCount while keeping MoneyInPut, then
' passes text blocks, their row counts and ProductInDataGridView to a print document class. Page
' height is estimated at about 25 units per text row. Tall documents prefer an installed paper
' size; otherwise a custom size of the computed height is used. Each loader clears its combo box,
' opens a ClassData connection, adds one item per row with the record ID as value, and closes the
' connection.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Math
Partial Public Class ProductIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the wide receipt: a title, a two-line header with order number, print time and
    ''' supplier details, a totals line, and a footer with copy colours, signature blanks and
    ''' company contacts. It prints only when the user confirms the print dialog.
    ''' </summary>
    Public Sub ProductListPrint()
        Dim PageNumber As Integer = 1
        Dim ContentBig1_Print, ContentBig2_Print, ContentBig3_Print As String
        Dim ContentSmall1_Print, ContentSmall2_Print, ContentSmall3_Print As String
        Dim ContentBig1, ContentBig2, ContentBig3 As String
        Dim ContentSmall1, ContentSmall2, ContentSmall3 As String
        ' Every block starts empty with zero rows, so slots this method never fills reach the
        ' print document as empty strings that add nothing to the height estimate.
        ContentBig1_Print = ""
        ContentBig2_Print = ""
        ContentBig3_Print = ""
        ContentSmall1_Print = ""
        ContentSmall2_Print = ""
        ContentSmall3_Print = ""
        ContentBig1 = ""
        ContentBig2 = ""
        ContentBig3 = ""
        ContentSmall1 = ""
        ContentSmall2 = ""
        ContentSmall3 = ""
        Dim ContentBig1Rows As Integer = 0
        Dim ContentBig2Rows As Integer = 0
        Dim ContentBig3Rows As Integer = 0
        Dim ContentSmall1Rows As Integer = 0
        Dim ContentSmall2Rows As Integer = 0
        Dim ContentSmall3Rows As Integer = 0
        '获得操作员姓名
        If CreatorComboBox.SelectedIndex = -1 Then
            ' With no operator selected, the logged-in user's name is used; CreatorName is a
            ' form-level field, so the value stays set after printing.
            CreatorName = UserName
        Else
            Dim item As item
            ' The printed operator is the selected item's text, that is, the label the list shows
            ' rather than a bare name.
            item = CType(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
            If item IsNot Nothing Then
                CreatorName = item.text.ToString
            End If
        End If

        '准备大纸上面的
        ContentBig1_Print = Modcon.CompanyName & "入库单"
        ' The title counts as two rows in the height estimate even though it is a single string.
        ContentBig1Rows = 2
        ListAccessDescribe = InStringFormat(ListDescribeComboBox.Text)
        ' This default header leaves underscore blanks so a supplier can be written in by hand
        ' when none is selected.
        ContentBig2 = "单号：" & PLID & "  打印时间：" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "" + vbLf
        ContentBig2 = ContentBig2 & "供应商：________ 联系人：_____ 客户电话：________ 地址：_____________________ " + vbLf
        ContentBig2Rows = 2
        '供应商选择
        If SupplierComboBox.SelectedIndex = -1 Then
            '不做任何处理
        Else
            Dim item As item
            item = CType(SupplierComboBox.Items(SupplierComboBox.SelectedIndex), item)
            If item IsNot Nothing Then
                Dim [MyClass] As New ClassData()
                If [MyClass].OpenDB = True Then
                    ' The supplier ID comes from CInt on the item's value, so a non-numeric value
                    ' throws here, outside the Try block, and ends the method before anything
                    ' prints.
                    Dim mystr As String = "select * From SupplierMain where ID=" & CInt(item.value) & ""
                    Dim Mydata As OleDbDataReader = [MyClass].GetDataReader(mystr)
                    ' Only the first matching row is read; if no supplier row matches, the blank
                    ' header built above stays.
                    If Mydata.Read Then
                        ContentBig1_Print = Modcon.CompanyName & "入库单"
                        ContentBig2 = "单号：" & PLID & "  打印时间：" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "" + vbLf
                        ' Bang syntax reads columns by name; a DBNull column turns into an empty
                        ' string through ToString.
                        ContentBig2 = ContentBig2 & "供应商：" & Mydata!MyName.ToString & " 联系人：" & Mydata!ContactName.ToString & " 客户电话：" & Mydata!Telephone.ToString & " 地址：" & Mydata!Address.ToString & "" + vbLf


                    End If
                    ' The reader is closed before the connection it was opened on.
                    Mydata.Close()
                    [MyClass].CloseDB()
                End If
            End If
        End If

        '商品数量统计
        ' The recount sets MoneyInPut to 0; the amount paid in the settlement window stays for the ticket.
        Dim MoneyPaid As Decimal = MoneyInPut
        Call ProductCount()
        MoneyInPut = MoneyPaid
        ' The summary is the label text left by the recount, indented by seven spaces;
        ' ContentBig3Rows stays 0, so this line is not counted in the height estimate.
        ContentBig3_Print = "       " & ProductCountLabel.Text
        '打印操作员名称
        ContentSmall2 = "" + vbLf + "白单(存根)          红单(客户)          黄单(回单)          蓝单(____)" + vbLf + "打单员：" & CreatorName & " 业务员：________ 仓管员：________ 检货员：________ (收/发)货员：________"
        ContentSmall2 = ContentSmall2 + vbLf + "电话：" & Telephone & "  传真：" & Facsimile & " 地址：" & Address
        ' Four rows cover the leading blank line, the colour line, the signature line and the
        ' contact line.
        ContentSmall2Rows = 4
        ContentSmall2 = ContentSmall2 & "" + vbLf
        ' One copy of the row count feeds both the document constructor and the height formula, so
        ' the two stay consistent.
        Dim contentsmall2row1 As Integer = ContentSmall2Rows
        Try
            '建立文档
            Dim pdoc As New StringPrintDocument(ContentBig1_Print, ContentBig1Rows, ContentBig2, ContentBig2Rows, ContentBig3_Print, ContentBig3Rows, ContentSmall1_Print, ContentSmall1Rows, ContentSmall2, contentsmall2row1, ContentSmall3_Print, ContentSmall3Rows, ProductInDataGridView, PageNumber, PLID)
            ' Page settings stored earlier replace the defaults, but the margins and paper size
            ' set below override those parts.
            If Not storedPageSettings Is Nothing Then
                pdoc.DefaultPageSettings = storedPageSettings
            End If
            '设置边距
            Dim customMargin As New Margins()
            customMargin.Left = 0
            customMargin.Right = 0
            customMargin.Top = 0
            customMargin.Bottom = 0
            Dim pdocNoMargin As New PrintDocument
            pdoc.DefaultPageSettings.Margins = customMargin
            Dim BigPaperHight As Integer
            ' Each row, grid or text, is 25 units. For example, 10 grid rows plus title 2, header
            ' 2, totals 0 and footer 4 gives 18 × 25 = 450.
            BigPaperHight = ProductInDataGridView.Rows.Count * 25 + ContentBig1Rows * 25 + ContentBig2Rows * 25 + ContentBig3Rows * 25 + contentsmall2row1 * 25
            ' The description adds one 25-unit row per 80 units of StrLen, rounded up. StrLen 100
            ' gives Ceiling(1.25) = 2, so 450 becomes 500.
            BigPaperHight = BigPaperHight + Ceiling(StrLen(MyDescribe) / 80) * 25
            ' The height is rounded up to a multiple of 575 (hundredths of an inch for PaperSize),
            ' so 500 becomes 575 and 600 becomes 1150.
            BigPaperHight = CInt(Math.Ceiling(BigPaperHight / 575) * 575)
            pdoc.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)

            ' This flag becomes true when any installed size is chosen, not only the one with that
            ' name.
            Dim IsZalmeLiaPaper As Boolean = False
            ' Above two blocks (more than 1150), an installed paper size is preferred. The order
            ' is a size named "ZalmeLia", then A2, then A3. None of the loops exits early, so
            ' within one pass the last matching size wins. If any is found, the computed height is
            ' not applied.
            If Math.Ceiling(BigPaperHight / 575) > 2 Then
                ' A new PrintDocument's PrinterSettings describe the default printer, so these
                ' paper sizes come from that printer, not from one picked later in the dialog.
                Dim pdocNoMargin1 As New PrintDocument
                For Each CustomPaper As System.Drawing.Printing.PaperSize In pdocNoMargin1.PrinterSettings.PaperSizes

                    If CustomPaper.PaperName.Equals("ZalmeLia") Then
                        pdoc.DefaultPageSettings.PaperSize = CustomPaper
                        IsZalmeLiaPaper = True
                    End If
                Next
                If IsZalmeLiaPaper = False Then

                    For Each CustomPaper As System.Drawing.Printing.PaperSize In pdocNoMargin1.PrinterSettings.PaperSizes

                        If CustomPaper.Kind = PaperKind.A2 Then
                            pdoc.DefaultPageSettings.PaperSize = CustomPaper
                            IsZalmeLiaPaper = True
                        End If

                    Next
                End If
                If IsZalmeLiaPaper = False Then

                    For Each CustomPaper As System.Drawing.Printing.PaperSize In pdocNoMargin1.PrinterSettings.PaperSizes

                        If CustomPaper.Kind = PaperKind.A3 Then
                            pdoc.DefaultPageSettings.PaperSize = CustomPaper
                            IsZalmeLiaPaper = True
                        End If

                    Next
                End If
            End If
            If IsZalmeLiaPaper = False Then
                ' The fallback is a custom 1000-wide sheet (ten inches) of the rounded height, for
                ' example 575 or 1150.
                pdoc.DefaultPageSettings.PaperSize = New Drawing.Printing.PaperSize("ZalmeLia", 1000, BigPaperHight)
                pdoc.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)
            End If
            ' The user may change printer or settings in the dialog; printing happens only when
            ' they click OK.
            Dim printdig1 As New PrintDialog
            printdig1.Document = pdoc
            Dim printres1 As System.Windows.Forms.DialogResult = printdig1.ShowDialog
            If printres1 = System.Windows.Forms.DialogResult.OK Then
                printdig1.Document.Print()
            End If

        Catch ex As Exception
            ' Any exception from building the document, showing the dialog or printing ends up
            ' here with a fixed message; the exception text is not shown.
            MsgBox("打印错误，打印失败！请联系相关技术人员。", MsgBoxStyle.Critical, "错误")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the narrow ticket: company name, a compact header with order number, operator ID,
    ''' time and supplier ID, a totals line, and a block with amount paid, amount due and change.
    ''' </summary>
    Public Sub ProductListPrintSmall()
        Dim PageNumber As Integer = 1
        Dim CreatorID As String '判断操作员编号
        Dim SupplierID As String '判断供应商编号
        Dim ContentBig1_Print, ContentBig2_Print, ContentBig3_Print As String
        Dim ContentSmall1_Print, ContentSmall2_Print, ContentSmall3_Print As String
        Dim ContentBig1, ContentBig2, ContentBig3 As String
        Dim ContentSmall1, ContentSmall2, ContentSmall3 As String
        ContentBig1_Print = ""
        ContentBig2_Print = ""
        ContentBig3_Print = ""
        ContentSmall1_Print = ""
        ContentSmall2_Print = ""
        ContentSmall3_Print = ""
        ContentBig1 = ""
        ContentBig2 = ""
        ContentBig3 = ""
        ContentSmall1 = ""
        ContentSmall2 = ""
        ContentSmall3 = ""
        Dim ContentBig1Rows As Integer = 0
        Dim ContentBig2Rows As Integer = 0
        Dim ContentBig3Rows As Integer = 0
        Dim ContentSmall1Rows As Integer = 0
        Dim ContentSmall2Rows As Integer = 0
        Dim ContentSmall3Rows As Integer = 0
        CreatorID = ""
        SupplierID = ""
        '获得操作员姓名
        If CreatorComboBox.SelectedIndex = -1 Then
            ' The ticket shows IDs rather than names. With no operator selected, the logged-in
            ' UserID is printed.
            CreatorID = CStr(UserID)
        Else
            Dim item As item
            item = CType(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
            If item IsNot Nothing Then
                CreatorID = item.value
            End If
        End If

        '获得供应商ID
        If SupplierComboBox.SelectedIndex = -1 Then
            ' With no supplier selected, the ticket prints supplier 0.
            SupplierID = "0"
        Else
            Dim item As item
            item = CType(SupplierComboBox.Items(SupplierComboBox.SelectedIndex), item)
            If item IsNot Nothing Then
                ' The CInt round trip turns the value into plain integer text. It throws on a
                ' non-numeric value, and that happens outside the Try block.
                SupplierID = CStr(CInt(item.value))
            End If
        End If
        '准备小票上面的
        ContentSmall1_Print = Modcon.CompanyName
        ContentSmall1Rows = 1
        ListAccessDescribe = InStringFormat(ListDescribeComboBox.Text)
        ' The compact yyyyMMdd date format keeps the header narrow enough for the ticket.
        ContentSmall2 = "单号" & PLID & " 操作" & CreatorID + vbLf
        ContentSmall2 = ContentSmall2 & "时间" & Now.ToString("yyyyMMdd HH:mm:ss") & " 项目" & SupplierID + vbLf
        ' This header counts as three rows in the height estimate.
        ContentSmall2Rows = 3
        ' The recount sets MoneyInPut to 0; the amount paid in the settlement window stays for the ticket.
        Dim MoneyPaid As Decimal = MoneyInPut
        Call ProductCount()
        MoneyInPut = MoneyPaid
        ContentSmall3_Print = "       " & ProductCountLabel.Text
        '计算实款
        ContentBig1 = "实款：" & MoneyInPut.ToString("#,##0.00")
        ' Change is paid minus due. For example, paid 100.00 and due 86.50 print "找回：13.50";
        ' underpayment prints a negative figure such as -13.50.
        ContentBig1 = ContentBig1 & vbLf & "应款：" & MoneyCount.ToString("#,##0.00") & "  找回：" & (MoneyInPut - MoneyCount).ToString("#,##0.00")
        ContentBig1Rows = 2
        ' One copy of the row count feeds both the constructor and the height formula.
        Dim contentbig1row1 As Integer = ContentBig1Rows
        Try
            ' StringPrintDocumentSmall places blocks by argument position, so the payment block
            ' goes in the slot where the wide receipt puts its footer.
            Dim pdoc As New StringPrintDocumentSmall(ContentSmall1_Print, ContentSmall1Rows, ContentSmall2, ContentSmall2Rows, ContentSmall3_Print, ContentSmall3Rows, ContentBig1_Print, ContentBig2Rows, ContentBig1, contentbig1row1, ContentBig3_Print, ContentBig3Rows, ProductInDataGridView, PageNumber, PLID)
            ' The ticket keeps its own stored page settings, separate from the wide receipt's.
            If Not storedPageSettingsSmall Is Nothing Then
                pdoc.DefaultPageSettings = storedPageSettingsSmall
            End If
            '设置边距
            Dim customMargin As New Margins()
            customMargin.Left = 0
            customMargin.Right = 0
            customMargin.Top = 0
            customMargin.Bottom = 0
            Dim pdocNoMargin As New PrintDocument()
            pdoc.DefaultPageSettings.Margins = customMargin
            ' Grid rows count 27 units each and text rows 25. For example, 8 grid rows plus 1 + 3
            ' + 0 + 2 text rows give 216 + 150 = 366.
            Dim SmallPageHight As Integer = ProductInDataGridView.Rows.Count * 27 + ContentSmall1Rows * 25 + ContentSmall2Rows * 25 + ContentSmall3Rows * 25 + contentbig1row1 * 25
            ' The description wraps at 20 units of StrLen per row. StrLen 45 adds 3 rows, so 366
            ' becomes 441. Unlike the wide receipt, this height is not rounded to a multiple of
            ' 575.
            SmallPageHight = SmallPageHight + Ceiling(StrLen(MyDescribe) / 20) * 25
            pdoc.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)

            Dim IsZalmeLiaPaper As Boolean = False
            ' Installed sizes are preferred only above 1150. At 441, Ceiling(441 / 575) is 1, so
            ' the custom size below is used.
            If Math.Ceiling(SmallPageHight / 575) > 2 Then

                Dim pdocNoMargin1 As New PrintDocument()
                For Each Custompaper As System.Drawing.Printing.PaperSize In pdocNoMargin1.PrinterSettings.PaperSizes
                    If Custompaper.PaperName.Equals("ZalmeLia") Then
                        pdoc.DefaultPageSettings.PaperSize = Custompaper
                        IsZalmeLiaPaper = True
                    End If
                Next
                If IsZalmeLiaPaper = False Then
                    For Each Custompaper As System.Drawing.Printing.PaperSize In pdocNoMargin1.PrinterSettings.PaperSizes

                        If Custompaper.Kind = PaperKind.A2 Then
                            pdoc.DefaultPageSettings.PaperSize = Custompaper
                            IsZalmeLiaPaper = True
                        End If

                    Next
                End If

                If IsZalmeLiaPaper = False Then
                    For Each Custompaper As System.Drawing.Printing.PaperSize In pdocNoMargin1.PrinterSettings.PaperSizes

                        If Custompaper.Kind = PaperKind.A3 Then
                            pdoc.DefaultPageSettings.PaperSize = Custompaper
                            IsZalmeLiaPaper = True
                        End If

                    Next
                End If
            End If
            If IsZalmeLiaPaper = False Then
                ' The fallback ticket is 300 wide (three inches) and exactly the estimated height.
                pdoc.DefaultPageSettings.PaperSize = New Drawing.Printing.PaperSize("ZalmeLia", 300, SmallPageHight)
                pdoc.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)
            End If
            Dim printdig1 As New PrintDialog
            printdig1.Document = pdoc
            Dim printres1 As System.Windows.Forms.DialogResult = printdig1.ShowDialog
            If printres1 = System.Windows.Forms.DialogResult.OK Then
                printdig1.Document.Print()
            End If
        Catch ex As Exception
            ' Failures show the same fixed message as the wide receipt.
            MsgBox("打印错误，打印失败！请联系相关技术人员。", MsgBoxStyle.Critical, "错误")
        End Try

    End Sub
    '======================LOADDING=========================
    '加载供应商
    Public Sub LoadSupplier(ByVal SelectID As Integer)
        ' Each item's value is the supplier ID and its text is "class:name-contact", ordered by
        ' class order, class name and name. The inner join leaves out suppliers with no matching
        ' class row.
        SupplierComboBox.Items.Clear()
        Dim [MyClass] As New ClassData
        Dim i As Integer = 0
        If [MyClass].OpenDB Then
            Dim Myds As DataSet = [MyClass].GetDateSet("select A.ID as 供应商ID,A.MyName as 名称,B.ClassName as 类别,A.UserLevel as 等级,A.Telephone as 电话,A.ContactName as 联系人,A.Address as 地址 from SupplierMain A,SupplierClass B Where A.ClassID=B.ClassID Order by B.InOrder,B.className,A.myName", "Supplier")
            For Each dr As DataRow In Myds.Tables("Supplier").Rows
                SupplierComboBox.Items.Add(New item(dr.Item("供应商ID").ToString, dr.Item("类别").ToString & ":" & dr.Item("名称").ToString & "-" & dr.Item("联系人").ToString))
                ' i tracks the index of the item just added, so the row whose ID equals SelectID
                ' becomes selected. If no row matches, the index stays -1 after Clear, which the
                ' print methods treat as no supplier.
                If CInt(dr.Item("供应商ID").ToString) = SelectID Then
                    SupplierComboBox.SelectedIndex = i
                End If
                i = i + 1
            Next
            ' If OpenDB fails, the list stays empty and nothing is selected.
            [MyClass].CloseDB()
        End If
    End Sub
    '加载操作员
    Public Sub LoadCreator(ByVal SelectID As Integer)
        ' Works like the supplier loader. Each item's value is the user ID and its text is
        ' "class:username-name"; an unmatched SelectID leaves the index at -1, so printing falls
        ' back to the logged-in user.
        CreatorComboBox.Items.Clear()
        Dim [MyClass] As New ClassData
        Dim i As Integer = 0
        If [MyClass].OpenDB Then
            Dim Myds As DataSet = [MyClass].GetDateSet("select A.ID as 用户ID,A.UserName as 用户名,A.ContactName as 名称,B.ClassName as 类别 from UserMain A,UserClass B Where A.ClassID=B.ClassID order by B.InOrder,B.ClassName,A.UserName", "Creator")
            For Each dr As DataRow In Myds.Tables("Creator").Rows
                CreatorComboBox.Items.Add(New item(dr.Item("用户ID").ToString, dr.Item("类别").ToString & ":" & dr.Item("用户名").ToString & "-" & dr.Item("名称").ToString))
                If CInt(dr.Item("用户ID").ToString) = SelectID Then
                    CreatorComboBox.SelectedIndex = i
                End If
                i = i + 1
            Next
            [MyClass].CloseDB()
        End If
    End Sub
    '加载保存的入库名单（LoadListIn）
    Public Sub LoadListIn()
        ' Lists saved orders newest first. Users who pass RoleCheck for "ByCreatorCheckBox" see
        ' every order; others see only orders whose CreatorID is their own UserID.
        ListInComboBox.Items.Clear()
        '显示保存的入库单名单
        Dim Myds As DataSet
        Dim [MyClass] As New ClassData
        If [MyClass].OpenDB Then
            If RoleCheck(UserLevel, "ByCreatorCheckBox") Then '根据权限判断该权限是否可以修改
                ' The left joins keep orders whose operator, operator class, supplier or supplier
                ' class rows are missing.
                Myds = [MyClass].GetDateSet("select distinct A.ID as 入库单号,A.RecordTime as 入库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SupplierID as 供应商ID,C.MyName as 供应商名称,C.ContactName as 供应商联系人,E.ClassName as 供应商类别,A.MyDescribe as 库单备注 from ((ProductInList A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SupplierMain C Left Join SupplierClass E On C.ClassID=E.ClassID) On A.SupplierID=C.ID) order by A.ID Desc", "ProductInList")
            Else
                Myds = [MyClass].GetDateSet("select distinct A.ID as 入库单号,A.RecordTime as 入库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SupplierID as 供应商ID,C.MyName as 供应商名称,C.ContactName as 供应商联系人,E.ClassName as 供应商类别,A.MyDescribe as 库单备注 from ((ProductInList A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SupplierMain C Left Join SupplierClass E On C.ClassID=E.ClassID) On A.SupplierID=C.ID) where A.CreatorID= " & CStr(Modcon.UserID) & " order by A.ID Desc", "ProductInList")
            End If
            For Each dr As DataRow In Myds.Tables("ProductInList").Rows
                ' The item's value is the order ID. The label starts with "I-", the year of
                ' RecordTime and the ID passed to PLIDStringFormat with width 8, followed by
                ' operator, supplier, time and remark fields separated by "|".
                ListInComboBox.Items.Add(New item(dr.Item("入库单号").ToString, "I-" & CDate(dr.Item("入库时间").ToString).Year & "-" & PLIDStringFormat(CStr(dr.Item("入库单号")), 8) & "|" & dr.Item("操作员类别") & "-" & dr.Item("操作员") & "-" & dr.Item("操作员姓名") & "|" & dr.Item("供应商类别") & "-" & dr.Item("供应商名称") & "-" & dr.Item("供应商联系人") & " |" & CDate(dr.Item("入库时间").ToString) & "|" & dr.Item("库单备注") & ""))
            Next
            [MyClass].CloseDB()
        End If
    End Sub
    '加载保存草稿名单(LoadListDraft)
    Public Sub LoadListDraft()
        ' Works like the saved-order loader but reads the ProductInListDraft table and prefixes
        ' each label with "(D)" so drafts stand out.
        ListDraftComboBox.Items.Clear()
        '显示保存的入库单名单
        Dim Myds As DataSet
        Dim [MyClass] As New ClassData
        If [MyClass].OpenDB Then
            If RoleCheck(UserLevel, "ByCreatorCheckBox") Then '根据权限判断该权限是否可以修改
                Myds = [MyClass].GetDateSet("select distinct A.ID as 入库单号,A.RecordTime as 入库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SupplierID as 供应商ID,C.MyName as 供应商名称,C.ContactName as 供应商联系人,E.ClassName as 供应商类别,A.MyDescribe as 库单备注 from ((ProductInListDraft A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SupplierMain C Left Join SupplierClass E On C.ClassID=E.ClassID) On A.SupplierID=C.ID) order by A.ID Desc", "ProductInListDraft")
            Else
                Myds = [MyClass].GetDateSet("select distinct A.ID as 入库单号,A.RecordTime as 入库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SupplierID as 供应商ID,C.MyName as 供应商名称,C.ContactName as 供应商联系人,E.ClassName as 供应商类别,A.MyDescribe as 库单备注 from ((ProductInListDraft A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SupplierMain C Left Join SupplierClass E On C.ClassID=E.ClassID) On A.SupplierID=C.ID) where A.CreatorID= " & CStr(Modcon.UserID) & " order by A.ID Desc", "ProductInListDraft")
            End If
            For Each dr As DataRow In Myds.Tables("ProductInListDraft").Rows
                ' RecordTime goes through ToString and CDate, so its year and displayed time
                ' follow the current culture's date parsing.
                ListDraftComboBox.Items.Add(New item(dr.Item("入库单号").ToString, "(D)I-" & CDate(dr.Item("入库时间").ToString).Year & "-" & PLIDStringFormat(CStr(dr.Item("入库单号")), 8) & "|" & dr.Item("操作员类别") & "-" & dr.Item("操作员") & "-" & dr.Item("操作员姓名") & "|" & dr.Item("供应商类别") & "-" & dr.Item("供应商名称") & "-" & dr.Item("供应商联系人") & " |" & CDate(dr.Item("入库时间").ToString) & "|" & dr.Item("库单备注") & ""))
            Next
            [MyClass].CloseDB()
        End If

    End Sub
End Class
