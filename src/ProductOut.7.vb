' Records an outbound stock order from the ProductOut grid and, for rows marked for make-up,
' breaks each product into its components and books those components back into stock.
' ProductOutDatabase resolves seller, creator, level and warehouse from the form, writes a
' ProductOutList header, reads its new ID, then inserts one ProductOut row and lowers stock for
' each grid row. When any row has a make-up level above zero it first creates a linked
' ProductInList, and each such row is handed to MakeUpProductDo, which walks the component lists
' recursively and adds ProductIn rows and stock under that list. SoftVersion picks getdate() or
' Now() for every timestamp written.
Imports System.Data.OleDb
Imports System.Management

Partial Public Class ProductOut
    Inherits System.Windows.Forms.Form

    '一键组成
    Public Sub MakeUpProductDo(ByVal ProductTypeDo As Integer, ByVal ProductId As Integer, ByVal ProductNum As Decimal, ByVal ProductListId As Integer, ByVal MakeUpLevel As Integer, ByVal MakeUpLevelDepth As Integer, ByVal StoreType As Integer)
        ' Adds the components of one product to the ProductIn rows of list ProductListId, scaled
        ' by ProductNum, and calls itself for components that can be broken down further while
        ' MakeUpLevel stays above 1. MakeUpLevel counts the levels still allowed and
        ' MakeUpLevelDepth how far down the call is; the top call passes depth 0.
        Dim Sqltps As String
        Dim MyProductdata As DataTable

        Dim TypeName As String = ""
        If ProductTypeDo = 1 Then TypeName = "Add"
        If ProductTypeDo = 2 Then TypeName = "Edit"
        If ProductTypeDo = 3 Then TypeName = "Delete"

        ' Both stay 0 when the product row is missing, which skips all work below.
        Dim MakeUpType As Integer = 0
        Dim MakeUpList As Integer = 0
        Sqltps = "select * From ProductMain where ID=" & InNumFormat(ProductId) & ""
        MyProductdata = obj.GetDateSetNoName(Sqltps).Tables(0)
        If MyProductdata.Rows.Count > 0 Then
            MakeUpType = Convert.ToInt32(InNumFormat(MyProductdata.Rows(0).Item("MakeUpType").ToString))
            MakeUpList = Convert.ToInt32(InNumFormat(MyProductdata.Rows(0).Item("MakeUpList").ToString))
        End If
        MyProductdata = Nothing
        ' A product is only broken down when it names both a make-up type and a list; otherwise
        ' the call writes nothing.
        If MakeUpType > 0 And MakeUpList > 0 Then
            Dim MakeUpDataSet As DataSet

            ' Type 1 takes components from an inbound draft list and any other positive type from
            ' an outbound draft list; both queries expose the same Chinese column aliases used
            ' below, and 现在入库价 is the product's current PriceIn rather than the draft price.
            If MakeUpType = 1 Then
                MakeUpDataSet = obj.GetDateSet("select distinct A.ID as 商品入库ID,A.ProductID as 商品ID,B.MyName as 商品名称,B.PriceIn as 现在入库价,A.InPrice as 入库价,A.InNum as 数量,A.ProductInListID as 入库单号,A.RecordTime as 入库日期,B.MyDescribe as 商品描述,B.MakeUpType as 组成类型,B.MakeUpList as 组成列表,A.MyDescribe as 备注,A.StoreType as 仓库 from (ProductInDraft A left join ProductMain B  On A.ProductID=B.ID)  Where A.ID>0 and A.ProductInListID=" & MakeUpList, "MakeUpProductDraft")
            Else
                MakeUpDataSet = obj.GetDateSet("select distinct A.ID as 商品出库ID,A.ProductID as 商品ID,B.MyName as 商品名称,B.PriceIn as 现在入库价,A.ThenInPrice as 入库价,A.OutPrice as 出库价,A.OutNum as 数量,A.ProductOutListID as 出库单号,A.RecordTime as 出库日期,B.MyDescribe as 商品描述,B.MakeUpType as 组成类型,B.MakeUpList as 组成列表,A.MyDescribe as 备注,A.StoreType as 仓库 from (ProductOutDraft A left join ProductMain B  On A.ProductID=B.ID)  Where A.ID>0 and A.ProductOutListID=" & MakeUpList, "MakeUpProductDraft")
            End If
            Dim MakeUpdatat As DataTable
            Dim MyProducts As DataGridViewRow
            Dim MakeUpLevels As Integer
            Dim MakeUpsql As String
            Dim MakeUpsqls As String
            Dim Nowtime As String
            Dim MakeUpStoreType As String
            For Each Myp As DataRow In MakeUpDataSet.Tables("MakeUpProductDraft").Rows
                MyProducts = New DataGridViewRow
                MakeUpsqls = ""
                MakeUpLevels = 0
                ' IsValid 6 marks a component that the recursive call below will break down
                ' further and 9 marks a leaf; at MakeUpLevel 1 every component is a leaf, which
                ' ends the recursion.
                If MakeUpLevel - 1 > 0 And InNumFormat(Myp.Item("组成类型")) > 0 And InNumFormat(Myp.Item("组成列表")) > 0 Then
                    MakeUpLevels = 6
                Else
                    MakeUpLevels = 9
                End If

                ' MakeUpLevel + MakeUpLevelDepth stays constant down the recursion because level
                ' drops by 1 as depth rises by 1: a top call with level 3, depth 0 writes rows
                ' tagged 3/1, its child with level 2, depth 1 writes 3/2. IsValid is part of the
                ' match, so one product as intermediate and as leaf keeps separate rows.
                MakeUpsqls = "select * From ProductIn where ProductID=" & InNumFormat(Myp.Item("商品ID").ToString) & " and ProductInListID=" & ProductListId & " and MakeUpLevel= " & MakeUpLevel + MakeUpLevelDepth & " and MakeUpLevelDepth= " & MakeUpLevelDepth + 1 & " and StoreType=" & StoreType & " and IsValid=" & MakeUpLevels & ""
                MakeUpdatat = obj.GetDateSetNoName(MakeUpsqls).Tables(0)
                ' Merging into an existing row makes a component that appears more than once add
                ' to one quantity instead of creating duplicates; for ProductNum 2 and component
                ' quantity 3 the row grows by 6.
                If MakeUpdatat.Rows.Count > 0 Then
                    MakeUpsql = "update ProductIn set InNum=(InNum+" & InNumFormat(InNumFormat(ProductNum) * InNumFormat(Myp.Item("数量").ToString)) & ") where  ProductInListID=" & ProductListId & " and ProductID=" & InNumFormat(Myp.Item("商品ID").ToString) & " and MakeUpLevel= " & MakeUpLevel + MakeUpLevelDepth & " and MakeUpLevelDepth= " & MakeUpLevelDepth + 1 & " and StoreType=" & StoreType & " and IsValid=" & MakeUpLevels & ""
                    obj.ExecuteCommand(MakeUpsql)
                Else

                    Nowtime = "Now()"
                    If SoftVersion = True Then Nowtime = "getdate()" Else Nowtime = "Now()"
                    ' New rows take the product's current purchase price and keep at most the
                    ' first 50 characters of the draft remark.
                    MakeUpsql = "insert into ProductIn (ProductID,InPrice,InNum,ProductInListID,RecordTime,IsValid,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) values(" & InNumFormat(Myp.Item("商品ID").ToString) & "," & InNumFormat(Myp.Item("现在入库价").ToString) & "," & InNumFormat(InNumFormat(ProductNum) * InNumFormat(Myp.Item("数量").ToString)) & "," & InNumFormat(ProductListId) & "," & Nowtime & "," & MakeUpLevels & ",'" & Mid(InStringFormat(Myp.Item("备注").ToString), 1, 50) & "'," & MakeUpLevel + MakeUpLevelDepth & "," & MakeUpLevelDepth + 1 & "," & StoreType & ") "
                    obj.ExecuteCommand(MakeUpsql)
                End If
                MakeUpdatat = Nothing

                ' Only leaf components raise warehouse stock; an intermediate gets its stock
                ' through its own components in the next call.
                If MakeUpLevel - 1 > 0 And InNumFormat(Myp.Item("组成类型")) > 0 And InNumFormat(Myp.Item("组成列表")) > 0 Then
                Else
                    MakeUpStoreType = ""
                    ' StoreType 0 or below uses the StoreNum column and any other value the
                    ' numbered column, so 2 gives StoreNum2.
                    If StoreType <= 0 Then
                        MakeUpStoreType = "StoreNum"
                    Else
                        MakeUpStoreType = "StoreNum" & StoreType
                    End If
                    MakeUpsql = "update ProductMain set " & MakeUpStoreType & "=(" & MakeUpStoreType & "+" & InNumFormat(ProductNum) * InNumFormat(Myp.Item("数量").ToString) & ") where ID=" & InNumFormat(Myp.Item("商品ID").ToString) & ""
                    obj.ExecuteCommand(MakeUpsql)
                End If

                If MakeUpLevel - 1 > 0 And InNumFormat(Myp.Item("组成类型")) > 0 And InNumFormat(Myp.Item("组成列表")) > 0 Then
                    ' The quantity is multiplied out before the call, so it compounds down the
                    ' tree: 2 of the product with 3 of this component passes 6 as ProductNum.
                    MakeUpProductDo(ProductTypeDo, Convert.ToInt32(InNumFormat(Myp.Item("商品ID").ToString)), InNumFormat(ProductNum) * InNumFormat(Myp.Item("数量").ToString), ProductListId, MakeUpLevel - 1, MakeUpLevelDepth + 1, StoreType)
                End If

            Next
        Else

        End If


    End Sub

    ''' <summary>
    ''' Saves the grid as a new outbound order and returns True, or False when the database cannot
    ''' be opened or the grid is empty.
    ''' </summary>
    Public Function ProductOutDatabase() As Boolean     '更新数据库
        Dim SellerID As Integer
        SellerID = DefaultSellerId
        ' Without a selection the default seller is kept, and a selected entry that is not an item
        ' also leaves the default.
        If SellerComboBox.SelectedIndex = -1 Then
        Else
            Dim MySellerItem As item = TryCast(SellerComboBox.Items(SellerComboBox.SelectedIndex), item)
            If Not MySellerItem Is Nothing Then
                SellerID = CInt(MySellerItem.value)
            End If
        End If
        Dim CreatorID As Integer
        CreatorID = UserID
        ' Creator falls back to the logged-in user, except admin, which is recorded under the
        ' default user ID; a selected item also overwrites CreatorName.
        If CreatorComboBox.SelectedIndex = -1 Then
            If UserName = "admin" Then CreatorID = DefaultUserId
        Else
            Dim MyCreatorItem As item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
            If Not MyCreatorItem Is Nothing Then
                CreatorID = CInt(MyCreatorItem.value)
                CreatorName = MyCreatorItem.text.ToString
            End If
        End If
        Dim MakeUpLevel As Integer = 0
        ' The level text is rounded up, so 1.2 becomes 2.
        MakeUpLevel = CInt(Math.Ceiling((InNumFormat(MakeUpLevelComboBox.Text.ToString))))
        Dim SupplierID As Integer
        SupplierID = 0
        Dim ProductInListID As Integer
        ProductInListID = 0
        Dim ProductOutListID As Integer
        ' StoreTypeArrays holds one entry per numbered warehouse; a selected value larger than the
        ' entry count falls back to the StoreNum column yet keeps its own StoreType, so with three
        ' entries the value 4 uses StoreNum and StoreType 4.
        Dim StoreTypeArrays As Object = Split(InStringFormat(StoreTypeArray), "|")
        Dim StoreType As Integer = 0
        Dim MakeUpStoreType As String = ""
        If StoreTypeComboBox.SelectedIndex = -1 Then
            MakeUpStoreType = "StoreNum"
            StoreType = 0
        Else
            Dim MyMakeUpStoreTypeItem As item = TryCast(StoreTypeComboBox.Items(StoreTypeComboBox.SelectedIndex), item)
            If Not MyMakeUpStoreTypeItem Is Nothing Then
                If Math.Ceiling(CInt(MyMakeUpStoreTypeItem.value)) <= 0 Then
                    MakeUpStoreType = "StoreNum"
                    StoreType = 0
                ElseIf Math.Ceiling(CInt(MyMakeUpStoreTypeItem.value)) > UBound(StoreTypeArrays) + 1 Then
                    MakeUpStoreType = "StoreNum"
                    StoreType = CInt(Math.Ceiling(CInt(MyMakeUpStoreTypeItem.value)))
                Else
                    MakeUpStoreType = "StoreNum" & Math.Ceiling(CInt(MyMakeUpStoreTypeItem.value))
                    StoreType = CInt(Math.Ceiling(CInt(MyMakeUpStoreTypeItem.value)))
                End If
            End If
        End If
        Dim Sql As String
        Sql = ""
        If obj.OpenDB() Then
            Dim r, c As Integer
            Dim RecordTime As String
            c = ProductOutDataGridView.Columns.Count
            r = ProductOutDataGridView.Rows.Count
            ' An empty grid closes the connection before returning, so nothing is written.
            If r <= 0 Then
                MsgBox("当前没有出库的商品！")
                obj.CloseDB()
                Return False
            Else
                RecordTime = "Now()"
                If SoftVersion = True Then RecordTime = "convert(varchar(100),getdate(),120)" Else RecordTime = "Now()"
                ' The header is written first because every detail row and the make-up list need
                ' its ID.
                Sql = "insert into ProductOutList (CreatorID,SellerID,RecordTime,MyDescribe,MakeUpLevel,MakeUpLevelDepth,IsValid,StoreType) values(" & InNumFormat(CreatorID) & "," & InNumFormat(SellerID) & "," & RecordTime & ",'" & InStringFormat(ListDescribeComboBox.Text) & "'," & MakeUpLevel & ",0,1," & StoreType & ") "
                obj.ExecuteCommand(Sql)
                ' @@IDENTITY gives the last identity value created on this connection, so it must
                ' run right after the insert; the ID also builds PLID from O-, the year and the ID
                ' passed through PLIDStringFormat with width 8.
                Sql = "select @@IDENTITY as ID"
                Dim rdr As OleDbDataReader
                rdr = obj.GetDataReader(Sql)
                If rdr.Read Then
                    PLID = "O-" & Now.ToString("yyyy") & "-" & PLIDStringFormat(rdr.Item("ID"), 8)
                    ProductOutListID = InNumFormat(rdr.Item("ID").ToString)
                End If
                rdr.Close()
                Dim NeedMakeUp As Boolean = False
                ' Column 11 holds each row's make-up level; one positive value is enough to need
                ' the extra inbound list.
                For i As Integer = 0 To r - 1
                    If Math.Ceiling(InNumFormat(ProductOutDataGridView.Rows(i).Cells(11).Value.ToString)) > 0 Then
                        NeedMakeUp = True
                        Exit For
                    End If
                Next

                If NeedMakeUp = True Then
                    If SoftVersion = True Then RecordTime = "convert(varchar(100),getdate(),120)" Else RecordTime = "Now()"
                    '开启组成需要增加一个背后的入库单号
                    Sql = "insert into ProductInList (CreatorID,SupplierID,RecordTime,MakeUpLevel,MakeUpLevelDepth,IsValid,StoreType) values(" & InNumFormat(CreatorID) & "," & DefaultSupplierId & "," & RecordTime & "," & MakeUpLevel & ",0,9," & StoreType & ") "
                    ' The inbound list uses the default supplier and IsValid 9, and the two lists
                    ' are then linked in both directions so components booked by MakeUpProductDo
                    ' can be traced back to this order.
                    obj.ExecuteCommand(Sql)
                    Sql = "select @@IDENTITY as ID"
                    rdr = obj.GetDataReader(Sql)
                    If rdr.Read Then
                        ProductInListID = InNumFormat(rdr.Item("ID").ToString)
                    End If
                    rdr.Close()
                    '增加计算开启组成的入库存
                    Sql = "update ProductOutList set ProductInListId=" & ProductInListID & " where ID=" & ProductOutListID & ""
                    obj.ExecuteCommand(Sql)

                    '增加计算开启组成的出库后得到的入库存
                    Sql = "update ProductInList set ProductOutListId=" & ProductOutListID & ",MyDescribe='出库单号:" & ProductOutListID & " 的分解得到' where ID=" & ProductInListID & ""
                    obj.ExecuteCommand(Sql)
                End If

                For i As Integer = 0 To r - 1
                    ' Each row picks its own stock column from column 10, independent of the
                    ' warehouse chosen for the header.
                    If InNumFormat(ProductOutDataGridView.Rows(i).Cells(10).Value.ToString) <= 0 Then
                        MakeUpStoreType = "StoreNum"
                    Else
                        MakeUpStoreType = "StoreNum" & InNumFormat(ProductOutDataGridView.Rows(i).Cells(10).Value.ToString)
                    End If
                    If SoftVersion = True Then RecordTime = "getdate()" Else RecordTime = "Now()"
                    ' Selecting from ProductMain makes ThenInPrice the product's PriceIn at save
                    ' time; columns 0, 4, 5, 9 and 10 supply product ID, out price, quantity,
                    ' remark and warehouse.
                    Sql = "insert into ProductOut (ProductID,ThenInPrice,OutPrice,OutNum,ProductOutListID,RecordTime,IsValid,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) Select " & InNumFormat(ProductOutDataGridView.Rows(i).Cells(0).Value.ToString) & ",PriceIn," & InNumFormat(ProductOutDataGridView.Rows(i).Cells(4).Value.ToString) & "," & InNumFormat(ProductOutDataGridView.Rows(i).Cells(5).Value.ToString) & "," & InNumFormat(ProductOutListID) & "," & RecordTime & ",1,'" & Mid(InStringFormat(ProductOutDataGridView.Rows(i).Cells(9).Value), 1, 50) & "'," & Math.Ceiling(InNumFormat(ProductOutDataGridView.Rows(i).Cells(11).Value.ToString)) & ",0," & InNumFormat(ProductOutDataGridView.Rows(i).Cells(10).Value.ToString) & "  From ProductMain Where ID=" & InNumFormat(ProductOutDataGridView.Rows(i).Cells(0).Value.ToString) & ""
                    obj.ExecuteCommand(Sql)

                    '更新库存
                    Sql = "update ProductMain set  " & MakeUpStoreType & "=" & MakeUpStoreType & "-" & InNumFormat(ProductOutDataGridView.Rows(i).Cells(5).Value.ToString) & " where ID=" & InNumFormat(ProductOutDataGridView.Rows(i).Cells(0).Value.ToString) & ""
                    ' Stock is lowered by the full out quantity before any components are booked
                    ' back.
                    obj.ExecuteCommand(Sql)
                    ' Components go into the inbound list created above, which exists whenever
                    ' this branch runs because any positive column 11 set NeedMakeUp; depth starts
                    ' at 0.
                    If Math.Ceiling(InNumFormat(ProductOutDataGridView.Rows(i).Cells(11).Value.ToString)) > 0 Then
                        MakeUpProductDo(1, CInt(ProductOutDataGridView.Rows(i).Cells(0).Value.ToString), InNumFormat(ProductOutDataGridView.Rows(i).Cells(5).Value.ToString), ProductInListID, CInt(Math.Ceiling(InNumFormat(ProductOutDataGridView.Rows(i).Cells(11).Value.ToString))), 0, CInt(InNumFormat(ProductOutDataGridView.Rows(i).Cells(10).Value.ToString)))
                    End If
                Next
                obj.CloseDB()
                Return True
            End If
        Else
            Return False
        End If
    End Function

End Class
