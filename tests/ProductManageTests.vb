' Drives ProductManage and ProductClassManage through their controls as a user would, then checks
' grid rows, the texts gathered in UI.Seen and the database after add, edit, delete, search,
' class-tree changes, pictures, make-up lists, batch updates, stock totals, export, user-level
' rights and picking. Nearly every test starts from OpenProductManage and builds its data with
' AddProduct, reading results back through Names, PriceBoxes and Column-style cell lookups.
' Dialogs a button opens are answered by a handler passed to UI.OnDialog, and prompt answers are
' queued in UI.Replies, both always set up before the click that needs them. Where a test compares
' UI.Seen against an exact list, it clears UI.Seen first so only the texts of the steps under test
' are counted.
Imports System.Drawing

' Products and product classes, through ProductManage as the main window's menu opens it and ProductClassManage
' as its `>>` button opens it.
Public Class ProductManageTests
    Private Shared Function OpenProductManage() As ProductManage
        UI.LogInAsAdmin().ProductManageToolStripMenuItem1.PerformClick()
        ' Drops whatever was collected during login and opening, so each test's expected text
        ' lists begin with its own steps.
        UI.Seen.Clear()
        Return UI.Forms.ProductManage
    End Function

    ' Adds a product in the first class of the list, with its out-price and the first price type's price.
    Private Shared Sub AddProduct(pm As ProductManage, name As String, price As String)
        ' The barcode box is left as the form fills it; the tests below expect the first product
        ' added this way to carry C1ID1.
        pm.AddButton.PerformClick()
        pm.NameTextBox.Text = name
        ' Choosing a class avoids the missing-class prompt that
        ' AddRulesEmptyNameExistingBarcodeAndPriceNotANumber shows when no class is picked.
        pm.ClassComboBox.SelectedIndex = 0
        pm.PriceOutTextBox.Text = price
        ' Only the first price type gets a price; the grid shows it in column 价格1 (3.5 for 可口可乐 in
        ' the first test).
        PriceBoxes(pm)(0).Text = price
        pm.SubmitButton.PerformClick()
    End Sub

    ' The price boxes the form makes for each price type, left to right.
    Private Shared Function PriceBoxes(pm As ProductManage) As List(Of TextBox)
        ' Finds the boxes by position, not by name: text boxes whose Top equals PriceOutTextBox's
        ' and that lie to its right, sorted by Left so index 0 is the first price type. A box
        ' moved off that row would drop out of the list.
        Return pm.Controls.OfType(Of TextBox)().Where(Function(t) t.Top = pm.PriceOutTextBox.Top AndAlso t.Left > pm.PriceOutTextBox.Left).OrderBy(Function(t) t.Left).ToList()
    End Function

    Private Shared Function Names(pm As ProductManage) As String()
        ' Reads the 商品名称 cell of each grid row in display order; an empty grid gives an empty
        ' array.
        Return (From r As DataGridViewRow In pm.ProductDataGridView.Rows Select CStr(r.Cells("商品名称").Value)).ToArray()
    End Function

    ' Types a path into the file dialog, as a user would, and presses its Open (or Save) button.
    Private Shared Sub ChooseFile(f As Control, file As String)
        ' Every control under f is gathered depth-first, so the boxes and buttons are found at
        ' whatever depth they sit.
        Dim all As New List(Of Control)
        Dim walk As Action(Of Control) = Sub(c)
                                             all.Add(c)
                                             For Each x As Control In c.Controls : walk(x) : Next
                                         End Sub
        walk(f)
        ' The GetType test skips ComboBox subclasses, and the DropDown style picks the editable
        ' box; First throws if no control matches.
        all.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        ' Matches the button by its English text, so one helper serves both open and save dialogs;
        ' any other text makes First throw.
        all.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
    End Sub

    <Fact>
    Public Sub AddedProductIsFoundByBarcodeAndPinyinInitials()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   AddProduct(pm, "可口可乐", "3.5")
                   AddProduct(pm, "雪碧", "3")
                   ' Each add gives the confirm prompt and then the success text, so two adds give
                   ' four entries in this order.
                   Assert.Equal({"确定提交该数据？！", "操作成功!", "确定提交该数据？！", "操作成功!"}, UI.Seen)
                   ' Typing in a filter box re-lists the grid without any button press.
                   pm.ByBarcodeTextBox.Text = "C1ID1"
                   Assert.Equal({"可口可乐"}, Names(pm))
                   ' KKKL is the pinyin initials of 可口可乐, so the name filter matches initials as
                   ' well as part of the Chinese name, as the next check shows.
                   pm.ByNameTextBox.Text = "KKKL"
                   Assert.Equal({"可口可乐"}, Names(pm))
                   pm.ByNameTextBox.Text = "可口"
                   Assert.Equal({"可口可乐"}, Names(pm))
                   Assert.Equal("3.5", pm.ProductDataGridView.Rows(0).Cells("价格1").Value.ToString())
               End Sub)
    End Sub

    <Fact>
    Public Sub EditChangesTheRow()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   AddProduct(pm, "可口可乐", "3.5")
                   ' Filtering first leaves a single row, so row 0 is the product to edit.
                   pm.ByNameTextBox.Text = "可口"
                   ClickRow(pm.ProductDataGridView, 0)
                   pm.ChangeButton.PerformClick()
                   pm.NameTextBox.Text = "可口可乐330ml"
                   pm.PriceOutTextBox.Text = "4"
                   pm.SubmitButton.PerformClick()
                   ' The renamed product is still found by KKKL, and the edit keeps the barcode
                   ' given on add.
                   pm.ByNameTextBox.Text = "KKKL"
                   Assert.Equal({"可口可乐330ml"}, Names(pm))
                   Assert.Equal("4", pm.ProductDataGridView.Rows(0).Cells("出库价").Value.ToString())
                   Assert.Equal("C1ID1", pm.ProductDataGridView.Rows(0).Cells("条形码").Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRow()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   AddProduct(pm, "可口可乐", "3.5")
                   AddProduct(pm, "雪碧", "3")
                   pm.ByNameTextBox.Text = "雪碧"
                   ClickRow(pm.ProductDataGridView, 0)
                   ' Cleared so that only the delete's confirm and result texts are compared.
                   UI.Seen.Clear()
                   pm.DeleteButton.PerformClick()
                   Assert.Equal({"确定删除该数据？注意！将会影响到数据库！", "删除成功!"}, UI.Seen)
                   ' ShowAllButton lists everything again, so the check shows the row is gone from
                   ' the full listing and not only from the 雪碧 filter.
                   pm.ShowAllButton.PerformClick()
                   Assert.Equal({"可口可乐"}, Names(pm))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClassAddedShowsInTheTreeUnderItsParent()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   Dim child As String = Nothing
                   ' The handler runs on the ProductClassManage dialog the >> button opens, and it
                   ' reads the dialog's tree before the dialog returns.
                   UI.OnDialog(Sub(f)
                                   Dim pc = DirectCast(f, ProductClassManage)
                                   pc.AddButton.PerformClick()
                                   ' With the parent box checked, the combo's selection becomes
                                   ' the parent; index 0 is the class whose first child the
                                   ' asserts then read.
                                   pc.ParentIDSetCheckBox.Checked = True
                                   pc.ClassComboBox.SelectedIndex = 0
                                   pc.ClassNameTextBox.Text = "饮料"
                                   pc.ClassSubmitButton.PerformClick()
                                   child = pc.ClassTreeView.Nodes(0).Nodes(0).Text
                               End Sub)
                   pm.ProductClassManageShowButton.PerformClick()
                   Assert.Equal({"确定提交该数据？！", "操作成功!"}, UI.Seen)
                   Assert.Equal("饮料", child)
                   ' Once the dialog returns, the main form's tree shows the new class under the
                   ' same parent.
                   Assert.Equal("饮料", pm.ClassTreeView.Nodes(0).Nodes(0).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClassRulesOnEditAndDelete()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   Dim trees As New List(Of String)
                   UI.OnDialog(Sub(f)
                                   Dim pc = DirectCast(f, ProductClassManage)
                                   pc.AddButton.PerformClick()
                                   pc.ClassNameTextBox.Text = "饮料"
                                   pc.ClassSubmitButton.PerformClick()
                                   ' The node is picked by its text, so the check does not depend
                                   ' on the tree's order.
                                   pc.ClassTreeView.SelectedNode = pc.ClassTreeView.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "饮料")
                                   pc.EditButton.PerformClick()
                                   ' Choosing 饮料 as its own parent is refused with 不能把自已做为父类或子类！,
                                   ' the fourth text expected below.
                                   pc.ParentIDSetCheckBox.Checked = True
                                   pc.ClassComboBox.SelectedIndex = pc.ClassComboBox.Items.Cast(Of item)().ToList().FindIndex(Function(i) i.text.EndsWith("饮料"))
                                   pc.ClassSubmitButton.PerformClick()
                                   ' With the parent box cleared, the next submit on the same
                                   ' selected class renames it to 饮品 and succeeds.
                                   pc.ParentIDSetCheckBox.Checked = False
                                   pc.ClassNameTextBox.Text = "饮品"
                                   pc.ClassSubmitButton.PerformClick()
                                   ' Snapshots the top-level names before and after the delete:
                                   ' 饮品,默认商品类别 and then only 默认商品类别.
                                   trees.Add(String.Join(",", From n As TreeNode In pc.ClassTreeView.Nodes Select n.Text))
                                   pc.DeleteButton.PerformClick()
                                   trees.Add(String.Join(",", From n As TreeNode In pc.ClassTreeView.Nodes Select n.Text))
                               End Sub)
                   pm.ProductClassManageShowButton.PerformClick()
                   Assert.Equal({"确定提交该数据？！", "操作成功!", "确定提交该数据？！", "不能把自已做为父类或子类！", "确定提交该数据？！", "操作成功!", "确定删除该数据？注意，如果该分类包含子类也将会删除！", "删除成功!"}, UI.Seen)
                   Assert.Equal({"饮品,默认商品类别", "默认商品类别"}, trees)
               End Sub)
    End Sub

    <Fact>
    Public Sub PictureIsStoredShownAgainSavedAndCleared()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   ' Works in a folder under the temp path, created if missing; in.jpg is a blank
                   ' 40×30 JPEG.
                   Dim dir = Path.Combine(Path.GetTempPath(), "pm-pictures")
                   Directory.CreateDirectory(dir)
                   Using b As New Bitmap(40, 30) : b.Save(Path.Combine(dir, "in.jpg"), Imaging.ImageFormat.Jpeg) : End Using
                   pm.AddButton.PerformClick()
                   pm.NameTextBox.Text = "可口可乐"
                   pm.BarcodeTextBox.Text = "690001"
                   ' The handler answers the open-file dialog that OpenPictureFileButton shows.
                   UI.OnDialog(Sub(f) ChooseFile(f, Path.Combine(dir, "in.jpg")))
                   pm.OpenPictureFileButton.PerformClick()
                   pm.SubmitButton.PerformClick()
                   ' pm is fetched again from UI.Forms after reopening from the menu, so the
                   ' checks that follow read the reopened form.
                   pm.Close()
                   UI.Forms.MainManage.ProductManageToolStripMenuItem1.PerformClick()
                   pm = UI.Forms.ProductManage
                   ' With the picture listing on, the 商品图片 cell holds image bytes that are
                   ' expected to decode 80 wide, while a row click puts the stored 40×30 picture
                   ' in the picture box.
                   pm.ByProductPictureCheckBox.Checked = True
                   pm.ShowButton.PerformClick()
                   Assert.Equal(80, Image.FromStream(New MemoryStream(CType(pm.ProductDataGridView.Rows(0).Cells("商品图片").Value, Byte()))).Width)
                   ClickRow(pm.ProductDataGridView, 0)
                   Assert.Equal(New Size(40, 30), pm.ProductPictureBox.Image.Size)
                   ' The old out.jpg is removed so the size check reads the file this save writes;
                   ' File.Delete does nothing when the file is missing.
                   File.Delete(Path.Combine(dir, "out.jpg"))
                   UI.OnDialog(Sub(f) ChooseFile(f, Path.Combine(dir, "out.jpg")))
                   pm.SaveProductPictureButton.PerformClick()
                   Assert.Equal(New Size(40, 30), Image.FromFile(Path.Combine(dir, "out.jpg")).Size)
                   pm.ResetPicButton.PerformClick()
                   Assert.Null(pm.ProductPictureBox.Image)
                   ' The save's success text is still the last one collected after the reset.
                   Assert.Equal("图片保存成功！", UI.Seen.Last())
               End Sub)
    End Sub

    <Fact>
    Public Sub AfterAPictureListingARowClickInTheNextListingLoadsItsProduct()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   AddProduct(pm, "可口可乐", "3.5")
                   AddProduct(pm, "雪碧", "3")
                   ' A picture listing followed by ShowAllButton; clicking row 1 must then load
                   ' 雪碧, the second product added.
                   pm.ByProductPictureCheckBox.Checked = True
                   pm.ShowButton.PerformClick()
                   pm.ShowAllButton.PerformClick()
                   ClickRow(pm.ProductDataGridView, 1)
                   Assert.Equal("雪碧", pm.NameTextBox.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub RecipeIsTakenFromAnInDraftList()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   ' The in-draft list is inserted straight into the database so the make-up list
                   ' combo has an entry to pick.
                   Dim db As New ClassData
                   db.OpenDB()
                   db.ExecuteCommand("insert into ProductInListDraft(CreatorID,SupplierID,RecordTime,MyDescribe) values(1,1,Now(),'套装')")
                   db.CloseDB()
                   pm.AddButton.PerformClick()
                   pm.NameTextBox.Text = "礼盒"
                   pm.ClassComboBox.SelectedIndex = 0
                   ' Choosing make-up type index 0 fills MakeUpListComboBox with two entries, and
                   ' index 1 is the inserted draft list.
                   pm.MakeUpTypeComboBox.SelectedIndex = 0
                   Assert.Equal(2, pm.MakeUpListComboBox.Items.Count)
                   pm.MakeUpListComboBox.SelectedIndex = 1
                   pm.SubmitButton.PerformClick()
                   ' The stored MakeUpType is 1 although combo index 0 was chosen, so the stored
                   ' value is not the combo index.
                   Assert.Equal("1|1", Scalar("select MakeUpType || '|' || MakeUpList from ProductMain"))
               End Sub)
    End Sub

    <Fact>
    Public Sub BatchUpdatesOfTheListedProducts()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   AddProduct(pm, "可口可乐", "3.5")
                   AddProduct(pm, "雪碧", "3")
                   ' The batch buttons act on the listed rows, so both products are listed first.
                   pm.ShowAllButton.PerformClick()
                   pm.NormalStoreNumTextBox.Text = "12"
                   pm.ReFreshNormalStroeNumButton.PerformClick()
                   pm.StoreNumTextBox.Text = "7"
                   pm.ReFreshStoreNumButton.PerformClick()
                   ' The two replies are queued ahead of the batch buttons that follow, for the
                   ' prompts they raise.
                   UI.Replies.Enqueue(DialogResult.OK) : UI.Replies.Enqueue(DialogResult.Yes)
                   pm.ReFreshClassButton.PerformClick()
                   pm.ReFreshSearchWordButton.PerformClick()
                   pm.ReFreshBarcodeButton.PerformClick()
                   ' Each of the five batch buttons reports both listed rows updated, giving five
                   ' identical texts.
                   Assert.Equal(5, UI.Seen.Where(Function(s) s = "成功更新商品表里的  2 条记录！").Count())
                   ' For product 1: barcode C0ID1, normal stock 12, stock 7 (cast to int to drop
                   ' decimals), and a search word of the name's initials KKKL followed by the
                   ' initials of the class name 默认商品类别.
                   Assert.Equal("C0ID1|12|7|KKKL MRSPLB", Scalar("select Barcode || '|' || cast(NormalStoreNum as int) || '|' || cast(StoreNum as int) || '|' || SearchWord from ProductMain where ID=1"))
               End Sub)
    End Sub

    <Fact>
    Public Sub StockValueRemoveRowAndResetTheEditor()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   AddProduct(pm, "雪碧", "3")
                   pm.AddButton.PerformClick()
                   pm.NameTextBox.Text = "可口可乐"
                   pm.ClassComboBox.SelectedIndex = 0
                   ' 可口可乐 gets in-price 2.5 and stock 4, while 雪碧 has no stock set, so the total
                   ' below is 2 kinds, 4 pieces and 2.5 × 4 = ￥10.00.
                   pm.PriceInTextBox.Text = "2.5"
                   pm.StoreNumTextBox.Text = "4"
                   pm.SubmitButton.PerformClick()
                   pm.ShowAllButton.PerformClick()
                   UI.Seen.Clear()
                   pm.CountTotalPriceButton.PerformClick()
                   Assert.Equal({"共 2 种  4 件    总价格为 ￥10.00 元  大写：" & CapitalRMB(10)}, UI.Seen)
                   pm.ProductDataGridView.CurrentCell = pm.ProductDataGridView.Rows(Array.IndexOf(Names(pm), "雪碧")).Cells(0)
                   ' DisplayButton removes the current row from the view only; the table still
                   ' holds both products.
                   pm.DisplayButton.PerformClick()
                   Assert.Equal({"可口可乐"}, Names(pm))
                   Assert.Equal("2", Scalar("select count(*) from ProductMain"))
                   ClickRow(pm.ProductDataGridView, 0)
                   ' Reset empties the name and barcode boxes and sets the stock and first price
                   ' boxes to 0.
                   pm.ResetButton.PerformClick()
                   Assert.Equal({"", "", "0", "0"}, {pm.NameTextBox.Text, pm.BarcodeTextBox.Text, pm.StoreNumTextBox.Text, PriceBoxes(pm)(0).Text})
               End Sub)
    End Sub

    <Fact>
    Public Sub BrowseByClassAndByStockAlert()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   AddProduct(pm, "可口可乐", "3.5")
                   ' 雪碧 is added without picking a class and with stock 6; it still appears under
                   ' the first tree node.
                   pm.AddButton.PerformClick()
                   pm.NameTextBox.Text = "雪碧"
                   pm.BarcodeTextBox.Text = "690002"
                   pm.StoreNumTextBox.Text = "6"
                   pm.SubmitButton.PerformClick()
                   pm.ClassTreeView.SelectedNode = pm.ClassTreeView.Nodes(0)
                   Assert.Equal({"可口可乐", "雪碧"}, Names(pm))
                   ' With the barcode filter off and the stock-alert filter on, only 可口可乐, whose
                   ' stock was never set, stays; 雪碧 at 6 drops out.
                   pm.ByBarcodeCheckBox.Checked = False
                   pm.ByLessZeroStoreCheckBox.Checked = True
                   pm.ShowButton.PerformClick()
                   Assert.Equal({"可口可乐"}, Names(pm))
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesTheListedProducts()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   AddProduct(pm, "可口可乐", "3.5")
                   ' The name is built from Modcon.CompanyName, 商品表 and today's date as yyyyMMdd,
                   ' in the startup folder; the old file is deleted so the read sees this export.
                   Dim csv = Path.Combine(Application.StartupPath, Modcon.CompanyName & "商品表" & Now.ToString("yyyyMMdd") & ".csv")
                   File.Delete(csv)
                   pm.ByProductPictureCheckBox.Checked = True
                   pm.ShowButton.PerformClick()
                   pm.ExcelButton.PerformClick()
                   Dim lines = File.ReadAllLines(csv)
                   ' Index 2 holds the header and index 3 the first product; with the picture
                   ' listing on, the header ends with the 商品图片 column.
                   Assert.StartsWith("商品ID,条形码,商品名称,", lines(2))
                   Assert.EndsWith(",商品图片", lines(2))
                   Assert.StartsWith("1,C1ID1,可口可乐,", lines(3))
               End Sub)
    End Sub

    <Fact>
    Public Sub AddRulesEmptyNameExistingBarcodeAndPriceNotANumber()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   pm.AddButton.PerformClick()
                   pm.ClassComboBox.SelectedIndex = 0
                   ' Submitting with no name gives the confirm and then 名称未填写！.
                   pm.SubmitButton.PerformClick()
                   AddProduct(pm, "可口可乐", "3.5")
                   pm.AddButton.PerformClick()
                   pm.NameTextBox.Text = "雪碧"
                   pm.BarcodeTextBox.Text = "C1ID1"
                   ' No class is picked and C1ID1 is reused, so after the confirm come the
                   ' missing-class prompt and then the duplicate-barcode refusal.
                   pm.SubmitButton.PerformClick()
                   Assert.Equal({"确定提交该数据？！", "名称未填写！", "确定提交该数据？！", "操作成功!", "确定提交该数据？！", "未选择分类！可能会导至该数据无效！是否继续？", "条码已经存在！请重新输入！"}, UI.Seen)
                   pm.BarcodeTextBox.Text = "690002"
                   ' A non-numeric out-price is not refused; the product is stored with PriceOut
                   ' 0.
                   pm.PriceOutTextBox.Text = "abc"
                   pm.SubmitButton.PerformClick()
                   Assert.Equal("0", Scalar("select PriceOut from ProductMain where Barcode='690002'"))
               End Sub)
    End Sub

    <Fact>
    Public Sub OperatorOfLevelThreeCanOnlyBrowse()
        UI.Run(Sub()
                   Dim f = UI.StartProgram()
                   Dim db As New ClassData
                   db.OpenDB()
                   ' Every user is raised to level 3 before 无名用户 logs in.
                   db.ExecuteCommand("update UserMain set UserLevel=3")
                   db.CloseDB()
                   f.UserRadioButton.Checked = True
                   f.TextBox1.Text = "无名用户" : f.TextBox2.Text = "123"
                   f.LoginButton.PerformClick()
                   UI.Forms.MainManage.ProductManageToolStripMenuItem1.PerformClick()
                   Dim pm = UI.Forms.ProductManage
                   ' Of the seven buttons checked, only ShowAllButton stays enabled.
                   Assert.Equal({False, False, False, False, False, False, True}, {pm.AddButton.Enabled, pm.ChangeButton.Enabled, pm.DeleteButton.Enabled, pm.ExcelButton.Enabled, pm.ReFreshBarcodeButton.Enabled, pm.ProductClassManageShowButton.Enabled, pm.ShowAllButton.Enabled})
               End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickPicksTheProductForTheInListQuery()
        UI.Run(Sub()
                   Dim pm = OpenProductManage()
                   AddProduct(pm, "可口可乐", "3.5")
                   pm.Close()
                   ' The in-list form's picker button opens ProductManage as a dialog;
                   ' double-clicking row 0 there puts product ID 1 in ByProductIDTextBox.
                   UI.Forms.MainManage.ProductInManageToolStripMenuItem.PerformClick()
                   UI.OnDialog(Sub(f)
                                   Dim picker = DirectCast(f, ProductManage)
                                   picker.ShowAllButton.PerformClick()
                                   ClickRow(picker.ProductDataGridView, 0, "OnMouseDoubleClick")
                               End Sub)
                   UI.Forms.ProductInManage.ProductManageShowButton.PerformClick()
                   Assert.Equal("1", UI.Forms.ProductInManage.ByProductIDTextBox.Text)
                   Assert.Equal("", Modcon.LastForm)
               End Sub)
    End Sub
End Class
