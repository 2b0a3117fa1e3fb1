' Goods out (商品出库): the sales list as the main window opens it, its dialogs and what it writes.
Public Class ProductOutTests
    ' Logs in as admin, puts a product in stock (in 5, out 8, 3 in the main store) and opens 商品出库 from its button.
    Private Shared Function Open() As ProductOut
        ' Product 1 is inserted after login and before the button is clicked, so the product grid
        ' and class tree that 商品出库 loads already contain it; ClassID 1 puts it under the first
        ' tree node, and the other tests select that node.
        UI.LogInAsAdmin()
        Exec("insert into ProductMain(Barcode,ClassID,MyName,Brand,Model,Standard,MyDescribe,PackageNum,Unit,StoreNum,PriceIn,PriceOut,Price1,RecordTime,IsValid) values(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)",
             "6901", 1, "测试笔", "牌", "M1", "S1", "蓝色", 10, "个", 3, 5, 8, 7, Now, 1)
        UI.Forms.MainManage.ProductOutButton.PerformClick()
        ' Anything shown while logging in and opening the window is dropped here, so each test's
        ' assertions on UI.Seen see only the messages caused by its own steps.
        UI.Seen.Clear()
        Return UI.Forms.ProductOut
    End Function

    Private Shared Sub Scan(f As ProductOut, barcode As String)
        f.ByBarcodeTextBox.Text = barcode
        ' The barcode is typed, and then the form's protected OnKeyPress is called with character
        ' 13 (Enter); that is what makes the window look the barcode up and add a line, as Enter
        ' would.
        Raise(f.ByBarcodeTextBox, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
    End Sub

    ' Double-clicks the first found product and answers ProductOutMsgbox with this price and quantity.
    Private Shared Sub AddByDoubleClick(f As ProductOut, price As String, num As String)
        ' Selecting the first class node fills ProductDataGridView with that class's valid
        ' products, so row 0 is product 1 unless more products were inserted first.
        f.ClassTreeView.SelectedNode = f.ClassTreeView.Nodes(0)
        ' The handler is registered before the double-click because the quantity dialog opens
        ' during DoubleClickRow and must already have an answer waiting.
        UI.OnDialog(Sub(m)
                        Dim b = DirectCast(m, ProductOutMsgbox)
                        ' Passing Nothing keeps the price the dialog proposes, which for product 1
                        ' is the out price 8.
                        If price IsNot Nothing Then b.PriceOutTextBox.Text = price
                        b.OutNumTextBox.Text = num
                        b.SubmitButton.PerformClick()
                    End Sub)
        DoubleClickRow(f.ProductDataGridView, 0)
    End Sub

    Private Shared Function Cells(f As ProductOut, row As Integer) As String
        ' Columns 0, 1, 4, 5 and 7 of the out grid are joined with "|"; the assertions read them
        ' as product ID, name, unit price, quantity and line total, e.g. "1|测试笔|8|2|16" for 2 at
        ' 8.
        Return String.Join("|", From c In {0, 1, 4, 5, 7} Select s = f.ProductOutDataGridView.Rows(row).Cells(c).Value.ToString())
    End Function

    <Fact>
    Public Sub FindProductsByTreeFiltersShowAllLiveSearchAndF5()
        UI.Run(Sub()
                   Dim f = Open()
                   ' Product 2 is disabled (IsValid 0) with no stock, so it is hidden by the class
                   ' filter and appears only through Show All or a search by ID.
                   Exec("insert into ProductMain(Barcode,ClassID,MyName,Unit,StoreNum,PriceIn,PriceOut,IsValid) values(?,?,?,?,?,?,?,?)", "7001", 1, "停用尺", "把", 0, 1, 2, 0)
                   Dim rows = Function() f.ProductDataGridView.RowCount
                   f.ClassTreeView.SelectedNode = f.ClassTreeView.Nodes(0)
                   Assert.Equal(1, rows())
                   f.ShowAllButton.PerformClick()
                   Assert.Equal(2, rows())
                   ' Setting the text is enough to filter, with no button press; the prefix "69"
                   ' matches barcode 6901.
                   f.ByBarcodeTextBox.Text = "69"
                   Assert.Equal("测试笔", f.ProductDataGridView.Rows(0).Cells("商品名称").Value)
                   ' The two space-separated words match the name and the brand of product 1, so
                   ' one row remains.
                   f.ByNameTextBox.Text = "测试 牌"
                   Assert.Equal(1, rows())
                   f.ByNameTextBox.Text = "无此物"
                   Assert.Equal(0, rows())
                   f.ByIDTextBox.Text = "2"
                   Assert.Equal("停用尺", f.ProductDataGridView.Rows(0).Cells("商品名称").Value)
                   ' The filter switches from barcode to a stock range; only product 1, with 3 in
                   ' stock, lies between 1 and 5, so the disabled product with 0 is left out.
                   f.ByBarcodeCheckBox.Checked = False : f.ByStoreNumCheckBox.Checked = True
                   f.ByStoreNumTextBox1.Text = "1" : f.ByStoreNumTextBox2.Text = "5"
                   f.ShowButton.PerformClick()
                   Assert.Equal(1, rows())
                   ' F5 resets the filters: the barcode filter is checked again and its box is
                   ' emptied.
                   Raise(f, "OnKeyUp", New KeyEventArgs(Keys.F5))
                   Assert.True(f.ByBarcodeCheckBox.Checked)
                   Assert.Equal("", f.ByBarcodeTextBox.Text)
                   Assert.Empty(UI.Seen)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClickShowsPictureAndMarksAPriceOffItsTier()
        UI.Run(Sub()
                   Dim f = Open()
                   Dim png As New MemoryStream
                   ' A 4×3 bitmap is encoded as PNG so that the width checked after the click
                   ' proves that the stored picture was loaded.
                   Call New Drawing.Bitmap(4, 3).Save(png, Drawing.Imaging.ImageFormat.Png)
                   Dim db As New ClassData
                   db.OpenDB()
                   db.ExecuteCommandEx_Picture("update ProductMain set MyPicture=? where ID=1", "@p", png.ToArray())
                   db.CloseDB()
                   f.ClassTreeView.SelectedNode = f.ClassTreeView.Nodes(0)
                   f.ProductDataGridView.CurrentCell = f.ProductDataGridView.Rows(0).Cells(0)
                   ' Clicking the current row, set on the line before, is what loads that
                   ' product's picture into ProductPictureBox.
                   Raise(f.ProductDataGridView, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                   Assert.Equal(4, f.ProductPictureBox.Image.Width)
                   Scan(f, "6901")
                   ' The line's price is changed to 9, so it no longer equals product 1's out
                   ' price of 8; clicking the line then colours the out-price option red.
                   f.ProductOutDataGridView.Rows(0).Cells(4).Value = 9
                   Raise(f.ProductOutDataGridView, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                   Assert.Equal(Drawing.Color.Red, f.ByPriceOutRadioButton.ForeColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickAddsALineThroughTheQuantityDialog()
        UI.Run(Sub()
                   Dim f = Open()
                   ' A second product in the same class becomes row 1 of the product grid, with
                   ' price 12 and 4 in stock.
                   Exec("insert into ProductMain(Barcode,ClassID,MyName,Unit,StoreNum,PriceIn,PriceOut,IsValid) values(?,?,?,?,?,?,?,?)", "6902", 1, "测试尺", "把", 4, 6, 12, 1)
                   AddByDoubleClick(f, Nothing, "2")
                   Assert.Equal("1|测试笔|8|2|16", Cells(f, 0))
                   ' The same dialog opens again for the next product, with that product's price.
                              UI.OnDialog(Sub(m) DirectCast(m, ProductOutMsgbox).SubmitButton.PerformClick())
                   ' The dialog is submitted unchanged, so the line takes the defaults: quantity 1
                   ' at 12.
                   DoubleClickRow(f.ProductDataGridView, 1)
                   Assert.Equal("2|测试尺|12|1|12", Cells(f, 1))
                   ' The label sums the lines, 16 + 12 = 28, and writes the amount in Chinese
                   ' capital numerals as well.
                   Assert.Contains("总价格为 ￥28.00 元  大写：贰拾捌元整", f.ProductCountLabel.Text)
                   Assert.Empty(UI.Seen)
               End Sub)
    End Sub

    <Fact>
    Public Sub BarcodeAndEnterAddsOneOrSaysTheProductIsMissing()
        UI.Run(Sub()
                   Dim f = Open()
                   Scan(f, "6901")
                   Assert.Equal("1|测试笔|8|1|8", Cells(f, 0))
                   ' After a barcode is added, the box is emptied for the next scan.
                   Assert.Equal("", f.ByBarcodeTextBox.Text)
                   ' An unknown barcode gives only the missing-product message, and the out list
                   ' keeps its single line.
                   Scan(f, "0000")
                   Assert.Equal({"该商品不存在！"}, UI.Seen)
                   Assert.Equal(1, f.ProductOutDataGridView.RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub EditRemoveAndClearLines()
        UI.Run(Sub()
                   Dim f = Open()
                   Scan(f, "6901")
                   ' Scanning a barcode already in the list asks before adding it; the
                   ' double-click on row 1 below shows that a second line was added.
                   Scan(f, "6901")
                   Assert.Equal({"该商品已在出库列表中！继续出库将再增加一行该商品，是否继续出库？"}, UI.Seen)
                   UI.OnDialog(Sub(m)
                                   Dim b = DirectCast(m, ProductOutMsgbox)
                                   ' The edit dialog opens with the line's current quantity.
                                   Assert.Equal("1", b.OutNumTextBox.Text)
                                   b.PriceOutTextBox.Text = "9" : b.OutNumTextBox.Text = "3"
                                   b.SubmitButton.PerformClick()
                               End Sub)
                   DoubleClickRow(f.ProductOutDataGridView, 1)
                   Assert.Equal("1|测试笔|9|3|27", Cells(f, 1))
                   ' Deleting removes the line just edited (row 1), and the first line is left as
                   ' it was.
                   f.DeleteProductInButton.PerformClick()
                   Assert.Equal(1, f.ProductOutDataGridView.RowCount)
                   Assert.Equal("1|测试笔|8|1|8", Cells(f, 0))
                   ' The clear button asks for confirmation first; Yes empties the grid.
                   UI.Replies.Enqueue(DialogResult.Yes)
                   f.ClearProductButton.PerformClick()
                   Assert.Equal(0, f.ProductOutDataGridView.RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub RecordWritesTheListAndLinesAndTakesTheStock()
        UI.Run(Sub()
                   Dim f = Open()
                   AddByDoubleClick(f, Nothing, "2")
                   ' The replies answer, in order: confirm recording (OK), the success notice
                   ' (OK), print the list (No) and clear for the next list (Yes), matching the
                   ' four messages asserted below.
                   For Each r In {DialogResult.OK, DialogResult.OK, DialogResult.No, DialogResult.Yes}
                       UI.Replies.Enqueue(r)
                   Next
                   f.OutSubmitButton.PerformClick()
                   ' The first out list of the year gets the sequence number 00000001 after the
                   ' year prefix.
                   Dim plid = "O-" & Now.ToString("yyyy") & "-00000001"
                   Assert.Equal({"确定出库？！", "出库成功！", "是否打印出库单？", "单号：" & plid & " 出库完成！" & vbLf & "是否清空当前出库表商品并进行下一单？"}, UI.Seen)
                   ' No seller or operator chosen: the default seller and (for admin) the default operator.
                   Assert.Equal("1|1|1", Scalar("select CreatorID || '|' || SellerID || '|' || IsValid from ProductOutList"))
                   ' The line keeps the purchase price of the moment (5) beside the sale price 8
                   ' and quantity 2, and points to list 1.
                   Assert.Equal("1|5.0|8.0|2.0|1|1", Scalar("select ProductID || '|' || ThenInPrice || '|' || OutPrice || '|' || OutNum || '|' || ProductOutListID || '|' || IsValid from ProductOut"))
                   ' Recording takes the sold quantity from stock: 3 − 2 = 1.
                   Assert.Equal("1", Scalar("select StoreNum from ProductMain where ID=1"))
                   Assert.Equal(0, f.ProductOutDataGridView.RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub RecordingAtLevelOneDisassemblesIntoItsParts()
        UI.Run(Sub()
                   Dim f = Open()
                   ' A set made of 2 pens, its recipe a purchase draft list.
                   Exec("insert into ProductInDraft(ProductID,InPrice,InNum,ProductInListID,IsValid) values(?,?,?,?,?)", 1, 5, 2, 1, 1)
                   ' Product 2 is the set: 1 in stock, MakeUpType 1 and MakeUpList "1", the ID of
                   ' the draft list above.
                   Exec("insert into ProductMain(Barcode,ClassID,MyName,Unit,StoreNum,PriceIn,PriceOut,IsValid,MakeUpType,MakeUpList) values(?,?,?,?,?,?,?,?,?,?)", "8001", 1, "笔套装", "套", 1, 10, 20, 1, 1, "1")
                   ' Level 1 makes recording take the set apart one level into the lines of its
                   ' recipe.
                   f.MakeUpLevelComboBox.Text = "1"
                   Scan(f, "8001")
                   UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.No)
                   f.OutSubmitButton.PerformClick()
                   ' Selling the one set takes its stock from 1 to 0.
                   Assert.Equal("0", Scalar("select StoreNum from ProductMain where ID=2"))
                   ' Taking it apart puts the recipe's 2 pens into stock: 3 + 2 = 5.
                   Assert.Equal("5", Scalar("select StoreNum from ProductMain where ID=1"))
                   ' The parts come in through a purchase list marked with IsValid 9, whose
                   ' description and ProductOutListID point to out list 1.
                   Assert.Equal("9|出库单号:1 的分解得到|1", Scalar("select IsValid || '|' || MyDescribe || '|' || ProductOutListID from ProductInList"))
                   ' Its single line puts in 2 of product 1, also marked with IsValid 9.
                   Assert.Equal("1|2.0|9", Scalar("select ProductID || '|' || InNum || '|' || IsValid from ProductIn"))
               End Sub)
    End Sub

    <Fact>
    Public Sub F6SettlesThenSavesAndPrintsTheListAndTheTicketWithThePaidAmount()
        UI.Run(Sub()
                   Dim f = Open()
                   Modcon.PrintType = 2
                   AddByDoubleClick(f, Nothing, "2")
                   Dim before = Pdfs()
                   ' The settle dialog shows the list total 2 × 8 = 16.00; with 20 paid the change
                   ' is 20 − 16 = 4.00.
                   UI.OnDialog(Sub(m)
                                   Dim c = DirectCast(m, MoneyCountForm)
                                   Assert.Equal("16.00", c.MoneyCountTextBox.Text)
                                   c.InPutMoneyTextBox.Text = "20"
                                   Assert.Equal("4.00", c.MoneyResultTextBox.Text)
                                   c.MoneyCountOKButton.PerformClick()
                               End Sub)
                   Dim ticket = ""
                   ' Two print dialogs follow in turn: the first is accepted as it is, and the
                   ' second is read for the end of the ticket before it is accepted.
                   UI.OnDialog(Sub(p) p.AcceptButton.PerformClick())
                   UI.OnDialog(Sub(p)
                                   ticket = TicketEnd(p)
                                   p.AcceptButton.PerformClick()
                               End Sub)
                   ' OK confirms recording and printing; Yes clears the list afterwards, as the
                   ' two messages asserted below show.
                   UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.Yes)
                   Raise(f, "OnKeyUp", New KeyEventArgs(Keys.F6))
                   Assert.Equal({"确认出库并打印？", "是否清空当前出库表单再进行下一单？"}, UI.Seen)
                   ' F6 records the list as well, so stock drops from 3 to 1.
                   Assert.Equal("1", Scalar("select StoreNum from ProductMain where ID=1"))
                   Assert.Equal(0, f.ProductOutDataGridView.RowCount)
                   ' Both printouts, the list and the ticket, produce a PDF each.
                   Assert.Equal(2, NewPdfs(before, 2).Length)
                   ' The ticket ends with the amount paid, the amount due and the change worked
                   ' out in the settle dialog.
                   Assert.Equal("实款：20.00" & vbLf & "应款：16.00  找回：4.00", ticket)
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintButtonPrintsTheA4List()
        UI.Run(Sub()
                   Dim f = Open()
                   Scan(f, "6901")
                   Dim before = Pdfs()
                   UI.OnDialog(Sub(p) p.AcceptButton.PerformClick())
                   f.PrintButton.PerformClick()
                   ' The print button asks before printing, and accepting the print dialog
                   ' produces exactly one new PDF.
                   Assert.Equal({"是否打印出库单？"}, UI.Seen)
                   Assert.Single(NewPdfs(before, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub ExcelButtonWritesTheListWithItsSeller()
        UI.Run(Sub()
                   Dim f = Open()
                   f.SellerComboBox.SelectedIndex = 0
                   Scan(f, "6901")
                   f.ExcelButton.PerformClick()
                   ' The CSV is written next to the executable, named with the current date.
                   Dim csv = File.ReadAllText(Path.Combine(Application.StartupPath, "示例公司出库单" & Now.ToString("yyyyMMdd") & ".csv"))
                   Assert.Contains("测试笔", csv)
                   ' Choosing the first seller puts that seller's name in the exported list's
                   ' customer line.
                   Assert.Contains("客户：无名代理商", csv)
                   Assert.Contains("总价格为 ￥8.00 元", csv)
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveADraftAndLoadItBack()
        UI.Run(Sub()
                   Dim f = Open()
                   AddByDoubleClick(f, Nothing, "2")
                   f.SaveAsDraftButton.PerformClick()
                   ' Draft numbers carry the "(D)" prefix in front of the same year-and-sequence
                   ' form used for recorded lists.
                   Assert.Equal({"确定保存当前出库列表为草稿？！", "草稿单号： (D)O-" & Now.ToString("yyyy") & "-00000001 保存成功！"}, UI.Seen)
                   UI.Replies.Enqueue(DialogResult.Yes)
                   f.ClearProductButton.PerformClick()
                   f.RefreshListDraftButton.PerformClick()
                   f.ListDraftComboBox.SelectedIndex = 0
                   ' Loading the only draft after clearing brings back its line with the same
                   ' price, quantity and total.
                   f.LoadListDraftDataButton.PerformClick()
                   Assert.Equal("1|测试笔|8|2|16", Cells(f, 0))
               End Sub)
    End Sub

    <Fact>
    Public Sub CopyAPastSalesListAndAPastPurchaseList()
        UI.Run(Sub()
                   Dim f = Open()
                   ' Purchase list 1, with 3 of product 1 at 5, gives the purchase list combo
                   ' something to load.
                   Exec("insert into ProductInList(CreatorID,SupplierID,RecordTime,MyDescribe,IsValid) values(?,?,?,?,?)", 1, 1, Now, "", 1)
                   Exec("insert into ProductIn(ProductID,InPrice,InNum,ProductInListID,RecordTime,IsValid) values(?,?,?,?,?,?)", 1, 5, 3, 1, Now, 1)
                   AddByDoubleClick(f, Nothing, "2")
                   UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.No) : UI.Replies.Enqueue(DialogResult.Yes)
                   ' The list is recorded and cleared (the fourth reply is Yes), so the load below
                   ' starts from an empty grid.
                   f.OutSubmitButton.PerformClick()
                   f.RefreshListOutButton.PerformClick()
                   f.ListOutComboBox.SelectedIndex = 0
                   f.LoadListOutButton.PerformClick()
                   Assert.Equal("1|测试笔|8|2|16", Cells(f, 0))
                   f.RefreshListInButton.PerformClick()
                   f.ListInComboBox.SelectedIndex = 0
                   f.LoadListInButton.PerformClick()
                   ' A purchase list is copied at its purchase price: 3 × 5 = 15, added after the
                   ' copied sales line.
                   Assert.Equal("1|测试笔|5|3|15", Cells(f, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub PickTheSellerAndTheOperatorWithTheirButtons()
        UI.Run(Sub()
                   Dim f = Open()
                   UI.OnDialog(Sub(s)
                                   DirectCast(s, SellerManage).ShowAllButton.PerformClick()
                                   ' Double-clicking the first seller in the management window
                                   ' picks it and fills the seller box on the out window.
                                   DoubleClickRow(DirectCast(s, SellerManage).SellerDataGridView, 0)
                               End Sub)
                   f.SellerManageShowButton.PerformClick()
                   Assert.Equal("默认代理商类别:无名代理商-NoName", f.SellerComboBox.Text)
                   UI.OnDialog(Sub(u)
                                   DirectCast(u, UserManage).ShowAllButton.PerformClick()
                                   DoubleClickRow(DirectCast(u, UserManage).UserDataGridView, 0)
                               End Sub)
                   ' The operator is picked from the user management window the same way.
                   f.UserManageShowButton.PerformClick()
                   Assert.Equal("默认用户类别:无名用户-NoName", f.CreatorComboBox.Text)
                   f.ProductClassManageShowButton.PerformClick()
                   f.ProductManageShowButton.PerformClick()
                   ' Only the part of each UI.Seen entry before the first hyphen is compared for
                   ' the class and product management buttons.
                   Assert.Equal({"[商品类别管理", "[商品管理"}, From t In UI.Seen Select t.Split("-"c)(0))
                   ' After those windows, the class tree still starts with the default class.
                   Assert.Equal("默认商品类别", f.ClassTreeView.Nodes(0).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub HelpLabelsExplainThePriceRuleAndTheLevel()
        UI.Run(Sub()
                   Dim f = Open()
                   Raise(f.Label8, "OnClick", EventArgs.Empty)
                   Raise(f.Label15, "OnClick", EventArgs.Empty)
                   Assert.StartsWith("关于价格优先采用：", UI.Seen(0))
                   Assert.StartsWith("出库商品分解(拆卸)级数：", UI.Seen(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub PriceAndStockWarningsLetTheUserStop()
        UI.Run(Sub()
                   Dim f = Open()
                   ' Below the in-price (8 × 0.5 < 5): Cancel adds nothing.
                   f.ClassTreeView.SelectedNode = f.ClassTreeView.Nodes(0)
                   ' With a multiplier of 0.5 the price becomes 8 × 0.5 = 4, below the in-price 5,
                   ' so the price warning appears before the dialog and Cancel stops the add.
                   f.PriceMultiplierTextBox.Text = "0.5"
                   UI.Replies.Enqueue(DialogResult.Cancel)
                   DoubleClickRow(f.ProductDataGridView, 0)
                   f.PriceMultiplierTextBox.Text = "1"
                   ' More than the 3 in stock: the dialog warns; Cancel keeps it open, OK adds the line.
                   UI.Replies.Enqueue(DialogResult.Cancel)
                   ' Asking for 5 when 3 are in stock shows the stock warning; with Cancel queued,
                   ' no line is added.
                   AddByDoubleClick(f, Nothing, "5")
                   Assert.Equal(0, f.ProductOutDataGridView.RowCount)
                   ' No reply is queued this time, and the line of 5 at 8 = 40 is added after the
                   ' second stock warning.
                   AddByDoubleClick(f, Nothing, "5")
                   Assert.Equal("1|测试笔|8|5|40", Cells(f, 0))
                   Assert.Equal({"该商品价格不正常(为0或小于入库价)！！！是否继续？", "出库数量大于库存,是否继续？", "出库数量大于库存,是否继续？"}, UI.Seen)
                   ' No stock left: the scan asks first.
                   Exec("update ProductMain set StoreNum=? where ID=?", 0, 1)
                   UI.Seen.Clear()
                   ' OK allows a second line of the same product; Cancel then refuses it at the
                   ' zero-stock warning, so the grid keeps one line.
                   UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.Cancel)
                   Scan(f, "6901")
                   Assert.Equal({"该商品已在出库列表中！继续出库将再增加一行该商品，是否继续出库？", "该商品库存不正常！！！是否继续？"}, UI.Seen)
                   Assert.Equal(1, f.ProductOutDataGridView.RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub NonNumericQuantityOrPriceIsRefused()
        UI.Run(Sub()
                   Dim f = Open()
                   ' A non-numeric quantity or price is refused in the dialog, with its own
                   ' message, and no line is added.
                   AddByDoubleClick(f, Nothing, "abc")
                   AddByDoubleClick(f, "x", "1")
                   Assert.Equal({"数量不正确!", "价格不正确!"}, UI.Seen)
                   Assert.Equal(0, f.ProductOutDataGridView.RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptyListIsNeitherRecordedSettledPrintedNorSaved()
        UI.Run(Sub()
                   Dim f = Open()
                   ' With nothing in the list, recording still asks for confirmation first, and
                   ' only then says there are no goods.
                   f.OutSubmitButton.PerformClick()
                   f.MoneyCountButton.PerformClick()
                   f.PrintButton.PerformClick()
                   f.ExcelButton.PerformClick()
                   ' Saving a draft also asks first and then reports the empty list; the count
                   ' below shows that no out list was written.
                   f.SaveAsDraftButton.PerformClick()
                   Assert.Equal({"确定出库？！", "当前没有出库的商品！", "当前没有出库的商品！", "当前没有出库的商品！", "当前没有出库的商品！", "确定保存当前出库列表为草稿？！", "当前出库列表没有商品！"}, UI.Seen)
                   Assert.Equal("0", Scalar("select count(*) from ProductOutList"))
               End Sub)
    End Sub
End Class
