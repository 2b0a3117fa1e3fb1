' Lists products from ProductMain in the form's grid and loads a clicked product into the edit
' fields. The Show button builds a filtered SELECT whose per-store stock and price columns come
' from the pipe-separated StoreTypeArray and PriceTypeArray, and can add a thumbnail picture
' column. The Show All button lists products with the same generated columns but no filters. Both
' put the product ID first, and the grid's click handler reads that first cell to reload the row
' into the editor. Two shared key-press handlers restrict the numeric text boxes.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Drawing.Image
Imports System.Drawing.Imaging
Partial Public Class ProductManage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The query is assembled in pieces: generated column lists, a stock expression picked from the
    ''' store combo box, a chain of conditions from the checked filters, and difference columns for
    ''' the stock-limit filters. Each condition starts with ' And ' because it is appended after the
    ''' fixed where clause.
    ''' </summary>
    Private Sub ShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowButton.Click
        Dim ds As Data.DataSet
        Dim m As ClassData
        Dim strCond, strCond2 As String
        Dim j, k As Integer
        Dim sProductSQl As String
        Dim m_BasicStoreSelect As String
        Dim str_Pricelist As String = ""
        Dim MyPriceTypeList
        ' There is one price column per pipe-separated entry, numbered from 1. With three entries
        ' the fragment is ',A.Price1 as 价格1,A.Price2 as 价格2,A.Price3 as 价格3'.
        MyPriceTypeList = Split(InStringFormat(PriceTypeArray), "|")
        For k = 0 To UBound(MyPriceTypeList)
            str_Pricelist &= ",A.Price" & (k + 1).ToString & " as 价格" & (k + 1).ToString
        Next

        Dim SumStore As String = ""
        ' The loop appends each numbered store to the main column, so with two store types this
        ' becomes 'A.StoreNum+A.StoreNum1+A.StoreNum2'.
        Dim SumStoreNum As String = "A.StoreNum"
        Dim MyStoreTypeList
        MyStoreTypeList = Split(InStringFormat(StoreTypeArray), "|")
        For j = 0 To UBound(MyStoreTypeList)
            SumStore &= ",A.StoreNum" & (j + 1).ToString & " as 库存" & (j + 1).ToString
            SumStoreNum &= "+A.StoreNum" & (j + 1).ToString
        Next
        strCond = ""
        m_BasicStoreSelect = ""

        ' strCond is the stock expression the store filters compare against, and
        ' m_BasicStoreSelect prefixes the difference-column names. With nothing selected, the main
        ' column is used and the prefix stays empty.
        If StoreTypeComboBox.SelectedIndex = -1 Then
            strCond = "A.StoreNum"
        Else
            Dim m_mystoretype As item = TryCast(StoreTypeComboBox.Items(StoreTypeComboBox.SelectedIndex), item)
            If m_mystoretype IsNot Nothing Then
                ' A value of zero or less means the main column, and a value above the number of
                ' store types means the total. Any other value means that numbered store. With two
                ' store types, 2 gives A.StoreNum2 and 3 gives the parenthesised sum.
                If Math.Ceiling(CInt(m_mystoretype.value)) <= 0 Then
                    strCond = "A.StoreNum"
                    m_BasicStoreSelect = "主库存"
                ElseIf Math.Ceiling(CInt(m_mystoretype.value)) > UBound(MyStoreTypeList) + 1 Then
                    strCond = "(" & SumStoreNum & ")"
                    m_BasicStoreSelect = "总库存"
                Else
                    strCond = "A.StoreNum" & Math.Ceiling(CInt(m_mystoretype.value))
                    m_BasicStoreSelect = "库存" & Math.Ceiling(CInt(m_mystoretype.value))
                End If
            End If
        End If
        ' The sum is wrapped into a select-list fragment only here. strCond had to copy the bare
        ' expression first, because from now on SumStoreNum starts with a comma and carries an
        ' alias.
        SumStoreNum = ",(" & SumStoreNum & ") as 总库存"

        strCond2 = ""
        sProductSQl = ""
        Dim m_picture As String = ""
        Dim m_minus As String = ""
        If ByClassCheckBox.Checked Then
            If ClassTreeView.SelectedNode Is Nothing Then
            Else
                strCond2 &= " And A.ClassID=" & InNumFormat(Val(ClassTreeView.SelectedNode.Tag))
            End If
        End If

        If ByProductPictureCheckBox.Checked Then
            m_picture = ",A.MyPicture as 商品图片"
        Else
            m_picture = ""
        End If
        If ByNameCheckBox.Checked Then
            Dim A As Integer = 0
            Dim SearchName As String = ""
            Dim SearchArray As Array
            ' Words are split on single spaces. Every word must appear in at least one of name,
            ' brand, model, search word or description: words are joined by And, columns by or.
            SearchArray = Split(ByNameTextBox.Text.Trim, " ")
            For A = 0 To UBound(SearchArray)
                SearchName = SearchName & " And (A.MyName like '%" & CommonReplace(SearchArray(A)) & "%' or A.Brand like '%" & CommonReplace(SearchArray(A)) & "%' or A.Model like '%" & CommonReplace(SearchArray(A)) & "%' or A.SearchWord like '%" & CommonReplace(SearchArray(A)) & "%' or A.MyDescribe like '%" & CommonReplace(SearchArray(A)) & "%')"
            Next
            strCond2 &= SearchName
        End If
        If ByIDCheckBox.Checked Then
            strCond2 &= " And A.ID=" & InNumFormat(ByIDTextBox.Text) & ""
        End If
        If ByBarcodeCheckBox.Checked Then
            ' The barcode filter is a prefix match, and single quotes are doubled before the text
            ' goes into the literal.
            strCond2 &= "  And A.Barcode like '" & ByBarcodeTextBox.Text.Trim.Replace("'", "''") & "%'"
        End If
        If ByPriceInCheckBox.Checked Then
            strCond2 &= " And A.PriceIn Between " & InNumFormat(ByPriceInTextBox1.Text) & " And " & InNumFormat(ByPriceInTextBox2.Text) & ""
        End If

        ' The stock filters all test strCond, so they apply to the store chosen in the combo box,
        ' or to the total.
        If ByStoreNumCheckBox.Checked Then
            strCond2 &= " And " & strCond & " Between " & InNumFormat(ByStoreNumTextBox1.Text) & " And " & InNumFormat(ByStoreNumTextBox2.Text) & "  "
        End If
        If ByLessZeroStoreCheckBox.Checked Then
            strCond2 &= " And " & strCond & "<=0 "
        End If
        If ByLessNormalStoreCheckBox.Checked Then
            strCond2 &= " And " & strCond & "<A.NormalStoreNum "
            ' Each limit check also adds a column holding the chosen stock minus that limit. With
            ' store 2 chosen, this adds ',A.StoreNum2-A.NormalStoreNum as 库存2与正常库存相差数'.
            m_minus &= "," & strCond & "-A.NormalStoreNum as " & m_BasicStoreSelect & "与正常库存相差数"
        End If
        If ByMaxStoreNumCheckBox.Checked Then
            strCond2 &= " And " & strCond & ">A.MaxStoreNum "
            m_minus &= "," & strCond & "-A.MaxStoreNum as " & m_BasicStoreSelect & "与最高库存相差数"
        End If
        If ByMinStoreNumCheckBox.Checked Then
            strCond2 &= " And " & strCond & "<A.MinStoreNum "
            m_minus &= "," & strCond & "-A.MinStoreNum as " & m_BasicStoreSelect & "与最低库存相差数"
        End If
        ' The class table is joined through the where clause. Only valid products whose ClassID
        ' has a row in ProductClass are listed, unlike with the Show All left join. 商品ID must stay
        ' first, because the click handler reads cell 0.
        sProductSQl = "select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,A.SearchWord as 搜索关键字,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & SumStore & SumStoreNum & ",A.NormalStoreNum as 正常库存,A.MinStoreNum as 最低库存,A.MaxStoreNum As 最高库存" & m_minus & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & str_Pricelist & m_picture & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.IsValid as 是否有效,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表 from ProductMain A,ProductClass B where A.ClassID=B.ClassID  And A.IsValid=1 " & strCond2
        m = New ClassData
        IDTextBox.Text = ""
        If m.OpenDB = True Then
            ' Auto-sizing is off while binding; it is turned back on only after the thumbnails are
            ' in place.
            ProductDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            ProductDataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ds = m.GetDateSet(sProductSQl, "Product")
            ProductDataGridView.DataSource = ds.Tables("Product").DefaultView
            m.CloseDB()
        End If
        ' Mono's grid makes no column of its own for a byte-array field, and its picture cells can't show an empty
        ' one, so the pictures get their column here.
        If ByProductPictureCheckBox.Checked And Not ProductDataGridView.Columns.Contains("商品图片") Then
            ProductDataGridView.Columns.Add(New DataGridViewImageColumn With {.Name = "商品图片", .HeaderText = "商品图片", .DataPropertyName = "商品图片"})
            ' Static keeps its value between clicks on the same form, so the two handlers below
            ' are attached once rather than once per listing.
            Static Hooked As Boolean
            If Not Hooked Then
                ' A value that is not a byte array, such as a database null, is shown as an empty
                ' cell instead of being converted by the image column.
                AddHandler ProductDataGridView.CellFormatting, Sub(s, a) If ProductDataGridView.Columns(a.ColumnIndex).Name = "商品图片" AndAlso Not TypeOf a.Value Is Byte() Then a.Value = Nothing : a.FormattingApplied = True
                ' The next listing's columns would come after this one: it goes, so that 商品ID is column 0 again.
                AddHandler ProductDataGridView.DataSourceChanged, Sub() If ProductDataGridView.Columns.Contains("商品图片") Then ProductDataGridView.Columns.Remove("商品图片")
            End If
            Hooked = True
        End If
        If ByProductPictureCheckBox.Checked Then
            ProductDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            ProductDataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            If ProductDataGridView.Rows.Count >= 1 Then
                Dim LastRow As Integer
                For LastRow = 0 To ProductDataGridView.Rows.Count - 1
                    Try
                        ' Each picture is decoded, scaled to 80 by 60 pixels without keeping its
                        ' aspect ratio, re-encoded as JPEG and written back into its cell. A null
                        ' cell fails the cast to Byte() and, like undecodable bytes, ends up as
                        ' Nothing.
                        Dim MyStream As New MemoryStream(CType(ProductDataGridView.Rows(LastRow).Cells("商品图片").Value, Byte()))
                        Using MyStream
                            Dim MyImage As Image = FromStream(MyStream)
                            Dim MyBaMap As New Bitmap(MyImage, New Size(80, 60))
                            Dim MyNewStream As New MemoryStream()
                            Using MyNewStream
                                MyBaMap.Save(MyNewStream, ImageFormat.Jpeg)
                                ProductDataGridView.Rows(LastRow).Cells("商品图片").Value = MyNewStream.ToArray
                            End Using
                        End Using
                    Catch ex As Exception
                        ProductDataGridView.Rows(LastRow).Cells("商品图片").Value = Nothing
                    End Try
                Next
                ' Rows and columns are then sized to their contents so the 60-pixel thumbnails
                ' show in full. With no rows, auto-sizing stays off.
                ProductDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                ProductDataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            End If
        End If
    End Sub

    ''' <summary>
    ''' The left join keeps products whose class row is missing, with an empty 类别. There is no
    ''' IsValid condition, so invalid products appear too. Rebinding fires DataSourceChanged, which
    ''' drops any picture column left by an earlier filtered listing.
    ''' </summary>
    Private Sub ShowAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAllButton.Click
        Dim ds As Data.DataSet
        Dim m As ClassData
        Dim j, k As Integer
        Dim str_Pricelist As String = ""
        Dim SumStore As String = ""
        Dim SumStoreNum As String = "A.StoreNum"
        Dim MyPriceTypeList, MyStoreTypeList

        MyPriceTypeList = Split(InStringFormat(PriceTypeArray), "|")
        For k = 0 To UBound(MyPriceTypeList)
            str_Pricelist &= ",A.Price" & (k + 1).ToString & " as 价格" & (k + 1).ToString
        Next
        MyStoreTypeList = Split(InStringFormat(StoreTypeArray), "|")
        For j = 0 To UBound(MyStoreTypeList)
            SumStore &= ",A.StoreNum" & (j + 1).ToString & " as 库存" & (j + 1).ToString
            SumStoreNum &= "+A.StoreNum" & (j + 1).ToString
        Next
        SumStoreNum = ",(" & SumStoreNum & ") as 总库存"

        m = New ClassData
        IDTextBox.Text = ""
        If m.OpenDB = True Then
            ds = m.GetDateSet("select distinct A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,A.SearchWord as 搜索关键字,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & SumStore & SumStoreNum & ",A.NormalStoreNum as 正常库存,A.MinStoreNum as 最低库存,A.MaxStoreNum As 最高库存,A.PriceIn as 入库价,A.PriceOut as 出库价" & str_Pricelist & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.IsValid as 是否有效,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表   from ProductMain A left Join ProductClass B On A.ClassID=B.ClassID", "Product")
            ProductDataGridView.DataSource = ds.Tables("Product").DefaultView
            ProductDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            ProductDataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            m.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' The key is suppressed unless it is a digit, a dot, or backspace (code 8). The regex
    ''' alternation means 'starts with a digit' or 'ends with a dot', which for one key is a digit
    ''' or a dot. A dot is refused when the box is empty or already holds one, judged on the whole
    ''' text: '12' accepts '.', '12.5' does not.
    ''' </summary>
    Private Sub PriceInTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PriceInTextBox.KeyPress, PackageNumTextBox.KeyPress, PriceOutTextBox.KeyPress, ByPriceInTextBox1.KeyPress, ByPriceInTextBox2.KeyPress
        e.Handled = True
        If (Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") OrElse Asc(e.KeyChar) = 8) Then
            If ((e.KeyChar = ".") And (InStr(sender.Text, ".") > 0 Or (sender.Text = ""))) Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The stock boxes follow the same rules as the price handler, plus a minus sign accepted only
    ''' in an empty box. Stock figures may therefore be negative, while prices may not.
    ''' </summary>
    Private Sub ByStoreNumTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NormalStoreNumTextBox.KeyPress, MinStoreNumTextBox.KeyPress, MaxStoreNumTextBox.KeyPress, StoreNumTextBox.KeyPress, ByStoreNumTextBox1.KeyPress, ByStoreNumTextBox2.KeyPress
        e.Handled = True
        If (Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") OrElse Asc(e.KeyChar) = 8) Then
            If ((e.KeyChar = ".") And (InStr(sender.Text, ".") > 0 Or (sender.Text = ""))) Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            If ((e.KeyChar = "-") And (sender.Text = "")) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The clicked row's product is fetched by the ID in cell 0, and the edit fields are filled
    ''' from the full record. Submit is disabled at the end even when no record was read.
    ''' </summary>
    Private Sub ProductDataGridView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ProductDataGridView.MouseClick
        Dim rs As OleDbDataReader
        Dim sql As String
        Dim i, k As Integer
        Dim Store_TypeList, Price_TypeList
        Dim MyPicture As Byte()
        Dim ImagStream As MemoryStream
        Dim ex As Exception
        If ProductDataGridView.RowCount <= 0 Then
            Exit Sub
        End If
        If obj.OpenDB = True Then
            sql = "select * From ProductMain where ID=" & InNumFormat(ProductDataGridView.CurrentRow.Cells(0).Value.ToString) & ""
            rs = obj.GetDataReader(sql)
            If rs.Read Then
                IDTextBox.Text = InNumFormat(rs!ID.ToString)
                ClassComboBox.Text = InNumFormat(rs!ClassID.ToString)
                BarcodeTextBox.Text = rs!Barcode.ToString
                NameTextBox.Text = rs!MyName.ToString
                BrandTextBox.Text = rs!Brand.ToString
                ModelTextBox.Text = rs!Model.ToString
                StandardTextBox.Text = rs!Standard.ToString
                PackageNumTextBox.Text = InNumFormat(rs!PackageNum.ToString)
                UnitComboBox.Text = rs!Unit.ToString
                StoreNumTextBox.Text = InNumFormat(rs!StoreNum.ToString)

                Store_TypeList = Split(InStringFormat(StoreTypeArray), "|")

                For k = 0 To UBound(Store_TypeList)
                    ' The box list is indexed from 0 while the columns are numbered from 1, so box
                    ' 0 gets StoreNum1. The list needs at least as many boxes as there are store
                    ' types; the price boxes below follow the same scheme.
                    StoreNumTextBoxList.Item(k).text = InNumFormat(rs("StoreNum" & (k + 1).ToString).ToString)
                Next
                NormalStoreNumTextBox.Text = InNumFormat(rs!NormalStoreNum.ToString)
                MinStoreNumTextBox.Text = InNumFormat(rs!MinStoreNum.ToString)
                MaxStoreNumTextBox.Text = InNumFormat(rs!MaxStoreNum.ToString)
                PriceInTextBox.Text = InNumFormat(rs!PriceIn.ToString)
                PriceOutTextBox.Text = InNumFormat(rs!PriceOut.ToString)

                Price_TypeList = Split(InStringFormat(PriceTypeArray), "|")

                For i = 0 To UBound(Price_TypeList)
                    PriceTextBoxList.Item(i).text = InNumFormat(rs("Price" & (i + 1).ToString).ToString)
                Next
                DescribeTextBox.Text = rs!MyDescribe.ToString
                SearchWordTextBox.Text = rs!SearchWord.ToString
                If InNumFormat(rs!IsValid.ToString) = 1 Then
                    IsValidCheckBox.Checked = True
                Else
                    IsValidCheckBox.Checked = False
                End If
                MakeUpTypeComboBox.Items.Clear()
                MakeUpListComboBox.Items.Clear()
                MakeUpTypeComboBox.Text = InNumFormat(rs!MakeUpType.ToString)
                MakeUpListComboBox.Text = InNumFormat(rs!MakeUpList.ToString)
                ' The stream is left open because Image.FromStream needs it for the image's
                ' lifetime. Bytes that cannot be decoded leave the picture box empty.
                If IsDBNull(rs!MyPicture) = False Then
                    MyPicture = rs!MyPicture
                    ImagStream = New MemoryStream(MyPicture)

                    Try
                        ProductPictureBox.Image = FromStream(ImagStream)
                    Catch ex
                        ProductPictureBox.Image = Nothing
                    End Try
                Else
                    ProductPictureBox.Image = Nothing
                End If
            End If
            obj.CloseDB()
        End If
        SubmitButton.Enabled = False
    End Sub

End Class
