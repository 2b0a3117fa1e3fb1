' Goods-in records (商品入库管理, ProductInManage): lists recorded through ProductIn on a fresh database, then
' queried, revoked, edited, summed, exported and printed from the form as the main window opens it.
Public Class ProductInManageTests

    ' Logs in as admin, adds the named products, suppliers and operators (fixed test rows; an operator's name
    ' starts with 操作, "@2" puts a party in a second class) and records each list through ProductIn: "supplier/operator;product,price,quantity[,store];...".
    ' Returns the goods-in form opened from the main window's menu, its query set to today.
    Private Shared Function Prepare(ParamArray lists() As String) As ProductInManage
        UI.LogInAsAdmin()
        Dim data As New ClassData
        data.OpenDB()
        ' Adds a second supplier class and a second user class beside class 1, so a party marked
        ' "@2" (given ClassID 2) has a second class to belong to; the statistics test groups by
        ' these classes.
        data.ExecuteCommand("insert into SupplierClass (ClassName,ParentID) values('外地供应商',0)")
        data.ExecuteCommand("insert into UserClass (ClassName,ParentID) values('外勤',0)")
        ' Names already inserted. HashSet.Add returns False for a repeat, so 甲商 named by two
        ' lists, or 笔 on two lines, is inserted only once.
        Dim added As New HashSet(Of String)
        ' Splitting the joined lists on both ";" and "/" flattens heads and lines into one run of
        ' parts: "乙商/操作乙;笔,2.5,4,1" yields "乙商", "操作乙" and "笔,2.5,4,1".
        For Each part In String.Join(";", lists).Split(";"c, "/"c)
            ' Splitting on "," and "@" leaves the bare name in f(0), so "乙商@2" gives "乙商" and a
            ' product line gives its product name.
            Dim f = part.Split(","c, "@"c)
            If Not added.Add(f(0)) Then Continue For
            ' Only the "@2" marker moves a party to class 2; every other party goes to class 1.
            Dim cls = If(part.Contains("@2"), "2", "1")
            ' A part with a comma is a product line, and this check comes first, so a product
            ' whose name began with 操作 would still be a product. Of the other parts, names
            ' starting with 操作 are operators and all others are suppliers.
            If part.Contains(",") Then
                ' Each product goes into class 1 with barcode "B" plus its name, which the barcode
                ' filter and the export test rely on ("B笔", "B纸"). No stock or price is set here,
                ' so stock comes only from the recorded lists.
                data.ExecuteCommand("insert into ProductMain (Barcode,ClassID,MyName,Unit,RecordTime) values('B" & f(0) & "',1,'" & f(0) & "','个',Now())")
            ElseIf part.StartsWith("操作") Then
                ' Operators are added at user level 2 with password 123.
                data.ExecuteCommand("insert into UserMain (ClassID,UserName,UserPassWord,UserLevel,ContactName) values(" & cls & ",'" & f(0) & "','123',2,'')")
            Else
                data.ExecuteCommand("insert into SupplierMain (MyName,ClassID,ContactName) values('" & f(0) & "'," & cls & ",'')")
            End If
        Next
        data.CloseDB()
        Dim main = UI.Forms.MainManage
        ' ProductIn is opened through the main window's button, as a user would open it.
        main.ProductInButton.PerformClick()
        Dim pin = UI.Forms.ProductIn
        ' ShowAllButton fills ProductDataGridView with every product, so each line's product can
        ' be found by name below.
        pin.ShowAllButton.PerformClick()
        For Each list In lists
            Dim parts = list.Split(";"c)
            Dim head = parts(0).Split("/"c)
            ' Both combo boxes are reloaded for each list before Pick searches their items.
            pin.LoadSupplier(0)
            pin.LoadCreator(0)
            ' The name is searched between ":" and "-" in the item text, so it cannot match inside
            ' a longer name. Pick throws if no item matches.
            pin.SupplierComboBox.SelectedIndex = Pick(pin.SupplierComboBox, ":" & head(0).Split("@"c)(0) & "-")
            ' Without "/" the operator combo keeps the item LoadCreator(0) left selected; the
            ' filter test finds such lists under 无名用户.
            If head.Length > 1 Then pin.CreatorComboBox.SelectedIndex = Pick(pin.CreatorComboBox, ":" & head(1).Split("@"c)(0) & "-")
            For Each line In parts.Skip(1)
                Dim f = line.Split(","c)
                ' The product's row is made current through its 商品名称 cell. First throws if the
                ' product is not in the grid.
                pin.ProductDataGridView.CurrentCell = pin.ProductDataGridView.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("商品名称").Value) = f(0)).Cells(0)
                ' The Modcon fields hold what the quantity dialog would supply, and AddProductIn
                ' builds the line from them. Price and quantity go in as the list's text, e.g.
                ' "2.5" and "4".
                Modcon.ProductAccessPrice = f(1) : Modcon.ProductAccessNum = f(2) : Modcon.ProductAccessDescribe = ""
                ' The fourth field picks the store and defaults to 0 when missing, so "笔,2.5,4,1"
                ' is stocked into store 1. Make-up level stays 0.
                Modcon.ProductAccessStoreTypeNum = If(f.Length > 3, CInt(f(3)), 0) : Modcon.ProductAccessMakeUpLevel = 0
                pin.AddProductIn()
            Next
            ' 确定入库？ OK, 入库成功！, 是否打印入库单？ No, 是否清空…进行下一单？ Yes
            For Each reply In {DialogResult.OK, DialogResult.OK, DialogResult.No, DialogResult.Yes}
                ' The replies are queued before the click because all four prompts come up while
                ' it runs, and they are taken in this order.
                UI.Replies.Enqueue(reply)
            Next
            pin.InSubmitButton.PerformClick()
        Next
        ' After the last list, ProductIn is closed and the goods-in records form is opened from
        ' the main window's menu.
        pin.Close()
        main.ProductInManageToolStripMenuItem.PerformClick()
        Dim form = UI.Forms.ProductInManage
        ' The end date is moved to tomorrow so that lines recorded just now fall inside the range.
        form.ByDateTimePicker2.Value = Now.AddDays(1)
        ' Messages from the setup are dropped, so each test sees only its own.
        UI.Seen.Clear()
        Return form
    End Function

    Private Shared Function Pick(box As ComboBox, part As String) As Integer
        ' Returns the index of the first item whose text contains part. First throws
        ' InvalidOperationException when no item matches, which fails the test.
        Return Enumerable.Range(0, box.Items.Count).First(Function(i) box.Items(i).ToString.Contains(part))
    End Function

    Private Shared Function Stock(product As String) As Double
        ' Gives a product's stock over both stores, StoreNum plus StoreNum1, so a line recorded
        ' into store 1 is counted too.
        Return CDbl(Scalar("select StoreNum+StoreNum1 from ProductMain where MyName='" & product & "'"))
    End Function

    ' Each grid row as the cells named, joined by "|".
    Private Shared Function Rows(f As ProductInManage, ParamArray columns() As String) As String()
        ' Reads the grid in its displayed order, one string per row.
        Return (From r As DataGridViewRow In f.ProductInDataGridView.Rows
                Select String.Join("|", columns.Select(Function(c) CStr(r.Cells(c).Value)))).ToArray()
    End Function

    Private Shared Sub Choose(f As ProductInManage, row As Integer)
        ' Makes that row current through its 商品名称 cell; the edit, revoke, note and delete buttons
        ' act on the current row.
        f.ProductInDataGridView.CurrentCell = f.ProductInDataGridView.Rows(row).Cells("商品名称")
    End Sub

    Private Shared Function Buttons(c As Control) As IEnumerable(Of Button)
        ' Collects every button inside c at any depth: its direct buttons first, then those of
        ' each child control, searched recursively. This is how the print dialog's OK button is
        ' found.
        Return c.Controls.OfType(Of Button).Concat(c.Controls.Cast(Of Control).SelectMany(Function(x) Buttons(x)))
    End Function

    <Fact>
    Public Sub QueryByDateFindsTodaysListsAndNotOneOutsideTheRange()
        UI.Run(Sub()
                   ' Three lists: list 1 from 甲商 with 笔 2×10 and 纸 3×5, list 2 from 乙商 with 笔
                   ' 2.5×4, and list 3 from 甲商 with 纸 4×1, whose record time is then moved ten
                   ' days back.
                   Dim f = Prepare("甲商;笔,2,10;纸,3,5", "乙商;笔,2.5,4", "甲商;纸,4,1")
                   Exec("update ProductIn set RecordTime=#" & Now.AddDays(-10).ToString("yyyy-MM-dd HH:mm:ss") & "# where ProductInListID=3")
                   ' With the end date at now, list 3 lies before the start date, so only lists 1
                   ' and 2 are shown.
                   f.ByDateTimePicker2.Value = Now
                   f.ShowButton.PerformClick()
                   Assert.Equal({"1|笔|10|甲商", "1|纸|5|甲商", "2|笔|4|乙商"}, Rows(f, "入库单号", "商品名称", "入库数量", "供应商"))
                   ' Three rows, 10+5+4=19 pieces and 2×10+3×5+2.5×4=45 yuan, with the amount also
                   ' written in Chinese capital numerals.
                   Assert.StartsWith("共 3 种  19 件    总价格为 ￥45.00 元  大写：肆拾伍元整", f.ProductCountLabel.Text)
                   ' Moving the start date ten days back brings list 3 in, as its own row after
                   ' those of lists 1 and 2.
                   f.ByDateTimePicker1.Value = Now.AddDays(-10)
                   f.ShowButton.PerformClick()
                   Assert.Equal({"1", "1", "2", "3"}, Rows(f, "入库单号"))
                   ' A query shows no message.
                   Assert.Empty(UI.Seen)
               End Sub)
    End Sub

    <Fact>
    Public Sub EachFilterNarrowsTheQueryToItsRecords()
        UI.Run(Sub()
                   Dim f = Prepare("甲商;笔,2,10;纸,3,5", "乙商/操作乙;笔,2.5,4,1")
                   ' Store index 2 shows lines of both stores; indexes 1 and 0 below narrow the
                   ' query to store 1 and store 0.
                   f.StoreTypeComboBox.SelectedIndex = 2
                   Dim lines = Function() String.Join(",", Rows(f, "商品入库ID"))
                   Dim found As New List(Of String)
                   ' Each filter is tried alone: its box is checked, its value set, the query run
                   ' and the IDs kept, then the box is cleared again.
                   Dim query = Sub(box As CheckBox, setting As Action)
                                   box.Checked = True
                                   setting()
                                   f.ShowButton.PerformClick()
                                   found.Add(lines())
                                   box.Checked = False
                               End Sub
                   query(f.ByProductIDCheckBox, Sub() f.ByProductIDTextBox.Text = "2")
                   query(f.ByBarcodeCheckBox, Sub() f.ByBarcodeTextBox.Text = "B笔")
                   ' The two words 笔 and B find no line, even though 笔's barcode is "B笔".
                   query(f.ByProductNameCheckBox, Sub() f.ByProductNameTextBox.Text = "笔 B")
                   query(f.ByProductNameCheckBox, Sub() f.ByProductNameTextBox.Text = "纸")
                   ' Supplier, operator and list items are matched as in Prepare; 无名用户 is the
                   ' operator left on lists recorded without one.
                   query(f.BySupplierCheckBox, Sub() f.SupplierComboBox.SelectedIndex = Pick(f.SupplierComboBox, ":乙商-"))
                   query(f.ByCreatorCheckBox, Sub() f.CreatorComboBox.SelectedIndex = Pick(f.CreatorComboBox, ":无名用户-"))
                   ' List items start with "I-", the year and the list number in eight digits, so
                   ' list 2 is "I-<year>-00000002".
                   query(f.ByListCheckBox, Sub() f.ListInComboBox.SelectedIndex = Pick(f.ListInComboBox, "I-" & Now.Year & "-00000002|"))
                   ' Every test product is in class 1, so the first class gives all three lines.
                   query(f.ByProductClassCheckBox, Sub() f.ClassComboBox.SelectedIndex = 0)
                   Assert.Equal({"2", "1,3", "", "2", "3", "1,2", "3", "1,2,3"}, found)
                   f.StoreTypeComboBox.SelectedIndex = 1
                   f.ShowButton.PerformClick()
                   Assert.Equal("3", lines())
                   f.StoreTypeComboBox.SelectedIndex = 0
                   f.ShowButton.PerformClick()
                   Assert.Equal("1,2", lines())
               End Sub)
    End Sub

    <Fact>
    Public Sub RevokingALineTakesItsQuantityOffTheStock()
        UI.Run(Sub()
                   ' Stock of 笔 is 10 from list 1 plus 4 from list 2.
                   Dim f = Prepare("甲商;笔,2,10;纸,3,5", "乙商;笔,2.5,4")
                   f.ShowButton.PerformClick()
                   Assert.Equal(14, Stock("笔"))
                   Choose(f, 2)
                   ' Revoking takes its 4 off the stock, marks the line IsValid 0 and puts
                   ' "(admin," at the start of its note.
                   f.SelectRevokeButton.PerformClick()
                   Assert.Equal(10, Stock("笔"))
                   Assert.Equal("0", Scalar("select IsValid from ProductIn where ID=3"))
                   Assert.StartsWith("(admin,", Scalar("select MyDescribe from ProductIn where ID=3"))
                   ' A second revoke of the same line is refused with 商品已无效或已悔单！ and leaves the
                   ' stock as it is.
                   f.SelectRevokeButton.PerformClick()
                   Assert.Equal(10, Stock("笔"))
                   ' The success message counts the revoked line: 1 kind, 4 pieces, 2.5×4=10 yuan.
                   Assert.Equal({"确定撤销当前入库商品？！该操作将还原当前商品库存数据！", "操作成功!" & vbLf & "共撤销1种 4件 总价格： ￥10.00 元  " & vbLf & "大写：壹拾元整", "商品已无效或已悔单！"}, UI.Seen)
                   f.ShowButton.PerformClick()
                   ' The revoked line no longer shows in a query that leaves IsValidCheckBox
                   ' unchecked.
                   Assert.Equal({"1", "2"}, Rows(f, "商品入库ID"))
               End Sub)
    End Sub

    <Fact>
    Public Sub RevokingAllListedLinesPutsBackEachStockOnce()
        UI.Run(Sub()
                   Dim f = Prepare("甲商;笔,2,10;纸,3,5", "乙商;笔,2.5,4,1")
                   f.StoreTypeComboBox.SelectedIndex = 2
                   f.ShowButton.PerformClick()
                   ' The first revoke takes back every shown line. The second finds them all
                   ' already revoked and revokes none, so each stock is returned only once.
                   f.RevokeButton.PerformClick()
                   f.RevokeButton.PerformClick()
                   Assert.Equal({0.0, 0.0}, {Stock("笔"), Stock("纸")})
                   Assert.Equal("0", Scalar("select count(*) from ProductIn where IsValid<>0"))
                   ' Seen(0) and Seen(2) are the confirmations. The first run revoked 3 kinds, 19
                   ' pieces and 45 yuan; the second revoked nothing.
                   Assert.Contains("共撤销3种 19件 总价格： ￥45.00 元", UI.Seen(1))
                   Assert.Contains("共撤销0种 0件", UI.Seen(3))
                   ' IsValidCheckBox brings revoked lines into the query, each showing 0 under
                   ' 是否有效.
                   f.IsValidCheckBox.Checked = True
                   f.ShowButton.PerformClick()
                   Assert.Equal({"0", "0", "0"}, Rows(f, "是否有效"))
               End Sub)
    End Sub

    <Fact>
    Public Sub RevokingAllBeforeAQuerySaysThereIsNothingToRevokeAndAfterItRevokes()
        UI.Run(Sub()
                   Dim f = Prepare("甲商;笔,2,10")
                   ' RevokeButton works on the grid, which is still empty before a query, so
                   ' nothing is revoked: stock stays 10 and the line stays valid.
                   f.RevokeButton.PerformClick()
                   Assert.Equal("当前没有要处理的商品！", UI.Seen.Last())
                   Assert.Equal({10.0, 1.0}, {Stock("笔"), CDbl(Scalar("select IsValid from ProductIn"))})
                   f.ShowButton.PerformClick()
                   ' Once the query fills the grid, the same button revokes the line.
                   f.RevokeButton.PerformClick()
                   Assert.Equal({0.0, 0.0}, {Stock("笔"), CDbl(Scalar("select IsValid from ProductIn"))})
               End Sub)
    End Sub

    <Fact>
    Public Sub EditingALineThroughItsDialogMovesTheStockByTheDifference()
        UI.Run(Sub()
                   Dim f = Prepare("甲商;笔,2,10;纸,3,5")
                   f.ShowButton.PerformClick()
                   ' Row 1 is 纸 at 3×5, with stock 5.
                   Choose(f, 1)
                   ' The handler is registered before the click that opens the dialog. It finds
                   ' the line's price and quantity already filled in and changes them to 3.5×7
                   ' with the note 补.
                   UI.OnDialog(Sub(d)
                                   Dim box = DirectCast(d, ProductInMsgbox)
                                   Assert.Equal({"3", "5"}, {box.PriceInTextBox.Text, box.InNumTextBox.Text})
                                   box.InNumTextBox.Text = "7"
                                   box.PriceInTextBox.Text = "3.5"
                                   box.DescribeTextBox.Text = "补"
                                   box.SubmitButton.PerformClick()
                               End Sub)
                   f.EditButton.PerformClick()
                   ' The stock moves by the difference, 7−5=+2, so 纸 goes from 5 to 7.
                   Assert.Equal(7, Stock("纸"))
                   ' The edited line keeps its ID, takes the new price and quantity, and gets
                   ' IsValid 2.
                   Assert.Equal({3.5, 7, 2}, {"InPrice", "InNum", "IsValid"}.Select(Function(c) CDbl(Scalar("select " & c & " from ProductIn where ID=2"))))
                   Assert.StartsWith("补(admin,", Scalar("select MyDescribe from ProductIn where ID=2"))
                   ' Totals come from the edited grid: 10+7=17 pieces and 2×10+3.5×7=44.50 yuan.
                   Assert.StartsWith("共 2 种  17 件    总价格为 ￥44.50 元", f.ProductCountLabel.Text)
                   ' An edited line can still be revoked; revoking takes its new 7 off, leaving 0.
                   f.SelectRevokeButton.PerformClick()
                   Assert.Equal(0, Stock("纸"))
                   UI.OnDialog(Sub(d) DirectCast(d, ProductInMsgbox).SubmitButton.PerformClick())
                   ' Editing the revoked line is refused with 商品已无效或已悔单，无法辑编！ and the stock stays
                   ' 0.
                   f.EditButton.PerformClick()
                   Assert.Equal("商品已无效或已悔单，无法辑编！", UI.Seen.Last)
                   Assert.Equal(0, Stock("纸"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ListNoteAndBatchNotesAreWrittenToTheLists()
        UI.Run(Sub()
                   Dim f = Prepare("甲商;笔,2,10;纸,3,5", "乙商;笔,2.5,4")
                   f.ShowButton.PerformClick()
                   ' Row 1 is 纸 of list 1; the single note goes to the current row's list.
                   Choose(f, 1)
                   UI.OnDialog(Sub(d)
                                   DirectCast(d, Global.ZalmeLia.Dialogs.ListAccessDescribe).DescribeTextBox.Text = "到货"
                                   DirectCast(d, Global.ZalmeLia.Dialogs.ListAccessDescribe).SubmitButton.PerformClick()
                               End Sub)
                   f.EditListAccessDescribeButton.PerformClick()
                   ' Both rows of list 1 show 到货 and list 2's row stays empty. In the database,
                   ' list 1 has 到货 and list 2 an empty note, giving "到货|".
                   Assert.Equal({"到货", "到货", ""}, Rows(f, "库单备注"))
                   Assert.Equal("到货|", Scalar("select MyDescribe & '|' & (select MyDescribe from ProductInList where ID=2) from ProductInList where ID=1"))
                   UI.OnDialog(Sub(d)
                                   DirectCast(d, Global.ZalmeLia.Dialogs.ListAccessDescribe).DescribeTextBox.Text = "已结"
                                   DirectCast(d, Global.ZalmeLia.Dialogs.ListAccessDescribe).SubmitButton.PerformClick()
                               End Sub)
                   ' The batch note goes once to each list shown in the grid: three rows, two
                   ' lists.
                   f.EditAllListAccessDescribeButton.PerformClick()
                   Assert.Equal({"确定批量编辑当前库单备注？？！", "成功更新数据库里的  2 张入库单！可刷新显示新状态。"}, UI.Seen)
                   Assert.Equal("2", Scalar("select count(*) from ProductInList where MyDescribe='已结'"))
                   ' Cancelling the note dialog writes nothing, so both lists keep 已结.
                   UI.OnDialog(Sub(d) DirectCast(d, Global.ZalmeLia.Dialogs.ListAccessDescribe).CancleButton.PerformClick())
                   f.EditListAccessDescribeButton.PerformClick()
                   Assert.Equal("2", Scalar("select count(*) from ProductInList where MyDescribe='已结'"))
               End Sub)
    End Sub

    ' Two suppliers and two operators in two classes each, two stores, and a list of an earlier year: each
    ' grouping leaves one row per key of the query, with the sums of that key's lines.
    <Fact>
    Public Sub EachStatisticsGroupingTotalsTheQuantitiesItShows()
        UI.Run(Sub()
                   ' List 1 from 甲商 has 笔 10 and 纸 5 under the default operator. List 2 from 乙商
                   ' (class 2) under 操作乙 (class 2) has 笔 4 in store 1. List 3 from 甲商 has 纸 4×1
                   ' and is moved a year back.
                   Dim f = Prepare("甲商;笔,2,10;纸,3,5", "乙商@2/操作乙@2;笔,2.5,4,1", "甲商;纸,4,1")
                   Exec("update ProductIn set RecordTime=#" & Now.AddYears(-1).ToString("yyyy-MM-dd HH:mm:ss") & "# where ProductInListID=3")
                   ' The start date is a year and a day back, so list 3 is inside the range, and
                   ' store index 2 takes both stores.
                   f.ByDateTimePicker1.Value = Now.AddYears(-1).AddDays(-1)
                   f.StoreTypeComboBox.SelectedIndex = 2
                   ' The day key is yyyyMMdd; it is cut to six characters for months and four for
                   ' years.
                   Dim day = Function(r As DataGridViewRow) CDate(r.Cells("入库日期").Value).ToString("yyyyMMdd")
                   Dim groups As New Dictionary(Of Button, Func(Of DataGridViewRow, String)) From {
                       {f.ByProductCountButton, Function(r) CStr(r.Cells("商品ID").Value)},
                       {f.ByProductClassCountButton, Function(r) CStr(r.Cells("类别ID").Value)},
                       {f.ByCreatorCountButton, Function(r) CStr(r.Cells("操作员ID").Value)},
                       {f.ByCreatorClassCountButton, Function(r) CStr(r.Cells("操作员类别").Value)},
                       {f.BySupplierCountButton, Function(r) CStr(r.Cells("供应商ID").Value)},
                       {f.BySupplierClassCountButton, Function(r) CStr(r.Cells("供应商类别").Value)},
                       {f.ByListCountButton, Function(r) CStr(r.Cells("入库单号").Value)},
                       {f.ByDayCountButton, day},
                       {f.ByMonthCountButton, Function(r) day(r).Substring(0, 6)},
                       {f.ByYearCountButton, Function(r) day(r).Substring(0, 4)},
                       {f.ByStoreTypeCountButton, Function(r) CStr(r.Cells("仓库").Value)}}
                   ' Reads the grouped grid as quantity|subtotal per row.
                   Dim sums = Function() From r As DataGridViewRow In f.ProductInDataGridView.Rows
                                         Select String.Format("{0}|{1}", r.Cells("入库数量").Value, r.Cells("小计").Value)
                   For Each g In groups
                       ' Each grouping replaces the grid, so the query is run again before every
                       ' one.
                       f.ShowButton.PerformClick()
                       ' The expected rows come from the ungrouped grid: one per key, in order of
                       ' first appearance, with quantities and subtotals summed. Assert.Equal then
                       ' needs the grouped grid in that same order.
                       Dim expected = (From r As DataGridViewRow In f.ProductInDataGridView.Rows Group By k = g.Value(r) Into rs = Group
                                       Select String.Format("{0}|{1}", rs.Sum(Function(x) CDbl(x.Cells("入库数量").Value)), rs.Sum(Function(x) CDbl(x.Cells("小计").Value)))).ToList()
                       ' Three lists give three keys and the single product class gives one. Every
                       ' other grouping gives two: products, operators, suppliers, their classes,
                       ' days, months, years and stores.
                       Assert.Equal(If(g.Key Is f.ByListCountButton, 3, If(g.Key Is f.ByProductClassCountButton, 1, 2)), expected.Count)
                       g.Key.PerformClick()
                       Assert.Equal(expected, sums())
                       ' Totals stay at 10+5+4+1=20 pieces and 20+15+10+4=49 yuan whatever the
                       ' grouping, while the kinds count the grouped rows.
                       Assert.StartsWith("共 " & expected.Count & " 种  20 件    总价格为 ￥49.00 元", f.ProductCountLabel.Text)
                   Next
                   ' Each of the eleven groupings reports 统计完成！.
                   Assert.Equal(Enumerable.Repeat("统计完成！", 11), UI.Seen)
                   f.ByProductIDCheckBox.Checked = True
                   ' Product ID 9 matches no line, and grouping the empty result by year reports
                   ' 当前没有入库商品记录！.
                   f.ByProductIDTextBox.Text = "9"
                   f.ShowButton.PerformClick()
                   f.ByYearCountButton.PerformClick()
                   Assert.Equal("当前没有入库商品记录！", UI.Seen.Last)
               End Sub)
    End Sub

    <Fact>
    Public Sub MaxStockIsTheDailyQuantityOfTheProductStatisticsTimesTheReferenceDays()
        UI.Run(Sub()
                   Dim f = Prepare("甲商;笔,2,10;纸,3,5", "乙商;笔,2.5,4")
                   ' From nine days back to tomorrow the range spans ten days. With 5 reference
                   ' days, each maximum is quantity/10×5: 笔 14/10×5=7 and 纸 5/10×5=2.5.
                   f.ByDateTimePicker1.Value = Now.AddDays(-9)
                   f.ReferDaysTextBox.Text = "5"
                   f.ShowButton.PerformClick()
                   ' Before the product statistics have been run, the update is refused.
                   f.ReFreshProductMaxStoreNumButton.PerformClick()
                   Assert.Equal("请先统计商品！", UI.Seen.Last)
                   f.ByProductCountButton.PerformClick()
                   f.ReFreshProductMaxStoreNumButton.PerformClick()
                   ' Seen(0) is the refusal and Seen(1) the statistics message. The update then
                   ' writes the two products of the grouped grid.
                   Assert.Equal({"确定更新商品表里的理论最高库存？", "成功更新商品表里的  2 条记录！"}, UI.Seen.Skip(2))
                   Assert.Equal({7, 2.5}, {"笔", "纸"}.Select(Function(p) CDbl(Scalar("select MaxStoreNum from ProductMain where MyName='" & p & "'"))))
               End Sub)
    End Sub

    <Fact>
    Public Sub BatchChangeSetsTheSupplierOrOperatorOfEveryListedList()
        UI.Run(Sub()
                   Dim f = Prepare("甲商;笔,2,10;纸,3,5", "乙商;笔,2.5,4")
                   ' The supplier box is checked only so 乙商 can be chosen in the combo, then
                   ' cleared again. The query therefore shows all three lines while 乙商 stays
                   ' chosen.
                   f.BySupplierCheckBox.Checked = True
                   f.SupplierComboBox.SelectedIndex = Pick(f.SupplierComboBox, ":乙商-")
                   f.BySupplierCheckBox.Checked = False
                   f.ShowButton.PerformClick()
                   ' Every list in the grid gets the chosen supplier: two lists for three lines.
                   f.RefreshSupplierButton.PerformClick()
                   Assert.Equal("成功更新数据库里的  2 张入库单！可刷新显示新状态。", UI.Seen.Last)
                   f.ShowButton.PerformClick()
                   Assert.Equal({"乙商", "乙商", "乙商"}, Rows(f, "供应商"))
                   ' Creator IDs are taken before the refused change, to show afterwards that they
                   ' stay as they were.
                   Dim creators = Scalar("select min(CreatorID) & ',' & max(CreatorID) from ProductInList")
                   ' With no operator chosen in the combo, the change is refused.
                   f.RefreshCreatorButton.PerformClick()
                   Assert.Equal("请先选择操作员！", UI.Seen.Last)
                   Assert.Equal(creators, Scalar("select min(CreatorID) & ',' & max(CreatorID) from ProductInList"))
               End Sub)
    End Sub

    <Fact>
    Public Sub RemovingARowTakesItOutOfTheViewOnly()
        UI.Run(Sub()
                   Dim f = Prepare("甲商;笔,2,10;纸,3,5", "乙商;笔,2.5,4")
                   f.ShowButton.PerformClick()
                   Choose(f, 1)
                   f.DeleteRowButton.PerformClick()
                   Assert.Equal({"1", "3"}, Rows(f, "商品入库ID"))
                   ' Totals follow the view: 10+4=14 pieces and 20+10=30 yuan. All three lines
                   ' stay valid in the database.
                   Assert.StartsWith("共 2 种  14 件    总价格为 ￥30.00 元", f.ProductCountLabel.Text)
                   Assert.Equal("3", Scalar("select count(*) from ProductIn where IsValid=1"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesTheListedRowsToExcel()
        UI.Run(Sub()
                   Dim f = Prepare("甲商;笔,2,10;纸,3,5")
                   ' The export is named from the company name, 入库单 and today's date, as a .csv in
                   ' the application folder. It is deleted first so the text read back comes from
                   ' this export.
                   Dim file = Path.Combine(Application.StartupPath, Modcon.CompanyName & "入库单" & Now.ToString("yyyyMMdd") & ".csv")
                   IO.File.Delete(file)
                   f.ShowButton.PerformClick()
                   f.ExcelButton.PerformClick()
                   Dim text = IO.File.ReadAllText(file)
                   Assert.Contains("商品入库ID,商品ID,条形码,商品名称", text)
                   Assert.Contains("2,2,B纸,纸,1,默认商品类别,,,,0,3,5,个,15,1,", text)
                   ' The summary of the two lines, 15 pieces and 35 yuan, is written into the file
                   ' as well.
                   Assert.Contains("共 2 种  15 件    总价格为 ￥35.00 元", text)
                   f.ByProductIDCheckBox.Checked = True
                   ' A query with no rows makes the export say 当前没有商品！. That is the only message
                   ' of the test, since the first export showed none.
                   f.ByProductIDTextBox.Text = "9"
                   f.ShowButton.PerformClick()
                   f.ExcelButton.PerformClick()
                   Assert.Equal({"当前没有商品！"}, UI.Seen)
               End Sub)
    End Sub

    <Fact>
    Public Sub ReprintMakesAPdfOfTheChosenList()
        UI.Run(Sub()
                   Dim f = Prepare("甲商;笔,2,10;纸,3,5", "乙商;笔,2.5,4")
                   ' New files are counted in the PDF folder under the user profile, which is
                   ' created if missing.
                   Dim pdfs = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
                   Directory.CreateDirectory(pdfs)
                   Dim before = Directory.GetFiles(pdfs).Length
                   f.ByListCheckBox.Checked = True
                   ' Only list 1 is queried and printed.
                   f.ListInComboBox.SelectedIndex = Pick(f.ListInComboBox, "I-" & Now.Year & "-00000001|")
                   f.ShowButton.PerformClick()
                   ' The print dialog's button labelled OK is found at any depth and clicked.
                   UI.OnDialog(Sub(d) Buttons(d).First(Function(b) b.Text = "OK").PerformClick())
                   f.PrintButton.PerformClick()
                   Assert.Equal({"是否打印入库单？"}, UI.Seen)
                   ' The file appears after the click returns, so the folder is polled every 200
                   ' ms for up to 20 seconds. Exactly one new file must appear.
                   Dim waited = Stopwatch.StartNew()
                   While Directory.GetFiles(pdfs).Length = before AndAlso waited.Elapsed.TotalSeconds < 20
                       Threading.Thread.Sleep(200)
                   End While
                   Assert.Equal(before + 1, Directory.GetFiles(pdfs).Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub PickersChooseTheOperatorAndTheSupplier()
        UI.Run(Sub()
                   ' One list from 甲商 under 操作乙.
                   Dim f = Prepare("甲商/操作乙;笔,2,10")
                   ' The user picker lists all users, and the row whose second cell is 操作乙 is
                   ' double-clicked to choose it.
                   UI.OnDialog(Sub(d)
                                   Dim users = DirectCast(d, UserManage)
                                   users.ShowAllButton.PerformClick()
                                   DoubleClickRow(users.UserDataGridView, users.UserDataGridView.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = "操作乙").Index)
                               End Sub)
                   f.UserManageShowButton.PerformClick()
                   UI.OnDialog(Sub(d)
                                   Dim suppliers = DirectCast(d, SupplierManage)
                                   suppliers.ShowAllButton.PerformClick()
                                   DoubleClickRow(suppliers.SupplierDataGridView, suppliers.SupplierDataGridView.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = "甲商").Index)
                               End Sub)
                   f.SupplierManageShowButton.PerformClick()
                   Assert.Contains(":操作乙-", f.CreatorComboBox.Text)
                   Assert.Contains(":甲商-", f.SupplierComboBox.Text)
                   ' Modcon.LastForm is empty once both pickers have returned.
                   Assert.Equal("", Modcon.LastForm)
                   f.ByCreatorCheckBox.Checked = True
                   f.BySupplierCheckBox.Checked = True
                   f.ShowButton.PerformClick()
                   Assert.Equal({"1"}, Rows(f, "商品入库ID"))
               End Sub)
    End Sub

    ' An operator below 管理者 may not pick the operator: the query keeps to his own lists, and revoking is off.
    <Fact>
    Public Sub AnOrdinaryOperatorSeesOnlyHisOwnLists()
        UI.Run(Sub()
                   Prepare("甲商;笔,2,10", "乙商/操作乙;纸,3,5")
                   ' 无名用户, under whom lists without an operator are recorded, is lowered to level
                   ' 3.
                   Exec("update UserMain set UserLevel=3 where UserName='无名用户'")
                   ' logs in anew on the same database, as the login window offers after the main window closes
                   For Each open In Application.OpenForms.Cast(Of Form)().Where(Function(x) Not TypeOf x Is Login).ToList()
                       ' The forms are copied with ToList first, since disposing them changes
                       ' Application.OpenForms during the loop.
                       open.Dispose()
                   Next
                   Dim login = UI.Forms.Login
                   login.Show()
                   ' Logs in as 无名用户 with password 123, now as an ordinary user.
                   login.UserRadioButton.Checked = True
                   login.TextBox1.Text = "无名用户"
                   login.TextBox2.Text = "123"
                   login.LoginButton.PerformClick()
                   UI.Forms.MainManage.ProductInManageToolStripMenuItem.PerformClick()
                   Dim f = UI.Forms.ProductInManage
                   ' The new form needs its end date moved to tomorrow again to take in today's
                   ' lines.
                   f.ByDateTimePicker2.Value = Now.AddDays(1)
                   ' The operator filter and the revoke, single-revoke and edit buttons are
                   ' disabled for this user.
                   Assert.Equal({False, False, False, False}, {f.ByCreatorCheckBox.Enabled, f.RevokeButton.Enabled, f.SelectRevokeButton.Enabled, f.EditButton.Enabled})
                   f.ShowButton.PerformClick()
                   ' Only list 1, recorded without an operator, is shown; 纸 from 操作乙's list is
                   ' not.
                   Assert.Equal({"笔"}, Rows(f, "商品名称"))
               End Sub)
    End Sub
End Class
