' Records a stock-in receipt from the ProductInDataGridView grid, either as a posted receipt or as
' a draft, and expands composite products into the component quantities they consume.
' ProductInDatabase writes a ProductInList header, then one ProductIn row per grid row, and adds
' each quantity to that product's stock column. When any row has a make-up level above zero, it
' also creates a linked ProductOutList. It then calls MakeUpProductDo, which recursively writes
' ProductOut rows for the components and subtracts them from stock. ProductInDatabaseDraft writes
' only the draft header and rows, with no stock changes.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Management
Partial Public Class ProductIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the component list of ProductId from the draft tables, then charges ProductNum times
    ''' each component's quantity to out-list ProductListId. It recurses into composite components
    ''' while MakeUpLevel allows. ProductInDatabase calls it while the shared obj connection is
    ''' open, with MakeUpLevelDepth 0.
    ''' </summary>
    Public Sub MakeUpProductDo(ByVal ProductTypeDo As Integer, ByVal ProductId As Integer, ByVal ProductNum As Decimal, ByVal ProductListId As Integer, ByVal MakeUpLevel As Integer, ByVal MakeUpLevelDepth As Integer, ByVal StoreType As Integer)
        Dim DoWhat As String = ""
        If ProductTypeDo = 1 Then
            DoWhat = "Add"
        ElseIf ProductTypeDo = 2 Then
            DoWhat = "Edit"
        ElseIf ProductTypeDo = 3 Then
            DoWhat = "Delete"
        End If
        ' Both stay 0 when no ProductMain row matches, and the method then writes nothing.
        Dim MakeUpType As Integer = 0
        Dim MakeUpList As Integer = 0
        Dim MainTable As DataTable
        Dim MainSql As String
        MainSql = "select * From ProductMain where ID=" & InNumFormat(ProductId) & ""
        MainTable = obj.GetDateSetNoName(MainSql).Tables(0)
        If MainTable.Rows.Count > 0 Then
            MakeUpType = Convert.ToInt32(InNumFormat(MainTable.Rows(0).Item("MakeUpType").ToString))
            MakeUpList = Convert.ToInt32(InNumFormat(MainTable.Rows(0).Item("MakeUpList").ToString))
        End If
        MainTable = Nothing
        ' A product counts as composite only when it has both a make-up type and a list id;
        ' otherwise it has no components to consume.
        If MakeUpType > 0 And MakeUpList > 0 Then
            Dim MakeUpProductDbSet As DataSet
            ' Type 1 takes its components from a draft stock-in list and any other type from a
            ' draft stock-out list. Both queries use the same column aliases, so the loop below
            ' reads either result the same way.
            If MakeUpType = 1 Then
                MakeUpProductDbSet = obj.GetDateSet("select distinct A.ID as 商品入库ID,A.ProductID as 商品ID,B.MyName as 商品名称,B.PriceIn as 现在入库价,A.InPrice as 入库价,A.InNum as 数量,A.ProductInListID as 入库单号,A.RecordTime as 入库日期,B.MyDescribe as 商品描述,B.MakeUpType as 组成类型,B.MakeUpList as 组成列表,A.MyDescribe as 备注,A.StoreType as 仓库 from (ProductInDraft A left join ProductMain B  On A.ProductID=B.ID)  Where A.ID>0 and A.ProductInListID=" & MakeUpList & "", "MakeUpProductDraft")
            Else
                MakeUpProductDbSet = obj.GetDateSet("select distinct A.ID as 商品出库ID,A.ProductID as 商品ID,B.MyName as 商品名称,B.PriceIn as 现在入库价,A.ThenInPrice as 入库价,A.OutPrice as 出库价,A.OutNum as 数量,A.ProductOutListID as 出库单号,A.RecordTime as 出库日期,B.MyDescribe as 商品描述,B.MakeUpType as 组成类型,B.MakeUpList as 组成列表,A.MyDescribe as 备注,A.StoreType as 仓库  from (ProductOutDraft A left join ProductMain B  On A.ProductID=B.ID)  Where A.ID>0 and A.ProductOutListID=" & MakeUpList & "", "MakeUpProductDraft")
            End If
            Dim newDr As DataRow
            For Each newDr In MakeUpProductDbSet.Tables("MakeUpProductDraft").Rows
                Dim InoutRow As DataGridViewRow = New DataGridViewRow
                Dim sql As String = ""
                Dim IsValidNum As Integer = 0
                ' 6 marks a component that will itself be expanded one level further down, and 9
                ' marks a leaf whose stock is reduced directly. With MakeUpLevel 2, composite
                ' components get 6, and their own components get 9, because the recursive call
                ' passes level 1 and (1-1) is not above 0.
                If (MakeUpLevel - 1) > 0 And InNumFormat(newDr.Item("组成类型")) > 0 And InNumFormat(newDr.Item("组成列表")) > 0 Then
                    IsValidNum = 6
                Else
                    IsValidNum = 9
                End If
                Dim MakeUpTable As DataTable
                Dim MakeUpsql As String
                ' MakeUpLevel falls by 1 and MakeUpLevelDepth rises by 1 on each recursion, so
                ' their sum stays equal to the top-level value. Called with level 2 and depth 0,
                ' rows are keyed level 2 and depth 1; the nested call (1, 1) keys its rows level 2
                ' and depth 2.
                MakeUpsql = "select * From ProductOut where ProductID=" & InNumFormat(newDr.Item("商品ID").ToString) & " and ProductOutListID=" & ProductListId & " and MakeUpLevel= " & MakeUpLevel + MakeUpLevelDepth & " and MakeUpLevelDepth= " & MakeUpLevelDepth + 1 & " and StoreType=" & StoreType & " and IsValid=" & IsValidNum & ""
                MakeUpTable = obj.GetDateSetNoName(MakeUpsql).Tables(0)
                ' A component reached twice under the same key, for example from two stocked-in
                ' composites, is merged into one row by adding to OutNum. It does not get a second
                ' row.
                If MakeUpTable.Rows.Count > 0 Then
                    sql = "update ProductOut set OutNum=(OutNum+" & InNumFormat(InNumFormat(ProductNum) * InNumFormat(newDr.Item("数量").ToString)) & ") where  ProductOutListID=" & ProductListId & " and ProductID=" & InNumFormat(newDr.Item("商品ID").ToString) & " and MakeUpLevel= " & MakeUpLevel + MakeUpLevelDepth & " and MakeUpLevelDepth= " & MakeUpLevelDepth + 1 & " and StoreType=" & StoreType & " and IsValid=" & IsValidNum & ""
                    obj.ExecuteCommand(sql)
                Else
                    ' The time is inserted as an SQL expression, either the SQL Server getdate()
                    ' or the Access Now(), chosen by SoftVersion.
                    Dim NowTime As String = "Now()"
                    If SoftVersion Then
                        NowTime = "getdate()"
                    Else
                        NowTime = "Now()"
                    End If
                    ' Both the then-in price and the out price take the component's current
                    ' PriceIn from ProductMain, not the price saved in the draft list. The note is
                    ' cut to 50 characters. Quantity example: ProductNum 3 and component quantity
                    ' 2 give OutNum 6.
                    sql = "insert into ProductOut (ProductID,ThenInPrice,OutPrice,OutNum,ProductOutListID,RecordTime,IsValid,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) values(" & InNumFormat(newDr.Item("商品ID").ToString) & "," & InNumFormat(newDr.Item("现在入库价").ToString) & "," & InNumFormat(newDr.Item("现在入库价").ToString) & "," & InNumFormat(InNumFormat(ProductNum) * InNumFormat(newDr.Item("数量").ToString)) & "," & InNumFormat(ProductListId) & "," & NowTime & "," & IsValidNum & ",'" & Mid(InStringFormat(newDr.Item("备注").ToString), 1, 50) & "'," & MakeUpLevel + MakeUpLevelDepth & "," & MakeUpLevelDepth + 1 & "," & StoreType & ") "
                    obj.ExecuteCommand(sql)
                End If
                MakeUpTable = Nothing
                ' Only leaf components lower stock here; expanded components lower stock through
                ' their own components in the recursive call, so nothing is counted twice.
                If (MakeUpLevel - 1) > 0 And InNumFormat(newDr.Item("组成类型")) > 0 And InNumFormat(newDr.Item("组成列表")) > 0 Then
                Else
                    Dim StoreNumStr As String = ""
                    ' Warehouse 0 or below uses the StoreNum column, and warehouse n uses StoreNum
                    ' followed by n.
                    If StoreType <= 0 Then
                        StoreNumStr = "StoreNum"
                    Else
                        StoreNumStr = "StoreNum" & StoreType
                    End If
                    sql = "update ProductMain set " & StoreNumStr & "=(" & StoreNumStr & "-" & InNumFormat(ProductNum) * InNumFormat(newDr.Item("数量").ToString) & ") where ID=" & InNumFormat(newDr.Item("商品ID").ToString) & ""
                    obj.ExecuteCommand(sql)
                End If
                ' The scaled quantity is passed down, so a nested component's consumption is the
                ' product of every quantity on its path, for example 3 × 2 × 4 = 24.
                If (MakeUpLevel - 1) > 0 And InNumFormat(newDr.Item("组成类型")) > 0 And InNumFormat(newDr.Item("组成列表")) > 0 Then
                    MakeUpProductDo(ProductTypeDo, InNumFormat(newDr.Item("商品ID").ToString), InNumFormat(ProductNum) * InNumFormat(newDr.Item("数量").ToString), ProductListId, MakeUpLevel - 1, MakeUpLevelDepth + 1, StoreType)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Posts the grid as a real stock-in receipt and returns False when the database cannot be
    ''' opened or the grid is empty.
    ''' </summary>
    Public Function ProductInDatabase() As Boolean
        ' Falls back to DefaultSupplierId when no supplier is selected or the selected entry is
        ' not a ZalmeLia.item.
        Dim SupplierID As Integer = DefaultSupplierId
        Dim item As ZalmeLia.item
        If SupplierComboBox.SelectedIndex <> -1 Then
            item = TryCast(SupplierComboBox.Items(SupplierComboBox.SelectedIndex), ZalmeLia.item)
            If Not item Is Nothing Then
                SupplierID = item.value
            End If
        End If

        ' With no creator selected, the current UserID is used, except that the admin account is
        ' recorded as DefaultUserId. A selected creator also updates CreatorName.
        Dim CreatorID As Integer = UserID
        If CreatorComboBox.SelectedIndex = -1 Then
            If UserName = "admin" Then
                CreatorID = DefaultUserId
            End If
        Else
            item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), ZalmeLia.item)
            If Not item Is Nothing Then
                CreatorID = item.value
                CreatorName = item.text.ToString()
            End If
        End If

        Dim MakeUpLevel As Integer = 0
        ' Rounds a fractional make-up level up, for example 1.2 becomes 2.
        MakeUpLevel = System.Math.Ceiling(InNumFormat(MakeUpLevelComboBox.Text.ToString))
        Dim ListIdOut As Integer = 0
        Dim ListIdIn As Integer = 0
        ' The header's StoreType comes from the combo. For example, with two '|'-separated
        ' warehouse entries, value 3 is out of range, so it keeps StoreTypeNum 3 but uses column
        ' StoreNum.
        Dim StoreTypeArr() As String = Split(InStringFormat(StoreTypeArray), "|")
        Dim StoreTypeNum As Integer = 0
        Dim StoreNumStr As String = ""
        If StoreTypeComboBox.SelectedIndex = -1 Then
            StoreNumStr = "StoreNum"
            StoreTypeNum = 0
        Else
            item = TryCast(StoreTypeComboBox.Items(StoreTypeComboBox.SelectedIndex), ZalmeLia.item)
            If Not item Is Nothing Then
                If System.Math.Ceiling(CType(item.value, Integer)) <= 0 Then
                    StoreNumStr = "StoreNum"
                    StoreTypeNum = 0
                ElseIf System.Math.Ceiling(CType(item.value, Integer)) > (UBound(StoreTypeArr) + 1) Then
                    StoreNumStr = "StoreNum"
                    StoreTypeNum = System.Math.Ceiling(CType(item.value, Integer))
                Else
                    StoreNumStr = "StoreNum" & CStr(System.Math.Ceiling(CType(item.value, Integer)))
                    StoreTypeNum = System.Math.Ceiling(CType(item.value, Integer))
                End If
            End If

        End If

        ' The header, rows, stock updates and component consumption all run on this one
        ' connection, which is closed before returning True.
        If obj.OpenDB Then
            Dim TotalColumns As Integer
            Dim TotalRows As Integer
            TotalColumns = ProductInDataGridView.Columns.Count
            TotalRows = ProductInDataGridView.Rows.Count
            If TotalRows <= 0 Then
                MsgBox("当前没有入库的商品！")
                obj.CloseDB()
                Return False
            End If
            Dim sql As String
            Dim i As Integer
            Dim dr As OleDbDataReader
            Dim NowTime As String = "Now()"
            ' On SQL Server the header time is converted with style 120 to yyyy-mm-dd hh:mi:ss
            ' text; the Access branch uses Now().
            If SoftVersion Then
                NowTime = "convert(varchar(100),getdate(),120)"
            Else
                NowTime = "Now()"
            End If
            sql = "insert into ProductInList (CreatorID,SupplierID,RecordTime,MyDescribe,MakeUpLevel,MakeUpLevelDepth,IsValid,StoreType) values(" & InNumFormat(CreatorID) & "," & InNumFormat(SupplierID) & "," & NowTime & ",'" & InStringFormat(ListDescribeComboBox.Text) & "'," & MakeUpLevel & ",0,1," & StoreTypeNum & ") "
            obj.ExecuteCommand(sql)
            ' @@IDENTITY returns the last identity generated on this connection, so it must be
            ' read right after the header insert and before any other insert. If nothing is read,
            ' ListIdIn stays 0.
            sql = "select @@IDENTITY as ID"
            dr = obj.GetDataReader(sql)
            If dr.Read() Then
                ' PLID combines the current year with the new list id, formatted by
                ' PLIDStringFormat to width 8.
                PLID = "I-" & Now.ToString("yyyy") & "-" & PLIDStringFormat(dr("ID"), 8)
                ListIdIn = InNumFormat(dr("ID").ToString)
            End If
            dr.Close()
            Dim OutValid As Boolean = False
            ' Column 11 holds each row's make-up level, and one positive level is enough to need a
            ' consumption list.
            For i = 0 To TotalRows - 1
                If System.Math.Ceiling(InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(11).Value.ToString)) > 0 Then
                    OutValid = True
                    Exit For
                End If
            Next
            If OutValid = True Then
                If SoftVersion Then
                    NowTime = "convert(varchar(100),getdate(),120)"
                Else
                    NowTime = "Now()"
                End If
                ' The consumption list gets IsValid 9, DefaultSellerId as seller, and the same
                ' make-up level and warehouse as the receipt.
                sql = "insert into ProductOutList (CreatorID,SellerID,RecordTime,MakeUpLevel,MakeUpLevelDepth,IsValid,StoreType) values(" & InNumFormat(CreatorID) & "," & DefaultSellerId & "," & NowTime & "," & MakeUpLevel & ",0,9," & StoreTypeNum & ") "
                obj.ExecuteCommand(sql)
                sql = "select @@IDENTITY as ID"
                dr = obj.GetDataReader(sql)
                If dr.Read() Then
                    ListIdOut = InNumFormat(dr("ID").ToString)
                End If
                dr.Close()
                ' The two lists point at each other by id. The out-list description reads
                ' 'composition consumption of stock-in list <id>'.
                sql = "update ProductInList set ProductOutListId=" & ListIdOut & " where ID=" & ListIdIn & ""
                obj.ExecuteCommand(sql)
                sql = "update ProductOutList set ProductInListId=" & ListIdIn & ",MyDescribe='入库单号:" & ListIdIn & " 的组成消耗' where ID=" & ListIdOut & ""
                obj.ExecuteCommand(sql)
            End If
            ' Each row can name its own warehouse in column 10, so the stock column is chosen per
            ' row rather than from the combo.
            For i = 0 To TotalRows - 1
                If SoftVersion Then
                    NowTime = "getdate()"
                Else
                    NowTime = "Now()"
                End If
                If InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(10).Value.ToString) <= 0 Then
                    StoreNumStr = "StoreNum"
                Else
                    StoreNumStr = "StoreNum" & InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(10).Value.ToString)
                End If
                ' Grid columns used: 0 product id, 4 in-price, 5 quantity, 9 note (cut to 50
                ' characters), 10 warehouse, 11 make-up level (rounded up).
                sql = "insert into ProductIn (ProductID,InPrice,InNum,ProductInListID,RecordTime,IsValid,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) values(" & InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(0).Value.ToString) & "," & InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(4).Value.ToString) & "," & InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(5).Value.ToString) & "," & InNumFormat(ListIdIn) & "," & NowTime & ",1,'" & Mid(InStringFormat(Me.ProductInDataGridView.Rows(i).Cells(9).Value), 1, 50) & "'," & System.Math.Ceiling(InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(11).Value.ToString)) & ",0," & InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(10).Value.ToString) & ") "
                obj.ExecuteCommand(sql)
                ' Adds the full received quantity to stock, including for composite products,
                ' whose components are then subtracted by MakeUpProductDo.
                sql = "update ProductMain set " & StoreNumStr & "=" & StoreNumStr & "+" & InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(5).Value.ToString) & " where ID=" & InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(0).Value.ToString) & ""
                obj.ExecuteCommand(sql)
                If System.Math.Ceiling(InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(11).Value.ToString)) > 0 Then
                    ' ListIdOut is 0 only if no row has a positive level, and then this call is
                    ' never reached. A level of 1 consumes only direct components; higher levels
                    ' expand nested ones.
                    MakeUpProductDo(1, CType(Me.ProductInDataGridView.Rows(i).Cells(0).Value.ToString, Integer), InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(5).Value.ToString), ListIdOut, System.Math.Ceiling(InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(11).Value.ToString)), 0, InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(10).Value.ToString))
                End If
            Next
            obj.CloseDB()
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Saves the grid as a draft in ProductInListDraft and ProductInDraft, tables that
    ''' MakeUpProductDo also reads component lists from. It changes no stock and creates no
    ''' consumption list.
    ''' </summary>
    Public Function ProductInDatabaseDraft() As Boolean
        Dim SupplierID As Integer = DefaultSupplierId
        Dim item As ZalmeLia.item
        If SupplierComboBox.SelectedIndex <> -1 Then
            item = TryCast(SupplierComboBox.Items(SupplierComboBox.SelectedIndex), ZalmeLia.item)
            If Not item Is Nothing Then
                SupplierID = item.value
            End If
        End If
        Dim CreatorID As Integer = UserID
        ' The admin default is applied first, and a selected creator then overrides it, giving the
        ' same result as ProductInDatabase.
        If UserName = "admin" Then
            CreatorID = DefaultUserId
        End If
        If CreatorComboBox.SelectedIndex = -1 Then

        Else
            item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), ZalmeLia.item)
            If Not item Is Nothing Then
                CreatorID = item.value
                CreatorName = item.text.ToString()
            End If
        End If
        Dim MakeUpLevel As Integer = 0
        MakeUpLevel = System.Math.Ceiling(InNumFormat(MakeUpLevelComboBox.Text.ToString))
        Dim StoreTypeArr() As String = Split(InStringFormat(StoreTypeArray), "|")
        Dim StoreTypeNum As Integer = 0
        Dim StoreNumStr As String = ""
        If StoreTypeComboBox.SelectedIndex = -1 Then
            StoreNumStr = "StoreNum"
            StoreTypeNum = 0
        Else
            item = TryCast(StoreTypeComboBox.Items(StoreTypeComboBox.SelectedIndex), ZalmeLia.item)
            If Not item Is Nothing Then
                If System.Math.Ceiling(CType(item.value, Integer)) <= 0 Then
                    StoreNumStr = "StoreNum"
                    StoreTypeNum = 0
                ElseIf System.Math.Ceiling(CType(item.value, Integer)) > (UBound(StoreTypeArr) + 1) Then
                    StoreNumStr = "StoreNum"
                    StoreTypeNum = System.Math.Ceiling(CType(item.value, Integer))
                Else
                    StoreNumStr = "StoreNum" & CStr(System.Math.Ceiling(CType(item.value, Integer)))
                    StoreTypeNum = System.Math.Ceiling(CType(item.value, Integer))
                End If
            End If
        End If

        ' A local ClassData is created here instead of using the shared obj, and it is closed
        ' before returning.
        Dim obj As ClassData
        obj = New ClassData()
        If obj.OpenDB Then
            Dim TotalColumns As Integer
            Dim TotalRows As Integer
            TotalColumns = ProductInDataGridView.Columns.Count
            TotalRows = ProductInDataGridView.Rows.Count
            If TotalRows <= 0 Then
                MsgBox("当前没有入库的商品！")
                obj.CloseDB()
                Return False
            End If
            Dim sql As String
            Dim ListIdIn As Integer
            Dim i As Integer
            Dim dr As OleDbDataReader
            Dim NowTime As String = "Now()"
            If SoftVersion Then
                NowTime = "convert(varchar(100),getdate(),120)"
            Else
                NowTime = "Now()"
            End If
            sql = "insert into ProductInListDraft (CreatorID,SupplierID,RecordTime,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) values(" & InNumFormat(CreatorID) & "," & InNumFormat(SupplierID) & "," & NowTime & ",'" & InStringFormat(ListDescribeComboBox.Text) & "'," & MakeUpLevel & ",0," & StoreTypeNum & ") "
            obj.ExecuteCommand(sql)
            sql = "select @@IDENTITY as ID"
            dr = obj.GetDataReader(sql)
            If dr.Read() Then
                ' Draft ids carry a (D) prefix, and ListIdIn is read directly from the identity
                ' value.
                PLIDDraft = "(D)I-" & Now.ToString("yyyy") & "-" & PLIDStringFormat(dr("ID"), 8)
                ListIdIn = dr("ID")
            End If
            dr.Close()
            For i = 0 To TotalRows - 1
                If SoftVersion Then
                    NowTime = "getdate()"
                Else
                    NowTime = "Now()"
                End If
                ' Each row keeps its make-up level and warehouse, so the draft can later be read
                ' as a component list with quantities per unit.
                sql = "insert into ProductInDraft (ProductID,InPrice,InNum,ProductInListID,RecordTime,IsValid,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) values(" & InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(0).Value.ToString) & "," & InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(4).Value.ToString) & "," & InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(5).Value.ToString) & "," & InNumFormat(ListIdIn) & "," & NowTime & ",1,'" & Mid(InStringFormat(Me.ProductInDataGridView.Rows(i).Cells(9).Value), 1, 50) & "'," & System.Math.Ceiling(InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(11).Value.ToString)) & ",0," & InNumFormat(Me.ProductInDataGridView.Rows(i).Cells(10).Value.ToString) & ") "
                obj.ExecuteCommand(sql)
            Next
            obj.CloseDB()
            Return True
        Else
            Return False
        End If
    End Function
End Class
