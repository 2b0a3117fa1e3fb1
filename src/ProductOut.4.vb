' Builds and maintains the outbound list grid of a stock-out form. A barcode scan looks the
' product up in ProductMain and picks a price and a warehouse stock column from the form's radio
' buttons and combo boxes. It can then replace the price and note with the most recent matching
' outbound record, warns on an odd price or stock level, and appends a row. Manual adds and edits
' instead read the shared ProductAccess fields, which the grid's double-click handler fills from
' the current row before opening ProductOutMsgbox. Cell validation checks typed values per column,
' and each method that adds, edits or removes rows ends by calling ProductCount.
Partial Public Class ProductOut
    Inherits System.Windows.Forms.Form

#Region "刷条码 加入一个商品(出库)"
    ''' <summary>
    ''' Turns the barcode in ByBarcodeTextBox into a new row of ProductOutDataGridView. It exits
    ''' without adding a row when the product is missing, the database cannot be opened, or the user
    ''' cancels a warning prompt. Price, stock column and note are each decided in stages, and later
    ''' stages override earlier ones.
    ''' </summary>
    Sub BarCodeAddProduct()

        '====================================

        Dim TmpPrice As Decimal = 0D '入库价作比较
        Dim TmpTitleBar As String = ""
        Dim TmpPrice1 As Decimal = 0D '出库价初始化

        Dim TmpPriceArray As Object
        ' Only the entry count of this "|"-separated list is used here: it sets how many PriceN
        ' columns are selected and how many PriceRadioButtonList entries are checked.
        TmpPriceArray = Split(InStringFormat(PriceTypeArray), "|")

        Dim strPriceOut As String = ""

        Dim i As Integer = 0

        ' With three price types this yields ",A.Price1 as 价格1,A.Price2 as 价格2,A.Price3 as 价格3",
        ' which is appended to the SELECT list below so the reader can be indexed by 价格N.
        For i = 0 To UBound(TmpPriceArray)
            strPriceOut = strPriceOut & "," & "A.Price" & (i + 1).ToString & " as 价格" & (i + 1).ToString
        Next

        Dim TmpStoreTypeArray As Object '仓库数组
        TmpStoreTypeArray = Split(InStringFormat(StoreTypeArray), "|")

        Dim j As Integer = 0

        Dim strStoreNum As String = ""
        Dim strStoreNumAdd As String = "A.StoreNum"

        ' Builds one aliased column per warehouse plus a sum that starts from the base A.StoreNum
        ' column. With two warehouses, strStoreNum is ",A.StoreNum1 as 库存1,A.StoreNum2 as 库存2" and
        ' strStoreNumAdd ends as ",(A.StoreNum+A.StoreNum1+A.StoreNum2) as 总库存".
        For j = 0 To UBound(TmpStoreTypeArray)
            strStoreNum = strStoreNum & "," & "A.StoreNum" & (j + 1).ToString & " as 库存" & (j + 1).ToString
            strStoreNumAdd = strStoreNumAdd & "+" & "A.StoreNum" & (j + 1).ToString & ""
        Next
        strStoreNumAdd = "," & "(" & strStoreNumAdd & ")" & " as 总库存" '总库存

        '============================== =====================

        'StoreTypeComboBox，改为设定出库的默认库存仓库
        'AddStoreTypeInfoCheckBox，用于判断是否添加库存


        '==============================================

        Dim TmpDefaultStoere As String = "" '库存显示
        Dim TmpDefaultStoereName As String = "主仓库"
        Dim TmpDefaultStoereNum As Integer = 0
        Dim TmpItem As item
        ' Maps the default warehouse selection to three things: the reader column used for stock,
        ' the name appended to the note, and the number stored in cell 10. With three warehouses,
        ' a value of 0 or less reads 库存 with number 0. A value of 2 reads 库存2 and takes its name
        ' from array index 1. A value of 4 or more reads 总库存 and keeps the raw number, e.g. 4.
        If StoreTypeComboBox.SelectedIndex = -1 Then
            TmpDefaultStoere = "库存"
            TmpDefaultStoereNum = 0
        Else
            TmpItem = TryCast(StoreTypeComboBox.Items(StoreTypeComboBox.SelectedIndex), item)
            If Not TmpItem Is Nothing Then
                If Math.Ceiling(CInt(TmpItem.value)) <= 0 Then
                    TmpDefaultStoere = "库存"
                    TmpDefaultStoereName = "主仓库"
                    TmpDefaultStoereNum = 0
                ElseIf Math.Ceiling(CInt(TmpItem.value)) > UBound(TmpStoreTypeArray) + 1 Then
                    TmpDefaultStoere = "总库存"
                    TmpDefaultStoereName = "总仓库"
                    TmpDefaultStoereNum = Math.Ceiling(CInt(TmpItem.value))
                Else
                    TmpDefaultStoere = "库存" & Math.Ceiling(CInt(TmpItem.value))
                    TmpDefaultStoereName = TmpStoreTypeArray(Math.Ceiling(CInt(TmpItem.value)) - 1).ToString
                    TmpDefaultStoereNum = Math.Ceiling(CInt(TmpItem.value))
                End If
            End If
        End If


        Dim MyClassData As New ClassData
        Dim MyOleDbDataReader As OleDb.OleDbDataReader = Nothing
        Dim MyID As Decimal = Nothing, MyName As String = Nothing, MyClassName As String = Nothing, MyStandard As String = Nothing
        Dim MyPackageNum As Decimal = Nothing, MyUnit As String = Nothing, MyBarcode As String = Nothing, MyNum As Decimal = Nothing
        ' One query returns the product joined to its class name, every warehouse column, the
        ' total, both base prices and every PriceN column, so all later price and stock choices
        ' read from this single row.
        Dim MySQL As String = " select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & strStoreNum & strStoreNumAdd & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & strPriceOut & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间 from ProductMain A,ProductClass B where A.ClassID=B.ClassID And A.Barcode = '" & InStringFormat(ByBarcodeTextBox.Text.Trim) & "'"
        If MyClassData.OpenDB Then
            Try
                MyOleDbDataReader = MyClassData.GetDataReader(MySQL)

                ' Only the first matching row is read, even if several products share the barcode.
                If MyOleDbDataReader.Read Then
                    MyID = MyOleDbDataReader("商品ID")
                    MyName = MyOleDbDataReader("商品名称")
                    MyClassName = MyOleDbDataReader("类别")
                    MyStandard = MyOleDbDataReader("品牌") & " " & MyOleDbDataReader("型号") & " " & MyOleDbDataReader("规格")
                    ' The stock read here is what the stock warning further down checks.
                    MyNum = InNumFormat(MyOleDbDataReader(TmpDefaultStoere))

                    Dim TempStr As Object = ""
                    ' With the package box checked, the unit gets the package count appended in
                    ' braces, e.g. 个 and 12 give "个{12}".
                    If PackageNumCheckBox.Checked Then
                        TempStr = "{" & MyOleDbDataReader("包装数") & "}"
                    Else
                        TempStr = ""
                    End If

                    MyUnit = MyOleDbDataReader("单位") & TempStr
                    MyBarcode = MyOleDbDataReader("条形码")
                    TmpTitleBar = Mid(InDVStringFormat(MyOleDbDataReader("商品描述")), 1, 30) '长度要根据UI改动
                    TmpPrice = MyOleDbDataReader("入库价")
                    MyNum = InNumFormat(MyOleDbDataReader(TmpDefaultStoere))

                    '========================================
                    '出库价格的初始化
                    If ByPriceOutRadioButton.Checked Then
                        TmpPrice1 = InNumFormat(MyOleDbDataReader("出库价"))
                    ElseIf ByPriceInRadioButton.Checked Then
                        TmpPrice1 = InNumFormat(MyOleDbDataReader("入库价"))
                    Else
                        ' When neither base price is chosen, the checked radio button picks the
                        ' PriceN column. The loop runs to the end, so the last checked one wins.
                        ' With none checked, TmpPrice1 stays 0, which prompts as abnormal below
                        ' unless a history price replaces it.
                        For i = 0 To UBound(TmpPriceArray)
                            If PriceRadioButtonList(i).Checked Then
                                TmpPrice1 = InNumFormat(MyOleDbDataReader("价格" & (i + 1).ToString))
                            End If
                        Next
                    End If
                    ' Example: a 价格2 of 10 with a multiplier of 1.2 gives 12.
                    TmpPrice1 = TmpPrice1 * InNumFormat(PriceMultiplierTextBox.Text) '价格系数
                    '========================================
                Else
                    ' The Finally block still closes the reader and the connection on this early
                    ' exit.
                    MsgBox("该商品不存在！")
                    Exit Sub
                End If
            Finally
                If MyOleDbDataReader IsNot Nothing Then MyOleDbDataReader.Close()
                MyClassData.CloseDB()
            End Try
        Else
            ' If the database fails to open, the scan ends without any message from this method.
            Exit Sub
        End If


        ' Cell 0 holds the product ID. A match only asks for confirmation, and confirming adds a
        ' second row for the same product instead of merging. Exit For stops at the first match,
        ' so the prompt appears once.
        If ProductOutDataGridView.Rows.Count > 0 Then
            For i = 0 To (ProductOutDataGridView.Rows.Count - 1)
                If InNumFormat(MyID) = InNumFormat(ProductOutDataGridView.Rows(i).Cells(0).Value.ToString) Then
                    If MessageBox.Show("该商品已在出库列表中！继续出库将再增加一行该商品，是否继续出库？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    Else
                        Exit For
                    End If
                End If
            Next
        End If

        '=================================================================================================================

        Dim TmpSQLS As String = "" '历史价格 查询语句
        Dim TmpItemS As item
        ' Builds filters for the price history lookup. The seller filter needs both the checkbox
        ' and a selected seller. The creator filter uses the selected creator or, with none
        ' selected, UserID.
        If SellerPriceCheckBox.Checked And SellerComboBox.SelectedIndex <> -1 Then
            TmpItemS = TryCast(SellerComboBox.Items(SellerComboBox.SelectedIndex), item)
            If Not TmpItemS Is Nothing Then
                TmpSQLS = " And B.SellerID=" & CInt(TmpItemS.value) & ""
            End If
        End If

        Dim TmpSQLC As String = ""
        Dim TmpItemC As item
        If CreatorPriceCheckBox.Checked Then
            If CreatorComboBox.SelectedIndex <> -1 Then
                TmpItemC = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
                If Not TmpItemC Is Nothing Then
                    TmpSQLC = " And B.CreatorID=" & CInt(TmpItemC.value) & ""
                End If
            Else
                TmpSQLC = " And B.CreatorID=" & UserID & ""
            End If
        End If
        ' Colours are reset first so that a label left gray or red by the previous scan does not
        ' carry over when no history row is found.
        ByPriceOutRadioButton.ForeColor = Color.Black
        ByPriceInRadioButton.ForeColor = Color.Black

        For i = 0 To UBound(TmpPriceArray)
            PriceRadioButtonList(i).ForeColor = Color.Black
        Next
        SellerPriceCheckBox.ForeColor = Color.Black
        CreatorPriceCheckBox.ForeColor = Color.Black

        If (SellerPriceCheckBox.Checked And SellerComboBox.SelectedIndex <> -1) Or CreatorPriceCheckBox.Checked Then

            ' Takes the newest outbound price with IsValid 1 or 2 for this barcode, ordered by the
            ' list's record time and narrowed by the seller and creator filters built above.
            Dim MyStr_Sql As String = "select top 1 A.OutPrice as 最近出库价 from  ProductOut A,ProductOutList B,ProductMain C where A.ProductOutListID=B.ID And A.ProductID=C.ID And  (A.IsValid=1 or A.IsValid=2)  " & " And C.Barcode= '" & ByBarcodeTextBox.Text.Trim.Replace("'", "''") & "'" & TmpSQLS & TmpSQLC & "  order By B.RecordTime Desc"

            Dim [MyClass] As New ClassData
            Dim MyOleDbDataReader_Class As OleDb.OleDbDataReader = Nothing
            Dim MySQL_Class As Object = MyStr_Sql
            If [MyClass].OpenDB Then
                MyOleDbDataReader_Class = [MyClass].GetDataReader(MySQL_Class)
                If MyOleDbDataReader_Class.Read Then
                    ' Gray means the history price equals the price just chosen; red means it
                    ' differs. In both cases the history price then replaces TmpPrice1 without the
                    ' multiplier. So with 12 chosen and 13 found, the label turns red and the row
                    ' gets 13.
                    If TmpPrice1 = MyOleDbDataReader_Class("最近出库价") Then
                        If SellerPriceCheckBox.Checked And SellerComboBox.SelectedIndex <> -1 Then
                            SellerPriceCheckBox.ForeColor = Color.Gray
                        End If
                        If CreatorPriceCheckBox.Checked Then
                            CreatorPriceCheckBox.ForeColor = Color.Gray
                        End If
                    Else
                        If SellerPriceCheckBox.Checked And SellerComboBox.SelectedIndex <> -1 Then
                            SellerPriceCheckBox.ForeColor = Color.Red
                        End If
                        If CreatorPriceCheckBox.Checked Then
                            CreatorPriceCheckBox.ForeColor = Color.Red
                        End If
                    End If
                    TmpPrice1 = MyOleDbDataReader_Class("最近出库价")
                End If
                MyOleDbDataReader_Class.Close()
                [MyClass].CloseDB()
            End If
        End If

        '=================================================================================================================

        If (InNumFormat(TmpPrice1) <= 0) Or (InNumFormat(TmpPrice1) < InNumFormat(TmpPrice)) Then
            If MessageBox.Show("该商品价格不正常(为0或小于入库价)！！！是否继续？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' Stock here is the selected warehouse column or the total. A product stocked only in
        ' another warehouse therefore still prompts.
        If InNumFormat(MyNum) <= 0 Then
            If MessageBox.Show("该商品库存不正常！！！是否继续？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        '=================================================================================================================

        Dim MyDescribeTitleText As String = " "
        Dim TmpSQLSD As String = "" '历史备注 查询语句
        Dim TmpItemSD As item
        ' Same filter construction as for the price, but driven by the describe checkboxes, so
        ' price and note history can be filtered differently.
        If SellerDescribeCheckBox.Checked And SellerComboBox.SelectedIndex <> -1 Then
            TmpItemSD = TryCast(SellerComboBox.Items(SellerComboBox.SelectedIndex), item)
            If Not TmpItemSD Is Nothing Then
                TmpSQLSD = " And B.SellerID=" & CInt(TmpItemSD.value) & ""
            End If
        End If

        Dim TmpSQLCD As String = ""
        Dim TmpItemCD As item
        If CreatorDescribeCheckBox.Checked Then
            If CreatorComboBox.SelectedIndex <> -1 Then
                TmpItemCD = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
                If Not TmpItemCD Is Nothing Then
                    TmpSQLCD = " And B.CreatorID=" & CInt(TmpItemCD.value) & ""
                End If
            Else
                TmpSQLCD = " And B.CreatorID=" & UserID & ""
            End If
        End If
        SellerDescribeCheckBox.ForeColor = Color.Black
        CreatorDescribeCheckBox.ForeColor = Color.Black

        If (SellerDescribeCheckBox.Checked And SellerComboBox.SelectedIndex <> -1) Or CreatorDescribeCheckBox.Checked Then

            ' Fetches the newest valid outbound note for this barcode. A found note, cut to 30
            ' characters, replaces the single space MyDescribeTitleText starts with, and the
            ' ticked labels turn gray. There is no red state because nothing is compared.
            Dim MyStr_Sql As String = "select top 1 A.MyDescribe as 最近的出库备注 from  ProductOut A,ProductOutList B,ProductMain C where A.ProductOutListID=B.ID And A.ProductID=C.ID And  (A.IsValid=1 or A.IsValid=2) " & " And C.Barcode= '" & ByBarcodeTextBox.Text.Trim.Replace("'", "''") & "'" & TmpSQLSD & TmpSQLCD & "  order By B.RecordTime Desc"

            Dim [MyClass] As New ClassData
            Dim MyOleDbDataReader_Class As OleDb.OleDbDataReader = Nothing
            Dim MySQL_Class As Object = MyStr_Sql
            If [MyClass].OpenDB Then
                MyOleDbDataReader_Class = [MyClass].GetDataReader(MySQL_Class)
                If MyOleDbDataReader_Class.Read Then
                    MyDescribeTitleText = Mid(InDVStringFormat(MyOleDbDataReader_Class("最近的出库备注")), 1, 30)
                    If SellerDescribeCheckBox.Checked And SellerComboBox.SelectedIndex <> -1 Then
                        SellerDescribeCheckBox.ForeColor = Color.Gray
                    End If
                    If CreatorDescribeCheckBox.Checked Then
                        CreatorDescribeCheckBox.ForeColor = Color.Gray
                    End If
                End If
                MyOleDbDataReader_Class.Close()
                [MyClass].CloseDB()
            End If
        End If

        '-------------------------------------------------------
        If LoadMyDescribeCheckBox.Checked Then
            MyDescribeTitleText = MyDescribeTitleText & " " & TmpTitleBar
        End If

        If AddStoreTypeInfoCheckBox.Checked Then
            MyDescribeTitleText = MyDescribeTitleText & " " & InStringFormat(TmpDefaultStoereName)
        End If
        '-------------------------------------------------------
        '-------------------------------------------------

        Dim NewRow As New DataGridViewRow
        ' CreateCells takes the grid's column layout so the indexes match its columns. Cell 7 is
        ' left unset here and in AddProductOut.
        NewRow.CreateCells(ProductOutDataGridView)
        NewRow.Cells(0).Value = InNumFormat(MyID)
        NewRow.Cells(1).Value = InDVStringFormat(MyName)
        NewRow.Cells(2).Value = InDVStringFormat(MyClassName)
        NewRow.Cells(3).Value = InDVStringFormat(MyStandard)
        NewRow.Cells(4).Value = InNumFormat(TmpPrice1)
        ' A scan always adds a quantity of 1. Cell 11 gets the MakeUpLevelComboBox text rounded
        ' up, e.g. "2.3" gives 3.
        NewRow.Cells(5).Value = 1
        NewRow.Cells(6).Value = InDVStringFormat(MyUnit)
        NewRow.Cells(8).Value = InDVStringFormat(MyBarcode)
        NewRow.Cells(9).Value = InDVStringFormat(MyDescribeTitleText)
        NewRow.Cells(10).Value = InNumFormat(TmpDefaultStoereNum)
        NewRow.Cells(11).Value = Math.Ceiling(InNumFormat(MakeUpLevelComboBox.Text.ToString))
        ProductOutDataGridView.Rows.Add(NewRow)

        ' Clearing and refocusing the box readies it for the next scan before ProductCount runs.
        ByBarcodeTextBox.Text = ""
        ByBarcodeTextBox.Focus()
        ProductCount()
    End Sub
#End Region

#Region "添加一个商品(出库)"
    ''' <summary>
    ''' Copies names, class, unit and barcode from the current row of the product grid. Price,
    ''' quantity, note, warehouse number and makeup level come from the shared ProductAccess fields
    ''' instead. Nothing happens when the product grid is empty.
    ''' </summary>
    Sub AddProductOut()
        If ProductDataGridView.RowCount <= 0 Then
            Exit Sub
        End If
        Dim NewRow As New DataGridViewRow
        Dim PackageNum As Object = ""
        If PackageNumCheckBox.Checked Then
            ' Same braces format as the scan path, built from the selected product's 包装数 cell.
            PackageNum = "{" & ProductDataGridView.CurrentRow.Cells("包装数").Value.ToString & "}"
        Else
            PackageNum = ""
        End If
        NewRow.CreateCells(ProductOutDataGridView)
        NewRow.Cells(0).Value = InNumFormat(ProductDataGridView.CurrentRow.Cells("商品ID").Value.ToString)
        NewRow.Cells(1).Value = InDVStringFormat(ProductDataGridView.CurrentRow.Cells("商品名称").Value.ToString)
        NewRow.Cells(2).Value = InDVStringFormat(ProductDataGridView.CurrentRow.Cells("类别").Value.ToString)
        NewRow.Cells(3).Value = InDVStringFormat(InDVStringFormat(ProductDataGridView.CurrentRow.Cells("品牌").Value.ToString) & " " & InDVStringFormat(ProductDataGridView.CurrentRow.Cells("型号").Value.ToString) & " " & InDVStringFormat(ProductDataGridView.CurrentRow.Cells("规格").Value.ToString))
        NewRow.Cells(4).Value = InNumFormat(ProductAccessPrice)
        NewRow.Cells(5).Value = InNumFormat(ProductAccessNum)
        NewRow.Cells(6).Value = InDVStringFormat(ProductDataGridView.CurrentRow.Cells("单位").Value.ToString & PackageNum)
        NewRow.Cells(8).Value = InDVStringFormat(ProductDataGridView.CurrentRow.Cells("条形码").Value.ToString)
        NewRow.Cells(9).Value = InDVStringFormat(ProductAccessDescribe)
        NewRow.Cells(10).Value = InNumFormat(ProductAccessStoreTypeNum)
        NewRow.Cells(11).Value = InNumFormat(ProductAccessMakeUpLevel)
        ProductOutDataGridView.Rows.Add(NewRow)
        ProductCount()
    End Sub
#End Region

#Region "编辑一个商品 (出库)"
    ''' <summary>
    ''' Writes price, quantity and note from the ProductAccess fields back into the grid's current
    ''' row, not the row stored in ProductAccessRowID. It edits the intended row only while the
    ''' current row is unchanged since the double-click.
    ''' </summary>
    Sub EditProductOut()
        If ProductOutDataGridView.RowCount <= 0 Then
            Exit Sub
        End If
        ProductOutDataGridView.CurrentRow.Cells(4).Value = InNumFormat(ProductAccessPrice)
        ProductOutDataGridView.CurrentRow.Cells(5).Value = InNumFormat(ProductAccessNum)
        ProductOutDataGridView.CurrentRow.Cells(9).Value = InDVStringFormat(ProductAccessDescribe)
        ProductCount()
    End Sub
#End Region

    Private Sub ProductOutDataGridView_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ProductOutDataGridView.MouseDoubleClick
        If ProductOutDataGridView.RowCount <= 0 Then
            Exit Sub
        End If

        ' Fills the shared ProductAccess fields from the current row, then shows ProductOutMsgbox
        ' modally. ProductAccessName joins the name with the trimmed cell 3 text.
        ProductAccessState = 1
        ProductAccessRowID = ProductOutDataGridView.CurrentRow.Index
        ProductAccessName = ProductOutDataGridView.CurrentRow.Cells(1).Value.ToString & " " & Trim(ProductOutDataGridView.CurrentRow.Cells(3).Value.ToString)
        ' CDec throws if the price or quantity cell text is not numeric.
        ProductAccessPrice = CDec(ProductOutDataGridView.CurrentRow.Cells(4).Value.ToString)
        ProductAccessNum = CDec(ProductOutDataGridView.CurrentRow.Cells(5).Value.ToString)
        ProductAccessUnit = ProductOutDataGridView.CurrentRow.Cells(6).Value.ToString
        ProductAccessDescribe = ProductOutDataGridView.CurrentRow.Cells(9).Value.ToString
        ProductOutMsgbox.ShowDialog()
    End Sub

    ''' <summary>
    ''' Checks the typed value per column. Setting e.Cancel keeps the cell in edit mode until a
    ''' passing value is entered.
    ''' </summary>
    Private Sub ProductOutDataGridView_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles ProductOutDataGridView.CellValidating
        '=========================================================================
        If ProductOutDataGridView.Columns(e.ColumnIndex).Name = "PriceOut" Then
            ' Accepts an optional plus sign and digits with an optional fraction. "0", "12" and
            ' "+3.50" pass, while "-1", ".5" and "3." fail, so a zero price is allowed here.
            Dim MyRegex As New System.Text.RegularExpressions.Regex("^[+]?[\d]+(([\.]{1}[\d]+)|([\d]*))$")
            If Not MyRegex.IsMatch(e.FormattedValue.ToString) Then
                MsgBox("数值不正确!")
                e.Cancel = True
            End If
        ElseIf ProductOutDataGridView.Columns(e.ColumnIndex).Name = "OutNum" Then
            ' Requires a number above zero. "2", "0.5" and "2.0" pass, while "0", "0.0", ".5" and
            ' "2." fail.
            Dim MyRegex As New System.Text.RegularExpressions.Regex("^(([0-9]+\.[0-9]*[1-9][0-9]*)|([0-9]*[1-9][0-9]*\.[0-9]+)|([0-9]*[1-9][0-9]*))$")
            If Not MyRegex.IsMatch(e.FormattedValue.ToString) Then
                MsgBox("数值不正确!")
                e.Cancel = True
            End If
        ElseIf ProductOutDataGridView.Columns(e.ColumnIndex).Name = "Name" Then
            If e.FormattedValue.ToString = "" Then
                MsgBox("不能为空!")
                e.Cancel = True
            End If
        ElseIf ProductOutDataGridView.Columns(e.ColumnIndex).Name = "Model" Then
            If e.FormattedValue.ToString = "" Then
                MsgBox("不能为空!")
                e.Cancel = True
            End If
        ElseIf ProductOutDataGridView.Columns(e.ColumnIndex).Name = "Unit" Then
            If e.FormattedValue.ToString = "" Then
                MsgBox("不能为空!")
                e.Cancel = True
            End If
        ElseIf ProductOutDataGridView.Columns(e.ColumnIndex).Name = "MyDescribe" Then
            If e.FormattedValue.ToString = "" Then
                MsgBox("不能为空!")
                e.Cancel = True
            End If
        ElseIf ProductOutDataGridView.Columns(e.ColumnIndex).Name = "StoreType" Then
            ' Allows digits only, capped at the warehouse count: with three warehouses, "0" to "3"
            ' pass and "4" fails. A scan can store a number above the count to select the total
            ' column, but an edit here rejects it.
            Dim MyRegex As New System.Text.RegularExpressions.Regex("^\d+$") '自然数
            If Not MyRegex.IsMatch(e.FormattedValue.ToString) Then
                MsgBox("必须为自然数（0或正整数）!")
                e.Cancel = True
            End If
            Dim TmpStoreTypeArray As Object '仓库数组
            TmpStoreTypeArray = Split(InStringFormat(StoreTypeArray), "|")
            If InNumFormat(e.FormattedValue.ToString) > (UBound(TmpStoreTypeArray) + 1) Then
                MsgBox("没有该仓库!(该值必须小于或等于当前仓库总数!)")
                e.Cancel = True
            End If
        ElseIf ProductOutDataGridView.Columns(e.ColumnIndex).Name = "MakeUpLevel" Then
            ' Allows digits only, with no upper bound.
            Dim MyRegex As New System.Text.RegularExpressions.Regex("^\d+$") '自然数
            If Not MyRegex.IsMatch(e.FormattedValue.ToString) Then
                MsgBox("必须为自然数（0或正整数）!")
                e.Cancel = True
            End If
        End If
        '==========================================================================
        ProductCount()
    End Sub

    Private Sub ProductOutDataGridView_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ProductOutDataGridView.CellEndEdit
        ' Runs ProductCount after every committed edit, as well as during validation.
        ProductCount()
    End Sub

    ''' <summary>
    ''' Removes only the current row. Nothing happens on an empty grid.
    ''' </summary>
    Private Sub DeleteProductInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteProductInButton.Click
        If ProductOutDataGridView.RowCount <= 0 Then
            Exit Sub
        End If
        ProductOutDataGridView.Rows.RemoveAt(ProductOutDataGridView.CurrentRow.Index)
        ProductCount()
    End Sub
End Class
