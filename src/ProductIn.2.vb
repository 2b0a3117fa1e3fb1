' Fills the product grid on the product-in form by building SQL select statements whose price and
' stock columns follow the configured price and stock type lists, then binding the view of the
' returned "Product" table to ProductDataGridView. Three handlers share that column-building step:
' selecting a class node lists that class's valid products, the show button adds filters chosen by
' check boxes, and the show-all button lists every product. Each one opens a ClassData connection,
' runs its query and closes the connection only if opening succeeded. ShowClassList reloads the
' class tree, whose node tags hold the class IDs used for filtering.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Math

Partial Public Class ProductIn
    Inherits System.Windows.Forms.Form

    '显示商品
    Private Sub ClassTreeView_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ClassTreeView.AfterSelect
        Dim ds As DataSet
        Dim PriceTypeArray, StoreTypeArray As Object
        Dim i As Integer
        Dim j As Integer
        Dim PriceString As String
        Dim StoreString As String
        Dim StoreSumString As String
        Dim DbObj As ClassData

        '根据价格类型设置中的信息显示各个价格类型
        PriceTypeArray = Split(InStringFormat(Modcon.PriceTypeArray), "|")
        PriceString = ""
        ' Each configured price type adds one aliased column; with three entries this appends
        ' ",A.Price1 as 价格1,A.Price2 as 价格2,A.Price3 as 价格3".
        For i = 0 To UBound(PriceTypeArray)
            PriceString = PriceString & ",A.Price" & (i + 1).ToString & " as 价格" & (i + 1).ToString & ""
        Next
        '根据库存类型设置中的信息输出库存类型内容
        StoreTypeArray = Split(InStringFormat(Modcon.StoreTypeArray), "|")
        StoreString = ""
        StoreSumString = "A.StoreNum"
        ' Builds the extra stock columns and their sum together; with two stock types StoreString
        ' becomes ",A.StoreNum1 as 库存1,A.StoreNum2 as 库存2" and StoreSumString becomes
        ' "A.StoreNum+A.StoreNum1+A.StoreNum2".
        For j = 0 To UBound(StoreTypeArray)
            StoreString = StoreString & ",A.StoreNum" & (j + 1).ToString & " as 库存" & (j + 1).ToString & ""
            StoreSumString = StoreSumString + "+A.StoreNum" + (j + 1).ToString
        Next
        '构建sql语句，实现所有选定类的商品查询
        StoreSumString = ",(" + StoreSumString + ") as 总库存"
        ' The query runs and the grid is rebound only when OpenDB returns True; otherwise the grid
        ' keeps its previous contents.
        DbObj = New ClassData
        If DbObj.OpenDB Then
            ' The selected node's Tag is read with Val as the class ID, and only rows with
            ' IsValid=1 are listed.
            ds = DbObj.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称," & _
                                "B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & StoreString & StoreSumString & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & _
                                PriceString & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表 " & _
                                " from ProductMain A,ProductClass B where A.ClassID=B.ClassID And A.IsValid=1  And A.ClassID=" & Val(ClassTreeView.SelectedNode.Tag), "Product")
            ProductDataGridView.DataSource = ds.Tables("Product").DefaultView
            DbObj.CloseDB()
        End If

    End Sub

    '显示商品处理
    Private Sub ShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowButton.Click
        Dim ds As DataSet
        Dim PriceTypeArray As Object, StoreTypeArray As Object, sqlstr As String
        Dim i As Integer
        Dim j As Integer
        Dim PriceString As String
        Dim StoreString As String
        Dim StoreSumString As String
        Dim DbObj As ClassData
        Dim StoreLabel As String
        Dim StoreSql As String
        Dim nowItem As item

        '根据价格类型设置中的信息显示各个价格类型
        PriceTypeArray = Split(InStringFormat(Modcon.PriceTypeArray), "|")
        PriceString = ""
        For i = 0 To UBound(PriceTypeArray)
            PriceString = PriceString & ",A.Price" & (i + 1).ToString & " as 价格" & (i + 1).ToString & ""
        Next

        '根据库存类型设置中的信息输出库存类型内容
        StoreTypeArray = Split(InStringFormat(Modcon.StoreTypeArray), "|")
        StoreString = ""
        StoreSumString = "A.StoreNum"
        ' The same loop as in the class handler is repeated here, because StoreSumString is needed
        ' unwrapped for the stock filter below.
        For j = 0 To UBound(StoreTypeArray)
            StoreString = StoreString & ",A.StoreNum" & (j + 1).ToString & " as 库存" & (j + 1).ToString & ""
            StoreSumString = StoreSumString + "+A.StoreNum" + (j + 1).ToString
        Next
        StoreSql = ""
        StoreLabel = ""
        '根据库存条件筛选值
        If StoreTypeComboBox.SelectedIndex = -1 Then
            ' With no stock type chosen, the stock range filter applies to the main stock column.
            StoreSql = "A.StoreNum"
        Else
            nowItem = TryCast(StoreTypeComboBox.Items(StoreTypeComboBox.SelectedIndex), item)
            If Not nowItem Is Nothing Then
                ' The item's value picks the stock column: zero or less means main stock, above
                ' the number of extra types means the total, and anything else means one numbered
                ' column.
                If Ceiling(CInt(nowItem.value)) <= 0 Then
                    StoreSql = "A.StoreNum"
                    StoreLabel = "主库存"
                ElseIf Ceiling(CInt(nowItem.value)) > UBound(StoreTypeArray) + 1 Then
                    ' With two configured stock types, a value of 3 falls here and the range
                    ' filter tests the summed expression in parentheses.
                    StoreSql = "(" + StoreSumString + ")"
                    StoreLabel = "总库存"
                Else
                    ' With two configured stock types, a value of 2 gives "A.StoreNum2".
                    StoreSql = "A.StoreNum" & Ceiling(CInt(nowItem.value))
                    StoreLabel = "库存" & Ceiling(CInt(nowItem.value))
                End If
            End If
        End If

        ' This wrapping into an aliased column has to come after StoreSql is chosen, since
        ' StoreSql uses the bare sum expression.
        StoreSumString = ",(" + StoreSumString + ") as 总库存"
        ' The base query already ends in a WHERE clause, so each filter below is appended as an
        ' "And" condition.
        sqlstr = "select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称," & _
                                "B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & StoreString & StoreSumString & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & _
                                PriceString & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表 " & _
                                " from ProductMain A,ProductClass B where A.ClassID=B.ClassID  And A.IsValid=1 "
        '构建sql语句实现商品查询
        '根据类查找
        If ByClassCheckBox.Checked Then
            ' If no class node is selected, the class filter is silently left out even when its
            ' box is checked.
            If ClassTreeView.SelectedNode Is Nothing Then
            Else
                sqlstr = sqlstr & " And A.ClassID=" & InNumFormat(Val(ClassTreeView.SelectedNode.Tag))
            End If
        End If
        '根据品名、描述、助记词查找
        If ByNameCheckBox.Checked Then
            Dim ByNameNumber As Integer
            Dim ByNameSql As String
            Dim ByNameArray As Array
            ByNameNumber = 0
            ByNameSql = ""
            ' Terms are split on single spaces, so "red pen" gives two terms that must both match.
            ByNameArray = Split(ByNameTextBox.Text.Trim, " ")
            For ByNameNumber = 0 To UBound(ByNameArray)
                ' Each term becomes one AND group, and the term may match any of name, brand,
                ' model, search word or description.
                ByNameSql = ByNameSql & " And (A.MyName like '%" & CommonReplace(ByNameArray(ByNameNumber)) & "%' or A.Brand like '%" & CommonReplace(ByNameArray(ByNameNumber)) & "%' or A.Model like '%" & CommonReplace(ByNameArray(ByNameNumber)) & "%' or A.SearchWord like '%" & CommonReplace(ByNameArray(ByNameNumber)) & "%' or A.MyDescribe like '%" & CommonReplace(ByNameArray(ByNameNumber)) & "%')"
            Next
            sqlstr = sqlstr & ByNameSql
        End If
        '根据编号查找
        If ByIDCheckBox.Checked Then
            sqlstr = sqlstr & " And A.ID=" & InNumFormat(ByIDTextBox.Text) & ""
        End If
        '根据条形码查找
        If ByBarcodeCheckBox.Checked Then
            ' Barcode is a prefix match, and single quotes in the input are doubled to keep the
            ' string literal intact.
            sqlstr = sqlstr & "  And A.Barcode like '" & Replace(ByBarcodeTextBox.Text.Trim, "'", "''") & "%'"
        End If
        '根据进货价查找
        If ByPriceInCheckBox.Checked Then
            ' BETWEEN includes both ends, so entering 5 and 10 keeps purchase prices of exactly 5
            ' and 10.
            sqlstr = sqlstr & " And A.PriceIn Between " & InNumFormat(ByPriceInTextBox1.Text) & " and " & InNumFormat(ByPriceInTextBox2.Text) & ""
        End If
        '根据库存查找
        If ByStoreNumCheckBox.Checked Then
            ' StoreSql is the column or sum chosen from StoreTypeComboBox above.
            sqlstr = sqlstr & " And " & StoreSql & " Between " & InNumFormat(ByStoreNumTextBox1.Text) & " And " & InNumFormat(ByStoreNumTextBox2.Text) & "  "
        End If

        DbObj = New ClassData
        If DbObj.OpenDB Then
            ' All checked filters are combined with AND; if no box is checked, every valid product
            ' is returned.
            ds = DbObj.GetDateSet(sqlstr, "Product")
            ProductDataGridView.DataSource = ds.Tables("Product").DefaultView
            DbObj.CloseDB()
        End If

    End Sub

    '显示所有商品
    Private Sub ShowAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAllButton.Click
        Dim ds As DataSet
        Dim PriceTypeArray, StoreTypeArray As Object
        Dim i As Integer
        Dim j As Integer
        Dim PriceString As String
        Dim StoreString As String
        Dim StoreSumString As String
        Dim DbObj As ClassData

        '根据价格类型设置中的信息显示各个价格类型
        PriceTypeArray = Split(InStringFormat(Modcon.PriceTypeArray), "|")
        PriceString = ""
        For i = 0 To UBound(PriceTypeArray)
            PriceString = PriceString & ",A.Price" & (i + 1).ToString & " as 价格" & (i + 1).ToString & ""
        Next
        '根据库存类型设置中的信息输出库存类型内容
        StoreTypeArray = Split(InStringFormat(Modcon.StoreTypeArray), "|")
        StoreString = ""
        StoreSumString = "A.StoreNum"
        For j = 0 To UBound(StoreTypeArray)
            StoreString = StoreString & ",A.StoreNum" & (j + 1).ToString & " as 库存" & (j + 1).ToString & ""
            StoreSumString = StoreSumString + "+A.StoreNum" + (j + 1).ToString
        Next
        '构建sql语句，实现所有商品查询
        StoreSumString = ",(" + StoreSumString + ") as 总库存"
        DbObj = New ClassData
        If DbObj.OpenDB Then
            ' Unlike the other two queries, this one has no IsValid condition, so it also lists
            ' products the others hide.
            ds = DbObj.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称," & _
                                "B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & StoreString & StoreSumString & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & _
                                PriceString & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表 " & _
                                " from ProductMain A,ProductClass B where A.ClassID=B.ClassID ", "Product")
            ProductDataGridView.DataSource = ds.Tables("Product").DefaultView
            DbObj.CloseDB()
        End If

    End Sub


    '按类查找商品
    Private Sub ByClassRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    '显示类列表
    Public Sub ShowClassList()
        ' Clearing first keeps a reload from adding duplicate nodes.
        ClassTreeView.Nodes.Clear()
        If obj.OpenDB Then
            ' Only top-level classes (ParentID=0) are queried here, ordered by InOrder, then name,
            ' then ID.
            LoadClassTreeView("select * from ProductClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
    End Sub

End Class
