' Prints the current outbound slip from ProductOutDataGridView and fills the form's combo boxes
' from the database. The two print methods read the creator and seller selections that LoadCreator
' and LoadSeller leave in their boxes. They build header, note, count and footer text with a line
' count for each, pass these with the grid to StringPrintDocument or StringPrintDocumentSmall,
' work out a paper height from the counts, and show a PrintDialog. Both recount the grid through
' ProductCount and keep MoneyInPut as it was before the recount. LoadListDraft and LoadListOut
' list saved slips as item entries whose value is the slip ID, limited to the current user's slips
' unless RoleCheck grants the "ByCreatorCheckBox" right.
Partial Public Class ProductOut
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Full-width slip: PaperType 3, a footer with copy labels and sign lines, and a paper height
    ''' rounded up to whole blocks of 575.
    ''' </summary>
    Public Sub ProductListPrint()
        Dim PaperType As Integer = 3 '纸张类型
        Dim NameList As String = ""
        Dim NoteList As String = ""
        Dim CountNote As String = ""
        Dim TotalList As String = ""
        Dim DescribeList As String = ""
        Dim ManageList As String = ""
        Dim Hline As Integer = 0
        Dim ManageHline As Integer = 0
        Dim NoteHline As Integer = 0
        Dim UnitHeight As Integer = 0
        Dim DescribeHline As Integer = 0
        Dim ManageListHline As Integer = 0
        ' With no creator selected, the logged-in UserName is printed. If the selected entry is
        ' not an item, CreatorName keeps whatever value it already had.
        If CreatorComboBox.SelectedIndex = -1 Then
            CreatorName = UserName
        Else
            Dim MyItem As item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
            If MyItem IsNot Nothing Then
                CreatorName = MyItem.text.ToString
            End If
        End If
        '打印头
        NameList = Modcon.CompanyName & "出库单"
        Hline = 2
        ' ListAccessDescribe is refreshed from the description box's text on every print.
        ListAccessDescribe = InStringFormat(ListDescribeComboBox.Text)
        ' The note has blank customer fields by default. They are filled in only when a seller is
        ' selected and found, so a failed lookup still prints a usable slip.
        NoteList = "单号：" & PLID & "  打印时间：" & Now.ToString("yyyy-MM-dd HH:mm:ss") & vbLf
        NoteList &= "客户：________ 联系人：_____ 客户电话：________ 地址：____________________ " & vbLf
        ' Two note lines: the slip number with the print time, and the customer line.
        ManageHline = 2
        '客户
        If SellerComboBox.SelectedIndex = -1 Then
        Else
            Dim MyItem As item = TryCast(SellerComboBox.Items(SellerComboBox.SelectedIndex), item)
            If MyItem IsNot Nothing Then
                Dim obj2 As ClassData = New ClassData
                If obj2.OpenDB Then
                    ' The seller ID comes from the item's value. This lookup runs outside the Try
                    ' below, so a database error here is not caught by its message box.
                    Dim SelectString As String = "select * From SellerMain where ID=" & CInt(MyItem.value) & ""
                    Dim MyDataReader As OleDb.OleDbDataReader = obj2.GetDataReader(SelectString)
                    ' When no SellerMain row matches, NoteList keeps the blank-field version set
                    ' above.
                    If MyDataReader.Read Then
                        NameList = Modcon.CompanyName & "出库单"
                        NoteList = "单号：" & PLID & "  打印时间：" & Now.ToString("yyyy-MM-dd HH:mm:ss") & vbLf
                        NoteList &= "客户：" & MyDataReader("MyName").ToString & " 联系人：" & MyDataReader("ContactName").ToString & " 客户电话：" & MyDataReader("Telephone").ToString & " 地址：" & MyDataReader("Address").ToString & vbLf & vbLf
                    Else
                    End If
                    ' Reader and connection are closed only on the path where OpenDB succeeded.
                    MyDataReader.Close()
                    obj2.CloseDB()
                End If
            End If
        End If
        '计数行
        ' The recount sets MoneyInPut to 0; the amount paid in the settlement window stays for the ticket.
        Dim MoneyPaid As Decimal = MoneyInPut
        ' ProductCount runs before ProductCountLabel is read, so the printed count follows the
        ' grid as it is now.
        ProductCount()
        MoneyInPut = MoneyPaid
        CountNote &= "       " & ProductCountLabel.Text
        '备注及操作员等
        DescribeList = vbLf & "白单(存根)          红单(客户)          黄单(回单)          蓝单(____)" & vbLf & "打单员：" & CreatorName & " 业务员：________ 仓管员：________ 检货员：________ (收/发)货员：________"
        DescribeList &= vbLf & "电话：" & Telephone & "  传真：" & Facsimile & " 地址：" & Address & vbLf
        DescribeHline = 4
        '铭文处理后
        DescribeList = DescribeList
        '数量处理
        DescribeHline = DescribeHline
        Dim pDoc As StringPrintDocument
        Try
            ' TotalList and ManageList stay empty with zero line counts, so only the name, note,
            ' count and describe blocks carry text.
            pDoc = New StringPrintDocument(NameList, Hline, NoteList, ManageHline, CountNote, NoteHline, TotalList, UnitHeight, DescribeList, DescribeHline, ManageList, ManageListHline, ProductOutDataGridView, PaperType, PLID)
            ' Stored settings replace the document defaults, but the margins and paper size set
            ' below still override them.
            If storedPageSettings IsNot Nothing Then
                pDoc.DefaultPageSettings = storedPageSettings ' 应用默认打印设置
            End If

            Dim MyPaperSize As Integer '纸张大小
            ' The height is 25 per grid row and per counted line, plus 25 for each started 80
            ' units of MyDescribe length. Example: 20 rows, Hline 2, ManageHline 2, DescribeHline
            ' 4 and a description of 100 units give 500+50+50+100+50 = 750.
            MyPaperSize = ProductOutDataGridView.Rows.Count * 25 + Hline * 25 + ManageHline * 25 + NoteHline * 25 + DescribeHline * 25 + Math.Ceiling(ModFunction.StrLen(MyDescribe) / 80) * 25
            ' Rounds up to a multiple of 575: 750 becomes 1150, and 1750 becomes 2300.
            MyPaperSize = Math.Ceiling(MyPaperSize / 575) * 575
            pDoc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
            Dim BePrintMatch As Boolean = False '是否找到使用的纸张
            ' Only slips of three or more blocks (1725 and up) look for a printer paper. The order
            ' is a paper named "ZalmeLia", then A2, then A3. The loops don't stop at a match, so
            ' the last matching entry in the list wins.
            If Math.Ceiling(MyPaperSize / 575) > 2 Then
                ' A new PrintDocument is used only to list the paper sizes its printer settings
                ' report. pDoc is not printed from here.
                Dim Pd As New System.Drawing.Printing.PrintDocument
                For Each [Each] As System.Drawing.Printing.PaperSize In Pd.PrinterSettings.PaperSizes
                    If [Each].PaperName.Equals("ZalmeLia") Then
                        pDoc.DefaultPageSettings.PaperSize = [Each]
                        BePrintMatch = True
                    End If
                Next
                If Not BePrintMatch Then
                    For Each [Each] As System.Drawing.Printing.PaperSize In Pd.PrinterSettings.PaperSizes
                        If [Each].Kind = System.Drawing.Printing.PaperKind.A2 Then
                            pDoc.DefaultPageSettings.PaperSize = [Each]
                            BePrintMatch = True
                        End If
                    Next
                End If
                If Not BePrintMatch Then
                    For Each [Each] As System.Drawing.Printing.PaperSize In Pd.PrinterSettings.PaperSizes
                        If [Each].Kind = System.Drawing.Printing.PaperKind.A3 Then
                            pDoc.DefaultPageSettings.PaperSize = [Each]
                            BePrintMatch = True
                        End If
                    Next
                End If
            End If
            ' The fallback is a custom paper named "ZalmeLia", 1000 wide and MyPaperSize tall
            ' (PaperSize takes hundredths of an inch). The 750 example, rounded to 1150, lands
            ' here because it is only two blocks.
            If Not BePrintMatch Then
                pDoc.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("ZalmeLia", 1000, MyPaperSize)
                pDoc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
            End If

            Dim pDialog As New PrintDialog
            pDialog.Document = pDoc
            Dim DialogResult As DialogResult = pDialog.ShowDialog()

            ' Printing happens only when the user confirms. It uses the printer picked in the
            ' dialog and the page settings already set on pDoc.
            If DialogResult = DialogResult.OK Then
                pDialog.Document.Print()
            End If

        Catch ex As Exception
            MsgBox("打印错误，打印失败！请联系相关技术人员。", MsgBoxStyle.Critical, "错误")
        End Try


    End Sub
    ''' <summary>
    ''' Narrow receipt: PaperType 1, creator and seller printed as IDs rather than names, and a
    ''' footer with the paid, due and change amounts.
    ''' </summary>
    Public Sub ProductListPrintSmall()
        Dim CreatorID As String = ""
        Dim SellerID As String = ""
        Dim PaperType As Integer = 1 '纸张类型
        Dim NameList As String = ""
        Dim NoteList As String = ""
        Dim CountNote As String = ""
        Dim TotalList As String = ""
        Dim DescribeList As String = ""
        Dim ManageList As String = ""
        Dim Hline As Integer = 0
        Dim ManageHline As Integer = 0
        Dim NoteHline As Integer = 0
        Dim UnitHeight As Integer = 0
        Dim DescribeHline As Integer = 0
        Dim ManageListHline As Integer = 0
        ' With no creator selected the current UserID is printed. With no seller selected the
        ' project field shows "0".
        If CreatorComboBox.SelectedIndex = -1 Then
            CreatorID = CStr(UserID)
        Else
            Dim MyItem As item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
            If MyItem IsNot Nothing Then
                CreatorID = MyItem.value
            End If
        End If
        If SellerComboBox.SelectedIndex = -1 Then
            SellerID = "0"
        Else
            Dim MyItem As item = TryCast(SellerComboBox.Items(SellerComboBox.SelectedIndex), item)
            If MyItem IsNot Nothing Then
                SellerID = CInt(MyItem.value)
            End If
        End If
        '打印头
        NameList = Modcon.CompanyName
        Hline = 1
        ListAccessDescribe = InStringFormat(ListDescribeComboBox.Text)
        NoteList &= "单号" & PLID & " 操作" & CreatorID & vbLf
        NoteList &= "时间" & Now.ToString("yyyyMMdd HH:mm:ss") & " 项目" & SellerID & vbLf
        ' Three header lines are counted here, though NoteList builds two.
        ManageHline = 3
        '计数行
        ' The recount sets MoneyInPut to 0; the amount paid in the settlement window stays for the ticket.
        Dim MoneyPaid As Decimal = MoneyInPut
        ProductCount()
        MoneyInPut = MoneyPaid
        CountNote &= "       " & ProductCountLabel.Text
        '备注及操作员等
        DescribeList = "实款：" & MoneyInPut.ToString("#,##0.00") & vbLf & "应款：" & MoneyCount.ToString("#,##0.00") & "  找回：" & (MoneyInPut - MoneyCount).ToString("#,##0.00")
        DescribeHline = 2
        '数量处理
        DescribeHline = DescribeHline
        Dim pDoc As StringPrintDocumentSmall
        Try
            pDoc = New StringPrintDocumentSmall(NameList, Hline, NoteList, ManageHline, CountNote, NoteHline, TotalList, UnitHeight, DescribeList, DescribeHline, ManageList, ManageListHline, ProductOutDataGridView, PaperType, PLID)
            If storedPageSettingsSmall IsNot Nothing Then
                pDoc.DefaultPageSettings = storedPageSettingsSmall ' 应用默认打印设置
            End If
            Dim MyMargins As New System.Drawing.Printing.Margins
            MyMargins.Left = 0
            MyMargins.Right = 0
            MyMargins.Top = 0
            MyMargins.Bottom = 0
            Dim pd As New System.Drawing.Printing.PrintDocument
            pDoc.DefaultPageSettings.Margins = MyMargins
            Dim MyPaperSize As Integer '纸张大小
            ' Rows count 27 each here, and the description adds 25 per started 20 units. The total
            ' is not rounded to 575. Example: 10 rows with Hline 1, ManageHline 3, DescribeHline 2
            ' and a 30-unit description give 270+25+75+50+50 = 470.
            MyPaperSize = ProductOutDataGridView.Rows.Count * 27 + Hline * 25 + ManageHline * 25 + NoteHline * 25 + DescribeHline * 25 + Math.Ceiling(ModFunction.StrLen(MyDescribe) / 20) * 25
            pDoc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
            Dim BePrintMatch As Boolean = False '是否找到使用的纸张
            ' A printer paper is searched for only above 1150 (more than two 575 blocks), using
            ' the same "ZalmeLia", A2, A3 order as the full-width slip.
            If Math.Ceiling(MyPaperSize / 575) > 2 Then
                Dim Pd2 As New System.Drawing.Printing.PrintDocument
                For Each [Each] As System.Drawing.Printing.PaperSize In Pd2.PrinterSettings.PaperSizes
                    If [Each].PaperName.Equals("ZalmeLia") Then
                        pDoc.DefaultPageSettings.PaperSize = [Each]
                        BePrintMatch = True
                    End If
                Next
                If Not BePrintMatch Then
                    For Each [Each] As System.Drawing.Printing.PaperSize In Pd2.PrinterSettings.PaperSizes
                        If [Each].Kind = System.Drawing.Printing.PaperKind.A2 Then
                            pDoc.DefaultPageSettings.PaperSize = [Each]
                            BePrintMatch = True
                        End If
                    Next
                End If
                If Not BePrintMatch Then
                    For Each [Each] As System.Drawing.Printing.PaperSize In Pd2.PrinterSettings.PaperSizes
                        If [Each].Kind = System.Drawing.Printing.PaperKind.A3 Then
                            pDoc.DefaultPageSettings.PaperSize = [Each]
                            BePrintMatch = True
                        End If
                    Next
                End If
            End If
            If Not BePrintMatch Then
                ' The fallback receipt paper is 300 wide and exactly MyPaperSize tall.
                pDoc.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("ZalmeLia", 300, MyPaperSize)
                pDoc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
            End If

            Dim pDialog As New PrintDialog
            pDialog.Document = pDoc
            Dim DialogResult As DialogResult = pDialog.ShowDialog()

            If DialogResult = DialogResult.OK Then
                pDialog.Document.Print()
            End If

        Catch ex As Exception
            MsgBox("打印错误，打印失败！请联系相关技术人员。", MsgBoxStyle.Critical, "错误")
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the seller list and selects the entry whose ID equals SelectID. If no row matches,
    ''' the box is left with no selection after Clear, and the print methods then treat the seller
    ''' as absent.
    ''' </summary>
    Public Sub LoadSeller(ByVal SelectID As Integer)
        SellerComboBox.Items.Clear()
        Dim obj As ClassData = New ClassData
        Dim i As Integer = 0
        If obj.OpenDB Then
            Dim ds As DataSet
            ' The inner join leaves out sellers whose ClassID has no SellerClass row. Rows are
            ' ordered by class InOrder, class name and then seller name.
            ds = obj.GetDateSet("select A.ID as 代理商ID,A.MyName as 名称,B.ClassName as 类别,A.UserLevel as 等级,A.Telephone as 电话,A.ContactName as 联系人,A.Address as 地址 from SellerMain A,SellerClass B Where A.ClassID=B.ClassID order by B.InOrder,B.className,A.myName ", "Seller")
            For Each dr As DataRow In ds.Tables("Seller").Rows
                ' Each item's value is the seller ID as text, and its display text is
                ' "class:name-contact". The print methods read these values back.
                Me.SellerComboBox.Items.Add(New item(dr("代理商ID").ToString, dr("类别").ToString & ":" & dr("名称").ToString & "-" & dr("联系人").ToString))
                If CInt(dr("代理商ID").ToString) = SelectID Then
                    SellerComboBox.SelectedIndex = i
                End If
                ' i counts the items added so far, so it equals the index of the row just added
                ' when it is compared with SelectID.
                i = 1 + i
            Next
            obj.CloseDB()
        End If
    End Sub
    ''' <summary>
    ''' Works the same way as LoadSeller for users: the item's value is the user ID and its display
    ''' text is "class:username-contact name". It opens and closes the form-level obj connection
    ''' instead of a local one.
    ''' </summary>
    Public Sub LoadCreator(ByVal SelectID As Integer)
        CreatorComboBox.Items.Clear()
        Dim i As Integer = 0
        If obj.OpenDB Then
            Dim ds As DataSet
            ds = obj.GetDateSet("select A.ID as 用户ID,A.UserName as 用户名,A.ContactName as 名称,B.ClassName as 类别 from UserMain A,UserClass B Where A.ClassID=B.ClassID order by B.InOrder,B.ClassName,A.UserName", "Creator")
            For Each dr As DataRow In ds.Tables("Creator").Rows
                Me.CreatorComboBox.Items.Add(New item(dr("用户ID").ToString, dr("类别").ToString & ":" & dr("用户名").ToString & "-" & dr("名称").ToString))
                If CInt(dr("用户ID").ToString) = SelectID Then
                    CreatorComboBox.SelectedIndex = i
                End If
                i = 1 + i
            Next
            obj.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Lists draft slips, newest ID first, as items whose value is the draft ID.
    ''' </summary>
    Public Sub LoadListDraft()
        ListDraftComboBox.Items.Clear()
        Dim obj As ClassData = New ClassData
        If obj.OpenDB() Then
            Dim ds As DataSet
            ' Users with the "ByCreatorCheckBox" right see every draft. Everyone else sees only
            ' drafts whose CreatorID is their UserID.
            If CBool(RoleCheck(UserLevel, "ByCreatorCheckBox")) Then
                ' Left joins keep a draft even when its creator, seller or their classes no longer
                ' exist. Distinct drops duplicate joined rows.
                ds = obj.GetDateSet("select distinct A.ID as 出库单号,A.RecordTime as 出库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SellerID as 代理商ID,C.MyName as 代理商名称,C.ContactName as 代理商联系人,E.ClassName as 代理商类别,A.MyDescribe as 库单备注 from ((ProductOutListDraft A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SellerMain C Left Join SellerClass E On C.ClassID=E.ClassID) On A.SellerID=C.ID) order by A.ID Desc", "ProductOutListDraft")
            Else
                ds = obj.GetDateSet("select distinct A.ID as 出库单号,A.RecordTime as 出库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SellerID as 代理商ID,C.MyName as 代理商名称,C.ContactName as 代理商联系人,E.ClassName as 代理商类别,A.MyDescribe as 库单备注 from ((ProductOutListDraft A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SellerMain C Left Join SellerClass E On C.ClassID=E.ClassID) On A.SellerID=C.ID) where A.CreatorID= " & UserID & " order by A.ID Desc", "ProductOutListDraft")
            End If
            For Each dr As DataRow In ds.Tables("ProductOutListDraft").Rows
                ' The display text is "(D)O-" plus the record year and PLIDStringFormat of the ID
                ' at width 8. After that come creator, seller, the full time and the slip remark,
                ' separated by "|".
                ListDraftComboBox.Items.Add(New item(dr("出库单号").ToString, "(D)O-" & CStr(CDate(dr("出库时间").ToString).Year) & "-" & PLIDStringFormat(dr("出库单号"), 8) & "|" & dr("操作员类别") & "-" & dr("操作员") & "-" & dr("操作员姓名") & "|" & dr("代理商类别") & "-" & dr("代理商名称") & "-" & dr("代理商联系人") & " |" & CDate(dr("出库时间").ToString) & "|" & dr("库单备注") & ""))
            Next
            obj.CloseDB()
        End If
    End Sub
    ''' <summary>
    ''' Mirrors LoadListDraft for finished slips in ProductOutList. Items get an "O-" prefix instead
    ''' of "(D)O-", so drafts and finished slips can be told apart in their combo boxes.
    ''' </summary>
    Public Sub LoadListOut()
        ListOutComboBox.Items.Clear()
        Dim obj As ClassData = New ClassData
        If obj.OpenDB() Then
            Dim ds As DataSet
            ' The same role rule applies: with the right, all slips are shown; without it, only
            ' slips whose CreatorID equals UserID.
            If CBool(RoleCheck(UserLevel, "ByCreatorCheckBox")) Then
                ds = obj.GetDateSet("select distinct A.ID as 出库单号,A.RecordTime as 出库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SellerID as 代理商ID,C.MyName as 代理商名称,C.ContactName as 代理商联系人,E.ClassName as 代理商类别,A.MyDescribe as 库单备注 from ((ProductOutList A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SellerMain C Left Join SellerClass E On C.ClassID=E.ClassID) On A.SellerID=C.ID) order by A.ID Desc", "ProductOutList")
            Else
                ds = obj.GetDateSet("select distinct A.ID as 出库单号,A.RecordTime as 出库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SellerID as 代理商ID,C.MyName as 代理商名称,C.ContactName as 代理商联系人,E.ClassName as 代理商类别,A.MyDescribe as 库单备注 from ((ProductOutList A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SellerMain C Left Join SellerClass E On C.ClassID=E.ClassID) On A.SellerID=C.ID) where A.CreatorID= " & UserID & " order by A.ID Desc", "ProductOutList")
            End If
            For Each dr As DataRow In ds.Tables("ProductOutList").Rows
                ListOutComboBox.Items.Add(New item(dr("出库单号").ToString, "O-" & CStr(CDate(dr("出库时间").ToString).Year) & "-" & PLIDStringFormat(dr("出库单号"), 8) & "|" & dr("操作员类别") & "-" & dr("操作员") & "-" & dr("操作员姓名") & "|" & dr("代理商类别") & "-" & dr("代理商名称") & "-" & dr("代理商联系人") & " |" & CDate(dr("出库时间").ToString) & "|" & dr("库单备注") & ""))
            Next
            ' The connection is closed only after every row has been added to the box.
            obj.CloseDB()
        End If
    End Sub

End Class
