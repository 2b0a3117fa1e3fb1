' Goods in (ProductIn, 商品入库): the jobs through the form as MainManage opens it, logged in as admin, with
' two products (螺丝刀 at 12.5 with 5 in stock, 扳手 at 30 with none), then the rules the jobs rest on.
Public Class ProductInTests

    Private Shared Function Open() As ProductIn
        UI.LogInAsAdmin()
        ' Product 1, 螺丝刀, has stock 5, purchase price 12.5 and sale price 20. Product 2, 扳手, has
        ' stock 0, purchase price 30 and sale price 45. Both are valid and in class 1.
        Sql("insert into ProductMain (Barcode,ClassID,MyName,Brand,Model,Standard,Unit,StoreNum,PriceIn,PriceOut,RecordTime,IsValid) values ('6901',1,'螺丝刀','A','M1','10cm','把',5,12.5,20,Now(),1)")
        Sql("insert into ProductMain (Barcode,ClassID,MyName,Brand,Model,Standard,Unit,StoreNum,PriceIn,PriceOut,RecordTime,IsValid) values ('6902',1,'扳手','B','M2','20cm','个',0,30,45,Now(),1)")
        ' The form is opened from the main window, and messages shown while opening are dropped.
        UI.Forms.MainManage.ProductInButton.PerformClick()
        UI.Seen.Clear()
        Return UI.Forms.ProductIn
    End Function

    Private Shared Function Sql(text As String) As DataTable
        Dim data As New ClassData
        data.OpenDB()
        ' A select returns its first table; any other text is executed and Nothing is returned.
        ' The check is case-sensitive, so only a lower-case "select" reads.
        Dim table = If(text.StartsWith("select"), data.GetDateSetNoName(text).Tables(0), Nothing)
        If table Is Nothing Then data.ExecuteCommand(text)
        data.CloseDB()
        Return table
    End Function

    ' The quantity dialog opened by a double-click: type price and quantity, confirm.
    Private Shared Sub Answer(price As String, quantity As String)
        ' The handler is registered before the click that opens the dialog. With price Nothing the
        ' dialog's own price is kept, which in AddBoth is each product's purchase price (12.5 and
        ' 30).
        UI.OnDialog(Sub(f)
                        Dim box = DirectCast(f, ProductInMsgbox)
                        If price IsNot Nothing Then box.PriceInTextBox.Text = price
                        box.InNumTextBox.Text = quantity
                        box.SubmitButton.PerformClick()
                    End Sub)
    End Sub

    ' Both products in the list: 螺丝刀 ×3 by double-click, 扳手 by its barcode and Enter, then edited to ×2.
    Private Shared Sub AddBoth(form As ProductIn)
        ' ShowAll puts 螺丝刀 in row 0 of the product grid.
        form.ShowAllButton.PerformClick()
        Answer(Nothing, "3")
        DoubleClickRow(form.ProductDataGridView, 0)
        form.ByBarcodeTextBox.Text = "6902"
        ' Enter (character 13) in the barcode box adds 扳手, the product with barcode 6902, as the
        ' second line.
        Raise(form.ByBarcodeTextBox, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        ' Double-clicking that line in the list opens its dialog, where the quantity is set to 2.
        Answer(Nothing, "2")
        DoubleClickRow(form.ProductInDataGridView, 1)
    End Sub

    Private Shared Function Lines(grid As DataGridView) As String()
        Return (From r In grid.Rows.Cast(Of DataGridViewRow)() Select CStr(r.Cells(0).Value & "×" & r.Cells(5).Value & "@" & r.Cells(4).Value)).ToArray()
    End Function

    <Fact>
    Public Sub RecordingTheListRaisesStockAndWritesTheList()
        UI.Run(Sub()
                   Dim form = Open()
                   AddBoth(form)
                   Assert.Equal({"1×3@12.5", "2×2@30"}, Lines(form.ProductInDataGridView))
                   ' 3×12.5 + 2×30 = 37.50 + 60 = 97.50 yuan for 3+2=5 pieces.
                   Assert.StartsWith("共 2 种  5 件    总价格为 ￥97.50 元  大写：玖拾柒元伍角", form.ProductCountLabel.Text)
                   ' Replies in prompt order: confirm, success, no to printing, yes to clearing
                   ' for the next list.
                   UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.OK)
                   UI.Replies.Enqueue(DialogResult.No) : UI.Replies.Enqueue(DialogResult.Yes)
                   form.InSubmitButton.PerformClick()
                   Assert.Equal({"确定入库？！", "入库成功！", "是否打印入库单？", "单号：I-" & Now.Year & "-00000001 入库完成！" & vbLf & "是否清空当前入库表商品并进行下一单？"}, UI.Seen)
                   ' Stock rises by each line's quantity: 螺丝刀 5+3=8 and 扳手 0+2=2.
                   Assert.Equal({"8", "2"}, From r In Sql("select StoreNum from ProductMain order by ID").Rows.Cast(Of DataRow)() Select CStr(r(0)))
                   Dim list = Sql("select CreatorID,SupplierID,IsValid from ProductInList").Rows
                   ' The list is written with creator 1, supplier 1 and IsValid 1.
                   Assert.Equal({1, 1, 1}, {CInt(list(0)(0)), CInt(list(0)(1)), CInt(list(0)(2))})
                   ' Each line keeps its product, quantity and price, with the ID of list 1.
                   Assert.Equal({"1 3 12.5 1", "2 2 30 1"}, From r In Sql("select ProductID,InNum,InPrice,ProductInListID from ProductIn order by ID").Rows.Cast(Of DataRow)() Select String.Join(" ", r.ItemArray))
                   ' The Yes to the last prompt empties the list.
                   Assert.Equal(0, form.ProductInDataGridView.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub DraftSavedLoadsBackTheSameLinesAndLeavesStock()
        UI.Run(Sub()
                   Dim form = Open()
                   AddBoth(form)
                   Dim before = Lines(form.ProductInDataGridView)
                   ' Saving a draft writes no stock, and its number carries the (D) prefix.
                   form.SaveAsDraftButton.PerformClick()
                   UI.Replies.Enqueue(DialogResult.Yes)
                   ' The list is cleared before the draft is loaded back, so the lines compared
                   ' come from the draft.
                   form.ClearProductButton.PerformClick()
                   form.RefreshListDraftButton.PerformClick()
                   form.ListDraftComboBox.SelectedIndex = 0
                   form.LoadListDraftDataButton.PerformClick()
                   Assert.Equal({"确定保存当前入库列表为草稿？！", "草稿单号： (D)I-" & Now.Year & "-00000001 保存成功！", "清空当前入库表商品？", "确定加载所选草稿单到入库列表？！", "载入完成！"}, UI.Seen)
                   Assert.Equal(before, Lines(form.ProductInDataGridView))
                   ' Stock is unchanged at 5 and 0.
                   Assert.Equal({"5", "0"}, From r In Sql("select StoreNum from ProductMain order by ID").Rows.Cast(Of DataRow)() Select CStr(r(0)))
               End Sub)
    End Sub

    <Fact>
    Public Sub SettlingShowsTheChangeThenRecordsAndTheTicketShowsThePaidAmount()
        UI.Run(Sub()
                   Dim form = Open()
                   AddBoth(form)
                   Modcon.PrintType = 2
                   Dim change = "", capital = "", ticket = ""
                   ' Handlers are used in the order the dialogs open: first the money dialog, then
                   ' the list's print dialog, then the ticket's.
                   UI.OnDialog(Sub(f)
                                   Dim money = DirectCast(f, MoneyCountForm)
                                   ' Paying 100 against 97.50 leaves 2.50 in change; the change
                                   ' and its capital form are read before confirming.
                                   money.InPutMoneyTextBox.Text = "100"
                                   change = money.MoneyResultTextBox.Text
                                   capital = money.MoneyResultLabel.Text
                                   money.MoneyCountOKButton.PerformClick()
                               End Sub)
                   ' The print dialogs of the list and of the ticket, both cancelled.
                   UI.OnDialog(Sub(p) p.Close())
                   ' The end of the ticket is read from its print dialog and shows the amounts
                   ' paid and due and the change.
                   UI.OnDialog(Sub(p) ticket = TicketEnd(p))
                   UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.Yes)
                   ' F6 settles the list: it asks 确认入库并打印？, records the list and finally asks
                   ' about clearing.
                   Raise(form, "OnKeyUp", New KeyEventArgs(Keys.F6))
                   Assert.Equal("2.50", change)
                   Assert.Equal("实款：100.00" & vbLf & "应款：97.50  找回：2.50", ticket)
                   Assert.Equal(ModFunction.CapitalRMB(2.5D), capital)
                   Assert.Equal("确认入库并打印？", UI.Seen(0))
                   Assert.Equal("是否清空当前入库表单再进行下一单？", UI.Seen.Last())
                   ' Stock rises as in plain recording.
                   Assert.Equal({"8", "2"}, From r In Sql("select StoreNum from ProductMain order by ID").Rows.Cast(Of DataRow)() Select CStr(r(0)))
               End Sub)
    End Sub

    <Fact>
    Public Sub PastPurchaseAndSalesListsCopyIntoTheList()
        UI.Run(Sub()
                   Dim form = Open()
                   ' Adds a past purchase list with 扳手 4 at 28, and a past sales list with 螺丝刀 6
                   ' sold at 20 after being bought at 12.5.
                   Sql("insert into ProductInList (CreatorID,SupplierID,RecordTime,MyDescribe,MakeUpLevel,MakeUpLevelDepth,IsValid,StoreType) values(1,1,Now(),'',0,0,1,0)")
                   Sql("insert into ProductIn (ProductID,InPrice,InNum,ProductInListID,RecordTime,IsValid,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) values(2,28,4,1,Now(),1,'',0,0,0)")
                   Sql("insert into ProductOutList (CreatorID,SellerID,RecordTime,MyDescribe,MakeUpLevel,MakeUpLevelDepth,IsValid,StoreType) values(1,1,Now(),'',0,0,1,0)")
                   Sql("insert into ProductOut (ProductID,ThenInPrice,OutPrice,OutNum,ProductOutListID,RecordTime,IsValid,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) values(1,12.5,20,6,1,Now(),1,'',0,0,0)")
                   form.RefreshListInButton.PerformClick()
                   form.ListInComboBox.SelectedIndex = 0
                   form.LoadListInButton.PerformClick()
                   form.RefreshListOutButton.PerformClick()
                   form.ListOutComboBox.SelectedIndex = 0
                   form.LoadListOutButton.PerformClick()
                   ' Purchase lines are copied at their purchase price, and sales lines at their
                   ' sale price of 20 rather than the 12.5 bought price.
                   Assert.Equal({"2×4@28", "1×6@20"}, Lines(form.ProductInDataGridView))
                   Assert.Equal({"确定加载所选入库单到入库列表？！", "载入完成！", "确定加载所选出库单到入库列表？！", "载入完成！"}, UI.Seen)
               End Sub)
    End Sub

    <Fact>
    Public Sub PriceOrQuantityThatIsNotANumberIsRefused()
        UI.Run(Sub()
                   Dim form = Open()
                   form.ShowAllButton.PerformClick()
                   ' Three inputs: a non-numeric price, a non-numeric quantity and a zero
                   ' quantity. Each is refused with the dialog left open.
                   For Each pair In {({"abc", "1"}), ({"12", "x"}), ({"12", "0"})}
                       Dim p = pair
                       UI.OnDialog(Sub(f)
                                       Dim box = DirectCast(f, ProductInMsgbox)
                                       box.PriceInTextBox.Text = p(0)
                                       box.InNumTextBox.Text = p(1)
                                       box.SubmitButton.PerformClick()
                                       Assert.True(box.Visible)
                                   End Sub)
                       DoubleClickRow(form.ProductDataGridView, 0)
                   Next
                   ' Zero counts as a wrong quantity, just as text does, and no line is added.
                   Assert.Equal({"价格不正确!", "数量不正确!", "数量不正确!"}, UI.Seen)
                   Assert.Equal(0, form.ProductInDataGridView.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptyListIsNotRecorded()
        UI.Run(Sub()
                   Dim form = Open()
                   ' Recording asks for confirmation first and then refuses the empty list;
                   ' settling refuses at once.
                   form.InSubmitButton.PerformClick()
                   form.MoneyCountButton.PerformClick()
                   Assert.Equal({"确定入库？！", "当前没有入库的商品！", "当前没有入库的商品！"}, UI.Seen)
                   Assert.Equal(0, Sql("select * from ProductInList").Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheChosenStoreTypeTakesTheStock()
        UI.Run(Sub()
                   Dim form = Open()
                   ' Store index 1 sends the quantities to StoreNum1: 螺丝刀 keeps 5 in StoreNum and
                   ' gets 3 in StoreNum1, and 扳手 gets 0 and 2. The lines and the list record
                   ' StoreType 1.
                   form.StoreTypeComboBox.SelectedIndex = 1
                   AddBoth(form)
                   UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.No)
                   form.InSubmitButton.PerformClick()
                   Assert.Equal({"5 3", "0 2"}, From r In Sql("select StoreNum,StoreNum1 from ProductMain order by ID").Rows.Cast(Of DataRow)() Select String.Join(" ", r.ItemArray))
                   Assert.Equal({1, 1}, From r In Sql("select StoreType from ProductIn").Rows.Cast(Of DataRow)() Select CInt(r(0)))
                   Assert.Equal(1, CInt(Sql("select StoreType from ProductInList").Rows(0)(0)))
               End Sub)
    End Sub

    Private Shared Function Names(form As ProductIn) As String()
        Return (From r In form.ProductDataGridView.Rows.Cast(Of DataGridViewRow)() Select CStr(r.Cells("商品名称").Value)).ToArray()
    End Function

    <Fact>
    Public Sub ProductsAreFoundByClassFiltersAndLiveSearch()
        UI.Run(Sub()
                   Dim form = Open()
                   ' 扳手 is made invalid. Choosing the first class node then lists only the valid
                   ' product, while ShowAll lists invalid products too.
                   Sql("update ProductMain set IsValid=0 where ID=2")
                   form.ClassTreeView.SelectedNode = form.ClassTreeView.Nodes(0)
                   Assert.Equal({"螺丝刀"}, Names(form))
                   form.ShowAllButton.PerformClick()
                   Assert.Equal({"螺丝刀", "扳手"}, Names(form))
                   ' Typing into a search box filters the grid at once, with no button click.
                   form.ByBarcodeTextBox.Text = "6902"
                   Assert.Equal({"扳手"}, Names(form))
                   ' F5 clears the barcode box.
                   Raise(form, "OnKeyUp", New KeyEventArgs(Keys.F5))
                   Assert.Equal("", form.ByBarcodeTextBox.Text)
                   Sql("update ProductMain set IsValid=1 where ID=2")
                   ' Both words match 扳手: brand B and model M2.
                   form.ByNameTextBox.Text = "B M2"
                   Assert.Equal({"扳手"}, Names(form))
                   form.ByIDTextBox.Text = "1"
                   Assert.Equal({"螺丝刀"}, Names(form))
                   ' A purchase price from 20 to 40 takes 扳手 at 30 and not 螺丝刀 at 12.5. The ID 1
                   ' typed earlier doesn't narrow this query.
                   form.ByPriceInCheckBox.Checked = True
                   form.ByPriceInTextBox1.Text = "20"
                   form.ByPriceInTextBox2.Text = "40"
                   form.ShowButton.PerformClick()
                   Assert.Equal({"扳手"}, Names(form))
               End Sub)
    End Sub

    <Fact>
    Public Sub ALineIsRemovedAndTheListClearedOnYes()
        UI.Run(Sub()
                   Dim form = Open()
                   AddBoth(form)
                   ' Row 0, 螺丝刀, is made current and removed.
                   form.ProductInDataGridView.CurrentCell = form.ProductInDataGridView.Rows(0).Cells(0)
                   form.DeleteProductInButton.PerformClick()
                   Assert.Equal({"2×2@30"}, Lines(form.ProductInDataGridView))
                   Assert.StartsWith("共 1 种  2 件", form.ProductCountLabel.Text)
                   ' No keeps the list and Yes clears it.
                   UI.Replies.Enqueue(DialogResult.No)
                   form.ClearProductButton.PerformClick()
                   Assert.Equal(1, form.ProductInDataGridView.Rows.Count)
                   UI.Replies.Enqueue(DialogResult.Yes)
                   form.ClearProductButton.PerformClick()
                   Assert.Equal(0, form.ProductInDataGridView.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub SupplierAndOperatorPickedWithTheirButtonsGoOnTheList()
        UI.Run(Sub()
                   Dim form = Open()
                   ' Supplier 2 and user 2 at level 3 are added; each picker double-clicks the row
                   ' whose first cell is 2.
                   Sql("insert into SupplierMain (MyName,ClassID,UserLevel,ContactName,Telephone,Address) values ('东方批发',1,1,'王','1','路')")
                   Sql("insert into UserMain (ClassID,UserName,UserPassWord,UserLevel,ContactName) values (1,'zhang3','123',3,'张三')")
                   UI.OnDialog(Sub(f)
                                   Dim m = DirectCast(f, SupplierManage)
                                   m.ShowAllButton.PerformClick()
                                   DoubleClickRow(m.SupplierDataGridView, m.SupplierDataGridView.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "2").Index)
                               End Sub)
                   form.SupplierManageShowButton.PerformClick()
                   UI.OnDialog(Sub(f)
                                   Dim m = DirectCast(f, UserManage)
                                   m.ShowAllButton.PerformClick()
                                   DoubleClickRow(m.UserDataGridView, m.UserDataGridView.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "2").Index)
                               End Sub)
                   form.UserManageShowButton.PerformClick()
                   Assert.Contains("东方批发", form.SupplierComboBox.Text)
                   Assert.Contains("zhang3", form.CreatorComboBox.Text)
                   ' The lines are added after the choice, and the recorded list carries creator 2
                   ' and supplier 2.
                   AddBoth(form)
                   UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.No)
                   form.InSubmitButton.PerformClick()
                   Dim list = Sql("select CreatorID,SupplierID from ProductInList").Rows(0)
                   Assert.Equal({2, 2}, {CInt(list(0)), CInt(list(1))})
               End Sub)
    End Sub

    <Fact>
    Public Sub AnAssembledProductConsumesItsParts()
        UI.Run(Sub()
                   Dim form = Open()
                   ' Draft list 1 holds 螺丝刀 ×2 and 扳手 ×1. Product 3, 工具套装, has make-up type 1 and
                   ' MakeUpList "1", and the consumption below shows the draft's lines serving as
                   ' its parts.
                   Sql("insert into ProductInListDraft (CreatorID,SupplierID,RecordTime,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) values(1,1,Now(),'',0,0,0)")
                   Sql("insert into ProductInDraft (ProductID,InPrice,InNum,ProductInListID,RecordTime,IsValid,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) values(1,12.5,2,1,Now(),1,'',0,0,0)")
                   Sql("insert into ProductInDraft (ProductID,InPrice,InNum,ProductInListID,RecordTime,IsValid,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) values(2,30,1,1,Now(),1,'',0,0,0)")
                   Sql("insert into ProductMain (Barcode,ClassID,MyName,Unit,StoreNum,PriceIn,PriceOut,RecordTime,IsValid,MakeUpType,MakeUpList) values ('6903',1,'工具套装','套',0,60,90,Now(),1,1,'1')")
                   form.MakeUpLevelComboBox.Text = "1"
                   form.ShowAllButton.PerformClick()
                   Answer(Nothing, "2")
                   ' Row 2 of the product grid is 工具套装, added ×2 at make-up level 1.
                   DoubleClickRow(form.ProductDataGridView, 2)
                   UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.No)
                   form.InSubmitButton.PerformClick()
                   ' 工具套装 gets 2, and its parts lose 2×2=4 and 2×1=2. That leaves 螺丝刀 at 5−4=1 and
                   ' 扳手 at 0−2=−2, so stock may go below zero.
                   Assert.Equal({"1", "-2", "2"}, From r In Sql("select StoreNum from ProductMain order by ID").Rows.Cast(Of DataRow)() Select CStr(r(0)))
                   ' The consumption is written as a sales list tied to goods-in list 1, with
                   ' IsValid 9 and the note 入库单号:1 的组成消耗. Its lines are 4 and 2, each with IsValid
                   ' 9.
                   Assert.Equal("1 9 入库单号:1 的组成消耗", String.Join(" ", Sql("select ProductInListID,IsValid,MyDescribe from ProductOutList").Rows(0).ItemArray))
                   Assert.Equal({"1 4 9", "2 2 9"}, From r In Sql("select ProductID,OutNum,IsValid from ProductOut order by ProductID").Rows.Cast(Of DataRow)() Select String.Join(" ", r.ItemArray))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClickingShowsThePictureAndMarksAPriceOffTheProducts()
        UI.Run(Sub()
                   Dim form = Open()
                   ' A 4×4 bitmap is saved as PNG bytes and stored as product 1's picture through
                   ' a parameter.
                   Dim png As New IO.MemoryStream
                   Dim bmp As New Drawing.Bitmap(4, 4)
                   bmp.Save(png, Drawing.Imaging.ImageFormat.Png)
                   Dim data As New ClassData
                   data.OpenDB()
                   data.ExecuteCommandEx_Picture("update ProductMain set MyPicture=@pic where ID=1", "@pic", png.ToArray())
                   data.CloseDB()
                   form.ShowAllButton.PerformClick()
                   ' 螺丝刀 is added at 11 instead of its purchase price of 12.5.
                   Answer("11", "1")
                   DoubleClickRow(form.ProductDataGridView, 0)
                   ' A left click at (5,5) on the product grid shows the product's picture.
                   Raise(form.ProductDataGridView, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                   Assert.NotNull(form.ProductPictureBox.Image)
                   ' Clicking the list line, priced at 11 against 12.5, turns the purchase-price
                   ' radio button red.
                   Raise(form.ProductInDataGridView, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                   Assert.Equal(Drawing.Color.Red, form.ByPriceInRadioButton.ForeColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub WithNoOperatorChosenTheNoteIsRecalledFromTheUsersOwnLists()
        UI.Run(Sub()
                   Dim form = Open()
                   For Each creator In {1, 2}
                       ' Adds lists 1 and 2 by creators 1 and 2, dated one and two days ahead,
                       ' each with a line of product 1 whose note names its creator.
                       Sql("insert into ProductInList (CreatorID,SupplierID,RecordTime,MyDescribe,MakeUpLevel,MakeUpLevelDepth,IsValid,StoreType) values(" & creator & ",1,Now()+" & creator & ",'',0,0,1,0)")
                       Sql("insert into ProductIn (ProductID,InPrice,InNum,ProductInListID,RecordTime,IsValid,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) values(1,12.5,1," & creator & ",Now(),1,'note of " & creator & "',0,0,0)")
                   Next
                   ' With the creator-note box checked and no operator chosen, the quantity dialog
                   ' opens with the note from the logged-in user's own list.
                   form.CreatorDescribeCheckBox.Checked = True
                   form.ShowAllButton.PerformClick()
                   Dim note = ""
                   ' The handler only reads the note and submits nothing.
                   UI.OnDialog(Sub(f) note = DirectCast(f, ProductInMsgbox).DescribeTextBox.Text)
                   DoubleClickRow(form.ProductDataGridView, 0)
                   Assert.Equal("note of " & Modcon.UserID, note)
               End Sub)
    End Sub
End Class
