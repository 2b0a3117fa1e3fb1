' Saves the outgoing-stock grid as a draft with no ticket number. It first resolves the creator,
' seller, make-up level and store type from the combo boxes. It then writes one header row to
' ProductOutListDraft and reads that row's new ID back. That ID builds PLIDDraft and links one
' ProductOutDraft row per grid row. It returns True once all rows are written, and False if the
' database cannot be opened or the grid is empty.
Imports System.Data.OleDb

Partial Public Class ProductOut
    Inherits System.Windows.Forms.Form

    Function ProductOutDatabaseDraft() As Boolean
        Dim provideID As Integer = DefaultSellerId
        ' With no seller selected, the default seller ID stays; an entry that is not an item also
        ' keeps it.
        If SellerComboBox.SelectedIndex = -1 Then

        Else
            Dim provideitem As item = TryCast(SellerComboBox.Items(SellerComboBox.SelectedIndex), item)
            If Not provideitem Is Nothing Then
                provideID = provideitem.value
            End If
        End If
        Dim createID As Integer = UserID
        ' The creator falls back to the logged-in user, except that "admin" with no selection is
        ' recorded as DefaultUserId; a selected creator also overwrites CreatorName.
        If CreatorComboBox.SelectedIndex = -1 Then
            If UserName = "admin" Then
                createID = DefaultUserId
            End If
        Else
            Dim createritem As item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
            If Not createritem Is Nothing Then
                createID = createritem.value
                CreatorName = createritem.text.ToString
            End If
        End If

        Dim MakeUpLevel As Integer = 0
        ' Rounded up, so a typed 2.3 is stored as 3.
        MakeUpLevel = Math.Ceiling(InNumFormat(MakeUpLevelComboBox.Text.ToString))
        '显示库房
        Dim StoreTypeArray As Object = Split(InStringFormat(Modcon.StoreTypeArray), "|")
        Dim StoreTypeValue As Integer = 0
        Dim StoreTypeText As String = ""
        If StoreTypeComboBox.SelectedIndex = -1 Then
            StoreTypeText = "StoreNum"
            StoreTypeValue = 0
        Else
            Dim StoreTypeitem As item = TryCast(StoreTypeComboBox.Items(StoreTypeComboBox.SelectedIndex), item)
            If Not StoreTypeitem Is Nothing Then
                ' Example with three store names (UBound 2): value 0 or less gives 0 and
                ' "StoreNum", value 2 gives 2 and "StoreNum2", and value 5 is beyond the list,
                ' giving 5 but plain "StoreNum".
                If Math.Ceiling(CInt(StoreTypeitem.value)) <= 0 Then
                    StoreTypeText = "StoreNum"
                    StoreTypeValue = 0
                Else
                    If Math.Ceiling(CInt(StoreTypeitem.value)) > UBound(StoreTypeArray) + 1 Then
                        StoreTypeText = "StoreNum"
                        StoreTypeValue = Math.Ceiling(CInt(StoreTypeitem.value))
                    Else
                        StoreTypeText = "StoreNum" & Math.Ceiling(CInt(StoreTypeitem.value))
                        StoreTypeValue = Math.Ceiling(CInt(StoreTypeitem.value))
                    End If
                End If
            End If
        End If
        Dim sqlstring As String = ""
        '以下是保存出库单草稿 不需要票号
        Dim data As New ClassData

        If data.OpenDB Then
            Dim col As Integer = ProductOutDataGridView.Columns.Count
            Dim row As Integer = ProductOutDataGridView.Rows.Count
            '保存出库单
            If row <= 0 Then
                data.CloseDB()
                Exit Function
            End If
            '保存出库单到出库单列表
            Dim pNow As String = "Now()"
            ' SoftVersion selects the SQL Server date expression; otherwise the Access Now()
            ' function is used.
            If SoftVersion = True Then
                pNow = "convert(varchar(100),getdate(),120)"
            Else
                pNow = "Now()"
            End If
            sqlstring = "insert into ProductOutListDraft " & _
                            "(CreatorID,SellerID,RecordTime,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) " & _
                            "values(" & InNumFormat(createID) & "," & InNumFormat(provideID) & "," & pNow & ",'" & InStringFormat(ListDescribeComboBox.Text) & "'," & MakeUpLevel & ",0," & StoreTypeValue & ") "
            data.ExecuteCommand(sqlstring)
            '获取上面的出库单列表ID作为出库产品的出库单编号
            Dim InListID As Integer
            ' @@IDENTITY must run on the same open connection right after the header insert, or it
            ' would not return that header's ID.
            sqlstring = "select @@IDENTITY as ID"
            Dim reader As OleDbDataReader = data.GetDataReader(sqlstring)
            If reader.Read Then
                ' The draft number combines "(D)O-", the current year and the header ID formatted
                ' to width 8 by PLIDStringFormat.
                PLIDDraft = "(D)O-" + Now.ToString("yyyy") + "-" + PLIDStringFormat(reader.Item("ID"), 8)
                InListID = reader.Item("ID")
            End If
            reader.Close()
            '保存出库产品
            For i As Integer = 0 To row - 1
                '增加出库记录
                If SoftVersion = True Then
                    pNow = "getdate()"
                Else
                    pNow = "Now()"
                End If
                ' Grid cells map as 0 product ID, 4 out price, 5 quantity, 9 description cut to 50
                ' characters, 11 make-up level rounded up, and 10 store type. ThenInPrice is
                ' copied from ProductMain.PriceIn via INSERT…SELECT, so a product ID with no
                ' ProductMain row inserts nothing.
                sqlstring = "insert into ProductOutDraft " & _
                            "(ProductID,ThenInPrice,OutPrice,OutNum,ProductOutListID,RecordTime,IsValid,MyDescribe,MakeUpLevel,MakeUpLevelDepth,StoreType) " & _
                            "Select " & InNumFormat(ProductOutDataGridView.Rows(i).Cells(0).Value.ToString) & ",PriceIn," & _
                            InNumFormat(ProductOutDataGridView.Rows(i).Cells(4).Value.ToString) & "," & _
                            InNumFormat(ProductOutDataGridView.Rows(i).Cells(5).Value.ToString) & "," & _
                            InNumFormat(InListID) & "," & pNow & ",1,'" & _
                            Mid(InStringFormat(ProductOutDataGridView.Rows(i).Cells(9).Value), 1, 50) & "'," & _
                            Math.Ceiling(InNumFormat(ProductOutDataGridView.Rows(i).Cells(11).Value.ToString)) & "," & _
                            "0," & InNumFormat(ProductOutDataGridView.Rows(i).Cells(10).Value.ToString) & _
                            "  From ProductMain Where ID=" & InNumFormat(ProductOutDataGridView.Rows(i).Cells(0).Value.ToString)
                data.ExecuteCommand(sqlstring)
            Next
            data.CloseDB()
            Return True
        Else
            Return False
        End If
    End Function

End Class
