' Implements the revoke, edit, export, print, note-edit and barcode-filter actions of the stock-in
' management form, all acting on the current row of ProductInDataGridView. Revoke and edit share
' one pattern: check the role and the row's validity status, read the stored InNum from ProductIn,
' move the difference into the ProductMain stock column for the row's warehouse, mark the
' ProductIn record, then mirror the change in the grid cells. Rows with a
' composition/decomposition level above zero also pass the quantity change to MakeUpProductDo.
' Editing is a two-step flow: EditButton_Click copies the row into shared ProductAccess* fields
' and opens ProductInMsgbox, and SelectEdit later applies those fields.
Imports System.Windows.Forms
Imports System.Data.OleDb 'vb引用connect类
Imports System
Imports System.String
Imports System.Text.RegularExpressions

Partial Public Class ProductInManage
    Inherits System.Windows.Forms.Form

    '悔单
    Private Sub SelectRevokeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectRevokeButton.Click
        Dim strSql As String
        Dim ColumnsCount As Integer, RowCount As Integer, RowIndex As Integer, ColumnsIndex As Integer
        Dim IndexA As Decimal, IndexB As Decimal, IndexC As Decimal, IndexD As Decimal
        Dim MysqldataReader As OleDb.OleDbDataReader
        Dim StoreCellName As String
        Dim ProductInListMysqldataReader As OleDb.OleDbDataReader
        Dim ProductInListId As Integer
        If ProductInDataGridView.RowCount <= 0 Then
            MsgBox("未选中商品！")
            Exit Sub
        End If
        If ModFunction.RoleCheck(UserLevel, "ProductInManage") = False Then
            MsgBox("对不起，权限不足！")
            Exit Sub
        End If
        ' Only statuses 1 and 2 fall through to the revoke; 8 and 9 are rejected as
        ' composed/decomposed items, and any other value, such as 0, is treated as already invalid
        ' or revoked.
        If ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 1 Or ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 2 Then

        ElseIf ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 9 Or ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 8 Then
            MsgBox("商品为组成分解品，无法直接悔单！")
            Exit Sub
        Else
            MsgBox("商品已无效或已悔单！")
            Exit Sub
        End If

        If MessageBox.Show("确定撤销当前入库商品？！该操作将还原当前商品库存数据！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            Exit Sub
        End If
        ' If the database cannot be opened nothing is changed, but ProductCount below still runs.
        If Obj.OpenDB = True Then
            ColumnsCount = Me.ProductInDataGridView.Columns.Count
            RowCount = Me.ProductInDataGridView.Rows.Count
            If RowCount <= 0 Then
                MsgBox("当前没有要处理的商品！")
                Exit Sub
            End If
            IndexA = 0
            IndexB = 0
            IndexC = 0
            If ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 1 Or ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 2 Then
                IndexD = 0
                ' The stored quantity is read from the database instead of the grid, and the
                ' IsValid filter means a record that is already revoked yields no row, so IndexD
                ' stays 0 and the stock is left unchanged.
                MysqldataReader = Obj.GetDataReader("select * From ProductIn where ID=" & ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("商品入库ID").Value.ToString()) & " and (IsValid=1 or IsValid=2)")
                If MysqldataReader.Read Then
                    IndexD = ModFunction.InNumFormat(MysqldataReader("InNum")) '入库数量 InNum InPrice
                End If
                MysqldataReader.Close()

                '-------------------更新入库表
                StoreCellName = ""
                ' The warehouse cell picks the stock column: 0 or below uses StoreNum, while
                ' warehouse 3 gives StoreNum3.
                If ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("仓库").Value.ToString()) <= 0 Then
                    StoreCellName = "StoreNum"
                Else
                    StoreCellName = "StoreNum" & ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("仓库").Value.ToString())
                End If
                ' Sets IsValid to 0 and appends the user name and current time to the existing
                ' note, keeping only the first 200 characters.
                strSql = "Update ProductIn set IsValid=0,MyDescribe=Left(MyDescribe+'(" & ModFunction.InStringFormat(UserName) & "," & Now() & ")',200)  where ID=" & ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("商品入库ID").Value.ToString()) & ""
                Obj.ExecuteCommand(strSql)
                '-------------------

                '-------------------更新商品表数据
                strSql = "update ProductMain set " & StoreCellName & "=" & StoreCellName & "-" & IndexD & " where ID=" & ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("商品ID").Value.ToString()) & ""
                Obj.ExecuteCommand(strSql)
                '-------------------

                '-------------------更新datagridview中的数据
                ProductInDataGridView.CurrentRow.Cells("是否有效").Value = 0
                ' The totals for the summary message come from the grid's quantity and price
                ' cells, not from IndexD; for example, 10 units at 2.50 give IndexC = 25.
                IndexA = IndexA + 1
                IndexB = IndexB + ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("入库数量").Value.ToString())
                IndexC = IndexC + ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("入库价").Value.ToString()) * ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("入库数量").Value.ToString())
                '-------------------

                '判断是否分解表
                If ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("组成分解级数").Value.ToString()) > 0 Then
                    ' For a composed/decomposed row, the ProductOutListId of the receipt is looked
                    ' up; if no receipt row is found, ProductInListId keeps its default of 0.
                    ProductInListMysqldataReader = Obj.GetDataReader("select * From ProductInList where ID=" & ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("入库单号").Value.ToString()) & "")
                    If ProductInListMysqldataReader.Read Then
                        ProductInListId = Convert.ToInt32(ModFunction.InNumFormat(ProductInListMysqldataReader("ProductOutListId")))
                    End If
                    ProductInListMysqldataReader.Close()
                    ' Mode 3 is passed with the negated stored quantity, so the linked records are
                    ' reduced by the full revoked amount.
                    MakeUpProductDo(3, Convert.ToInt32(ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("商品ID").Value.ToString())), 0 - IndexD, ProductInListId, Convert.ToInt32(ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("组成分解级数").Value.ToString())), 0, Convert.ToInt32(ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("仓库").Value.ToString())))
                End If
            End If

            '-------------------更新入库单数据
            MsgBox("操作成功!" & vbLf & "共撤销" & IndexA & "种 " & IndexB & "件 总价格： " & (IndexC).ToString("￥#,##0.00") & " 元  " & vbLf & "大写：" & ModFunction.CapitalRMB(IndexC))
            '--------------------
            Obj.CloseDB()
            Me.ProductInDataGridView.Refresh()
        End If
        ProductCount()
    End Sub
    ''' <summary>
    ''' Applies an edit using the ProductAccessPrice, ProductAccessNum and ProductAccessDescribe
    ''' values filled in by EditButton_Click and the edit dialog. It repeats the role and status
    ''' checks because it is public and does not rely on its caller.
    ''' </summary>
    Public Sub SelectEdit()
        Dim strSql As String
        Dim ColumnsCount As Integer, RowCount As Integer, RowIndex As Integer, ColumnsIndex As Integer
        Dim IndexA As Decimal
        Dim MysqldataReader, ProductInListMysqldataReader As OleDb.OleDbDataReader
        Dim StoreCellName As String
        Dim ProductInListId As Integer
        If ProductInDataGridView.RowCount <= 0 Then
            MsgBox("未选中商品！")
            Exit Sub
        End If
        If ModFunction.RoleCheck(UserLevel, "ProductInManage") = False Then
            MsgBox("对不起，权限不足！")
            Exit Sub
        End If
        If ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 1 Or ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 2 Then

        ElseIf ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 9 Or ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 8 Then
            MsgBox("商品为组成分解品，无法直接辑编！")
            Exit Sub
        Else
            MsgBox("商品已无效或已悔单，无法辑编！")
            Exit Sub
        End If
        If Obj.OpenDB = True Then
            ColumnsCount = Me.ProductInDataGridView.Columns.Count
            RowCount = Me.ProductInDataGridView.Rows.Count
            If RowCount <= 0 Then
                MsgBox("当前没有要处理的商品！")
                Exit Sub
            End If

            ' The old InNum must be read before ProductIn is overwritten below, because the stock
            ' update needs the difference between the old and new quantities.
            If ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 1 Or ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 2 Then
                '-------------------
                IndexA = 0
                MysqldataReader = Obj.GetDataReader("select * From ProductIn where ID=" & ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("商品入库ID").Value.ToString()) & " and (IsValid=1 or IsValid=2)")
                If MysqldataReader.Read Then
                    IndexA = ModFunction.InNumFormat(MysqldataReader("InNum")) '入库数量 InNum InPrice
                End If
                MysqldataReader.Close()

                '-------------------更新商品表数据
                StoreCellName = ""
                If ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("仓库").Value.ToString()) <= 0 Then
                    StoreCellName = "StoreNum"
                Else
                    StoreCellName = "StoreNum" & ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("仓库").Value.ToString())
                End If
                ' Replaces the old quantity with the new one in a single statement; an entry
                ' changed from 10 to 15 raises the warehouse column by 5, and a change to 4 lowers
                ' it by 6.
                strSql = "update ProductMain set " & StoreCellName & "=" & StoreCellName & "-" & (IndexA) & "+" & ModFunction.InNumFormat(ProductAccessNum) & " where ID=" & ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("商品ID").Value.ToString()) & ""
                Obj.ExecuteCommand(strSql)
                '-------------------

                '-------------------更新入库表
                strSql = "Update ProductIn set IsValid=2,InPrice=" & ModFunction.InNumFormat(ProductAccessPrice) & ",InNum=" & ModFunction.InNumFormat(ProductAccessNum) & ",MyDescribe=Left('" & ModFunction.InStringFormat(ProductAccessDescribe) & "(" & ModFunction.InStringFormat(UserName) & "," & Now() & ")',200) where ID=" & ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("商品入库ID").Value.ToString()) & ""
                Obj.ExecuteCommand(strSql)
                '-------------------

                '-------------------更新datagridview中的数据
                ProductInDataGridView.CurrentRow.Cells("是否有效").Value = 2
                ProductInDataGridView.CurrentRow.Cells("入库价").Value = ProductAccessPrice
                ProductInDataGridView.CurrentRow.Cells("入库数量").Value = ProductAccessNum
                ProductInDataGridView.CurrentRow.Cells("商品入库备注").Value = ProductAccessDescribe
                '-------------------

                '判断是否分解表
                If ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("组成分解级数").Value.ToString()) > 0 Then
                    ProductInListMysqldataReader = Obj.GetDataReader("select * From ProductInList where ID=" & ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("入库单号").Value.ToString()) & "")
                    If ProductInListMysqldataReader.Read Then
                        ProductInListId = Convert.ToInt32(ModFunction.InNumFormat(ProductInListMysqldataReader("ProductOutListId")))
                    End If
                    ProductInListMysqldataReader.Close()
                    ' Mode 2 passes only the net change in quantity, new minus old, to the linked
                    ' composition/decomposition records.
                    MakeUpProductDo(2, Convert.ToInt32(ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("商品ID").Value.ToString())), ModFunction.InNumFormat(ProductAccessNum) - IndexA, ProductInListId, Convert.ToInt32(ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("组成分解级数").Value.ToString())), 0, Convert.ToInt32(ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("仓库").Value.ToString())))
                End If
            End If


            Obj.CloseDB()
            Me.ProductInDataGridView.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Any exception from the export is caught and shown as a message, so a failed export does not
    ''' close the form.
    ''' </summary>
    Private Sub ExcelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelButton.Click
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有商品！")
            Exit Sub
        End If
        Try
            ProductListExcel()
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库的商品！")
            Exit Sub
        End If
        If MessageBox.Show("是否打印入库单？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
            ' PrintType 1 prints only the small slip, 2 prints both formats, 3 asks the user to
            ' choose a printer type in the settings, and any other value prints the full list.
            Select Case PrintType
                Case 1
                    ProductListPrintSmall()
                Case 2
                    Call ProductListPrint()
                    Call ProductListPrintSmall()
                Case 3
                    MsgBox("请到信息配置设置选择打印机类型！")
                Case Else
                    Call ProductListPrint()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Starts the edit flow by loading the current row into the shared ProductAccess* fields that
    ''' SelectEdit reads. This handler does no role or status check itself; those checks are in
    ''' SelectEdit.
    ''' </summary>
    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click

        If ProductInDataGridView.RowCount <= 0 Then
            MsgBox("未选中商品！")
            Exit Sub
        End If
        If CInt(ProductInDataGridView.CurrentRow.Cells("是否有效").Value.ToString()) = 0 Then ' 等于0 为已悔单

        End If
        If MessageBox.Show("确定编辑？此举将影响库存数量！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
            ' ProductAccessState 2 is set before the dialog opens so that ProductInMsgbox can see
            ' it is editing an existing stock-in entry.
            ProductAccessState = 2
            ' The display name joins the product name with its trimmed brand, model and
            ' specification, separated by single spaces.
            ProductAccessName = ProductInDataGridView.CurrentRow.Cells("商品名称").Value.ToString() & " " & Strings.Trim(ProductInDataGridView.CurrentRow.Cells("商品品牌").Value.ToString()) & " " & Strings.Trim(ProductInDataGridView.CurrentRow.Cells("商品型号").Value.ToString()) & " " & Strings.Trim(ProductInDataGridView.CurrentRow.Cells("商品规格").Value.ToString())
            ProductAccessPrice = ProductInDataGridView.CurrentRow.Cells("入库价").Value.ToString()
            ProductAccessNum = ProductInDataGridView.CurrentRow.Cells("入库数量").Value.ToString()
            ProductAccessUnit = ProductInDataGridView.CurrentRow.Cells("单位").Value.ToString()
            ProductAccessIOID = ProductInDataGridView.CurrentRow.Cells("商品入库ID").Value.ToString()
            ProductAccessID = ProductInDataGridView.CurrentRow.Cells("商品ID").Value.ToString()
            ProductAccessDescribe = ProductInDataGridView.CurrentRow.Cells("商品入库备注").Value.ToString()
            My.Forms.ProductInMsgbox.ShowDialog()
        End If
        ' The counts are refreshed whether or not the edit was confirmed.
        ProductCount()
    End Sub

    ''' <summary>
    ''' Edits the note of the whole stock-in receipt, stored in ProductInList, rather than the note
    ''' of a single product line. The local Obj hides the form's shared connection object, so this
    ''' handler opens and closes its own connection.
    ''' </summary>
    Private Sub EditListAccessDescribeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditListAccessDescribeButton.Click
        Dim Obj As ClassData
        Dim strSql As String
        Dim RowIndex, RowCount As Integer
        If ProductInDataGridView.RowCount <= 0 Then
            MsgBox("未选中单号！")
            Exit Sub
        End If
        If ModFunction.RoleCheck(UserLevel, "ProductInManageDescribeEdit") = False Then
            MsgBox("对不起，权限不足！")
            Exit Sub
        End If
        ' The dialog's shared fields are seeded with the current note, and the flag is cleared, so
        ' a cancelled dialog leaves the flag False and nothing is written.
        Modcon.ListAccessDescribe = ProductInDataGridView.CurrentRow.Cells("库单备注").Value.ToString()
        Modcon.IsListAccessDescribe = False
        ' A receipt number of 0 means the receipt is invalid, so the note dialog is not
        ' opened.
        If ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("入库单号").Value.ToString()) = 0 Then
            MsgBox("库单已无效，无法辑编！")
            Exit Sub
        End If
        My.Forms.ListAccessDescribe.ShowDialog()
        ' The update runs only when the dialog has set the flag to True.
        If Modcon.IsListAccessDescribe = True Then
            Obj = New ClassData
            If Obj.OpenDB = True Then
                strSql = "Update ProductInList set MyDescribe='" & ModFunction.InStringFormat(Modcon.ListAccessDescribe) & "' where ID=" & ModFunction.InNumFormat(ProductInDataGridView.CurrentRow.Cells("入库单号").Value.ToString()) & ""
                Obj.ExecuteCommand(strSql)
                ' Every product row from the same receipt shows the receipt note, so all grid rows
                ' with a matching receipt number get the new text, not just the current row.
                RowCount = Me.ProductInDataGridView.Rows.Count - 1
                For RowIndex = 0 To RowCount
                    If Me.ProductInDataGridView.Rows(RowIndex).Cells("入库单号").Value.ToString = Me.ProductInDataGridView.CurrentRow.Cells("入库单号").Value.ToString Then
                        Me.ProductInDataGridView.Rows(RowIndex).Cells("库单备注").Value = Modcon.ListAccessDescribe
                    End If
                Next
                Obj.CloseDB()
                Me.ProductInDataGridView.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Limits barcode input to ASCII letters, digits and backspace (Chr(8)); setting Handled to
    ''' True discards any other key before it reaches the text box.
    ''' </summary>
    Private Sub ByBarcodeTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByBarcodeTextBox.KeyPress
        e.Handled = True
        If Regex.IsMatch(e.KeyChar, "[A-Za-z0-9]") Or e.KeyChar = Chr(8) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
End Class
