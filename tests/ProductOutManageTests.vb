' Goods-out records (商品出库管理): the recorded sales as the main window's menu opens them, and what the
' form's jobs write.
Public Class ProductOutManageTests
    ' Logs in as admin (or as a new user of this level), records 甲 bought in at 2.00 with 1 left after
    ' list 1 sold 2 of it at 3.50, opens 商品出库管理 from its menu item and sets the dates from yesterday
    ' to the day after tomorrow.
    Private Shared Function Open(Optional level As Integer = -1) As ProductOutManage
        ' The default of -1 logs in as admin; for any level of 0 or more 李四 is added, and the
        ' level-3 test relies on him being user 2.
        If level < 0 Then
            UI.LogInAsAdmin()
        Else
            Dim login = UI.StartProgram()
            Exec("insert into UserMain(ClassID,UserName,UserPassWord,UserLevel,ContactName) values(?,?,?,?,?)", 1, "李四", "1", level, "李")
            login.TextBox1.Text = "李四" : login.TextBox2.Text = "1"
            login.LoginButton.PerformClick()
        End If
        Exec("insert into ProductMain(Barcode,ClassID,MyName,Brand,Model,Standard,MyDescribe,SearchWord,Unit,StoreNum,PriceIn,IsValid) values(?,?,?,?,?,?,?,?,?,?,?,?)",
             "690001", 1, "甲", "", "", "", "", "", "个", 1, 2, 1)
        ' The sale row is written directly, so 甲's stock is not lowered: it stays 1, and revoking
        ' the 2 sold brings it to 3.
        Sale(1, 1, 2, 3.5, 2, Now)
        UI.Forms.MainManage.ProductOutManageToolStripMenuItem.PerformClick()
        Dim f = UI.Forms.ProductOutManage
        ' The range runs from yesterday to two days ahead, so rows stamped now or tomorrow fall
        ' inside it.
        f.ByDateTimePicker1.Value = Now.AddDays(-1)
        f.ByDateTimePicker2.Value = Now.AddDays(2)
        UI.Seen.Clear()
        Return f
    End Function

    ' A sales list (made when it is new) and one line of it, as ProductOut records them.
    Private Shared Sub Sale(list As Integer, product As Integer, inPrice As Double, outPrice As Double, num As Double, time As Date, Optional store As Integer = 0)
        ' The list is created only the first time its ID is seen, so later lines join it and the
        ' list keeps the first line's time.
        If Scalar("select count(*) from ProductOutList where ID=" & list) = "0" Then
            Exec("insert into ProductOutList(ID,CreatorID,SellerID,RecordTime,MyDescribe) values(?,?,?,?,?)", list, 1, 1, time, "")
        End If
        ' store is written as StoreType: 0 by default, and 1 for the second store that StoreNum1
        ' counts in the revoke test.
        Exec("insert into ProductOut(ProductID,ThenInPrice,OutPrice,OutNum,ProductOutListID,RecordTime,IsValid,MyDescribe,StoreType) values(?,?,?,?,?,?,?,?,?)",
             product, inPrice, outPrice, num, list, time, 1, "", store)
    End Sub

    Private Shared Function Column(f As ProductOutManage, name As String) As String
        ' Joins one column over every row with |, so an empty grid gives an empty string; a null
        ' cell throws at ToString.
        Return String.Join("|", From r In f.ProductOutDataGridView.Rows.Cast(Of DataGridViewRow)() Select v = r.Cells(name).Value.ToString())
    End Function

    ' The whole way as a user goes: 3 bought in at 2.00 on 商品入库, 2 sold at 3.50 on 商品出库, then the record.
    <Fact>
    Public Sub ASaleRecordedThroughTheProgramShowsItsProfitRevokesAndReprints()
        UI.Run(Sub()
                   UI.LogInAsAdmin()
                   ' Stock starts at 0, so buying 3 and then selling 2 should leave 1.
                   Exec("insert into ProductMain(Barcode,ClassID,MyName,Unit,StoreNum,PriceIn,PriceOut,IsValid) values(?,?,?,?,?,?,?,?)", "690001", 1, "甲", "个", 0, 2, 3.5, 1)
                   UI.Forms.MainManage.ProductInButton.PerformClick()
                   UI.Forms.ProductIn.ShowAllButton.PerformClick()
                   UI.OnDialog(Sub(d)
                                   DirectCast(d, ProductInMsgbox).PriceInTextBox.Text = "2"
                                   DirectCast(d, ProductInMsgbox).InNumTextBox.Text = "3"
                                   DirectCast(d, ProductInMsgbox).SubmitButton.PerformClick()
                               End Sub)
                   ' The double click opens ProductInMsgbox, which the handler fills with 3 at
                   ' 2.00.
                   DoubleClickRow(UI.Forms.ProductIn.ProductDataGridView, 0)
                   ' The replies are queued before the submit, in the order its prompts are
                   ' answered.
                   For Each r In {DialogResult.OK, DialogResult.OK, DialogResult.No, DialogResult.Yes}
                       UI.Replies.Enqueue(r)
                   Next
                   UI.Forms.ProductIn.InSubmitButton.PerformClick()
                   UI.Forms.MainManage.ProductOutButton.PerformClick()
                   UI.Forms.ProductOut.ClassTreeView.SelectedNode = UI.Forms.ProductOut.ClassTreeView.Nodes(0)
                   UI.OnDialog(Sub(d)
                                   DirectCast(d, ProductOutMsgbox).PriceOutTextBox.Text = "3.5"
                                   DirectCast(d, ProductOutMsgbox).OutNumTextBox.Text = "2"
                                   DirectCast(d, ProductOutMsgbox).SubmitButton.PerformClick()
                               End Sub)
                   DoubleClickRow(UI.Forms.ProductOut.ProductDataGridView, 0)
                   For Each r In {DialogResult.OK, DialogResult.OK, DialogResult.No, DialogResult.Yes}
                       UI.Replies.Enqueue(r)
                   Next
                   UI.Forms.ProductOut.OutSubmitButton.PerformClick()
                   Assert.Equal("1", Scalar("select StoreNum from ProductMain"))
                   UI.Seen.Clear()
                   UI.Forms.MainManage.ProductOutManageToolStripMenuItem.PerformClick()
                   Dim f = UI.Forms.ProductOutManage
                   ' The date filter is turned off so the sale is found whatever its time.
                   f.ByDateCheckBox.Checked = False
                   f.ShowButton.PerformClick()
                   Assert.Equal("甲|2", Column(f, "商品名称") & "|" & Column(f, "出库数量"))
                   ' Profit is (3.50 − 2.00) × 2 = 3.00.
                   f.CountProfitButton.PerformClick()
                   Assert.StartsWith("当前总利润为：￥3.00元！", UI.Seen.Single())
                   ' before holds the PDFs present ahead of printing; the handler accepts the
                   ' print dialog, and one new PDF is expected afterwards.
                   Dim before = Pdfs()
                   UI.OnDialog(Sub(p) p.AcceptButton.PerformClick())
                   f.PrintButton.PerformClick()
                   Assert.NotEmpty(NewPdfs(before, 1))
                   ' Revoking the selected line puts its 2 back: 1 + 2 = 3.
                   f.SelectRevokeButton.PerformClick()
                   Assert.Equal("3", Scalar("select StoreNum from ProductMain"))
               End Sub)
    End Sub

    <Fact>
    Public Sub EachFilterNarrowsTheQuery()
        UI.Run(Sub()
                   Dim f = Open()
                   Exec("insert into ProductMain(Barcode,ClassID,MyName,Unit,PriceIn) values(?,?,?,?,?)", "690002", 1, "乙", "个", 1)
                   Sale(2, 2, 1, 9, 1, Now, 1)
                   Sale(2, 1, 2, 4, 1, Now.AddDays(1))
                   ' Rows now: 1 (list 1, 甲, store 0), 2 (list 2, 乙, store 1), 3 (list 2, 甲,
                   ' tomorrow) and 4, which is invalid.
                   Exec("insert into ProductOut(ProductID,OutPrice,OutNum,ProductOutListID,RecordTime,IsValid,StoreType) values(?,?,?,?,?,?,?)", 1, 5, 1, 1, Now, 0, 0)
                   ' Index 2 lists every store; later, 1 keeps store 1 (row 2) and 0 keeps store 0
                   ' (rows 1 and 3).
                   f.StoreTypeComboBox.SelectedIndex = 2
                   Dim ids = Function()
                                 f.ShowButton.PerformClick()
                                 Return Column(f, "商品出库ID")
                             End Function
                   Assert.Equal("1|2|3", ids())
                   ' Row 4 appears only once invalid rows are included.
                   f.IsValidCheckBox.Checked = True
                   Assert.Equal("1|2|3|4", ids())
                   f.IsValidCheckBox.Checked = False
                   ' Ending the range now leaves out row 3, which is dated tomorrow.
                   f.ByDateTimePicker2.Value = Now
                   Assert.Equal("1|2", ids())
                   f.ByDateCheckBox.Checked = False
                   f.ByListCheckBox.Checked = True
                   ' List 2 is found by its number text, built from the current year, and holds
                   ' rows 2 and 3.
                   f.ListOutComboBox.SelectedIndex = f.ListOutComboBox.FindString("O-" & Now.Year & "-00000002")
                   Assert.Equal("2|3", ids())
                   f.ByListCheckBox.Checked = False
                   f.StoreTypeComboBox.SelectedIndex = 1
                   Assert.Equal("2", ids())
                   f.StoreTypeComboBox.SelectedIndex = 0
                   Assert.Equal("1|3", ids())
                   f.StoreTypeComboBox.SelectedIndex = 2
                   f.ByProductIDTextBox.Text = "2" : f.ByBarcodeTextBox.Text = "690002" : f.ByProductNameTextBox.Text = "乙"
                   ' The ID, barcode and name filters each narrow the listing to row 2 on their
                   ' own; each box is cleared again so the filters never stack.
                   For Each box In {f.ByProductIDCheckBox, f.ByBarcodeCheckBox, f.ByProductNameCheckBox}
                       box.Checked = True
                       Assert.Equal("2", ids())
                       box.Checked = False
                   Next
                   ' No texts at all means none of these queries raised a message.
                   Assert.Empty(UI.Seen)
               End Sub)
    End Sub

    <Fact>
    Public Sub RevokingTheSelectedLinePutsTheStockBackOnce()
        UI.Run(Sub()
                   Dim f = Open()
                   f.ShowButton.PerformClick()
                   f.SelectRevokeButton.PerformClick()
                   ' Revoking 2 at 3.50 reports 1 kind, 2 pieces and ￥7.00; stock goes from 1 to 3
                   ' and the line is marked invalid.
                   Assert.Equal({"确定撤销当前出库商品？！该操作将还原当前商品库存数据！", "操作成功!" & vbLf & "共撤销1种 2件 总价格： ￥7.00元" & vbLf & "大写:柒元整"}, UI.Seen)
                   Assert.Equal("3", Scalar("select StoreNum from ProductMain where ID=1"))
                   Assert.Equal("0", Scalar("select IsValid from ProductOut where ID=1"))
                   ' With invalid rows listed, a second revoke of the same line is refused and
                   ' stock stays 3, so a line is put back at most once.
                   f.IsValidCheckBox.Checked = True
                   f.ShowButton.PerformClick()
                   UI.Seen.Clear()
                   f.SelectRevokeButton.PerformClick()
                   Assert.Equal({"商品已无效或已悔单！"}, UI.Seen)
                   Assert.Equal("3", Scalar("select StoreNum from ProductMain where ID=1"))
               End Sub)
    End Sub

    ' A line sold from the second store goes back there; a disassembled product takes back the parts its
    ' sale had put in (ProductOut records them as a purchase list joined to the sales list).
    <Fact>
    Public Sub RevokingAllPutsEachStoreAndTheDisassembledPartsBack()
        UI.Run(Sub()
                   Dim f = Open()
                   ' 乙 has 4 in the second store (StoreNum1) and sells 1 from store 1.
                   Exec("insert into ProductMain(Barcode,ClassID,MyName,Unit,StoreNum,StoreNum1,PriceIn,MakeUpType,MakeUpList) values(?,?,?,?,?,?,?,?,?)", "690002", 1, "乙", "个", 0, 4, 1, 0, "0")
                   Sale(1, 2, 1, 9, 1, Now, 1)
                   ' 套 is a made-up product with MakeUpType 1 and MakeUpList 1.
                   Exec("insert into ProductMain(Barcode,ClassID,MyName,Unit,StoreNum,PriceIn,MakeUpType,MakeUpList) values(?,?,?,?,?,?,?,?)", "690003", 1, "套", "个", 0, 5, 1, "1")
                   Exec("insert into ProductInDraft(ProductID,InPrice,InNum,ProductInListID,StoreType) values(?,?,?,?,?)", 1, 2, 2, 1, 0)
                   Exec("insert into ProductInList(CreatorID,SupplierID,RecordTime,ProductOutListID) values(?,?,?,?)", 1, 1, Now, 2)
                   ' Purchase list 1 is tied to sales list 2 and puts in 2 of 甲 as its parts, with
                   ' IsValid 9 and MakeUpLevel 1.
                   Exec("insert into ProductIn(ProductID,InPrice,InNum,ProductInListID,RecordTime,IsValid,MakeUpLevel,MakeUpLevelDepth,StoreType) values(?,?,?,?,?,?,?,?,?)", 1, 2, 2, 1, Now, 9, 1, 1, 0)
                   Sale(2, 3, 5, 8, 1, Now)
                   Exec("update ProductOutList set ProductInListID=1 where ID=2")
                   Exec("update ProductOut set MakeUpLevel=1 where ProductID=3")
                   ' 甲 starts at 3; the revoke adds back the 2 sold and takes away the 2 parts,
                   ' ending at 3 again.
                   Exec("update ProductMain set StoreNum=3 where ID=1")
                   f.StoreTypeComboBox.SelectedIndex = 2
                   f.ShowButton.PerformClick()
                   f.RevokeButton.PerformClick()
                   ' Three kinds and 2 + 1 + 1 = 4 pieces, with 2 × 3.50 + 9 + 8 = ￥24.00.
                   Assert.Equal("操作成功!" & vbLf & "共撤销3种 4件 总价格： ￥24.00元" & vbLf & "大写:贰拾肆元整", UI.Seen.Last())
                   ' 乙's second store goes 4 + 1 = 5 and 套 goes 0 + 1 = 1.
                   Assert.Equal("3|5|1", Scalar("select StoreNum from ProductMain where ID=1") & "|" & Scalar("select StoreNum1 from ProductMain where ID=2") & "|" & Scalar("select StoreNum from ProductMain where ID=3"))
                   ' The parts' purchase line is zeroed, and its IsValid changes from 9 to 8.
                   Assert.Equal("0.0|8", Scalar("select InNum || '|' || IsValid from ProductIn"))
                   Assert.Equal("0", Scalar("select count(*) from ProductOut where IsValid<>0"))
               End Sub)
    End Sub

    <Fact>
    Public Sub RevokingAllBeforeAQuerySaysThereIsNothingToRevokeAndAfterItRevokes()
        UI.Run(Sub()
                   Dim f = Open()
                   ' Before any listing there are no rows, so nothing changes: stock stays 1 and
                   ' the line stays valid.
                   f.RevokeButton.PerformClick()
                   Assert.Equal("当前没有要处理的商品！", UI.Seen.Last())
                   Assert.Equal("1|1", Scalar("select StoreNum from ProductMain") & "|" & Scalar("select IsValid from ProductOut"))
                   f.ShowButton.PerformClick()
                   f.RevokeButton.PerformClick()
                   Assert.Equal("3|0", Scalar("select StoreNum from ProductMain") & "|" & Scalar("select IsValid from ProductOut"))
               End Sub)
    End Sub

    <Fact>
    Public Sub EditingALineThroughTheDialogMovesTheStockByTheDifference()
        UI.Run(Sub()
                   Dim f = Open()
                   f.ShowButton.PerformClick()
                   UI.OnDialog(Sub(d)
                                   Dim m = DirectCast(d, ProductOutMsgbox)
                                   ' The dialog is filled from the line (3.5 and 2); a count of 0
                                   ' is refused with 数量不正确! and the handler then submits again.
                                   Assert.Equal("3.5|2", m.PriceOutTextBox.Text & "|" & m.OutNumTextBox.Text)
                                   m.OutNumTextBox.Text = "0"
                                   m.SubmitButton.PerformClick()
                                   m.PriceOutTextBox.Text = "5" : m.OutNumTextBox.Text = "1" : m.DescribeTextBox.Text = "改价"
                                   m.SubmitButton.PerformClick()
                               End Sub)
                   f.EditButton.PerformClick()
                   Assert.Equal({"确定编辑？此举将影响库存数量！", "数量不正确!"}, UI.Seen)
                   ' Lowering the count from 2 to 1 returns the difference: stock 1 + 1 = 2.
                   Assert.Equal("2", Scalar("select StoreNum from ProductMain where ID=1"))
                   ' The edited line is stored with IsValid 2, price 5 and count 1, and its note
                   ' is followed by (admin, and more text.
                   Assert.StartsWith("2|5.0|1.0|改价(admin,", Scalar("select IsValid || '|' || OutPrice || '|' || OutNum || '|' || MyDescribe from ProductOut"))
                   Assert.Equal("5", Column(f, "小计"))
               End Sub)
    End Sub

    <Fact>
    Public Sub NoteOfTheSelectedListAndOfEveryListedList()
        UI.Run(Sub()
                   Dim f = Open()
                   ' A second list so the batch note edit has two lists to change.
                   Sale(2, 1, 2, 4, 1, Now)
                   f.ShowButton.PerformClick()
                   UI.OnDialog(Sub(d)
                                   ' The note dialog's controls are reached by name, without
                                   ' casting the dialog to its type.
                                   d.Controls("DescribeTextBox").Text = "现金"
                                   DirectCast(d.Controls("SubmitButton"), Button).PerformClick()
                               End Sub)
                   f.EditListAccessDescribeButton.PerformClick()
                   ' Only the selected list gets 现金; list 2's empty note gives the trailing |.
                   Assert.Equal("现金|", Scalar("select group_concat(MyDescribe, '|') from ProductOutList"))
                   Assert.Equal("现金|", Column(f, "库单备注"))
                   UI.OnDialog(Sub(d)
                                   d.Controls("DescribeTextBox").Text = "月结"
                                   DirectCast(d.Controls("SubmitButton"), Button).PerformClick()
                               End Sub)
                   f.EditAllListAccessDescribeButton.PerformClick()
                   ' The batch note edit reports both listed lists.
                   Assert.Equal({"确定批量编辑当前库单备注？？！", "成功更新数据库里的  2 张出库单！可刷新显示新状态。"}, UI.Seen)
                   Assert.Equal("月结|月结", Scalar("select group_concat(MyDescribe, '|') from ProductOutList"))
               End Sub)
    End Sub

    ' Rows of one group that are not next to each other merge into the group's first row.
    <Fact>
    Public Sub StatisticsByProductAndByListMergeTheirRowsAndTotalRight()
        UI.Run(Sub()
                   Dim f = Open()
                   Exec("insert into ProductMain(Barcode,ClassID,MyName,Unit,PriceIn) values(?,?,?,?,?)", "690002", 1, "乙", "个", 1)
                   Sale(2, 1, 2, 4, 1, Now)
                   ' Lines: list 1 甲 2 × 3.5 = 7, list 2 甲 1 × 4 = 4, and list 1 乙 1 × 9 = 9.
                   Sale(1, 2, 1, 9, 1, Now)
                   f.ShowButton.PerformClick()
                   f.ByProductCountButton.PerformClick()
                   Assert.Equal({"统计完成！"}, UI.Seen)
                   Assert.Equal("甲|乙", Column(f, "商品名称"))
                   Assert.Equal("3|1", Column(f, "出库数量"))
                   ' 甲 merges to 3 pieces and 7 + 4 = 11; 乙 stays at 9.
                   Assert.Equal("11|9", Column(f, "小计"))
                   ' After statistics 商品描述 holds each product's profit: 11 − 3 × 2 = 5 and 9 − 1 ×
                   ' 1 = 8, rounded to 6 places.
                   Assert.Equal("5|8", String.Join("|", Column(f, "商品描述").Split("|"c).Select(Function(p) Math.Round(CDbl(p), 6))))
                   Assert.StartsWith("共 2 种  4 件    总价格为 ￥20.00 元", f.ProductCountLabel.Text)
                   ' The lines are listed again so the list statistics start from the line rows.
                   f.ShowButton.PerformClick()
                   f.ByListCountButton.PerformClick()
                   Assert.Equal("1|2", Column(f, "出库单号"))
                   Assert.Equal("3|1", Column(f, "出库数量"))
                   ' List 1 merges 甲 and 乙: 3 pieces and 7 + 9 = 16; list 2 has 1 piece at 4.
                   Assert.Equal("16|4", Column(f, "小计"))
               End Sub)
    End Sub

    <Fact>
    Public Sub MinimumStockIsSetFromTheProductStatisticsOnly()
        UI.Run(Sub()
                   Dim f = Open()
                   f.ShowButton.PerformClick()
                   f.ReFreshProductMinStoreNumButton.PerformClick()
                   ' The minimum-stock button refuses until product statistics exist.
                   Assert.Equal({"请先统计商品！"}, UI.Seen)
                   f.ByProductCountButton.PerformClick()
                   f.ReferDaysTextBox.Text = "9"
                   f.ReFreshProductMinStoreNumButton.PerformClick()
                   Assert.Equal("成功更新商品表里的  1 条记录！", UI.Seen.Last())
                   ' With 9 reference days and 2 of 甲 sold, MinStoreNum is expected to be 6.
                   Assert.Equal("6", Scalar("select MinStoreNum from ProductMain where ID=1"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AbnormalInPriceRowsAndTheCurrentRowLeaveOnlyTheView()
        UI.Run(Sub()
                   Dim f = Open()
                   Sale(2, 1, 0, 4, 1, Now)
                   Sale(3, 1, 2, 5, 1, Now)
                   f.ShowButton.PerformClick()
                   f.DelAbnormalInPriceRecordButton.PerformClick()
                   Assert.Equal({"成功排除  1 条记录！"}, UI.Seen)
                   Assert.Equal("1|3", Column(f, "商品出库ID"))
                   f.ProductOutDataGridView.CurrentCell = f.ProductOutDataGridView.Rows(0).Cells(0)
                   ' DeleteRowButton removes the current row from the view only: the label
                   ' recounts to 1 kind, 1 piece and ￥5.00, and the table still holds 3 valid
                   ' lines.
                   f.DeleteRowButton.PerformClick()
                   Assert.Equal("3", Column(f, "商品出库ID"))
                   Assert.StartsWith("共 1 种  1 件    总价格为 ￥5.00 元", f.ProductCountLabel.Text)
                   Assert.Equal("3", Scalar("select count(*) from ProductOut where IsValid=1"))
               End Sub)
    End Sub

    <Fact>
    Public Sub InPriceOperatorAndSellerOfTheListedSalesAreChangedInBatch()
        UI.Run(Sub()
                   Dim f = Open()
                   Exec("update ProductMain set PriceIn=2.5")
                   Exec("insert into UserMain(ClassID,UserName,UserPassWord,UserLevel,ContactName) values(?,?,?,?,?)", 1, "张三", "1", 2, "张")
                   f.ShowButton.PerformClick()
                   ' The product's new in-price 2.5 is copied into the listed line's ThenInPrice.
                   f.RefreshInPriceButton.PerformClick()
                   Assert.Equal("成功更新出库表里的  1 条记录！", UI.Seen.Last())
                   Assert.Equal("2.5", Scalar("select ThenInPrice from ProductOut"))
                   f.ByCreatorCheckBox.Checked = True
                   ' 张三, user 2, is chosen while the creator box is on; the box is then cleared so
                   ' the next listing is not filtered by creator, and RefreshCreatorButton gives
                   ' the listed list creator 2.
                   f.CreatorComboBox.SelectedIndex = f.CreatorComboBox.FindStringExact("默认用户类别:张三-张")
                   f.ByCreatorCheckBox.Checked = False
                   f.ShowButton.PerformClick()
                   f.RefreshCreatorButton.PerformClick()
                   f.ShowButton.PerformClick()
                   Dim seller = Scalar("select SellerID from ProductOutList")
                   ' With no seller chosen the seller batch is refused, and SellerID keeps its
                   ' earlier value.
                   f.RefreshSellerButton.PerformClick()
                   Assert.Equal("请先选择代理商！", UI.Seen.Last())
                   Assert.Equal("2|" & seller, Scalar("select CreatorID || '|' || SellerID from ProductOutList"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ExcelTakesTheListedSales()
        UI.Run(Sub()
                   Dim f = Open()
                   f.ShowButton.PerformClick()
                   Dim csv = Path.Combine(Application.StartupPath, Modcon.CompanyName & "出库单" & Now.ToString("yyyyMMdd") & ".csv")
                   File.Delete(csv)
                   f.ExcelButton.PerformClick()
                   Dim lines = File.ReadAllLines(csv)
                   ' A line row starts with the line ID, the list ID, the barcode and the name,
                   ' and the totals text is written as a quoted field.
                   Assert.Contains(lines, Function(l) l.StartsWith("1,1,690001,甲,"))
                   Assert.Contains(lines, Function(l) l.StartsWith("""共 1 种  2 件"))
               End Sub)
    End Sub

    <Fact>
    Public Sub PickersFillTheProductAndSellerFilters()
        UI.Run(Sub()
                   Dim f = Open()
                   UI.OnDialog(Sub(d)
                                   DirectCast(d, ProductManage).ShowAllButton.PerformClick()
                                   ' Double-clicking the picker's first row puts product 1 in
                                   ' ByProductIDTextBox.
                                   DoubleClickRow(DirectCast(d, ProductManage).ProductDataGridView, 0)
                               End Sub)
                   f.ProductManageShowButton.PerformClick()
                   Assert.Equal("1", f.ByProductIDTextBox.Text)
                   UI.OnDialog(Sub(d)
                                   DirectCast(d, SellerManage).ShowAllButton.PerformClick()
                                   DoubleClickRow(DirectCast(d, SellerManage).SellerDataGridView, 0)
                               End Sub)
                   f.SellerManageShowButton.PerformClick()
                   Assert.Equal("默认代理商类别:无名代理商-NoName", f.SellerComboBox.Text)
                   f.BySellerCheckBox.Checked = True : f.ByProductIDCheckBox.Checked = True
                   f.ShowButton.PerformClick()
                   Assert.Equal("1", Column(f, "商品出库ID"))
                   Assert.Empty(UI.Seen)
               End Sub)
    End Sub

    ' Without the right to pick an operator, the query keeps to the user's own lists.
    <Fact>
    Public Sub AnOperatorOfLevelThreeSeesOwnListsOnlyAndMayNotChangeThem()
        UI.Run(Sub()
                   Dim f = Open(3)
                   Sale(2, 1, 2, 4, 1, Now)
                   ' List 2 is moved to user 2, 李四, who is the one logged in.
                   Exec("update ProductOutList set CreatorID=2 where ID=2")
                   ' Revoking, editing, the batch note, profit and the creator choice are all
                   ' disabled; only the single-list note stays enabled.
                   Assert.False(f.RevokeButton.Enabled Or f.SelectRevokeButton.Enabled Or f.EditButton.Enabled Or f.EditAllListAccessDescribeButton.Enabled Or f.CountProfitButton.Enabled Or f.ByCreatorCheckBox.Enabled)
                   Assert.True(f.EditListAccessDescribeButton.Enabled)
                   f.ShowButton.PerformClick()
                   ' Only list 2, 李四's own, is listed; list 1 from Open is left out.
                   Assert.Equal("2", Column(f, "出库单号"))
               End Sub)
    End Sub
End Class
