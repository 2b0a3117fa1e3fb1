' Prints stock-in slips from ProductInDataGridView in two layouts, applies composite-product stock
' movements, fills the supplier and creator combo boxes, and opens the related management dialogs.
' Both print methods follow the same steps. They read the filter check boxes and combos to build
' the list number (PLID), the creator and the header text, then call ProductCount and read
' ProductCountLabel for the foot. They pass the text blocks and their line counts to
' StringPrintDocument or StringPrintDocumentSmall, size the paper from the row count, and print
' only if the print dialog is confirmed. MakeUpProductDo uses the Obj instance from outside the
' method, so its connection must already be open; the combo loaders open and close their own
' ClassData.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class ProductInManage
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the full-width slip. CreatorName is not declared here, so this writes the shared
    ''' field; ProductListPrintSmall declares its own local instead.
    ''' </summary>
    Public Sub ProductListPrint()
        Dim ThePageLineType As Integer = 2
        Dim TheTitle As String = ""
        Dim TheTitleLine As String = ""
        Dim TheHead As String = ""
        Dim TheHeadLine As String = ""
        Dim TheFoot As String = ""
        Dim TheFootLine As String = ""

        Dim TheTitleLines As Integer = 0
        Dim TheHeadLines As Integer = 0
        Dim TheFootLines As Integer = 0
        Dim TheFootLines1 As Integer = 0
        Dim TheFootLines2 As Integer = 0
        Dim TheHeadLineLines As Integer = 0


        ' Falls back to the logged-in UserName when the creator filter is off or nothing is
        ' selected. If the selected entry is not an item, CreatorName keeps whatever value it
        ' already had.
        If ByCreatorCheckBox.Checked = False Or CreatorComboBox.SelectedIndex = -1 Then
            CreatorName = UserName

        Else
            Dim itemObject As item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)

            If itemObject IsNot Nothing Then

                CreatorName = itemObject.text.ToString()

            End If

        End If


        ' The underscores leave the list number blank for hand-filling. With the list filter on,
        ' it becomes "(R)" plus at most the first 15 characters of the selected text; for example,
        ' a 20-character text keeps only its first 15.
        PLID = "I-" & Now.ToString("yyyy") & "-" & "________"
        If ByListCheckBox.Checked = True And ListInComboBox.SelectedIndex <> -1 Then
            Dim itemObject As item = TryCast(ListInComboBox.Items(ListInComboBox.SelectedIndex), item)

            If itemObject IsNot Nothing Then
                PLID = "(R)" & Mid(itemObject.text.ToString(), 1, 15)

            End If

        End If
        '标题
        TheTitle = Modcon.CompanyName & "入库单"
        ' Line counts go both to the print document for layout and into the paper-height sum
        ' below.
        TheTitleLines = 2

        '标题

        '表头文字
        '取库单备注
        ListAccessDescribe = If(ProductInDataGridView.CurrentRow Is Nothing, "", ModFunction.InStringFormat(ProductInDataGridView.CurrentRow.Cells("库单备注").Value.ToString))

        ' This default header has blank supplier fields; it is rebuilt below only when a supplier
        ' record is found.
        TheHead = "单号：" & PLID & "  打印时间：" & (Now.ToString("yyyy-MM-dd HH:mm:ss")) & vbLf
        TheHead = TheHead & "供应商：________ 联系人：_____ 客户电话：________ 地址：_____________________ " & vbLf
        TheHeadLines = 2
        '表头文字


        '取得供应商信息
        If BySupplierCheckBox.Checked = True And SupplierComboBox.SelectedIndex <> -1 Then
            ' CInt needs a numeric item value; this lookup runs before the Try block, so a failure
            ' here is not caught by the print error message.
            Dim itemObject As item = TryCast(SupplierComboBox.Items(SupplierComboBox.SelectedIndex), item)

            If itemObject IsNot Nothing Then
                Dim Obj As New ZalmeLia.ClassData
                If Obj.OpenDB Then


                    Dim OdersSql As String

                    OdersSql = "select * From SupplierMain where ID=" & CInt(itemObject.value) & ""
                    Dim DataReader As OleDbDataReader = Obj.GetDataReader(OdersSql)

                    ' Only the first matching row is read; when there is none, the blank header
                    ' from above stays.
                    If DataReader.Read Then

                        TheTitle = Modcon.CompanyName & "入库单"


                        '表头文字

                        TheHead = "单号：" & PLID & "  打印时间：" & (Now.ToString("yyyy-MM-dd HH:mm:ss")) & vbLf
                        TheHead = TheHead & "供应商：" & DataReader.Item("MyName").ToString() & " 联系人：" & DataReader.Item("ContactName").ToString() & " 客户电话：" & DataReader.Item("Telephone").ToString() & " 地址：" & DataReader.Item("Address").ToString() & vbLf


                        '表头文字

                    End If
                    ' The reader is closed before CloseDB, and both run whether or not a row was
                    ' found.
                    DataReader.Close()
                    Obj.CloseDB()
                End If


            End If

        End If
        '取得供应商信息

        Me.ProductCount()

        ' The count text is read after the ProductCount call, so the foot shows the label as that
        ' call leaves it.
        TheFoot = "       " & ProductCountLabel.Text

        ' Telephone, Facsimile and Address are not set in this file; CreatorName is the value
        ' chosen at the top.
        TheFootLine = vbLf & "白单(存根)          红单(客户)          黄单(回单)          蓝单(____)" & vbLf & "打单员：" & CreatorName & " 业务员：________ 仓管员：________ 检货员：________ (收/发)货员：________"

        TheFootLine = TheFootLine & vbLf & "电话：" & Telephone & "  传真：" & Facsimile & " 地址：" & Address & vbLf

        ' Four lines are reserved for TheFootLine, and this count also feeds the height sum.
        TheFootLines2 = 4
        TheFootLine = TheFootLine
        TheFootLines2 = TheFootLines2
        Try
            ' The constructor arguments are positional. TheTitleLine and TheHeadLine are empty,
            ' with zero line counts.
            Dim MyPrintDocument As New StringPrintDocument(TheTitle, TheTitleLines, TheHead, TheHeadLines, TheFoot, TheFootLines, TheTitleLine, TheFootLines1, TheFootLine, TheFootLines2, TheHeadLine, TheHeadLineLines, ProductInDataGridView, ThePageLineType, PLID)
            ' PageSettings is a reference type, so the margin changes below also change the stored
            ' settings object.
            If Not Me.storedPageSettings Is Nothing Then
                MyPrintDocument.DefaultPageSettings = Me.storedPageSettings
            End If
            Dim MyMargins As New Margins

            MyMargins.Left = 0
            MyMargins.Right = 0
            MyMargins.Top = 0
            MyMargins.Bottom = 0

            Dim pd As New PrintDocument
            MyPrintDocument.DefaultPageSettings.Margins = MyMargins


            Dim PaperHeight As Integer = ProductInDataGridView.Rows.Count * 25 + (TheTitleLines * 25) + (TheHeadLines * 25) + (TheFootLines * 25) + (TheFootLines2 * 25)

            ' Adds one 25-unit line per 80 characters of MyDescribe: 170 characters gives
            ' ceiling(2.125) = 3, so +75 = 525. The total is then rounded up to a multiple of 575,
            ' giving 575.
            PaperHeight = PaperHeight + Math.Ceiling(StrLen(MyDescribe) / 80) * 25
            PaperHeight = Math.Ceiling(PaperHeight / 575) * 575

            MyPrintDocument.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)

            Dim PaperSizeFind As Boolean = False
            ' A named paper is looked for only when the height is more than two 575 blocks; here
            ' that means 1725 or more. The search order is a form named "ZalmeLia", then A2, then
            ' A3. Each loop keeps the last match because it never exits early, and documentTest
            ' reads the default printer's paper list.
            If Math.Ceiling(PaperHeight / 575) > 2 Then

                Dim documentTest As New PrintDocument

                For Each ps As Printing.PaperSize In documentTest.PrinterSettings.PaperSizes
                    '获取默认页面设置
                    If ps.PaperName.Equals("ZalmeLia") Then
                        MyPrintDocument.DefaultPageSettings.PaperSize = ps
                        PaperSizeFind = True

                    End If

                Next

                If Not PaperSizeFind Then


                    For Each ps As Printing.PaperSize In documentTest.PrinterSettings.PaperSizes
                        '获取A2页面设置

                        If ps.Kind = PaperKind.A2 Then
                            MyPrintDocument.DefaultPageSettings.PaperSize = ps
                            PaperSizeFind = True
                        End If

                    Next
                End If
                If Not PaperSizeFind Then
                    For Each ps As Printing.PaperSize In documentTest.PrinterSettings.PaperSizes
                        '获取A3页面设置
                        If ps.Kind = PaperKind.A3 Then
                            MyPrintDocument.DefaultPageSettings.PaperSize = ps
                            PaperSizeFind = True
                        End If

                    Next
                End If


            End If

            ' Otherwise a custom paper 1000 wide by PaperHeight is used; PaperSize measures in
            ' hundredths of an inch, so 575 is 5.75 inches.
            If Not PaperSizeFind Then
                MyPrintDocument.DefaultPageSettings.PaperSize = New Printing.PaperSize("ZalmeLia", 1000, PaperHeight)
                MyPrintDocument.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)

            End If
            Dim PrintDialog As New PrintDialog()
            PrintDialog.Document = MyPrintDocument

            ' Printing happens only on OK; cancelling leaves nothing printed.
            Dim result As DialogResult = PrintDialog.ShowDialog()

            If (result = Windows.Forms.DialogResult.OK) Then
                ' Print the document.
                PrintDialog.Document.Print()
            End If
        Catch ex As Exception
            ' Any exception from building, sizing or printing ends here with a generic message,
            ' and the exception details are dropped.
            MsgBox("打印错误，打印失败！请联系相关技术人员。", MsgBoxStyle.Critical, "错误")

        End Try
    End Sub

    ''' <summary>
    ''' Narrow receipt variant with these differences: the creator and supplier are shown as IDs,
    ''' the foot holds money totals, the paper is 300 wide, rows are 27 units, and the height is not
    ''' rounded.
    ''' </summary>
    Public Sub ProductListPrintSmall()
        Dim ThePageLineType As Integer = 2
        Dim TheTitle As String
        Dim TheTitleLine As String = ""
        Dim TheHead As String = ""
        Dim TheHeadLine As String = ""
        Dim TheFoot As String = ""
        Dim TheFootLine As String = ""

        Dim TheTitleLines As Integer = 0
        Dim TheHeadLines As Integer = 0
        Dim TheFootLines As Integer = 0
        Dim TheFootLines1 As Integer = 0
        Dim TheFootLines2 As Integer = 0
        Dim TheHeadLineLines As Integer = 0


        TheTitle = ""
        ' This local shadows the shared CreatorName, so the wide slip's creator is unaffected.
        Dim CreatorName As String = ""
        If CreatorComboBox.SelectedIndex = -1 Or ByCreatorCheckBox.Checked = False Then
            ' Without a creator filter the logged-in UserID is shown; otherwise the selected
            ' item's value.
            CreatorName = UserID

        Else
            Dim itemObject As item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)

            If itemObject IsNot Nothing Then

                CreatorName = itemObject.value

            End If

        End If
        Dim SupplierValue = ""
        If SupplierComboBox.SelectedIndex = -1 Or BySupplierCheckBox.Checked = False Then
            ' "0" marks that no supplier filter is applied; otherwise the supplier's numeric ID is
            ' printed.
            SupplierValue = "0"
        Else
            Dim itemObject As item = TryCast(SupplierComboBox.Items(SupplierComboBox.SelectedIndex), item)

            If itemObject IsNot Nothing Then

                SupplierValue = CInt(itemObject.value)

            End If

        End If


        ' Unlike the wide slip, the placeholder here also carries the "(R)" prefix.
        PLID = "(R)I-" & Now.ToString("yyyy") & "-" & "________"
        If ByListCheckBox.Checked = True And ListInComboBox.SelectedIndex <> -1 Then
            Dim itemObject As item = TryCast(ListInComboBox.Items(ListInComboBox.SelectedIndex), item)

            If itemObject IsNot Nothing Then
                PLID = "(R)" & Mid(itemObject.text.ToString(), 1, 15)

            End If

        End If
        '标题
        TheTitle = Modcon.CompanyName
        TheTitleLines = 1

        '标题

        '表头文字
        '取库单备注
        ListAccessDescribe = If(ProductInDataGridView.CurrentRow Is Nothing, "", ModFunction.InStringFormat(ProductInDataGridView.CurrentRow.Cells("库单备注").Value.ToString))

        TheHead = "单号" & PLID & " 操作" & CreatorName & vbLf
        TheHead = TheHead & "时间" & (Now.ToString("yyyyMMdd HH:mm:ss")) & " 项目" & SupplierValue & vbLf
        ' Three header lines are reserved for layout and height.
        TheHeadLines = 3
        '表头文字

        Me.ProductCount()

        TheFoot = "       " & ProductCountLabel.Text

        ' Paid, due and change: for example, MoneyInPut 100 and MoneyCount 86.5 print 100.00,
        ' 86.50 and 13.50.
        TheFootLine = "实款：" & MoneyInPut.ToString("#,##0.00")
        TheFootLine = TheFootLine & vbLf & "应款：" & MoneyCount.ToString("#,##0.00") & "  找回：" & (MoneyInPut - MoneyCount).ToString("#,##0.00")
        TheFootLines2 = 2
        TheFootLines2 = TheFootLines2
        Try
            Dim MyPrintDocument As New StringPrintDocumentSmall(TheTitle, TheTitleLines, TheHead, TheHeadLines, TheFoot, TheFootLines, TheTitleLine, TheFootLines1, TheFootLine, TheFootLines2, TheHeadLine, TheHeadLineLines, ProductInDataGridView, ThePageLineType, PLID)
            If Not Me.storedPageSettingsSmall Is Nothing Then
                MyPrintDocument.DefaultPageSettings = Me.storedPageSettingsSmall
            End If
            Dim MyMargins As New Margins

            MyMargins.Left = 0
            MyMargins.Right = 0
            MyMargins.Top = 0
            MyMargins.Bottom = 0

            Dim pd As New PrintDocument
            MyPrintDocument.DefaultPageSettings.Margins = MyMargins


            Dim PaperHeight As Integer = ProductInDataGridView.Rows.Count * 27 + (TheTitleLines * 25) + (TheHeadLines * 25) + (TheFootLines * 25) + (TheFootLines2 * 25)

            ' Twenty characters per line: 45 characters adds ceiling(2.25) × 25 = 75, giving 360,
            ' which is used as the exact paper height.
            PaperHeight = PaperHeight + Math.Ceiling(StrLen(MyDescribe) / 20) * 25

            MyPrintDocument.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)

            Dim PaperSizeFind As Boolean = False
            ' The test runs on the unrounded height, so named papers are tried once the height
            ' exceeds 1150.
            If Math.Ceiling(PaperHeight / 575) > 2 Then

                Dim documentTest As New PrintDocument

                For Each ps As Printing.PaperSize In documentTest.PrinterSettings.PaperSizes
                    '获取默认页面设置
                    If ps.PaperName.Equals("ZalmeLia") Then
                        MyPrintDocument.DefaultPageSettings.PaperSize = ps
                        PaperSizeFind = True

                    End If

                Next

                If Not PaperSizeFind Then


                    For Each ps As Printing.PaperSize In documentTest.PrinterSettings.PaperSizes
                        '获取A2页面设置

                        If ps.Kind = PaperKind.A2 Then
                            MyPrintDocument.DefaultPageSettings.PaperSize = ps
                            PaperSizeFind = True
                        End If

                    Next
                End If
                If Not PaperSizeFind Then
                    For Each ps As Printing.PaperSize In documentTest.PrinterSettings.PaperSizes
                        '获取A3页面设置
                        If ps.Kind = PaperKind.A3 Then
                            MyPrintDocument.DefaultPageSettings.PaperSize = ps
                            PaperSizeFind = True
                        End If

                    Next
                End If


            End If

            If Not PaperSizeFind Then
                ' 300 hundredths of an inch gives a 3-inch-wide roll, with the height taken
                ' directly from the sum above.
                MyPrintDocument.DefaultPageSettings.PaperSize = New Printing.PaperSize("ZalmeLia", 300, PaperHeight)
                MyPrintDocument.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)

            End If
            Dim PrintDialog As New PrintDialog()
            PrintDialog.Document = MyPrintDocument

            Dim result As DialogResult = PrintDialog.ShowDialog()

            If (result = Windows.Forms.DialogResult.OK) Then
                ' Print the document.
                PrintDialog.Document.Print()
            End If
        Catch ex As Exception
            MsgBox("打印错误，打印失败！请联系相关技术人员。", MsgBoxStyle.Critical, "错误")

        End Try
    End Sub
    ''' <summary>
    ''' Expands a composite product into its components. MakeUpType 1 reads the component list from
    ''' ProductInDraft, and any other positive type reads it from ProductOutDraft. The list ID is
    ''' the product's MakeUpList. Each component's quantity is ProductNum times its 数量. Example: 2 ×
    ''' 3 = 6.
    ''' </summary>
    Public Sub MakeUpProductDo(ByVal ProductTypeDo As Integer, ByVal ProductId As Integer, ByVal ProductNum As Decimal, ByVal ProductListId As Integer, ByVal MakeUpLevel As Integer, ByVal MakeUpLevelDepth As Integer, ByVal StoreType As Integer)

        Dim DoType As String = ""
        If ProductTypeDo = 1 Then
            DoType = "Add"
        ElseIf ProductTypeDo = 2 Then
            DoType = "Edit"
        ElseIf ProductTypeDo = 3 Then
            DoType = "Delete"
        End If
        Dim MakeUpType As Integer = 0
        Dim MakeUpList As Integer = 0
        ' With no ProductMain row, both values stay 0 and nothing is done.
        Dim ReadSql As String = "select * From ProductMain where ID=" & InNumFormat(ProductId) & ""

        Dim TheDataTableRead As DataTable = Obj.GetDateSetNoName(ReadSql).Tables(0)
        If TheDataTableRead.Rows.Count > 0 Then
            MakeUpType = Convert.ToInt32(InNumFormat(TheDataTableRead.Rows(0).Item("MakeUpType").ToString))
            MakeUpList = Convert.ToInt32(InNumFormat(TheDataTableRead.Rows(0).Item("MakeUpList").ToString))

        End If
        TheDataTableRead = Nothing
        ' Both values must be positive; a plain product, or one with no list, leaves the database
        ' untouched.
        If MakeUpType > 0 And MakeUpList > 0 Then
            Dim ds As DataSet
            If MakeUpType = 1 Then
                ds = Obj.GetDateSet("select distinct A.ID as 商品入库ID,A.ProductID as 商品ID,B.MyName as 商品名称,B.PriceIn as 现在入库价,A.InPrice as 入库价,A.InNum as 数量,A.ProductInListID as 入库单号,A.RecordTime as 入库日期,B.MyDescribe as 商品描述,B.MakeUpType as 组成类型,B.MakeUpList as 组成列表,A.MyDescribe as 备注,A.StoreType as 仓库 from (ProductInDraft A left join ProductMain B  On A.ProductID=B.ID)  Where A.ID>0 and A.ProductInListID=" & MakeUpList & "", "MakeUpProductDraft")
            Else
                ds = Obj.GetDateSet("select distinct A.ID as 商品出库ID,A.ProductID as 商品ID,B.MyName as 商品名称,B.PriceIn as 现在入库价,A.ThenInPrice as 入库价,A.OutPrice as 出库价,A.OutNum as 数量,A.ProductOutListID as 出库单号,A.RecordTime as 出库日期,B.MyDescribe as 商品描述,B.MakeUpType as 组成类型,B.MakeUpList as 组成列表,A.MyDescribe as 备注,A.StoreType as 仓库 from (ProductOutDraft A left join ProductMain B  On A.ProductID=B.ID)  Where A.ID>0 and A.ProductOutListID=" & MakeUpList & "", "MakeUpProductDraft")


            End If

            For Each dataRowNow As DataRow In ds.Tables("MakeUpProductDraft").Rows

                Dim TheUpBody As New DataGridViewRow

                Dim UpStr As String = ""
                ' A component that is itself composite is expanded further while levels remain
                ' (MakeUpLevel - 1 > 0). Its ProductOut row with IsValid=6 gets the quantity added
                ' first, and then the method recurses.
                If MakeUpLevel - 1 > 0 And InNumFormat(dataRowNow.Item("组成类型")) > 0 And InNumFormat(dataRowNow.Item("组成列表")) > 0 Then
                    ' The matched level MakeUpLevel+MakeUpLevelDepth stays constant across
                    ' recursion. For example, level 3 with depth 0 matches level 3 and depth 1,
                    ' and the next call (level 2, depth 1) matches level 3 and depth 2.
                    UpStr = "update  ProductOut set OutNum=OutNum+(" & InNumFormat(InNumFormat(ProductNum) * InNumFormat(dataRowNow.Item("数量").ToString)) & ") where IsValid=6 and ProductOutListID=" & ProductListId & " and ProductID=" & InNumFormat(dataRowNow.Item("商品ID").ToString) & " and MakeUpLevel=" & MakeUpLevel + MakeUpLevelDepth & " and MakeUpLevelDepth=" & MakeUpLevelDepth + 1 & " and StoreType=" & StoreType
                    Obj.ExecuteCommand(UpStr)

                    ' MakeUpLevel drops by one on each call, so recursion stops once it reaches 1
                    ' and the else branch is taken.
                    MakeUpProductDo(ProductTypeDo, InNumFormat(dataRowNow.Item("商品ID").ToString), InNumFormat(ProductNum) * InNumFormat(dataRowNow.Item("数量").ToString), ProductListId, MakeUpLevel - 1, MakeUpLevelDepth + 1, StoreType)

                Else
                    ' Leaf components get their row marked IsValid=8 with the quantity added, then
                    ' stock is reduced.
                    UpStr = "update  ProductOut set IsValid=8,OutNum=OutNum+(" & InNumFormat(InNumFormat(ProductNum) * InNumFormat(dataRowNow.Item("数量").ToString)) & ") where  ProductOutListID=" & ProductListId & "  and ProductID=" & InNumFormat(dataRowNow.Item("商品ID").ToString) & " and MakeUpLevel=" & MakeUpLevel + MakeUpLevelDepth & " and MakeUpLevelDepth=" & MakeUpLevelDepth + 1 & " and StoreType=" & StoreType
                    Obj.ExecuteCommand(UpStr)
                    Dim StoreTypeStr As String = ""
                    ' StoreType 0 or less uses column StoreNum; for example, StoreType 2 uses
                    ' StoreNum2.
                    If StoreType <= 0 Then
                        StoreTypeStr = "StoreNum"
                    Else
                        StoreTypeStr = "StoreNum" & StoreType
                    End If

                    ' Subtracts the same product of quantities, for example 6, from that stock
                    ' column of the component.
                    UpStr = "update ProductMain set " & StoreTypeStr & "=" & StoreTypeStr & "-(" & (InNumFormat(ProductNum) * InNumFormat(dataRowNow.Item("数量").ToString())) & ")" & " where ID=" & InNumFormat(dataRowNow.Item("商品ID").ToString) & ""
                    Obj.ExecuteCommand(UpStr)

                End If

            Next
        Else

        End If

    End Sub


    '下拉列表
    Public Sub LoadSupplier(ByVal SelectID As Integer)
        ' Clearing first resets SelectedIndex to -1, so when no supplier matches SelectID nothing
        ' ends up selected.
        SupplierComboBox.Items.Clear()
        Dim ds As DataSet
        Dim Obj As New ClassData
        Dim i As Integer = 0
        If Obj.OpenDB Then
            ' Rows are ordered by class order, class name and then name, and i follows that order,
            ' so it equals each item's index in the list.
            ds = Obj.GetDateSet("select A.ID as 供应商ID,A.MyName as 名称,B.ClassName as 类别,A.UserLevel as 等级,A.Telephone as 电话,A.ContactName as 联系人,A.Address as 地址 from SupplierMain A,SupplierClass B Where A.ClassID=B.ClassID order by B.InOrder,B.ClassName,A.MyName ", "Supplier")
            For Each dataRowNow As DataRow In ds.Tables("Supplier").Rows

                ' The item value is the supplier ID; the text is "class:name-contact".
                Me.SupplierComboBox.Items.Add(New item(dataRowNow.Item("供应商ID").ToString, dataRowNow.Item("类别").ToString & ":" & dataRowNow.Item("名称").ToString & "-" & dataRowNow.Item("联系人").ToString))
                If CInt(dataRowNow.Item("供应商ID").ToString) = SelectID Then

                    SupplierComboBox.SelectedIndex = i
                End If
                i = i + 1
            Next
            Obj.CloseDB()
            ' The flag is set only when the database opened; on failure the combo stays empty.
            Me.IsLoadSupplier = True

        End If

    End Sub

    ''' <summary>
    ''' Same pattern as LoadSupplier, for users. The item value is the user ID; the text is
    ''' "class:username-contactname".
    ''' </summary>
    Public Sub LoadCreator(ByVal SelectID As Integer)
        CreatorComboBox.Items.Clear()
        Dim ds As DataSet
        Dim Obj As New ClassData
        Dim i As Integer = 0
        If Obj.OpenDB Then
            ds = Obj.GetDateSet("select A.ID as 用户ID,A.UserName as 用户名,A.ContactName as 名称,B.ClassName as 类别 from UserMain A,UserClass B Where A.ClassID=B.ClassID order by B.InOrder,B.ClassName,A.UserName", "Creator")
            For Each dataRowNow As DataRow In ds.Tables("Creator").Rows

                ' LoadCreator's ProductListPrint prints this text as the creator, while
                ' ProductListPrintSmall prints the value.
                Me.CreatorComboBox.Items.Add(New item(dataRowNow.Item("用户ID").ToString, dataRowNow.Item("类别").ToString & ":" & dataRowNow.Item("用户名").ToString & "-" & dataRowNow.Item("名称").ToString))
                If CInt(dataRowNow.Item("用户ID").ToString) = SelectID Then

                    CreatorComboBox.SelectedIndex = i
                End If
                i = i + 1
            Next
            Obj.CloseDB()
            ' IsLoadCreator is set only when the database opened.
            Me.IsLoadCreator = True

        End If

    End Sub

    Private Sub UserManageShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserManageShowButton.Click
        ' LastForm and LastFormEdit are set before the modal dialog opens, so they hold this
        ' form's name while that dialog runs.
        LastForm = "ProductInManage"
        LastFormEdit = True
        UserManage.ShowDialog()
    End Sub

    Private Sub SupplierManageShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierManageShowButton.Click
        ' Same handoff as the user button, for the supplier dialog.
        LastForm = "ProductInManage"
        LastFormEdit = True
        SupplierManage.ShowDialog()
    End Sub

    Private Sub ProductManageShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductManageShowButton.Click
        ' Same handoff, for the product dialog.
        LastForm = "ProductInManage"
        LastFormEdit = True
        ProductManage.ShowDialog()
    End Sub

End Class
