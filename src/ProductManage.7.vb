' Event handlers for the product editing form. They keep the derived barcode and pinyin
' search-word fields in step with the editor, total stock and value over the rows in
' ProductDataGridView, and copy values from the edit panel to every listed product in ProductMain
' with one UPDATE per grid row. StoreTypeComboBox picks the stock column: a value of 0 or less
' means the base column, a value above the number of store types in StoreTypeArray means all of
' them, and anything else means that numbered column. Database work goes through ClassData
' objects, opened with OpenDB and closed with CloseDB around each batch.
Imports System.Drawing.Imaging
Imports System.Data.OleDb


Partial Public Class ProductManage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds an automatic barcode from the selected class and the product ID, then refreshes the
    ''' search words.
    ''' </summary>
    Private Sub ClassComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassComboBox.SelectedIndexChanged
        ' The barcode is generated only when BarcodeAutoCreate is positive; otherwise the handler
        ' returns at once.
        If BarcodeAutoCreate > 0 Then       '如果自动生成条码
        Else                                '如果不自动生成条码
            Exit Sub
        End If

        ' Clearing the class selection also clears the generated barcode.
        If ClassComboBox.SelectedIndex = -1 Then
            BarcodeTextBox.Text = ""
        Else
            Dim item As item = TryCast(ClassComboBox.Items(ClassComboBox.SelectedIndex), item)
            If Not item Is Nothing Then
                Dim NewID As Integer = 0
                ' An ID of zero means a product not yet saved, so the next ID is guessed as the
                ' table's current maximum plus one. For example, Max(ID)=41 with class value 3
                ' gives "C3ID42".
                If InNumFormat(IDTextBox.Text) = 0 Then
                    If obj.OpenDB Then          '取得当前数据表里的最大的ID号
                        Dim sql As String = "select Max(ID) as MaxID From ProductMain"
                        Dim myread As OleDbDataReader = obj.GetDataReader(sql)
                        If myread.Read() Then
                            NewID = CInt(InNumFormat(myread.Item("MaxID").ToString) + 1)
                        End If
                        ' CloseDB is called only on the branch where OpenDB succeeded.
                        obj.CloseDB()
                    End If
                Else
                    ' An existing product keeps its own ID in the barcode.
                    NewID = CInt(InNumFormat(IDTextBox.Text))
                End If
                BarcodeTextBox.Text = "C" & item.value & "ID" & NewID
            Else
            End If

        End If
        ' This is reached only when barcodes are auto-created, because the Exit Sub above returns
        ' first otherwise. The class text is the last part of the search words, and the shared
        ' text-changed handler does not fire on class changes.
        SearchWordTextBox.Text = ReplaceSpace(Trim(GetPinYin(NameTextBox.Text)) & " " & Trim(GetPinYin(BrandTextBox.Text)) & " " & Trim(GetPinYin(ModelTextBox.Text)) & " " & Trim(GetPinYin(StandardTextBox.Text)) & " " & Trim(GetPinYin(ClassComboBox.Text)))
    End Sub

    ''' <summary>
    ''' Lets only digits and Backspace through. Every other key is marked handled, so it is dropped.
    ''' </summary>
    Private Sub ByIDTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByIDTextBox.KeyPress
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills ProductCountInfo with the number of rows, the total quantity and the total value for
    ''' the chosen stock column. Callers read that field afterwards.
    ''' </summary>
    Public Sub ProductCount()
        Dim StoreTypeString() As String
        Dim StoreName As String
        Dim ProductTotalNum As Decimal
        Dim ProductTotalPrice As Decimal
        Dim i As Integer
        Dim count As Integer = 0

        ' StoreTypeArray holds store type names separated by "|". UBound+1 is the number of store
        ' types: "A|B|C" gives 3.
        StoreTypeString = Split(InStringFormat(StoreTypeArray), "|")

        StoreName = ""
        ' With no store type chosen, the base column 库存 is used.
        If StoreTypeComboBox.SelectedIndex = -1 Then
            StoreName = "库存"
        Else
            Dim item As item = TryCast(StoreTypeComboBox.Items(StoreTypeComboBox.SelectedIndex), item)
            If Not item Is Nothing Then
                ' With three store types, values 1 to 3 choose the columns 库存1 to 库存3, a value of
                ' 4 or more chooses 总库存, and 0 or less chooses 库存.
                If Math.Ceiling(CInt(item.value)) <= 0 Then
                    StoreName = "库存"
                ElseIf Math.Ceiling(CInt(item.value)) > UBound(StoreTypeString) + 1 Then
                    StoreName = "总库存"
                Else
                    StoreName = "库存" & Math.Ceiling(CInt(item.value))
                End If
            End If
        End If

        ProductTotalNum = 0
        ProductTotalPrice = 0
        i = 0
        count = 0
        ' count is the number of grid rows, which the summary reports as the number of kinds of
        ' goods.
        count = ProductDataGridView.Rows.Count
        For i = 0 To count - 1
            ' Each row adds unit price times quantity. For example, a price of 2.5 and a quantity
            ' of 4 add 10 to the total.
            ProductTotalPrice = ProductTotalPrice + InNumFormat(ProductDataGridView.Rows(i).Cells("入库价").Value.ToString) * InNumFormat(ProductDataGridView.Rows(i).Cells(StoreName).Value.ToString)
            ProductTotalNum = ProductTotalNum + InNumFormat(ProductDataGridView.Rows(i).Cells(StoreName).Value.ToString)
        Next
        ' The total is formatted with grouping and two decimals (1234.5 becomes ￥1,234.50), then
        ' followed by the CapitalRMB form of the same amount.
        ProductCountInfo = "共 " & count & " 种  " & ProductTotalNum & " 件" & "    总价格为 " & ProductTotalPrice.ToString("￥#,##0.00") & " 元  大写：" & CapitalRMB(ProductTotalPrice)
    End Sub

    Private Sub CountTotalPriceButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CountTotalPriceButton.Click
        ' The empty-grid guard means ProductCount is never called on zero rows from here.
        If ProductDataGridView.Rows.Count <= 0 Then MsgBox("当前没有要统计的商品!") : Exit Sub
        ' ProductCount must run before the message box, because the box shows the field that it
        ' fills.
        ProductCount()
        MsgBox(ProductCountInfo)
    End Sub

    ''' <summary>
    ''' A single handler for four text boxes rebuilds the search words. The order is name, brand,
    ''' model, standard and class, each converted with GetPinYin and trimmed.
    ''' </summary>
    Private Sub NameTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModelTextBox.TextChanged, StandardTextBox.TextChanged, NameTextBox.TextChanged, BrandTextBox.TextChanged
        SearchWordTextBox.Text = ReplaceSpace(Trim(GetPinYin(NameTextBox.Text)) & " " & Trim(GetPinYin(BrandTextBox.Text)) & " " & Trim(GetPinYin(ModelTextBox.Text)) & " " & Trim(GetPinYin(StandardTextBox.Text)) & " " & Trim(GetPinYin(ClassComboBox.Text)))
    End Sub

    '更新商品表的搜索关键字
    Private Sub ReFreshSearchWordButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReFreshSearchWordButton.Click
        ' Rewrites SearchWord in ProductMain for every product currently listed in the grid.
        If ProductDataGridView.Rows.Count <= 0 Then MsgBox("当前商品表没有商品要更新！") : Exit Sub
        If MessageBox.Show("确定更新当前商品表里的拼音搜萦关键字？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
            ' This local obj shadows the form-level obj, so this batch uses its own ClassData.
            Dim obj As New ClassData
            Dim myread As OleDbDataReader
            Dim updateCount As Integer
            Dim i As Integer
            Dim UpdateString As String
            If obj.OpenDB Then
                For i = 0 To ProductDataGridView.Rows.Count - 1
                    ' Keywords are built from the grid cells in the order name, class, brand,
                    ' model, standard. Single quotes are doubled so the value stays inside the SQL
                    ' string literal, e.g. a'b becomes a''b.
                    UpdateString = "update ProductMain set SearchWord='" & Replace(CStr(ReplaceSpace(Trim(GetPinYin(ProductDataGridView.Rows(i).Cells("商品名称").Value.ToString)) & " " & Trim(GetPinYin(ProductDataGridView.Rows(i).Cells("类别").Value.ToString)) & " " & Trim(GetPinYin(ProductDataGridView.Rows(i).Cells("品牌").Value.ToString)) & " " & Trim(GetPinYin(ProductDataGridView.Rows(i).Cells("型号").Value.ToString)) & " " & Trim(GetPinYin(ProductDataGridView.Rows(i).Cells("规格").Value.ToString)))), "'", "''") & "' where ID=" & InNumFormat(CInt(ProductDataGridView.Rows(i).Cells("商品ID").Value.ToString)) & ""
                    obj.ExecuteCommand(UpdateString)
                    ' The UPDATE has already been sent for every row; the counter only counts rows
                    ' whose 商品ID is non-zero.
                    If ProductDataGridView.Rows(i).Cells("商品ID").Value <> 0 Then
                        updateCount += 1
                    End If
                Next
                obj.CloseDB()
                ' The count reported is that non-zero-ID tally.
                MsgBox("成功更新商品表里的  " & updateCount & " 条记录！")
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Sets the stock quantity of every listed product to the values in the edit panel, for the
    ''' stock column chosen in StoreTypeComboBox.
    ''' </summary>
    Private Sub ReFreshStoreNumButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReFreshStoreNumButton.Click
        If ProductDataGridView.Rows.Count <= 0 Then MsgBox("当前商品表没有商品要更新！") : Exit Sub
        If MessageBox.Show("确定批量更新当前商品表库存为当前编辑面版上的库存数量？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
            Dim obj As New ClassData
            Dim myread As OleDbDataReader
            Dim updateCount As Integer
            Dim i As Integer
            Dim UpdateString As String
            Dim StoreNumValue As String
            Dim StoreNum As Decimal
            Dim StoreTypeString() As String

            StoreTypeString = Split(InStringFormat(StoreTypeArray), "|")

            ' StoreNumValue becomes the SET clause of the UPDATE, built once and reused for every
            ' row.
            StoreNumValue = ""
            If StoreTypeComboBox.SelectedIndex = -1 Then
                ' With no store type selected, only the base StoreNum column is written.
                StoreNumValue = " StoreNum = " & InNumFormat(StoreNumTextBox.Text)
            Else
                Dim item As item = TryCast(StoreTypeComboBox.Items(StoreTypeComboBox.SelectedIndex), item)
                If Not item Is Nothing Then
                    If Math.Ceiling(CInt(item.value)) <= 0 Then
                        StoreNumValue = " StoreNum = " & InNumFormat(StoreNumTextBox.Text)
                    ElseIf Math.Ceiling(CInt(item.value)) > UBound(StoreTypeString) + 1 Then
                        ' The "all stores" case writes StoreNum plus StoreNum1..StoreNumN from
                        ' StoreNumTextBoxList. With two types and boxes 5, 3 and 2 it gives "
                        ' StoreNum = 5,StoreNum1= 3,StoreNum2= 2".
                        StoreNumValue = " StoreNum = " & InNumFormat(StoreNumTextBox.Text)
                        Dim j As Integer
                        For j = 0 To UBound(StoreTypeString)
                            StoreNumValue = StoreNumValue & ",StoreNum" & (j + 1).ToString & "= " & InNumFormat(StoreNumTextBoxList(j).text).ToString & ""
                        Next
                    Else
                        ' Store value k writes column StoreNumk from text box k-1, because the
                        ' list is zero-based.
                        StoreNumValue = " StoreNum" & Math.Ceiling(CInt(item.value)) & " = " & InNumFormat(StoreNumTextBoxList(CInt(Math.Ceiling(CInt(item.value)) - 1)).text).ToString
                    End If
                End If
            End If

            If IsNumeric(StoreNumTextBox.Text) Then
                StoreNum = InNumFormat(StoreNumTextBox.Text)
            Else
                StoreNum = 0
            End If

            If obj.OpenDB Then
                For i = 0 To ProductDataGridView.Rows.Count - 1
                    ' The same SET clause goes to each row, keyed by that row's 商品ID.
                    UpdateString = "update ProductMain set " & StoreNumValue & " where ID=" & InNumFormat(CInt(ProductDataGridView.Rows(i).Cells("商品ID").Value.ToString)) & ""
                    obj.ExecuteCommand(UpdateString)
                    If ProductDataGridView.Rows(i).Cells("商品ID").Value <> 0 Then
                        updateCount += 1
                    End If
                Next
                obj.CloseDB()
                MsgBox("成功更新商品表里的  " & updateCount & " 条记录！")
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Sets NormalStoreNum on every listed product to the panel's value.
    ''' </summary>
    Private Sub ReFreshNormalStroeNumButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReFreshNormalStroeNumButton.Click
        If ProductDataGridView.Rows.Count <= 0 Then MsgBox("当前商品表没有商品要更新！") : Exit Sub
        If MessageBox.Show("确定批量更新当前商品表正常库存为当前编辑面版上的正常库存数量？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
            Dim obj As New ClassData
            Dim myread As OleDbDataReader
            Dim updateCount As Integer
            Dim i As Integer
            Dim UpdateString As String
            Dim NormalStoreNum As Decimal
            ' Non-numeric text is written as 0 rather than being rejected.
            If IsNumeric(NormalStoreNumTextBox.Text) Then
                NormalStoreNum = InNumFormat(NormalStoreNumTextBox.Text)
            Else
                NormalStoreNum = 0
            End If

            If obj.OpenDB Then
                For i = 0 To ProductDataGridView.Rows.Count - 1
                    ' The decimal is joined straight into the SQL, using the current culture's
                    ' number formatting.
                    UpdateString = "update ProductMain set NormalStoreNum=" & NormalStoreNum & " where ID=" & InNumFormat(CInt(ProductDataGridView.Rows(i).Cells("商品ID").Value.ToString)) & ""
                    obj.ExecuteCommand(UpdateString)
                    If ProductDataGridView.Rows(i).Cells("商品ID").Value <> 0 Then
                        updateCount += 1
                    End If
                Next
                obj.CloseDB()
                MsgBox("成功更新商品表里的  " & updateCount & " 条记录！")
            End If

        Else
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick an image file and shows it in ProductPictureBox.
    ''' </summary>
    Private Sub OpenPictureFileButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenPictureFileButton.Click
        ProductPictureOpenFileDialog.Filter = "jpg files (*.jpg)|*.jpg|jpeg files (*.jpeg)|*.jpeg|bmp files (*.bmp)|*.bmp|gif files (*.gif)|*.gif"
        ProductPictureOpenFileDialog.FilterIndex = 1
        ProductPictureOpenFileDialog.FileName = ""
        ProductPictureOpenFileDialog.RestoreDirectory = True
        If ProductPictureOpenFileDialog.ShowDialog() = DialogResult.OK Then
            Dim oldImage As Image = ProductPictureBox.Image
            ' The image is decoded from the file's bytes held in memory, so the file itself is not
            ' kept open by the Image.
            ProductPictureBox.Image = Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(ProductPictureOpenFileDialog.FileName)))
            ' The previous image is disposed only after the new one is assigned, so the box never
            ' holds a disposed image.
            If oldImage IsNot Nothing Then oldImage.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Saves the shown picture to a file that the user chooses.
    ''' </summary>
    Private Sub SaveProductPictureButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveProductPictureButton.Click
        If ProductPictureBox.Image Is Nothing Then
            MsgBox("无图片数据!")
        Else
            ProductPictureSaveFileDialog.Filter = "jpg files (*.jpg)|*.jpg|jpeg files (*.jpeg)|*.jpeg|bmp files (*.bmp)|*.bmp|gif files (*.gif)|*.gif"
            ProductPictureSaveFileDialog.FilterIndex = 1
            ' The suggested file name is name_brand_model_standard, passed through
            ' FileNameReplace.
            ProductPictureSaveFileDialog.FileName = FileNameReplace(Trim(NameTextBox.Text) & "_" & Trim(BrandTextBox.Text) & "_" & Trim(ModelTextBox.Text) & "_" & Trim(StandardTextBox.Text))
            ProductPictureSaveFileDialog.RestoreDirectory = True
            ProductPictureSaveFileDialog.Title = "保存"
            Dim fs As String
            If ProductPictureSaveFileDialog.ShowDialog() = DialogResult.OK Then
                fs = ProductPictureSaveFileDialog.FileName
            Else
                ' Cancelling the dialog leaves without writing anything.
                Exit Sub
            End If

            ' Any existing file at the chosen path is deleted before the image is saved there.
            If System.IO.File.Exists(fs) Then
                System.IO.File.Delete(fs)
            End If
            Dim ms As New System.IO.MemoryStream()
            ProductPictureBox.Image.Save(ms, ImageFormat.Bmp)     '保存到内存。  
            ProductPictureBox.Image.Save(fs)
            ms.Close()
            ms.Dispose()
            MsgBox("图片保存成功！")
        End If

    End Sub

    '在行首显示行号
    Private Sub ProductDataGridView_RowPostPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles ProductDataGridView.RowPostPaint
        ' Draws 1-based row numbers in the row header. Any exception is shown in a message box
        ' rather than thrown from the paint event.
        Try
            ' The text area is the header width less 4 pixels, so right-aligned numbers keep a
            ' small gap from the cells.
            Dim rect As New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, ProductDataGridView.RowHeadersWidth - 4, e.RowBounds.Height)
            ' RowIndex is zero-based, so the first row shows 1.
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), ProductDataGridView.RowHeadersDefaultCellStyle.Font, rect, ProductDataGridView.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.Right)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    '在显示中删除当前行
    Private Sub DisplayButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayButton.Click
        ' Does nothing when the grid has no rows.
        If ProductDataGridView.RowCount <= 0 Then Exit Sub
        ' Removes the row from the grid only; the database is not touched. The row is deleted from the bound
        ' view, as RemoveAt does on Windows: under Mono RemoveAt on a bound grid drops the last row shown instead.
        ProductDataGridView.CurrentRow.DataBoundItem.Delete()
    End Sub

    '批量更新商品分类
    Private Sub ReFreshClassButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReFreshClassButton.Click
        ' Sets ClassID on every listed product to the selected class.
        If ProductDataGridView.Rows.Count <= 0 Then MsgBox("当前商品表没有商品要更新！") : Exit Sub
        If MessageBox.Show("确定批量更新当前商品表分类为当前所选分类？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
            Dim obj As New ClassData
            Dim myread As OleDbDataReader
            Dim updateCount As Integer
            Dim i As Integer
            Dim UpdateString As String
            Dim NewClassValue As String
            ' With no class chosen, the user must confirm first, and then class "0" is written.
            If ClassComboBox.SelectedIndex = -1 Then
                If MessageBox.Show("分类未选！将设默认分类！是否续继？", "注意", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                Else
                    Exit Sub
                End If
                NewClassValue = "0"
            Else
                Dim item As item = TryCast(ClassComboBox.Items(ClassComboBox.SelectedIndex), item)
                If Not item Is Nothing Then
                    ' The item's value is the class ID stored with the combo entry.
                    NewClassValue = item.value
                End If
            End If

            If obj.OpenDB Then
                For i = 0 To ProductDataGridView.Rows.Count - 1
                    ' NewClassValue goes through InNumFormat before being placed in the SQL.
                    UpdateString = "update ProductMain set ClassID=" & InNumFormat(NewClassValue) & " where ID=" & InNumFormat(CInt(ProductDataGridView.Rows(i).Cells("商品ID").Value.ToString)) & ""
                    obj.ExecuteCommand(UpdateString)
                    If ProductDataGridView.Rows(i).Cells("商品ID").Value <> 0 Then
                        updateCount += 1
                    End If
                Next
                obj.CloseDB()
                MsgBox("成功更新商品表里的  " & updateCount & " 条记录！")
            End If

        Else
        End If
    End Sub

    ''' <summary>
    ''' Returns every editor field to its default and reloads the class list from the database.
    ''' </summary>
    Private Sub ResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        Dim i As Integer

        '产品分类
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = "0"
        If obj.OpenDB Then
            ' Only top-level classes (ParentID=0) are loaded, sorted by InOrder, then name, then
            ' ID. The call runs while obj is open, between OpenDB and CloseDB.
            LoadClassComboBox("select * from ProductClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If

        '组装来源
        MakeUpTypeComboBox.Items.Clear()
        ' The values 1, 2 and 0 are the MakeUpType codes read by
        ' MakeUpTypeComboBox_SelectedIndexChanged.
        MakeUpTypeComboBox.Items.Add(New item(CStr(1), "按所选入库草稿单列表组成分解"))
        MakeUpTypeComboBox.Items.Add(New item(CStr(2), "按所选出库草稿单列表组成分解"))
        MakeUpTypeComboBox.Items.Add(New item(CStr(0), "无"))
        MakeUpTypeComboBox.Text = ""

        '组装单选择
        MakeUpListComboBox.Items.Clear()
        MakeUpListComboBox.Text = ""

        NameTextBox.Text = ""
        BarcodeTextBox.Text = ""
        BrandTextBox.Text = ""
        ModelTextBox.Text = ""
        StandardTextBox.Text = ""
        PackageNumTextBox.Text = "1"
        UnitComboBox.Text = "个"
        StoreNumTextBox.Text = "0"
        ' StoreNumTextBoxList and PriceTextBoxList are reset up to the number of entries in
        ' StoreTypeArray and PriceTypeArray.
        For i = 0 To UBound(Split(InStringFormat(StoreTypeArray), "|"))
            StoreNumTextBoxList(i).text = "0"
        Next
        NormalStoreNumTextBox.Text = "0"
        MinStoreNumTextBox.Text = "0"
        MaxStoreNumTextBox.Text = "0"
        PriceInTextBox.Text = "0"
        PriceOutTextBox.Text = "0"
        For i = 0 To UBound(Split(InStringFormat(PriceTypeArray), "|"))
            PriceTextBoxList(i).text = "0"
        Next
        DescribeTextBox.Text = ""
        ' A reset product starts out valid, with a package count of 1 and the default unit 个.
        IsValidCheckBox.Checked = True
        ProductPictureBox.Image = Nothing


    End Sub

    '清除当前商品图片
    Private Sub ResetPicButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetPicButton.Click
        ' Removes the picture from the box only; nothing is saved to the database here.
        ProductPictureBox.Image = Nothing
    End Sub


    '所选组装来源发生改变
    Private Sub MakeUpTypeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakeUpTypeComboBox.SelectedIndexChanged
        Dim MakeUpType As Integer = 0           '0不需要,1入库单,2出库单
        Dim MakeUpListValue As String = ""
        Dim MakeUpTypeValue As String = ""

        ' With no selection, MakeUpType stays 0, so the list falls through to the single 无 entry.
        If MakeUpTypeComboBox.SelectedIndex = -1 Then
        Else
            Dim item As item = TryCast(MakeUpTypeComboBox.Items(MakeUpTypeComboBox.SelectedIndex), item)
            If Not item Is Nothing Then
                MakeUpListValue = InStringFormat(item.value)
                ' The item value is parsed as a number to choose which draft list to load.
                MakeUpType = CInt(InNumFormat(item.value))
            End If
        End If

        If MakeUpType = 1 Then          '入库单
            ' Type 1 loads inbound draft lists into MakeUpListComboBox and clears the shown text.
            LoadInListDraft()
            MakeUpListComboBox.Text = ""
        End If
        If MakeUpType = 2 Then          '出库单
            ' Type 2 loads outbound draft lists in the same way.
            LoadOutListDraft()
            MakeUpListComboBox.Text = ""
        End If
        If MakeUpType = 0 Then          '无
            MakeUpListComboBox.Items.Clear()
            ' For type 0 the list is rebuilt with one 无 entry whose value is 0.
            MakeUpListComboBox.Items.Add(New item(CStr(0), "无"))
        End If
    End Sub

End Class
