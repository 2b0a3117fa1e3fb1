' Builds product queries whose price and stock columns are sized from the pipe-separated
' PriceTypeArray and StoreTypeArray, narrows them by whichever filter check boxes are ticked, and
' binds the result to ProductDataGridView. ShowClassList clears the class tree and fills it level
' by level through the recursive LoadClassTreeView, holding the shared obj connection open for the
' whole recursion. Double-clicking a product row chooses a price, may replace it with the latest
' outbound price for the chosen seller or creator, and warns about duplicates, low prices and
' non-positive stock. It then builds a description, writes the results into the ProductAccess
' variables and opens ProductOutMsgbox modally.
Option Strict Off
Option Explicit On
Partial Public Class ProductOut
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Each price type adds one aliased column and each store type adds one stock column. The same
	''' store list also yields a summed stock expression, which serves both as a filter target and
	''' as the total column.
	''' </summary>
	Private Sub ShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowButton.Click
		
		
        Dim MyData As ClassData
        Dim StrSql As String
        Dim PriceSql As String
        Dim PriceNameList() As String
        PriceNameList = Split(InStringFormat(PriceTypeArray), "|")
        PriceSql = ""
        Dim I As Integer
        ' One column per entry, numbered from 1: with two price names this gives ",A.Price1 as
        ' 价格1,A.Price2 as 价格2".
        For I = 0 To UBound(PriceNameList)
            PriceSql = PriceSql & ",A.Price" & (I + 1).ToString & " as 价格" & (I + 1).ToString & ""
        Next
        Dim I1 As Integer
        Dim StoreNameList As Object
        Dim TStoreNumSql As String
        Dim TStoreNumSqlByStoreTypeNum As String
        StoreNameList = Split(InStringFormat(StoreTypeArray), "|")
        TStoreNumSql = ""
        TStoreNumSqlByStoreTypeNum = "A.StoreNum"
        ' With three store names, TStoreNumSql lists StoreNum1 to StoreNum3, and the sum becomes
        ' "A.StoreNum+A.StoreNum1+A.StoreNum2+A.StoreNum3".
        For I1 = 0 To UBound(StoreNameList)
            TStoreNumSql = TStoreNumSql & ",A.StoreNum" & (I1 + 1).ToString & " as 库存" & (I1 + 1).ToString & ""
            TStoreNumSqlByStoreTypeNum = TStoreNumSqlByStoreTypeNum & "+A.StoreNum" & (I1 + 1).ToString
        Next
        Dim StoreNumSql As String
        Dim StoreColumnName As String
        StoreNumSql = ""
        StoreColumnName = ""
        ' Chooses the stock expression for the range filter. With no selection, or a value of 0 or
        ' less, the main StoreNum is used. A value from 1 to the store count picks that store's
        ' column, and a larger value uses the bracketed sum. With three stores, a value of 2 gives
        ' A.StoreNum2 and a value of 4 gives the total.
        If StoreTypeComboBox.SelectedIndex = -1 Then
            StoreNumSql = "A.StoreNum"
        Else
            Dim LStoreTypeNum As item
            LStoreTypeNum = StoreTypeComboBox.Items.Item(StoreTypeComboBox.SelectedIndex)
            If LStoreTypeNum IsNot Nothing Then
                If Math.Ceiling(CInt(LStoreTypeNum.value)) <= 0 Then
                    StoreNumSql = "A.StoreNum"
                    StoreColumnName = "主库存"
                ElseIf Math.Ceiling(CInt(LStoreTypeNum.value)) > UBound(StoreNameList) + 1 Then
                    StoreNumSql = "(" + TStoreNumSqlByStoreTypeNum + ")"
                    StoreColumnName = "总库存"
                Else
                    StoreNumSql = "A.StoreNum" & Math.Ceiling(CInt(LStoreTypeNum.value))
                    StoreColumnName = "库存" & Math.Ceiling(CInt(LStoreTypeNum.value))
                End If
            End If
        End If
        ' Must run after StoreNumSql has copied the bare sum. From here on the variable holds the
        ' aliased select-list column instead.
        TStoreNumSqlByStoreTypeNum = ",(" + TStoreNumSqlByStoreTypeNum + ") as 总库存"
        ' Only rows with IsValid=1 are listed here, while ShowAllButton omits that condition.
        StrSql = "select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & TStoreNumSql & TStoreNumSqlByStoreTypeNum & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & PriceSql & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表 " & " from ProductMain A,ProductClass B where A.ClassID=B.ClassID  And A.IsValid=1 "
        If ByClassCheckBox.Checked = True Then
            If ClassTreeView.SelectedNode Is Nothing Then
            Else
                ' Matches only the exact class held in the selected node's Tag, which
                ' LoadClassTreeView sets to ClassID. Products in child classes are not included.
                StrSql = StrSql & " And A.ClassID=" & InNumFormat(Val((ClassTreeView.SelectedNode.Tag)))
            End If
        End If
        If ByNameCheckBox.Checked = True Then
            Dim Inn As Integer
            Dim OrStrSql As String
            Dim StrArray() As String
            Inn = 0
            OrStrSql = ""
            ' Words are separated by spaces, and each word adds its own AND group. Every word must
            ' therefore appear in at least one of the five searched columns: "abc 12" requires
            ' both "abc" and "12".
            StrArray = Split(ByNameTextBox.Text.Trim, " ")
            For Inn = 0 To StrArray.Length - 1
                OrStrSql = OrStrSql & " And (A.MyName like '%" & CommonReplace(StrArray(Inn)) & "%' or A.Brand like '%" & CommonReplace(StrArray(Inn)) & "%' or A.Model like '%" & CommonReplace(StrArray(Inn)) & "%' or A.SearchWord like '%" & CommonReplace(StrArray(Inn)) & "%' or A.MyDescribe like '%" & CommonReplace(StrArray(Inn)) & "%')"
            Next
            StrSql = StrSql & OrStrSql
        End If
        If ByIDCheckBox.Checked = True Then
            StrSql = StrSql & " And A.ID=" & InNumFormat(ByIDTextBox.Text) & ""
        End If
        If ByBarcodeCheckBox.Checked = True Then
            ' Prefix match on the barcode, with single quotes doubled so they stay inside the SQL
            ' literal.
            StrSql = StrSql & "  And A.Barcode like '" + Replace(ByBarcodeTextBox.Text.Trim, "'", "''") + "%'"
        End If
        If ByPriceInCheckBox.Checked = True Then
            StrSql = StrSql & " And A.PriceIn Between " & InNumFormat(ByPriceInTextBox1.Text) & " and " & InNumFormat(ByPriceInTextBox2.Text) & ""
        End If
        If ByStoreNumCheckBox.Checked = True Then
            ' Uses the stock expression picked from the store-type selection above, so the range
            ' can apply to a single store or to the total.
            StrSql = StrSql & " And " & StoreNumSql & " Between " & InNumFormat(ByStoreNumTextBox1.Text) & " And " & InNumFormat(ByStoreNumTextBox2.Text) & "  "
        End If
        MyData = New ClassData
        ' The grid is rebound only when the connection opens; otherwise it keeps its previous
        ' contents.
        If MyData.OpenDB() = True Then
            Dim de As DataSet
            de = MyData.GetDateSet(StrSql, "Product")
            ProductDataGridView.DataSource = de.Tables("Product").DefaultView
            MyData.CloseDB()
        End If
    End Sub
	
	''' <summary>
	''' Builds the same dynamic column list as ShowButton but adds no filters and no IsValid
	''' condition, so every joined product row is shown.
	''' </summary>
	Private Sub ShowAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAllButton.Click
		
		
        Dim MyData As ClassData
        Dim StrSql As String
        Dim PriceSql As String
        Dim PriceNameList() As String
        PriceNameList = Split(InStringFormat(PriceTypeArray), "|")
        PriceSql = ""
        Dim I As Integer
        For I = 0 To UBound(PriceNameList)
            PriceSql = PriceSql & ",A.Price" & (I + 1).ToString & " as 价格" & (I + 1).ToString & ""
        Next
        Dim I1 As Integer
        Dim StoreNameList As Object
        Dim TStoreNumSql As String
        Dim TStoreNumSqlByStoreTypeNum As String
        StoreNameList = Split(InStringFormat(StoreTypeArray), "|")
        TStoreNumSql = ""
        TStoreNumSqlByStoreTypeNum = "A.StoreNum"
        For I1 = 0 To UBound(StoreNameList)
            TStoreNumSql = TStoreNumSql & ",A.StoreNum" & (I1 + 1).ToString & " as 库存" & (I1 + 1).ToString & ""
            TStoreNumSqlByStoreTypeNum = TStoreNumSqlByStoreTypeNum & "+A.StoreNum" & (I1 + 1).ToString
        Next
        TStoreNumSqlByStoreTypeNum = ",(" + TStoreNumSqlByStoreTypeNum + ") as 总库存"
        MyData = New ClassData
        If MyData.OpenDB() = True Then
            ' Here the SQL string is composed only after the connection has opened.
            StrSql = "select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & TStoreNumSql & TStoreNumSqlByStoreTypeNum & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & PriceSql & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表 " & " from ProductMain A,ProductClass B where A.ClassID=B.ClassID "
            Dim dd As DataSet
            dd = MyData.GetDateSet(StrSql, "Product")
            ProductDataGridView.DataSource = dd.Tables("Product").DefaultView
            MyData.CloseDB()
        End If
    End Sub
	
	Private Sub ByClassRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
	End Sub
	
	''' <summary>
	''' The tree is cleared first so that repeated calls do not duplicate nodes. The load starts
	''' from classes with ParentID=0.
	''' </summary>
	Public Sub ShowClassList()
		'显示产品类别树
		ClassTreeView.Nodes.Clear()
		' LoadClassTreeView issues one query per node on obj, so the connection stays open until
		' the full recursion has returned.
		If obj.OpenDB() = True Then
			Call LoadClassTreeView("select * from ProductClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
			obj.CloseDB()
		End If
		
	End Sub
	
	''' <summary>
	''' Adds one node per returned row under TTnode, or at the root when TTnode is Nothing. It tags
	''' each node with its ClassID and then recurses with that ID as ParentID, building the tree
	''' depth-first. Recursion ends at classes that have no children, since their query returns no
	''' rows.
	''' </summary>
	Private Sub LoadClassTreeView(ByVal StrSql As String, ByVal TTnode As System.Windows.Forms.TreeNode)
		'显示产品类别树
		
		Dim tnode As New System.Windows.Forms.TreeNode
		Dim DS1 As DataTable
		Dim I As Integer
		Dim NewTNode As System.Windows.Forms.TreeNode
		Dim count As Integer
		DS1 = obj.GetDateSetNoName(StrSql).Tables(0)
		count = DS1.Rows.Count
		' An empty result ends this branch of the recursion.
		If count = 0 Then Exit Sub
		'用StrSql语句从数据库中读到DataSet中。
		
		For I = 0 To count - 1
			If TTnode Is Nothing Then
                tnode = ClassTreeView.Nodes.Add(DS1.Rows.Item(I).Item("ClassName").ToString)
                tnode.Tag = DS1.Rows.Item(I).Item("ClassID").ToString
                ' Siblings are ordered by InOrder, then ClassName, then ClassID, at every level.
                LoadClassTreeView("select * from ProductClass where ParentID=" & Val(DS1.Rows.Item(I).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", tnode)
				
				
			Else
                tnode = TTnode.Nodes.Add(DS1.Rows.Item(I).Item("ClassName").ToString)
                tnode.Tag = DS1.Rows.Item(I).Item("ClassID").ToString
                LoadClassTreeView("select * from ProductClass where ParentID=" & InNumFormat(Val(DS1.Rows.Item(I).Item("ClassID").ToString)) & " Order By InOrder,ClassName,ClassID", tnode)
                ' Each parent that receives children is expanded, but root-level nodes are never
                ' expanded here.
                TTnode.Expand()
			End If
		Next 
		
		
	End Sub
	
	''' <summary>
	''' Collects everything the out-dialog needs from the current row, in this order: price,
	''' optional recent-price override, duplicate check, price check, description, stock check, and
	''' then the ProductAccess values. Any warning that is cancelled leaves before those values are
	''' written.
	''' </summary>
	Private Sub ProductDataGridView_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ProductDataGridView.MouseDoubleClick
		
		
		' Without rows there is no CurrentRow to read from.
		If ProductDataGridView.RowCount <= 0 Then Exit Sub
        Dim I As Integer
        Dim price As Decimal
        Dim PriceNameList As Object
        PriceNameList = Split(InStringFormat(PriceTypeArray), "|")
        price = 0
        ' The out-price radio takes precedence, then the in-price radio, and then the numbered
        ' price radios. If none of these is checked, the price stays 0.
        If ByPriceOutRadioButton.Checked = True Then
            price = InNumFormat(ProductDataGridView.CurrentRow.Cells(("出库价")).Value.ToString)
        ElseIf ByPriceInRadioButton.Checked = True Then
            price = InNumFormat(ProductDataGridView.CurrentRow.Cells(("入库价")).Value.ToString)
        Else
            For I = 0 To UBound(PriceNameList)
                If PriceRadioButtonList(I).Checked = True Then
                    price = InNumFormat(ProductDataGridView.CurrentRow.Cells(("价格" & (I + 1).ToString)).Value.ToString)
                End If
            Next
        End If
        ' Scales the chosen price: an out price of 10 with a multiplier of 1.2 gives 12.
        price = price * InNumFormat(PriceMultiplierTextBox.Text)
        '''''''''''''当前客户的最近出库价
        Dim ByPriceStrsql As String
        Dim MyByPriceStrsql As Object
        Dim LQuery1 As item
        ByPriceStrsql = ""
        ' The seller condition applies only when its box is ticked and a seller is selected.
        If SellerPriceCheckBox.Checked = True And SellerComboBox.SelectedIndex <> -1 Then
            LQuery1 = SellerComboBox.Items.Item(SellerComboBox.SelectedIndex)
            If LQuery1 IsNot Nothing Then
                ByPriceStrsql = " And B.SellerID=" & CInt(LQuery1.value)
            End If
        End If
        ' If no creator is selected, the creator condition falls back to the logged-in user's
        ' Modcon.UserID.
        If CreatorPriceCheckBox.Checked = True Then
            If CreatorComboBox.SelectedIndex <> -1 Then
                Dim LQuery2 As item
                LQuery2 = CreatorComboBox.Items.Item(CreatorComboBox.SelectedIndex)
                If LQuery2 IsNot Nothing Then
                    ByPriceStrsql = ByPriceStrsql & " And B.CreatorID=" & CInt(LQuery2.value)
                End If
            Else
                ByPriceStrsql = ByPriceStrsql & " And B.CreatorID=" & Modcon.UserID
            End If
        End If
        ' Colours are reset first so that a highlight from the previous double-click does not
        ' carry over.
        ByPriceOutRadioButton.ForeColor = Color.Black
        ByPriceInRadioButton.ForeColor = Color.Black
        For I = 0 To UBound(PriceNameList)
            PriceRadioButtonList(I).ForeColor = Color.Black
        Next
        SellerPriceCheckBox.ForeColor = Color.Black
        CreatorPriceCheckBox.ForeColor = Color.Black
        ' And binds tighter than Or, so this reads as (seller ticked and selected) or creator
        ' ticked, the same conditions that built ByPriceStrsql.
        If SellerPriceCheckBox.Checked = True And SellerComboBox.SelectedIndex <> -1 Or CreatorPriceCheckBox.Checked = True Then
            ' Takes the newest outbound price for this product, ordered by B.RecordTime, counting
            ' only rows with IsValid 1 or 2.
            MyByPriceStrsql = "select top 1 A.OutPrice as 最近出库价 from  ProductOut A,ProductOutList B where A.ProductOutListID=B.ID And  (A.IsValid=1 or A.IsValid=2)  And A.ProductID=" & InNumFormat(ProductDataGridView.CurrentRow.Cells(("商品ID")).Value.ToString) & ByPriceStrsql & "  order By B.RecordTime Desc"
            Dim MyByPriceData As ClassData
            Dim MyDataReader As System.Data.OleDb.OleDbDataReader
            MyByPriceData = New ClassData
            Dim MyByPriceStrsql_N As String
            MyByPriceStrsql_N = MyByPriceStrsql
            If MyByPriceData.OpenDB = True Then
                MyDataReader = MyByPriceData.GetDataReader(MyByPriceStrsql_N)
                If MyDataReader.Read = True Then
                    ' A check box turns gray when the recent price equals the computed one and red
                    ' when they differ, so the user can see whether the price changed.
                    If price = MyDataReader.Item("最近出库价") Then
                        If SellerPriceCheckBox.Checked = True And SellerComboBox.SelectedIndex <> -1 Then
                            SellerPriceCheckBox.ForeColor = Color.Gray
                        End If
                        If CreatorPriceCheckBox.Checked = True Then
                            CreatorPriceCheckBox.ForeColor = Color.Gray
                        End If
                    Else
                        If SellerPriceCheckBox.Checked = True And SellerComboBox.SelectedIndex <> -1 Then
                            SellerPriceCheckBox.ForeColor = Color.Red
                        End If
                        If CreatorPriceCheckBox.Checked = True Then
                            CreatorPriceCheckBox.ForeColor = Color.Red
                        End If

                    End If
                    ' When a recent price exists it replaces the computed price, including any
                    ' multiplier result.
                    price = MyDataReader.Item("最近出库价")
                End If
                MyDataReader.Close()
                MyByPriceData.CloseDB()
            End If

        Else
        End If
        ' Compares the product ID with the first cell of each row in the out list. After one
        ' confirmation the loop stops, so only one prompt appears.
        If ProductOutDataGridView.Rows.Count > 0 Then
            Dim I1 As Integer
            For I1 = 0 To ProductOutDataGridView.Rows.Count - 1
                If InNumFormat(ProductDataGridView.CurrentRow.Cells(("商品ID")).Value.ToString) = InNumFormat(ProductOutDataGridView.Rows.Item(I1).Cells(0).Value.ToString) Then
                    If MessageBox.Show("该商品已在出库列表中！继续出库将再增加一行该商品，是否继续出库？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    Else
                        Exit For
                    End If
                End If
            Next
        End If
        ' Warns when the price is 0 or less, or below the row's in price. The comparison with a
        ' cell string relies on Option Strict Off conversion.
        If InNumFormat(price) <= 0 Or price < ProductDataGridView.CurrentRow.Cells(("入库价")).Value.ToString Then
            If MessageBox.Show("该商品价格不正常(为0或小于入库价)！！！是否继续？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        Dim LoadDescribe As String
        LoadDescribe = ""
        Dim MyStrsql As String
        Dim MyStrsql_N As String
        MyStrsql = ""
        ' Uses the same seller/creator filter pattern as the price lookup, but here it fetches the
        ' latest outbound remark.
        If SellerDescribeCheckBox.Checked = True And SellerComboBox.SelectedIndex <> -1 Then
            Dim LDescribeQuery1 As item
            LDescribeQuery1 = SellerComboBox.Items.Item(SellerComboBox.SelectedIndex)
            If LDescribeQuery1 IsNot Nothing Then
                MyStrsql = " And B.SellerID=" & CInt(LDescribeQuery1.value)
            End If
        End If
        If CreatorDescribeCheckBox.Checked = True Then
            If CreatorComboBox.SelectedIndex <> -1 Then
                Dim LQuery2 As item
                LQuery2 = CreatorComboBox.Items.Item(CreatorComboBox.SelectedIndex)
                If LQuery2 IsNot Nothing Then
                    MyStrsql = MyStrsql & " And B.CreatorID=" & CInt(LQuery2.value)
                End If
            Else
                MyStrsql = MyStrsql & " And B.CreatorID=" & Modcon.UserID
            End If
        End If
        SellerDescribeCheckBox.ForeColor = Color.Black
        CreatorDescribeCheckBox.ForeColor = Color.Black
        If SellerDescribeCheckBox.Checked = True And SellerComboBox.SelectedIndex <> -1 Or CreatorDescribeCheckBox.Checked = True Then
            MyStrsql_N = "select top 1 A.MyDescribe as 最近的出库备注 from  ProductOut A,ProductOutList B where A.ProductOutListID=B.ID And  (A.IsValid=1 or A.IsValid=2)  And A.ProductID=" & InNumFormat(ProductDataGridView.CurrentRow.Cells(("商品ID")).Value.ToString) & MyStrsql & "  order By B.RecordTime Desc"
            Dim Mydata As ClassData
            Dim MyDataReader As System.Data.OleDb.OleDbDataReader
            Mydata = New ClassData
            If Mydata.OpenDB = True Then
                MyDataReader = Mydata.GetDataReader(MyStrsql_N)
                If MyDataReader.Read = True Then
                    ' Only the first 30 characters of the remark are kept.
                    LoadDescribe = Mid(InStringFormat(MyDataReader.Item("最近的出库备注")), 1, 30)
                    If SellerDescribeCheckBox.Checked = True And SellerComboBox.SelectedIndex <> -1 Then
                        SellerDescribeCheckBox.ForeColor = Color.Gray
                    End If
                    If CreatorDescribeCheckBox.Checked = True Then
                        CreatorDescribeCheckBox.ForeColor = Color.Gray
                    End If
                End If
                MyDataReader.Close()
                Mydata.CloseDB()
            End If
        End If
        Dim StoreNameList As Object
        Dim StoreName As String
        Dim StoreNum As Integer
        Dim CurrentColumn As String
        StoreNameList = Split(InStringFormat(StoreTypeArray), "|")
        StoreName = "主仓库"
        StoreNum = 0
        CurrentColumn = ""
        ' Mirrors the store choice made in ShowButton. A value of 0 means the main store. For
        ' values above the store count, StoreNum keeps the selected value itself: with three
        ' stores, a value of 5 gives 总库存 and StoreNum 5.
        If StoreTypeComboBox.SelectedIndex = -1 Then
            CurrentColumn = "库存"
            StoreNum = 0
        Else
            Dim LStoreTypeNum As item
            LStoreTypeNum = StoreTypeComboBox.Items.Item(StoreTypeComboBox.SelectedIndex)
            If LStoreTypeNum IsNot Nothing Then
                If Math.Ceiling(CInt(LStoreTypeNum.value)) <= 0 Then
                    CurrentColumn = "库存"
                    StoreName = "主仓库"
                    StoreNum = 0
                ElseIf Math.Ceiling(CInt(LStoreTypeNum.value)) > UBound(StoreNameList) + 1 Then
                    CurrentColumn = "总库存"
                    StoreName = "总仓库"
                    StoreNum = CInt(Math.Ceiling(CInt(LStoreTypeNum.value)))
                Else
                    CurrentColumn = "库存" & Math.Ceiling(CInt(LStoreTypeNum.value))
                    ' Store values start at 1 while StoreNameList starts at 0, hence the
                    ' subtraction.
                    StoreName = StoreNameList(Math.Ceiling(CInt(LStoreTypeNum.value)) - 1).ToString
                    StoreNum = CInt(Math.Ceiling(CInt(LStoreTypeNum.value)))
                End If
            End If
        End If
        Dim StoreNOW As Decimal
        ' The column name must match an alias produced by ShowButton or ShowAllButton; otherwise
        ' the cell lookup fails.
        StoreNOW = InNumFormat(ProductDataGridView.CurrentRow.Cells(CurrentColumn).Value.ToString)
        If InNumFormat(ProductDataGridView.CurrentRow.Cells(CurrentColumn).Value.ToString) <= 0 Then
            If MessageBox.Show("该商品库存不正常！！！是否继续？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        If LoadMyDescribeCheckBox.Checked = True Then
            ' The product description is also cut to 30 characters and appended after a space.
            LoadDescribe = LoadDescribe & " " & Mid(InStringFormat(ProductDataGridView.CurrentRow.Cells(("商品描述")).Value.ToString), 1, 30)
        End If
        If AddStoreTypeInfoCheckBox.Checked = True Then
            LoadDescribe = LoadDescribe & " " & InStringFormat(StoreName)
        End If
        Dim PackageNumSql As String
        PackageNumSql = ""
        If PackageNumCheckBox.Checked = True Then
            ' Adds the package count in braces to the unit, for example "box" with package count
            ' 12 becomes "box{12}".
            PackageNumSql = "{" & ProductDataGridView.CurrentRow.Cells(("包装数")).Value.ToString & "}"
        Else
            PackageNumSql = ""
        End If
        ' All ProductAccess values are assigned before the modal dialog opens, with
        ' ProductAccessState reset to 0.
        ProductAccessState = 0
        ProductAccessName = ProductDataGridView.CurrentRow.Cells(("商品名称")).Value.ToString & " " & Trim(ProductDataGridView.CurrentRow.Cells(("品牌")).Value.ToString) & " " & Trim(ProductDataGridView.CurrentRow.Cells(("型号")).Value.ToString) & " " & Trim(ProductDataGridView.CurrentRow.Cells(("规格")).Value.ToString)
        ProductAccessPrice = price
        ProductAccessStoreNum = StoreNOW
        ProductAccessUnit = ProductDataGridView.CurrentRow.Cells(("单位")).Value.ToString + PackageNumSql
        ProductAccessDescribe = LoadDescribe
        ProductAccessStoreTypeNum = StoreNum
        ' The make-up level is the combo box text, converted and rounded up to an integer.
        ProductAccessMakeUpLevel = CInt(Math.Ceiling(InNumFormat(MakeUpLevelComboBox.Text.ToString)))
        My.Forms.ProductOutMsgbox.ShowDialog()
	End Sub
	
End Class
