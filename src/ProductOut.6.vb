' Handlers for the stock-out form: they number the rows of the product and stock-out grids, clear
' the stock-out list, and save it as a draft. They also append rows from a saved draft, stock-out
' list or stock-in list to the stock-out grid, show a product's picture on click, and flag a price
' mismatch in red. Every path that changes the stock-out grid calls ProductCount afterwards, so
' the count stays in step with the rows. The database handlers follow the same order through the
' shared obj or a fresh ClassData: OpenDB, read, CloseDB.
Imports System.Data.OleDb
Imports System.Drawing.Color
Imports System.Text.RegularExpressions
Imports System.IO
Partial Public Class ProductOut
    Inherits System.Windows.Forms.Form

#Region "变量定义"
    
#End Region

    '出库列表行序号
    Private Sub ProductOutDataGridView_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles ProductOutDataGridView.RowPostPaint
        ' Paint errors are caught and shown in a message box rather than left to escape the paint
        ' event.
        Try
            ' The text box is the row's header area less 4 pixels, so the right-aligned number
            ' sits a little inside the grid border.
            Dim rect As New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, ProductOutDataGridView.RowHeadersWidth - 4, e.RowBounds.Height)
            ' The number drawn is the zero-based RowIndex plus one, so row index 0 shows "1" and
            ' row index 9 shows "10".
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), ProductOutDataGridView.RowHeadersDefaultCellStyle.Font, rect, ProductOutDataGridView.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.Right)
        Catch ex As Exception

            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

    End Sub

    '商品列表行序号
    Private Sub ProductDataGridView_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles ProductDataGridView.RowPostPaint
        Try
            ' Works the same way as the stock-out grid's numbering: the header width less 4
            ' pixels, with the right-aligned one-based index.
            Dim rect As New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, ProductDataGridView.RowHeadersWidth - 4, e.RowBounds.Height)
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), ProductDataGridView.RowHeadersDefaultCellStyle.Font, rect, ProductDataGridView.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.Right)
        Catch ex As Exception

            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

    End Sub

    '清空出库列表
    Private Sub ClearProductButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearProductButton.Click
        ' The grid is emptied only when the user answers Yes; answering No leaves every row in
        ' place.
        If MessageBox.Show("清空当前出库表商品？", "注意", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
            Me.ProductOutDataGridView.Rows.Clear()
            ' Refresh redraws the grid at once so the cleared state shows before the count is
            ' recomputed.
            Me.ProductOutDataGridView.Refresh()
        End If

        '统计当前单号的商品数量
        Call ProductCount()

    End Sub

    '保存列表为草稿
    Private Sub SaveAsDraftButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsDraftButton.Click
        ' Cancel leaves without any check; on OK the grid must hold at least one row before
        ' ProductOutDatabaseDraft runs.
        If MessageBox.Show("确定保存当前出库列表为草稿？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            Dim OutPutBool As Boolean
            If ProductOutDataGridView.Rows.Count <= 0 Then
                MsgBox("当前出库列表没有商品！")
                Exit Sub
            Else
                ' ProductOutDatabaseDraft returns True on success, and only then is the draft
                ' number in PLIDDraft reported to the user.
                OutPutBool = ProductOutDatabaseDraft()
                If OutPutBool = True Then
                    MsgBox("草稿单号： " & PLIDDraft & " 保存成功！")
                Else
                    MsgBox("保存失败！")
                End If

            End If
        End If
    End Sub

    Private Sub RefreshListDraftButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshListDraftButton.Click
        ' Reloads the choices for ListDraftComboBox so that newly saved drafts can be picked.
        Call LoadListDraft()
    End Sub

    '加载草稿列表到出库列表
    Private Sub LoadListDraftDataButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadListDraftDataButton.Click
        If MessageBox.Show("确定加载所选草稿单到出库列表？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            Dim ds As DataSet
            Dim tempobj As New ClassData
            Dim ListDraft As Integer = 0
            ' With nothing selected the list id stays 0, so the query looks for draft rows whose
            ' ProductOutListID is 0.
            If ListDraftComboBox.SelectedIndex = -1 Then
                ListDraft = 0
            Else
                ' TryCast yields Nothing when the entry is not an item, and the id then stays at
                ' 0.
                Dim it As item = TryCast(ListDraftComboBox.Items.Item(ListDraftComboBox.SelectedIndex), item)
                If Not it Is Nothing Then
                    ListDraft = it.value
                End If
            End If

            If tempobj.OpenDB Then
                ' Reads the draft's lines joined to the product and its class. Unlike the
                ' stock-out and stock-in queries, it has no IsValid filter, and it sorts by line
                ' ID so the grid keeps the order in which the lines were stored.
                ds = tempobj.GetDateSet("select distinct A.ID as 商品出库ID,A.ProductID as 商品ID,B.Barcode as 条形码,B.MyName as 商品名称,B.Brand as 商品品牌,B.Model as 商品型号,B.Standard as 商品规格,B.PriceIn as 现在入库价,B.ClassID as 类别ID,C.ClassName as 类别名称,A.ThenInPrice as 入库价,A.OutPrice as 出库价,A.OutNum as 出库数量,B.Unit as 单位,A.ProductOutListID as 出库单号,A.RecordTime as 出库日期,B.MyDescribe as 商品描述,A.MyDescribe as 备注,A.StoreType as 仓库,A.MakeUpLevel as 组成分解级数 from (ProductOutDraft A left join (ProductMain B Left join ProductClass C On B.ClassID=C.ClassID) On A.ProductID=B.ID)  Where A.ID>0 and A.ProductOutListID=" & ListDraft & " order by A.ID asc", "ProductOutDraft")
                ' Rows are appended to the grid without clearing it, so loading twice adds the
                ' same lines twice.
                For Each dr As DataRow In ds.Tables("ProductOutDraft").Rows
                    Dim dg As New DataGridViewRow
                    ' CreateCells builds the cells from the stock-out grid's columns, so the cell
                    ' indexes below must match that grid's column order.
                    dg.CreateCells(ProductOutDataGridView)
                    dg.Cells(0).Value = InNumFormat(dr("商品ID").ToString)
                    dg.Cells(1).Value = InDVStringFormat(dr("商品名称").ToString)
                    dg.Cells(2).Value = InDVStringFormat(dr("类别名称").ToString)
                    ' Cell 3 joins brand, model and standard with single spaces. For example,
                    ' brand "A", model "B" and standard "C" give "A B C", which then passes
                    ' through InDVStringFormat once more.
                    dg.Cells(3).Value = InDVStringFormat(InDVStringFormat(dr("商品品牌").ToString) & " " & InDVStringFormat(dr("商品型号").ToString) & " " & InDVStringFormat(dr("商品规格").ToString))
                    dg.Cells(4).Value = InNumFormat(dr("出库价").ToString)
                    dg.Cells(5).Value = InNumFormat(dr("出库数量").ToString)
                    dg.Cells(6).Value = InDVStringFormat(dr("单位").ToString)
                    ' Cell 7 is never filled here; cells 8 to 11 take barcode, remark, store type
                    ' and breakdown level.
                    dg.Cells(8).Value = InDVStringFormat(dr("条形码").ToString)
                    dg.Cells(9).Value = InDVStringFormat(dr("备注").ToString)
                    dg.Cells(10).Value = InNumFormat(dr("仓库").ToString)
                    dg.Cells(11).Value = InNumFormat(dr("组成分解级数").ToString)
                    Me.ProductOutDataGridView.Rows.Add(dg)
                Next
                ' The connection is closed only after every row has been copied into the grid,
                ' because ds is read inside the loop.
                tempobj.CloseDB()
                MsgBox("载入完成！")
                ' The count is refreshed only when OpenDB succeeded; if it fails, nothing is
                ' loaded and no message appears.
                Call ProductCount()
            End If

        End If
    End Sub

    '加载出库单
    Private Sub LoadListOutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadListOutButton.Click
        If MessageBox.Show("确定加载所选出库单到出库列表？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            Dim ds As DataSet
            Dim tempobj As New ClassData
            Dim ListOut As Integer = 0
            If ListOutComboBox.SelectedIndex = -1 Then
                ListOut = 0
            Else
                Dim it As item = TryCast(ListOutComboBox.Items.Item(ListOutComboBox.SelectedIndex), item)
                If Not it Is Nothing Then
                    ListOut = it.value
                End If
            End If


            If tempobj.OpenDB Then
                ' Reads lines of a saved stock-out list, skipping any whose IsValid is 6. Its
                ' column aliases match the draft query, so the same cell mapping applies.
                ds = tempobj.GetDateSet("select distinct A.ID as 商品出库ID,A.ProductID as 商品ID,B.Barcode as 条形码,B.MyName as 商品名称,B.Brand as 商品品牌,B.Model as 商品型号,B.Standard as 商品规格,B.PriceIn as 现在入库价,B.ClassID as 类别ID,C.ClassName as 类别名称,A.ThenInPrice as 入库价,A.OutPrice as 出库价,A.OutNum as 出库数量,B.Unit as 单位,A.ProductOutListID as 出库单号,A.RecordTime as 出库日期,B.MyDescribe as 商品描述,A.MyDescribe as 备注,A.StoreType as 仓库,A.MakeUpLevel as 组成分解级数 from (ProductOut A left join (ProductMain B Left join ProductClass C On B.ClassID=C.ClassID) On A.ProductID=B.ID)  Where A.ID>0  and A.IsValid<>6 and A.ProductOutListID=" & ListOut & " order by A.ID asc", "ProductOut")
                For Each dr As DataRow In ds.Tables("ProductOut").Rows
                    Dim dg As New DataGridViewRow
                    dg.CreateCells(ProductOutDataGridView)

                    dg.Cells(0).Value = InNumFormat(dr("商品ID").ToString)
                    dg.Cells(1).Value = InDVStringFormat(dr("商品名称").ToString)
                    dg.Cells(2).Value = InDVStringFormat(dr("类别名称").ToString)
                    dg.Cells(3).Value = InDVStringFormat(InDVStringFormat(dr("商品品牌").ToString) & " " & InDVStringFormat(dr("商品型号").ToString) & " " & InDVStringFormat(dr("商品规格").ToString))
                    dg.Cells(4).Value = InNumFormat(dr("出库价").ToString)
                    dg.Cells(5).Value = InNumFormat(dr("出库数量").ToString)
                    dg.Cells(6).Value = InDVStringFormat(dr("单位").ToString)
                    dg.Cells(8).Value = InDVStringFormat(dr("条形码").ToString)
                    dg.Cells(9).Value = InDVStringFormat(dr("备注").ToString)
                    dg.Cells(10).Value = InNumFormat(dr("仓库").ToString)
                    dg.Cells(11).Value = InNumFormat(dr("组成分解级数").ToString)
                    ' As with drafts, rows are added after the existing ones and are not merged by
                    ' product.
                    Me.ProductOutDataGridView.Rows.Add(dg)
                Next
                tempobj.CloseDB()
                MsgBox("载入完成！")
                Call ProductCount()
            End If
        End If
    End Sub

    Private Sub RefreshListOutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshListOutButton.Click
        ' Reloads the choices for ListOutComboBox.
        Call LoadListOut()
    End Sub

    '加载入库单
    Private Sub LoadListInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadListInButton.Click
        If MessageBox.Show("确定加载所选入库单到入库列表？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            Dim ds As DataSet

            Dim tempobj As New ClassData
            Dim ListIn As Integer = 0
            ' With no selection the id is 0, so the filter becomes ProductInListID=0.
            If ListInComboBox.SelectedIndex = -1 Then
                ListIn = 0
            Else
                Dim it As item = TryCast(ListInComboBox.Items.Item(ListInComboBox.SelectedIndex), item)
                If Not it Is Nothing Then
                    ListIn = it.value
                End If
            End If


            If tempobj.OpenDB Then

                ' Reads a stock-in list and skips lines with IsValid 6. Its aliases name stock-in
                ' price and quantity, with no stock-out price column.
                ds = tempobj.GetDateSet("select distinct A.ID as 商品入库ID,A.ProductID as 商品ID,B.Barcode as 条形码,B.MyName as 商品名称,B.Brand as 商品品牌,B.Model as 商品型号,B.Standard as 商品规格,B.PriceIn as 现在入库价,B.ClassID as 类别ID,C.ClassName as 类别名称,A.InPrice as 入库价,A.InNum as 入库数量,B.Unit as 单位,A.ProductInListID as 入库单号,A.RecordTime as 入库日期,B.MyDescribe as 商品描述,A.MyDescribe as 备注,A.StoreType as 仓库,A.MakeUpLevel as 组成分解级数 from (ProductIn A left join (ProductMain B Left join ProductClass C On B.ClassID=C.ClassID) On A.ProductID=B.ID)  Where A.ID>0 and A.IsValid<>6  and A.ProductInListID=" & ListIn & " order by A.ID asc", "ProductIn")
                For Each dr As DataRow In ds.Tables("ProductIn").Rows
                    Dim dg As New DataGridViewRow
                    dg.CreateCells(ProductOutDataGridView)
                    dg.Cells(0).Value = InNumFormat(dr("商品ID").ToString)
                    dg.Cells(1).Value = InDVStringFormat(dr("商品名称").ToString)
                    dg.Cells(2).Value = InDVStringFormat(dr("类别名称").ToString)
                    dg.Cells(3).Value = InDVStringFormat(InDVStringFormat(dr("商品品牌").ToString) & " " & InDVStringFormat(dr("商品型号").ToString) & " " & InDVStringFormat(dr("商品规格").ToString))
                    ' For stock-in lines the grid's price cell gets the stock-in price and its
                    ' quantity cell gets the stock-in quantity.
                    dg.Cells(4).Value = InNumFormat(dr("入库价").ToString)
                    dg.Cells(5).Value = InNumFormat(dr("入库数量").ToString)
                    dg.Cells(6).Value = InDVStringFormat(dr("单位").ToString)
                    dg.Cells(8).Value = InDVStringFormat(dr("条形码").ToString)
                    dg.Cells(9).Value = InDVStringFormat(dr("备注").ToString)
                    dg.Cells(10).Value = InNumFormat(dr("仓库").ToString)
                    dg.Cells(11).Value = InNumFormat(dr("组成分解级数").ToString)

                    ' Stock-in lines go into the stock-out grid, not into a separate stock-in
                    ' grid.
                    Me.ProductOutDataGridView.Rows.Add(dg)
                Next
                tempobj.CloseDB()
                MsgBox("载入完成！")
                Call ProductCount()
            End If

        End If
    End Sub

    Private Sub RefreshListInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshListInButton.Click
        ' Reloads the choices for ListInComboBox.
        Call LoadListIn()
    End Sub

    '点击商品列表行事件
    Private Sub ProductDataGridView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ProductDataGridView.MouseClick
        ' Returns early on an empty grid, because CurrentRow is read further down.
        If Me.ProductDataGridView.RowCount <= 0 Then
            Exit Sub
        End If

        ByPriceOutRadioButton.ForeColor = Black
        ByPriceInRadioButton.ForeColor = Black


        '判断所选出库价格是通用价格还是价格分类，执行不同颜色操作
        Dim PriceType() As String
        ' The number of pipe-separated entries in PriceTypeArray sets how many
        ' PriceRadioButtonList entries are reset, so that list needs at least as many buttons as
        ' there are entries.
        PriceType = Split(InStringFormat(PriceTypeArray), "|")
        For i = 0 To UBound(PriceType)
            PriceRadioButtonList(i).ForeColor = Black
        Next
        If obj.OpenDB Then
            Dim selectsql As String
            ' Looks up the product by the 商品ID cell of the current row; the value passes through
            ' InNumFormat before it goes into the SQL text.
            selectsql = "select * From ProductMain where ID=" & InNumFormat(Me.ProductDataGridView.CurrentRow.Cells("商品ID").Value.ToString) & ""
            Dim dr As OleDbDataReader
            dr = obj.GetDataReader(selectsql)
            If dr.Read Then
                ' A null MyPicture clears the picture box instead of keeping the previous
                ' product's image.
                If Not IsDBNull(dr("MyPicture")) Then
                    Dim data As Byte() = dr.Item("MyPicture")
                    Dim mem As New MemoryStream(data)
                    Try
                        ' FromStream throws on bytes that are not a readable image; the catch
                        ' clears the picture box instead of raising an error.
                        Me.ProductPictureBox.Image = System.Drawing.Image.FromStream(mem)
                    Catch ex As Exception
                        Me.ProductPictureBox.Image = Nothing
                    End Try
                Else
                    Me.ProductPictureBox.Image = Nothing
                End If
            End If
            ' The reader is read once and the connection is closed after the picture is set.
            obj.CloseDB()
        End If
    End Sub

    '点击出库列表行事件
    Private Sub ProductOutDataGridView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ProductOutDataGridView.MouseClick
        ' The grid must have rows before CurrentRow is used; the product ID is taken from cell 0.
        If Me.ProductOutDataGridView.RowCount <= 0 Then
            Exit Sub
        End If
        If obj.OpenDB Then
            Dim selectsql As String
            selectsql = "select * From ProductMain where ID=" & InNumFormat(Me.ProductOutDataGridView.CurrentRow.Cells.Item(0).Value.ToString) & ""
            Dim dr As OleDbDataReader
            dr = obj.GetDataReader(selectsql)
            If dr.Read Then
                If Not IsDBNull(dr("MyPicture")) Then
                    Dim data As Byte() = dr.Item("MyPicture")
                    Dim mem As New MemoryStream(data)
                    Try
                        Me.ProductPictureBox.Image = System.Drawing.Image.FromStream(mem)
                    Catch ex As Exception
                        Me.ProductPictureBox.Image = Nothing
                    End Try
                Else
                    Me.ProductPictureBox.Image = Nothing
                End If


                '加载设置所选价格     
                '清除之前颜色
                SellerPriceCheckBox.ForeColor = Black
                ' The colours are reset before comparing, so only the price type that currently
                ' mismatches ends up red.
                CreatorPriceCheckBox.ForeColor = Black
                ByPriceOutRadioButton.ForeColor = Black
                ByPriceInRadioButton.ForeColor = Black
                '判断所选出库价格是通用价格还是价格分类，执行不同颜色操作
                Dim PriceType() As String
                PriceType = Split(InStringFormat(PriceTypeArray), "|")
                For i = 0 To UBound(PriceType)
                    PriceRadioButtonList(i).ForeColor = Black
                Next

                '如果是通用售价，则加载通用售价
                If ByPriceOutRadioButton.Checked = True Then
                    ' The generic sale price option compares the row's price cell 4 with PriceOut.
                    ' For example, 12.5 in the grid against a stored 12 turns the button red.
                    If InNumFormat(Me.ProductOutDataGridView.CurrentRow.Cells(4).Value.ToString) = InNumFormat(dr("PriceOut")) Then
                        ByPriceOutRadioButton.ForeColor = Black
                    Else
                        ByPriceOutRadioButton.ForeColor = Red
                    End If
                ElseIf ByPriceInRadioButton.Checked = True Then
                    ' The purchase price option compares cell 4 with the product's PriceIn column
                    ' instead.
                    If InNumFormat(Me.ProductOutDataGridView.CurrentRow.Cells(4).Value.ToString) = InNumFormat(dr("PriceIn")) Then
                        ByPriceInRadioButton.ForeColor = Black
                    Else
                        ByPriceInRadioButton.ForeColor = Red
                    End If
                Else
                    ' Only when neither generic option is checked does the code compare the
                    ' checked price category against its own column.
                    For i = 0 To UBound(PriceType)
                        If PriceRadioButtonList(i).Checked = True Then
                            ' The button at index i maps to column "Price" & (i + 1), so index 0
                            ' is compared against Price1 and index 2 against Price3.
                            If InNumFormat(Me.ProductOutDataGridView.CurrentRow.Cells(4).Value.ToString) = InNumFormat(dr("Price" & (i + 1).ToString)) Then
                                PriceRadioButtonList(i).ForeColor = Black
                            Else
                                PriceRadioButtonList(i).ForeColor = Red
                            End If
                        End If
                    Next
                End If
            End If
            ' The connection closes even when no product row was found; the picture and colours
            ' then keep their earlier state.
            obj.CloseDB()
        End If
    End Sub

    '价格输入框键入事件设置
    Private Sub ByPriceThisTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PriceMultiplierTextBox.KeyPress
        ' For a single character the pattern accepts a digit or a dot. Asc 8 is Backspace, which
        ' stays allowed so the user can delete; every other key is swallowed.
        If Not Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") AndAlso Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        ElseIf e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
            e.Handled = True
        Else
            ' Digits, Backspace and an allowed first dot pass through to the text box.
            e.Handled = False
        End If
    End Sub

    '帮助
    Private Sub Label8_Click(sender As System.Object, e As System.EventArgs) Handles Label8.Click
        ' Shows the help text for the price preference option, which depends on an agent or
        ' operator being selected.
        MsgBox("关于价格优先采用：" & vbCr & "需选择代理商或操作者, 如果所选代理商或操作者有过当前商品的出库记录,则采取所选代理商或操作者对于当前商品的最后一次出库记录的出库价格。")
    End Sub


    '组成分解级数帮助
    Private Sub Label15_Click(sender As System.Object, e As System.EventArgs) Handles Label15.Click
        ' Shows the help text for the breakdown level that is stored in cell 11 of each stock-out
        ' row.
        MsgBox("出库商品分解(拆卸)级数：" & vbCr & "如果当前出库的商品由其它商品所组成（或组装），则该商品组成分解级数为1。如果商品的组成(或组装)列表中的商品也由其它商品组成(或组装)，则该商品的组成分解级数+1，依次类推，最后一级的级数为该商品的可组成分解级数。如果选择或填写级数大于0,刚按当前级数分解得出分解品商品并增加得出分解品商品的相应库存。" & vbCr & "(注意：如非专业仓库管理，可以不选此项。此功能选项适用于内部拆卸商品，选择生效后会自动增加商品拆卸所得到配件库存。)")
    End Sub
End Class
