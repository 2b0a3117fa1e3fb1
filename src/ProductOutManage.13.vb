' Builds and prints stock-out slips for the list shown in the form's grid: a wide layout and a
' narrow receipt layout. Each print method gathers header, summary and footer text from the
' creator, seller and list combo boxes and passes it, with a line count for each part and the
' grid, to its print document class. It then estimates the page height from those counts and picks
' a printer paper or a custom paper of that height. A recursive routine pushes quantities of
' composite products down to their components in the ProductIn and ProductMain tables. Two loaders
' fill the seller and creator combo boxes, and three buttons open other management dialogs.
Imports System.Drawing.Printing

Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form


#Region "打印产品出库单"

    ''' <summary>
    ''' Each text part below has a matching MarginTime count of lines. The count goes to
    ''' StringPrintDocument and also into the height estimate. AddText and MyDetailname stay empty
    ''' with a count of zero in this layout.
    ''' </summary>
    Public Sub ProductListPrint()


        Dim MarginTime As Integer = 4

        Dim MyMasterName As String = ""
        Dim ListAccessDescribe As String = ""
        Dim MyDetailname As String = ""
        Dim ProductAccess As String = ""
        Dim AddText As String = ""
        Dim OrderAccess As String = ""

        Dim MyMasterNameMarginTime As Integer = 0
        Dim ListAccessDescribeMarginTime As Integer = 0
        Dim MyDetailnameMarginTime As Integer = 0
        Dim ProductAccessMarginTime As Integer = 0
        Dim AddTextMarginTime As Integer = 0
        Dim OrderAccessMarginTime As Integer = 0

        ' When the creator filter is off or nothing is selected, the logged-in UserName is
        ' printed. If the selected entry is not an item, CreatorName keeps whatever value it
        ' already had.
        If ByCreatorCheckBox.Checked = False Or CreatorComboBox.SelectedIndex = -1 Then
            CreatorName = UserName
        Else
            Dim oItem As item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)

            If Not oItem Is Nothing Then
                CreatorName = oItem.text.ToString()
            End If
        End If
        ' The default slip number is the current year followed by blanks to fill in by hand. A
        ' selected list replaces it with "(R)" plus the first 15 characters of the list's text, or
        ' the whole text if it is shorter.
        PLID = "(R)O-" + Now.ToString("yyyy") + "-________"
        If ByListCheckBox.Checked = True And ListOutComboBox.SelectedIndex <> -1 Then
            Dim oItem As item = TryCast(ListOutComboBox.Items(ListOutComboBox.SelectedIndex), item)

            If Not oItem Is Nothing Then
                PLID = "(R)" + Mid(oItem.text.ToString(), 1, 15)
            End If
        End If

        MyMasterName = Modcon.CompanyName & "出库单"
        MyMasterNameMarginTime = 2
        ' This runs before the Try block, so the grid must have a current row. Without one, the
        ' error is raised out of the method instead of showing the message box.
        Modcon.ListAccessDescribe = InStringFormat(ProductOutDataGridView.CurrentRow.Cells("库单备注").Value.ToString())
        ' These default header lines leave blanks for the customer's details. They are kept when
        ' no seller is selected or the seller lookup returns no row.
        ListAccessDescribe = "单号：" + PLID + "  打印时间：" + Now.ToString("yyyy-MM-dd HH:mm:ss") + Chr(10)
        ListAccessDescribe += "客户：________ 联系人：_____ 客户电话：________ 地址：____________________ " & Chr(10)
        ListAccessDescribeMarginTime = 2

        ' When a seller is selected and found, the customer line is rebuilt from SellerMain with
        ' name, contact, phone and address. It ends with an extra line break, but
        ' ListAccessDescribeMarginTime stays 2.
        If BySellerCheckBox.Checked = True And SellerComboBox.SelectedIndex <> -1 Then
            Dim oItem As item = TryCast(SellerComboBox.Items(SellerComboBox.SelectedIndex), item)

            If Not oItem Is Nothing Then
                Dim Obj As New ClassData
                If Obj.OpenDB Then
                    Dim CmdString As String = "select * From SellerMain where ID=" & CInt(oItem.value) & ""
                    Dim SellerReader As System.Data.OleDb.OleDbDataReader = Obj.GetDataReader(CmdString)
                    If SellerReader.Read() Then
                        MyMasterName = Modcon.CompanyName & "出库单"
                        ListAccessDescribe = "单号：" + PLID + "  打印时间：" + Now.ToString("yyyy-MM-dd HH:mm:ss") + Chr(10)
                        ListAccessDescribe += "客户：" + SellerReader("MyName").ToString() + " 联系人：" + SellerReader("ContactName").ToString() + " 客户电话：" + SellerReader("Telephone").ToString() + " 地址：" + SellerReader("Address").ToString() + Chr(10) + Chr(10)
                    Else

                    End If
                    SellerReader.Close()
                    Obj.CloseDB()
                End If
            End If
        End If

        ' ProductCount is called before ProductCountLabel.Text is read. That text, indented by
        ' seven spaces, becomes the summary part, which has a line count of 0 here.
        ProductCount()
        ProductAccess = "       " & ProductCountLabel.Text

        ' The footer holds the copy-colour legend and the signature blanks, with CreatorName as
        ' the slip maker. It ends with the company phone, fax and address, and is counted as four
        ' lines.
        OrderAccess = Chr(10) + "白单(存根)          红单(客户)          黄单(回单)          蓝单(____)" + Chr(10) + "打单员：" & CreatorName & " 业务员：________ 仓管员：________ 检货员：________ (收/发)货员：________"
        OrderAccess += Chr(10) + "电话：" + Telephone + "  传真：" + Facsimile + " 地址：" + Address + Chr(10)
        OrderAccessMarginTime = 4

        Dim ListparaString As String = OrderAccess
        Dim ListparaInt As Integer = OrderAccessMarginTime
        Try
            ' The constructor arguments are positional pairs of text and line count. Their order
            ' differs from StringPrintDocumentSmall, so take care when changing either call.
            Dim ReceivePrint As New StringPrintDocument(MyMasterName, MyMasterNameMarginTime, ListAccessDescribe, ListAccessDescribeMarginTime, ProductAccess, ProductAccessMarginTime, AddText, AddTextMarginTime, ListparaString, ListparaInt, MyDetailname, MyDetailnameMarginTime, ProductOutDataGridView, MarginTime, PLID)

            ' Stored page settings are reused when present, but their margins are set to zero just
            ' after.
            If Not storedPageSettings Is Nothing Then
                ReceivePrint.DefaultPageSettings = storedPageSettings
            End If
            Dim RePostm As New Margins()
            RePostm.Left = 0
            RePostm.Right = 0
            RePostm.Top = 0
            RePostm.Bottom = 0
            Dim PrintDocumentReceive As New Printing.PrintDocument()
            ReceivePrint.DefaultPageSettings.Margins = RePostm

            ' Each grid row and each counted text line takes 25 units. Example: 10 rows with
            ' counts 2+2+0+4 gives (10+8)*25 = 450.
            Dim RePostmNeedHeight As Integer = ProductOutDataGridView.Rows.Count * 25 + MyMasterNameMarginTime * 25 + ListAccessDescribeMarginTime * 25 + ProductAccessMarginTime * 25 + ListparaInt * 25
            ' One more 25-unit line is added per started 80 units of StrLen(MyDescribe). Example:
            ' a length of 100 gives Ceiling(1.25) = 2, so 450 + 50 = 500.
            RePostmNeedHeight += Math.Ceiling(StrLen(MyDescribe) / 80) * 25
            ' The height is rounded up to a whole multiple of 575. Example: 500 becomes 575 and
            ' 600 becomes 1150.
            RePostmNeedHeight = Math.Ceiling(RePostmNeedHeight / 575) * 575
            ReceivePrint.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)

            ' HasSet records whether one of the printer's own paper sizes was chosen. It stays
            ' False whenever the rounded height is 1150 or less.
            Dim HasSet As Boolean = False

            ' This branch runs only for heights of more than two pages (over 1150). It tries a
            ' paper named "ZalmeLia", then A2, then A3. The loops do not stop at the first match,
            ' so the last matching size wins.
            If Math.Ceiling(RePostmNeedHeight / 575) > 2 Then
                ' A new PrintDocument is used only to list the paper sizes of the default printer.
                Dim ReceivePrintTemp As New Printing.PrintDocument()

                For Each pkSizeTemp As Drawing.Printing.PaperSize In ReceivePrintTemp.PrinterSettings.PaperSizes

                    If pkSizeTemp.PaperName.Equals("ZalmeLia") Then
                        ReceivePrint.DefaultPageSettings.PaperSize = pkSizeTemp
                        HasSet = True
                    End If
                Next
                If HasSet = False Then
                    For Each pkSizeTemp As Drawing.Printing.PaperSize In ReceivePrintTemp.PrinterSettings.PaperSizes
                        If pkSizeTemp.Kind = System.Drawing.Printing.PaperKind.A2 Then
                            ReceivePrint.DefaultPageSettings.PaperSize = pkSizeTemp
                            HasSet = True
                        End If
                    Next
                End If
                If HasSet = False Then
                    For Each pkSizeTemp As Drawing.Printing.PaperSize In ReceivePrintTemp.PrinterSettings.PaperSizes
                        If pkSizeTemp.Kind = System.Drawing.Printing.PaperKind.A3 Then
                            ReceivePrint.DefaultPageSettings.PaperSize = pkSizeTemp
                            HasSet = True
                        End If
                    Next
                End If

            End If
            ' If no printer paper was chosen, a custom paper 1000 wide and the rounded height tall
            ' is used. PaperSize units are hundredths of an inch, so 575 is 5.75 inches.
            If HasSet = False Then
                ReceivePrint.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("ZalmeLia", 1000, RePostmNeedHeight)
                ReceivePrint.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)
            End If
            ' The slip prints only when the dialog returns OK. Any exception inside the Try,
            ' including one raised while printing, ends in the same error message box.
            Dim PrintDialog1 As New System.Windows.Forms.PrintDialog()
            PrintDialog1.Document = ReceivePrint
            Dim DialogResult As DialogResult = PrintDialog1.ShowDialog()
            If DialogResult = Windows.Forms.DialogResult.OK Then
                PrintDialog1.Document.Print()
            End If
        Catch ex As Exception

            MsgBox("打印错误，打印失败！请联系相关技术人员。", MsgBoxStyle.Critical, "错误")
        End Try

    End Sub

    ''' <summary>
    ''' This is the narrow receipt version. It prints the creator ID and seller ID instead of names,
    ''' adds the payment lines, has no footer, and uses StringPrintDocumentSmall with ListparaString
    ''' placed before MyDetailname.
    ''' </summary>
    Public Sub ProductListPrintSmall()
        Dim MarginTime As Integer = 4
        Dim MyDetailname, ProductAccess As String
        Dim ProductAccessMarginTime, MyDetailnameMarginTime As Integer


        Dim MyMasterName As String = ""
        Dim ListAccessDescribe As String = ""
        Dim AddText As String = ""


        Dim MyMasterNameMarginTime As Integer = 0
        Dim ListAccessDescribeMarginTime As Integer = 0
        Dim AddTextMarginTime As Integer = 0

        Dim ListparaString As String = ""
        Dim ListparaInt As Integer = 0

        ' When the creator filter is off or nothing is selected, the logged-in UserID is used. If
        ' the selected entry is not an item, the ID stays empty.
        Dim CreatorID As String = ""

        If ByCreatorCheckBox.Checked = False Or CreatorComboBox.SelectedIndex = -1 Then
            CreatorID = UserID
        Else
            Dim oItem As item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)

            If Not oItem Is Nothing Then
                CreatorID = oItem.value
            End If
        End If

        ' SellerID is "0" when no seller is chosen. Otherwise it is the item value passed through
        ' CInt and stored back as text.
        Dim SellerID As String = ""
        If BySellerCheckBox.Checked = False Or SellerComboBox.SelectedIndex = -1 Then
            SellerID = "0"
        Else
            Dim oItem As item = TryCast(SellerComboBox.Items(SellerComboBox.SelectedIndex), item)

            If Not oItem Is Nothing Then
                SellerID = CInt(oItem.value)
            End If
        End If


        PLID = "(R)O-" + Now.ToString("yyyy") + "-________"
        ' ListID is set only when a list item is selected, and it is used only to build PLID.
        Dim ListID As String
        If ByListCheckBox.Checked = True And ListOutComboBox.SelectedIndex <> -1 Then
            Dim oItem As item = TryCast(ListOutComboBox.Items(ListOutComboBox.SelectedIndex), item)

            If Not oItem Is Nothing Then
                ListID = Mid(oItem.text.ToString(), 1, 15)
                PLID = "(R)" + ListID
            End If
        End If


        MyMasterName = Modcon.CompanyName
        MyMasterNameMarginTime = 1
        Modcon.ListAccessDescribe = InStringFormat(ProductOutDataGridView.CurrentRow.Cells("库单备注").Value.ToString())
        ' Two header lines are written: slip number with operator ID, then a compact timestamp
        ' with the seller ID. The part is counted as three lines for the height.
        ListAccessDescribe = "单号" + PLID + " 操作" + CreatorID + Chr(10)
        ListAccessDescribe += "时间" + Now.ToString("yyyyMMdd HH:mm:ss") + " 项目" + SellerID + Chr(10)
        ListAccessDescribeMarginTime = 3



        ProductCount()
        ProductAccess = "       " + ProductCountLabel.Text

        ' The payment lines show the amount paid and the amount due, then the change as their
        ' difference, with thousands separators and two decimals. Example: 100 paid and 86.5 due
        ' prints 13.50 as change, and underpayment prints a negative value.
        MyDetailname = "实款：" + MoneyInPut.ToString("#,##0.00")
        MyDetailname += Chr(10) + "应款：" + MoneyCount.ToString("#,##0.00") + "  找回：" + (MoneyInPut - MoneyCount).ToString("#,##0.00")
        MyDetailnameMarginTime = 2


        Try
            Dim ReceivePrint As New StringPrintDocumentSmall(MyMasterName, MyMasterNameMarginTime, ListAccessDescribe, ListAccessDescribeMarginTime, ProductAccess, ProductAccessMarginTime, ListparaString, ListparaInt, MyDetailname, MyDetailnameMarginTime, AddText, AddTextMarginTime, ProductOutDataGridView, MarginTime, PLID)
            If Not storedPageSettingsSmall Is Nothing Then
                ReceivePrint.DefaultPageSettings = storedPageSettingsSmall
            End If

            Dim RePostm As New Margins()
            RePostm.Left = 0
            RePostm.Right = 0
            RePostm.Top = 0
            RePostm.Bottom = 0
            Dim PrintDocumentReceive As New Printing.PrintDocument()
            ReceivePrint.DefaultPageSettings.Margins = RePostm


            ' Rows take 27 units here, and ProductAccessMarginTime was never assigned, so it
            ' counts as 0. Example: 5 rows with counts 1, 3 and 2 gives 135 + 150 = 285.
            Dim RePostmNeedHeight As Integer = ProductOutDataGridView.Rows.Count * 27 + MyMasterNameMarginTime * 25 + ListAccessDescribeMarginTime * 25 + ProductAccessMarginTime * 25 + MyDetailnameMarginTime * 25
            ' One line is added per started 20 units of StrLen(MyDescribe). This height is not
            ' rounded to 575, so the custom paper below is exactly this tall.
            RePostmNeedHeight += Math.Ceiling(StrLen(MyDescribe) / 20) * 25
            ReceivePrint.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)

            Dim HasSet As Boolean = False

            ' Because the height is unrounded, any value above 1150 makes Ceiling(h/575) at least
            ' 3 and triggers the printer paper search. Example: 1151 gives 3.
            If Math.Ceiling(RePostmNeedHeight / 575) > 2 Then
                Dim ReceivePrintTemp As New Printing.PrintDocument()

                For Each pkSizeTemp As Drawing.Printing.PaperSize In ReceivePrintTemp.PrinterSettings.PaperSizes

                    If pkSizeTemp.PaperName.Equals("ZalmeLia") Then
                        ReceivePrint.DefaultPageSettings.PaperSize = pkSizeTemp
                        HasSet = True
                    End If
                Next
                If HasSet = False Then
                    For Each pkSizeTemp As Drawing.Printing.PaperSize In ReceivePrintTemp.PrinterSettings.PaperSizes
                        If pkSizeTemp.Kind = System.Drawing.Printing.PaperKind.A2 Then
                            ReceivePrint.DefaultPageSettings.PaperSize = pkSizeTemp
                            HasSet = True
                        End If
                    Next
                End If
                If HasSet = False Then
                    For Each pkSizeTemp As Drawing.Printing.PaperSize In ReceivePrintTemp.PrinterSettings.PaperSizes
                        If pkSizeTemp.Kind = System.Drawing.Printing.PaperKind.A3 Then
                            ReceivePrint.DefaultPageSettings.PaperSize = pkSizeTemp
                            HasSet = True
                        End If
                    Next
                End If

            End If
            If HasSet = False Then
                ' The fallback receipt paper is 300 wide, which is 3 inches.
                ReceivePrint.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("ZalmeLia", 300, RePostmNeedHeight)
                ReceivePrint.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)
            End If
            Dim PrintDialog1 As New PrintDialog()
            PrintDialog1.Document = ReceivePrint
            Dim DialogResult As DialogResult = PrintDialog1.ShowDialog()
            If DialogResult = Windows.Forms.DialogResult.OK Then
                PrintDialog1.Document.Print()
            End If
        Catch ex As Exception

            MsgBox("打印错误，打印失败！请联系相关技术人员。", MsgBoxStyle.Critical, "错误")
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' The routine expands one composite product into its components. MakeUpType and MakeUpList of
    ''' the product pick a draft list to read: ProductInDraft when the type is 1, ProductOutDraft
    ''' otherwise. Each component's quantity is ProductNum times its own quantity. The routine uses
    ''' the form-level Obj and opens no connection of its own.
    ''' </summary>
    Public Sub MakeUpProductDo(ByVal ProductTypeDo As Integer, ByVal ProductId As Integer, ByVal ProductNum As Decimal, ByVal ProductListId As Integer, ByVal MakeUpLevel As Integer, ByVal MakeUpLevelDepth As Integer, ByVal StoreType As Integer)
        Dim DoStr As String = ""
        If ProductTypeDo = 1 Then
            DoStr = "Add"
        Else
            If ProductTypeDo = 2 Then
                DoStr = "Edit"
            Else
                If ProductTypeDo = 3 Then
                    DoStr = "Delete"
                End If
            End If
        End If

        Dim MakeUpType As Integer = 0
        Dim MakeUpList As Integer = 0
        ' If the product row is missing or either value is not positive, both stay 0 and the
        ' routine changes nothing.
        Dim CmdString As String = "select * From ProductMain where ID=" & InNumFormat(ProductId) & ""
        Dim dt As DataTable = Obj.GetDateSetNoName(CmdString).Tables(0)
        If dt.Rows.Count > 0 Then
            MakeUpType = Convert.ToInt32(InNumFormat(dt.Rows(0).Item("MakeUpType").ToString))
            MakeUpList = Convert.ToInt32(InNumFormat(dt.Rows(0).Item("MakeUpList").ToString))
        End If
        dt = Nothing
        If MakeUpType > 0 And MakeUpList > 0 Then

            Dim Ds As DataSet
            If MakeUpType = 1 Then
                Ds = Obj.GetDateSet("select distinct A.ID as 商品入库ID,A.ProductID as 商品ID,B.MyName as 商品名称,B.PriceIn as 现在入库价,A.InPrice as 入库价,A.InNum as 数量,A.ProductInListID as 入库单号,A.RecordTime as 入库日期,B.MyDescribe as 商品描述,B.MakeUpType as 组成类型,B.MakeUpList as 组成列表,A.MyDescribe as 备注,A.StoreType as 仓库 from (ProductInDraft A left join ProductMain B  On A.ProductID=B.ID)  Where A.ID>0 and A.ProductInListID=" & MakeUpList & "", "MakeUpProductDraft")

            Else
                Ds = Obj.GetDateSet("select distinct A.ID as 商品出库ID,A.ProductID as 商品ID,B.MyName as 商品名称,B.PriceIn as 现在入库价,A.ThenInPrice as 入库价,A.OutPrice as 出库价,A.OutNum as 数量,A.ProductOutListID as 出库单号,A.RecordTime as 出库日期,B.MyDescribe as 商品描述,B.MakeUpType as 组成类型,B.MakeUpList as 组成列表,A.MyDescribe as 备注,A.StoreType as 仓库 from (ProductOutDraft A left join ProductMain B  On A.ProductID=B.ID)  Where A.ID>0 and A.ProductOutListID=" & MakeUpList & "", "MakeUpProductDraft")

            End If

            For Each ProductDetail As DataRow In Ds.Tables("MakeUpProductDraft").Rows
                Dim ProductRow As New DataGridViewRow
                Dim DoStrUp As String = ""
                ' A component recurses only while levels remain (MakeUpLevel above 1) and it is
                ' itself composite. Each call lowers MakeUpLevel by one and raises the depth by
                ' one, so the recursion ends when the level reaches 1.
                If MakeUpLevel - 1 > 0 And InNumFormat(ProductDetail.Item("组成类型")) > 0 And InNumFormat(ProductDetail.Item("组成列表")) > 0 Then
                    ' Intermediate rows are matched by IsValid=6, list, product, level+depth,
                    ' depth+1 and store type. Each gets the scaled quantity added. Example:
                    ' ProductNum 2 and component quantity 3 adds 6.
                    DoStrUp = "update  ProductIn set InNum=InNum+(" & InNumFormat(InNumFormat(ProductNum) * InNumFormat(ProductDetail.Item("数量").ToString)) & ") where IsValid=6 and ProductInListID=" & ProductListId & " and ProductID=" & InNumFormat(ProductDetail.Item("商品ID").ToString) & " and MakeUpLevel=" & MakeUpLevel + MakeUpLevelDepth & " and MakeUpLevelDepth=" & MakeUpLevelDepth + 1 & " and StoreType=" & StoreType & ""
                    Obj.ExecuteCommand(DoStrUp)
                    MakeUpProductDo(ProductTypeDo, Convert.ToInt32(InNumFormat(ProductDetail.Item("商品ID").ToString)), InNumFormat(ProductNum) * InNumFormat(ProductDetail.Item("数量").ToString), ProductListId, MakeUpLevel - 1, MakeUpLevelDepth + 1, StoreType)
                Else
                    ' Leaf components have their matching ProductIn rows marked IsValid=8 and
                    ' increased. The same scaled quantity is then added to stock in ProductMain.
                    DoStrUp = "update  ProductIn set IsValid=8,InNum=InNum+(" & InNumFormat(InNumFormat(ProductNum) * InNumFormat(ProductDetail.Item("数量").ToString)) & ") where  ProductInListID=" & ProductListId & "  and ProductID=" & InNumFormat(ProductDetail.Item("商品ID").ToString) & " and MakeUpLevel=" & MakeUpLevel + MakeUpLevelDepth & " and MakeUpLevelDepth=" & MakeUpLevelDepth + 1 & " and StoreType=" & StoreType & ""
                    Obj.ExecuteCommand(DoStrUp)
                    Dim TmpStr As String = ""
                    ' A store type of zero or below uses the StoreNum column. Any other type
                    ' appends its number, so store type 2 uses StoreNum2.
                    If StoreType <= 0 Then
                        TmpStr = "StoreNum"
                    Else
                        TmpStr = "StoreNum" & StoreType
                    End If

                    DoStrUp = "update ProductMain set " & TmpStr & "=" & TmpStr & "+(" & (InNumFormat(ProductNum) * InNumFormat(ProductDetail.Item("数量").ToString)) & ") where ID=" & InNumFormat(ProductDetail.Item("商品ID").ToString) & ""
                    Obj.ExecuteCommand(DoStrUp)
                End If
            Next
        Else

        End If
    End Sub

    ''' <summary>
    ''' The seller list is rebuilt in class order, then class name, then name. Each entry shows
    ''' "class:name-contact" and holds the ID as its value. The counter i follows the index of each
    ''' added entry, so the row matching SelectID becomes selected. IsLoadSeller is set only when
    ''' the database opened.
    ''' </summary>
    Public Sub LoadSeller(ByVal SelectID As Integer)
        SellerComboBox.Items.Clear()
        Dim Obj As New ClassData
        Dim i As Integer = 0
        If Obj.OpenDB Then
            Dim Ds As DataSet = Obj.GetDateSet("select A.ID as 代理商ID,A.MyName as 名称,B.ClassName as 类别,A.UserLevel as 等级,A.Telephone as 电话,A.ContactName as 联系人,A.Address as 地址 from SellerMain A,SellerClass B Where A.ClassID=B.ClassID order by B.InOrder,B.ClassName,A.MyName ", "Seller")
            For Each dtRow As DataRow In Ds.Tables("Seller").Rows

                SellerComboBox.Items.Add(New item(dtRow.Item("代理商ID").ToString, dtRow.Item("类别").ToString & ":" & dtRow.Item("名称").ToString & "-" & dtRow.Item("联系人").ToString))

                ' CInt on the ID throws if the column text is not numeric. When no ID matches,
                ' nothing is selected.
                If CInt(dtRow.Item("代理商ID").ToString) = SelectID Then
                    SellerComboBox.SelectedIndex = i
                End If
                i = i + 1
            Next
            Obj.CloseDB()
            IsLoadSeller = True
        End If
    End Sub
    ''' <summary>
    ''' The creator list is built the same way from UserMain and UserClass. Each entry shows
    ''' "class:username-name" and holds the user ID as its value. IsLoadCreator is set only on a
    ''' successful open.
    ''' </summary>
    Public Sub LoadCreator(ByVal SelectID As Integer)
        CreatorComboBox.Items.Clear()
        Dim Obj As New ClassData
        Dim i As Integer = 0
        If Obj.OpenDB Then
            Dim Ds As DataSet = Obj.GetDateSet("select A.ID as 用户ID,A.UserName as 用户名,A.ContactName as 名称,B.ClassName as 类别 from UserMain A,UserClass B Where A.ClassID=B.ClassID order by B.InOrder,B.ClassName,A.UserName", "Creator")
            For Each dtRow As DataRow In Ds.Tables("Creator").Rows

                CreatorComboBox.Items.Add(New item(dtRow.Item("用户ID").ToString, dtRow.Item("类别").ToString & ":" & dtRow.Item("用户名").ToString & "-" & dtRow.Item("名称").ToString))

                If CInt(dtRow.Item("用户ID").ToString) = SelectID Then
                    CreatorComboBox.SelectedIndex = i
                End If
                i = i + 1
            Next
            Obj.CloseDB()
            IsLoadCreator = True
        End If
    End Sub

#Region "管理工作室改变"

    ''' <summary>
    ''' LastForm and LastFormEdit are set before the modal ShowDialog, so they hold this form's name
    ''' while the other form is open.
    ''' </summary>
    Private Sub UserManageShowButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserManageShowButton.Click
        LastForm = "ProductOutManage"
        LastFormEdit = True
        UserManage.ShowDialog()
    End Sub
    ''' <summary>
    ''' The seller dialog is opened with the same LastForm and LastFormEdit values set first.
    ''' </summary>
    Private Sub SellerManageShowButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SellerManageShowButton.Click
        LastForm = "ProductOutManage"
        LastFormEdit = True
        SellerManage.ShowDialog()
    End Sub

    ''' <summary>
    ''' The product dialog follows the same order: the caller values are set, then the form is shown
    ''' modally.
    ''' </summary>
    Private Sub ProductManageShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductManageShowButton.Click
        LastForm = "ProductOutManage"
        LastFormEdit = True
        ProductManage.ShowDialog()
    End Sub

#End Region

End Class
