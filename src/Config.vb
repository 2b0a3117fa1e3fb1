''' <summary>
''' Shows and saves the program's company details, print layout and default selections. On load the
''' form copies shared setting values into its controls, fills the operator, supplier and seller
''' lists from the database, and builds the store list from the store-name text. Saving first makes
''' sure ProductMain has one Price and one StoreNum column per configured name. It then rewrites
''' CommonSetting rows by key from the controls, updates the in-memory defaults and calls
''' RefreshCommonConfig. Key and text-change handlers keep width and order fields to digits and turn
''' the help label red when the print layout is wider than 110 units.
''' </summary>
Public Class Config
    Private Sub Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' sender is typed as Object, so this ImeMode assignment is late-bound and resolved at run
        ' time against the form that raised Load; it switches the input method to half-width for
        ' the form.
        sender.ImeMode = System.Windows.Forms.ImeMode.OnHalf
        ' If ZalmeLia.ico is missing from the startup folder, this constructor throws and Load
        ' stops before any field is filled.
        Icon = New System.Drawing.Icon(System.Windows.Forms.Application.StartupPath & "\ZalmeLia.ico")
        '以下是读取公司信息配置
        CompanyNameTextBox.Text = Modcon.CompanyName
        ' These are unqualified shared settings, while the company name above is read through
        ' Modcon explicitly; the saved values come back here only after EditButton_Click has
        ' called RefreshCommonConfig.
        ContactNameTextBox.Text = ContactName
        TelephoneTextBox.Text = Telephone
        FacsimileTextBox.Text = Facsimile
        MobileTelephoneTextBox.Text = MobileTelephone
        PostalCodeTextBox.Text = PostalCode
        AddressTextBox.Text = Address
        WebAddressTextBox.Text = WebAddress
        MyDescribeTextBox.Text = MyDescribe
        MyNoteTextBox.Text = MyNote
        OtherInfoTextBox.Text = OtherInfo
        '以下读取打印配置
        LeftMarginTextBox.Text = CStr(LeftMargin)
        TopMarginTextBox.Text = CStr(TopMargin)
        UnitTextBox.Text = Unit
        ListDescribeTextBox.Text = ListDescribe
        LockScreenPasswordTextBox.Text = LockScreenPassword
        LockScreenPasswordNoteTextBox.Text = LockScreenPasswordNote
        IDColumnWidthTextBox.Text = CStr(IDColumnWidth)
        BarcodeColumnWidthTextBox.Text = CStr(BarcodeColumnWidth)
        NameColumnWidthTextBox.Text = CStr(NameColumnWidth)
        TypeColumnWidthTextBox.Text = CStr(TypeColumnWidth)
        ModelStandardColumnWidthTextBox.Text = CStr(ModelStandardColumnWidth)
        PriceColumnWidthTextBox.Text = CStr(PriceColumnWidth)
        NumColumnWidthTextBox.Text = CStr(NumColumnWidth)
        UnitColumnWidthTextBox.Text = CStr(UnitColumnWidth)
        SubtotalColumnWidthTextBox.Text = CStr(SubtotalColumnWidth)
        DescribeColumnWidthTextBox.Text = CStr(DescribeColumnWidth)
        IDColumnInOrderTextBox.Text = CStr(IDColumnInOrder)
        BarcodeColumnInOrderTextBox.Text = CStr(BarcodeColumnInOrder)
        NameColumnInOrderTextBox.Text = CStr(NameColumnInOrder)
        TypeColumnInOrderTextBox.Text = CStr(TypeColumnInOrder)
        ModelStandardColumnInOrderTextBox.Text = CStr(ModelStandardColumnInOrder)
        PriceColumnInOrderTextBox.Text = CStr(PriceColumnInOrder)
        NumColumnInOrderTextBox.Text = CStr(NumColumnInOrder)
        UnitColumnInOrderTextBox.Text = CStr(UnitColumnInOrder)
        SubtotalColumnInOrderTextBox.Text = CStr(SubtotalColumnInOrder)
        DescribeColumnInOrderTextBox.Text = CStr(DescribeColumnInOrder)
        ' Any positive stored value ticks the box, but saving writes only 1 or 0, so a stored
        ' width of 8 comes back as 1 after the next save.
        If PackageNumColumnWidth > 0 Then
            PackageNumCheckBox.Checked = True
        Else
            PackageNumCheckBox.Checked = False
        End If
        ' Same rule as above: any value above zero counts as enabled, and saving stores 1 or 0.
        If BarcodeAutoCreate > 0 Then
            BarcodeAutoCreateCheckBox.Checked = True
        Else
            BarcodeAutoCreateCheckBox.Checked = False
        End If
        ' Setting StoreTypeArrayTextBox.Text here raises TextChanged when the text differs, which
        ' already rebuilds the store list through FreshStoreTypeComboBox.
        PriceTypeArrayTextBox.Text = PriceTypeArray
        StoreTypeArrayTextBox.Text = StoreTypeArray
        '开始加载默认操作员
        LoadCreator(DefaultUserId)
        LoadSupplier(DefaultSupplierId)
        LoadSeller(DefaultSellerId)
        ' PrintType encodes the two check boxes: 1 is small only, 2 is both, 3 is neither, and any
        ' other value, including 0, means big only; EditButton_Click writes back the same mapping.
        Select Case PrintType
            Case 1
                PrintTypeBigCheckBox.Checked = False
                PrintTypeSmallCheckBox.Checked = True
            Case 2
                PrintTypeBigCheckBox.Checked = True
                PrintTypeSmallCheckBox.Checked = True
            Case 3
                PrintTypeBigCheckBox.Checked = False
                PrintTypeSmallCheckBox.Checked = False
            Case Else
                PrintTypeBigCheckBox.Checked = True
                PrintTypeSmallCheckBox.Checked = False
        End Select
        ' Only user level 0 can save; the form still opens read-only for everyone else.
        If UserLevel <> 0 Then
            EditButton.Enabled = False
        End If
        ' Called explicitly because setting the store-name text to its current value raises no
        ' TextChanged, so the list would otherwise stay empty.
        FreshStoreTypeComboBox()
        Me.Text = "公司信息配置-" & Modcon.CompanyName & "-" & SoftInfo
    End Sub

    ''' <summary>
    ''' Saves every setting on the form in one opened connection. When OpenDB returns False nothing
    ''' is saved and no message is shown.
    ''' </summary>
    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        Dim [MyClass] As New ClassData
        Dim SQLStr As String
        Dim I As Integer

        Try
            If [MyClass].OpenDB = True Then
                Dim PriceArr() As Object
                ' The price-type names are split on "|", and each position becomes a column name:
                ' "Retail|Wholesale" yields Price1 and Price2.
                PriceArr = Split(InStringFormat(PriceTypeArrayTextBox.Text), "|")
                Dim PriceStr As String = ""
                For I = 0 To UBound(PriceArr)
                    PriceStr = "Price" & (I + 1).ToString
                    ' Selecting one row is enough to read the table's column list; the rows
                    ' themselves are not used.
                    SQLStr = "select top 1 * from ProductMain"
                    With [MyClass].GetDateSet(SQLStr, "ProductMain")
                        If (.Tables("ProductMain").Columns.Contains(PriceStr) = False) Then
                            ' Columns are only ever added here, never dropped, so removing a name
                            ' from the list leaves its PriceN column and data in place.
                            SQLStr = "alter table ProductMain add " & PriceStr & " float default 0 "
                            [MyClass].ExecuteCommand(SQLStr)
                            ' Existing rows are set to 0 explicitly so that a newly added column
                            ' holds 0 in old rows rather than relying on the default to back-fill
                            ' them.
                            SQLStr = "update ProductMain set " & PriceStr & "=0 "
                            [MyClass].ExecuteCommand(SQLStr)
                        End If
                        ' Clears the DataSet returned for this loop pass before the next name is
                        ' checked.
                        .Clear()
                    End With

                Next I
                ' Same column check for stock: "Main|Branch" ensures StoreNum1 and StoreNum2
                ' exist.
                Dim StoreArr() As Object
                StoreArr = Split(InStringFormat(StoreTypeArrayTextBox.Text), "|")
                Dim StoreStr As String = ""
                For I = 0 To UBound(StoreArr)
                    StoreStr = "StoreNum" & (I + 1).ToString
                    SQLStr = "select top 1 * from ProductMain"
                    With [MyClass].GetDateSet(SQLStr, "ProductMain")
                        If (.Tables("ProductMain").Columns.Contains(StoreStr) = False) Then
                            SQLStr = "alter table ProductMain add " & StoreStr & " float default 0 "
                            [MyClass].ExecuteCommand(SQLStr)
                            SQLStr = "update ProductMain set " & StoreStr & "=0 "
                            [MyClass].ExecuteCommand(SQLStr)
                        End If
                        .Clear()
                    End With
                Next I
                ' The name lists are stored only after their columns exist, so a price or store
                ' name is never saved without its column.
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(PriceTypeArrayTextBox.Text) & "' where ItemKey='PriceTypeArray'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(StoreTypeArrayTextBox.Text) & "' where ItemKey='StoreTypeArray'"
                [MyClass].ExecuteCommand(SQLStr)
                ' With nothing selected the default store is stored as 0, the main store, but the
                ' in-memory DefaultStoreType is left unchanged.
                If StoreTypeComboBox.SelectedIndex = -1 Then
                    SQLStr = "update CommonSetting set ItemValue='0' where ItemKey='DefaultStoreType'"
                    [MyClass].ExecuteCommand(SQLStr)
                Else
                    ' The list items carry the store number in value, so index 2 selected means
                    ' StoreNum2 becomes the default.
                    Dim StoreTypeOBJ As item = TryCast(StoreTypeComboBox.Items(StoreTypeComboBox.SelectedIndex), item)
                    If StoreTypeOBJ IsNot Nothing Then
                        DefaultStoreType = CInt(StoreTypeOBJ.value)
                        SQLStr = "update CommonSetting set ItemValue='" & CStr(DefaultStoreType) & "' where ItemKey='DefaultStoreType'"
                        [MyClass].ExecuteCommand(SQLStr)
                    End If
                End If
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(CompanyNameTextBox.Text) & "' where ItemKey='CompanyName'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(ContactNameTextBox.Text) & "' where ItemKey='ContactName'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(CompanyNameTextBox.Text) & "' where ItemKey='CompanyName'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(CompanyNameTextBox.Text) & "' where ItemKey='CompanyName'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(TelephoneTextBox.Text) & "' where ItemKey='Telephone'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(FacsimileTextBox.Text) & "' where ItemKey='Facsimile'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(MobileTelephoneTextBox.Text) & "' where ItemKey='MobileTelephone'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(PostalCodeTextBox.Text) & "' where ItemKey='PostalCode'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(AddressTextBox.Text) & "' where ItemKey='Address'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(WebAddressTextBox.Text) & "' where ItemKey='WebAddress'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(MyDescribeTextBox.Text) & "' where ItemKey='MyDescribe'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(MyNoteTextBox.Text) & "' where ItemKey='MyNote'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(OtherInfoTextBox.Text) & "' where ItemKey='OtherInfo'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(UnitTextBox.Text) & "' where ItemKey='Unit'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(ListDescribeTextBox.Text) & "' where ItemKey='ListDescribe'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(LeftMarginTextBox.Text) & "' where ItemKey='LeftMargin'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(TopMarginTextBox.Text) & "' where ItemKey='TopMargin'"
                [MyClass].ExecuteCommand(SQLStr)
                ' The lock-screen password is trimmed and encrypted with PasswordKey before it is
                ' stored; the note beside it is stored as plain text.
                Dim PwdObj As Simple3Des
                PwdObj = New Simple3Des(PasswordKey)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(PwdObj.EncryptData(Trim(LockScreenPasswordTextBox.Text))) & "' where ItemKey='LockScreenPassword'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(LockScreenPasswordNoteTextBox.Text) & "' where ItemKey='LockScreenPasswordNote'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(IDColumnWidthTextBox.Text) & "' where ItemKey='IDColumnWidth'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(BarcodeColumnWidthTextBox.Text) & "' where ItemKey='BarcodeColumnWidth'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(NameColumnWidthTextBox.Text) & "' where ItemKey='NameColumnWidth'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(TypeColumnWidthTextBox.Text) & "' where ItemKey='TypeColumnWidth'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(ModelStandardColumnWidthTextBox.Text) & "' where ItemKey='ModelStandardColumnWidth'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(PriceColumnWidthTextBox.Text) & "' where ItemKey='PriceColumnWidth'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(NumColumnWidthTextBox.Text) & "' where ItemKey='NumColumnWidth'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(UnitColumnWidthTextBox.Text) & "' where ItemKey='UnitColumnWidth'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(SubtotalColumnWidthTextBox.Text) & "' where ItemKey='SubtotalColumnWidth'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(DescribeColumnWidthTextBox.Text) & "' where ItemKey='DescribeColumnWidth'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(IDColumnInOrderTextBox.Text) & "' where ItemKey='IDColumnInOrder'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(BarcodeColumnInOrderTextBox.Text) & "' where ItemKey='BarcodeColumnInOrder'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(NameColumnInOrderTextBox.Text) & "' where ItemKey='NameColumnInOrder'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(TypeColumnInOrderTextBox.Text) & "' where ItemKey='TypeColumnInOrder'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(ModelStandardColumnInOrderTextBox.Text) & "' where ItemKey='ModelStandardColumnInOrder'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(PriceColumnInOrderTextBox.Text) & "' where ItemKey='PriceColumnInOrder'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(NumColumnInOrderTextBox.Text) & "' where ItemKey='NumColumnInOrder'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(UnitColumnInOrderTextBox.Text) & "' where ItemKey='UnitColumnInOrder'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(SubtotalColumnInOrderTextBox.Text) & "' where ItemKey='SubtotalColumnInOrder'"
                [MyClass].ExecuteCommand(SQLStr)
                SQLStr = "update CommonSetting set ItemValue='" & InStringFormat(DescribeColumnInOrderTextBox.Text) & "' where ItemKey='DescribeColumnInOrder'"
                [MyClass].ExecuteCommand(SQLStr)
                ' The package-number column is reduced to an on/off flag of 1 or 0 here,
                ' regardless of any width stored earlier.
                If PackageNumCheckBox.Checked = True Then
                    SQLStr = "update CommonSetting set ItemValue='1' where ItemKey='PackageNumColumnWidth'"
                Else
                    SQLStr = "update CommonSetting set ItemValue='0' where ItemKey='PackageNumColumnWidth'"
                End If
                [MyClass].ExecuteCommand(SQLStr)
                If BarcodeAutoCreateCheckBox.Checked = True Then
                    SQLStr = "update CommonSetting set ItemValue='1' where ItemKey='BarcodeAutoCreate'"
                Else
                    SQLStr = "update CommonSetting set ItemValue='0' where ItemKey='BarcodeAutoCreate'"
                End If
                [MyClass].ExecuteCommand(SQLStr)
                ' Unlike the store default, an empty operator, supplier or seller selection leaves
                ' the stored setting and the in-memory ID untouched.
                If CreatorComboBox.SelectedIndex = -1 Then
                Else
                    Dim DefaultUserobj As item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
                    If DefaultUserobj IsNot Nothing Then
                        DefaultUserId = CInt(DefaultUserobj.value)
                        SQLStr = "update CommonSetting set ItemValue='" & CStr(DefaultUserId) & "' where ItemKey='DefaultUserId'"
                        [MyClass].ExecuteCommand(SQLStr)
                    End If
                End If
                If SupplierComboBox.SelectedIndex = -1 Then
                Else
                    Dim DefaultSupplierobj As item = TryCast(SupplierComboBox.Items(SupplierComboBox.SelectedIndex), item)
                    If DefaultSupplierobj IsNot Nothing Then
                        DefaultSupplierId = CInt(DefaultSupplierobj.value)
                        SQLStr = "update CommonSetting set ItemValue='" & CStr(DefaultSupplierId) & "' where ItemKey='DefaultSupplierId'"
                        [MyClass].ExecuteCommand(SQLStr)
                    End If
                End If
                If SellerComboBox.SelectedIndex = -1 Then
                Else
                    Dim DefaultSellerObj As item = TryCast(SellerComboBox.Items(SellerComboBox.SelectedIndex), item)
                    If DefaultSellerObj IsNot Nothing Then
                        DefaultSellerId = CInt(DefaultSellerObj.value)
                        SQLStr = "update CommonSetting set ItemValue='" & CStr(DefaultSellerId) & "' where ItemKey='DefaultSellerId'"
                        [MyClass].ExecuteCommand(SQLStr)
                    End If
                End If
                ' The four conditions cover every combination of the two boxes, so exactly one of
                ' them assigns PrintType, using the same codes Config_Load reads.
                If PrintTypeBigCheckBox.Checked = False And PrintTypeSmallCheckBox.Checked = True Then PrintType = 1
                If PrintTypeBigCheckBox.Checked = True And PrintTypeSmallCheckBox.Checked = True Then PrintType = 2
                If PrintTypeBigCheckBox.Checked = False And PrintTypeSmallCheckBox.Checked = False Then PrintType = 3
                If PrintTypeBigCheckBox.Checked = True And PrintTypeSmallCheckBox.Checked = False Then PrintType = 0
                SQLStr = "update CommonSetting set ItemValue='" & CStr(InNumFormat(PrintType)) & "' where ItemKey='PrintType'"
                [MyClass].ExecuteCommand(SQLStr)
                ' Success is reported before the connection is closed and before the shared
                ' settings are reloaded.
                MsgBox("操作成功!")
                [MyClass].CloseDB()
                ' Called after CloseDB so the shared values used elsewhere pick up what was just
                ' written.
                RefreshCommonConfig()
            End If
        Catch ex As Exception
            ' Any exception from a statement ends the save here; statements already run before it
            ' are not undone by this code.
            [MyClass].CloseDB()
            MsgBox("操作失败!")
        End Try
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub LeftMarginTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LeftMarginTextBox.KeyPress, IDColumnWidthTextBox.KeyPress, BarcodeColumnWidthTextBox.KeyPress, NameColumnWidthTextBox.KeyPress, TypeColumnWidthTextBox.KeyPress, ModelStandardColumnWidthTextBox.KeyPress, PriceColumnWidthTextBox.KeyPress, NumColumnWidthTextBox.KeyPress, UnitColumnWidthTextBox.KeyPress, SubtotalColumnWidthTextBox.KeyPress, DescribeColumnWidthTextBox.KeyPress, IDColumnInOrderTextBox.KeyPress, BarcodeColumnInOrderTextBox.KeyPress, NameColumnInOrderTextBox.KeyPress, TypeColumnInOrderTextBox.KeyPress, ModelStandardColumnInOrderTextBox.KeyPress, PriceColumnInOrderTextBox.KeyPress, NumColumnInOrderTextBox.KeyPress, UnitColumnInOrderTextBox.KeyPress, SubtotalColumnInOrderTextBox.KeyPress, DescribeColumnInOrderTextBox.KeyPress
        ' Only digits and Backspace pass, so a minus sign or decimal point can never be typed into
        ' these width and order fields.
        If (Char.IsDigit(e.KeyChar) = True Or e.KeyChar = ChrW(Keys.Back)) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub Label20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label20.Click
        ' Help text: widths count one unit per letter or digit and two per Chinese character, a
        ' width of 0 or less hides the column, and an A4 line must stay within 110 units,
        ' including a left margin of 5 or less.
        MsgBox("以字母宽度为单位，其中每个字母或数字占1个单位宽度，每个汉字占2个单位宽度。宽度小于或等于0则该列不打印。" & ChrW(13) & "注意：A4打印总宽度不能超过110个单位宽度,其中包括左边距小于或等于5的情况下！否则打印不完整。")
    End Sub

    Private Sub Label21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label21.Click
        ' Help text: order values are numbers from 0 to 100000, and columns print in ascending
        ' order of them.
        MsgBox("0-100000以内的数字，将按数字从小到大排列打印。")
    End Sub

    ''' <summary>
    ''' Rebuilds the supplier list and selects the entry whose ID equals SelectID; if the database
    ''' cannot be opened the list stays empty.
    ''' </summary>
    Public Sub LoadSupplier(ByVal SelectID As Integer)
        SupplierComboBox.Items.Clear()
        Dim ThisDs As DataSet
        Dim ThisClass As New ClassData
        Dim I As Integer = 0
        If ThisClass.OpenDB = True Then
            Try
                ' The inner join lists only suppliers whose ClassID exists in SupplierClass,
                ' sorted by class order, class name, then supplier name.
                ThisDs = ThisClass.GetDateSet("select A.ID as 供应商ID,A.MyName as 名称,B.ClassName as 类别,A.UserLevel as 等级,A.Telephone as 电话,A.ContactName as 联系人,A.Address as 地址 from SupplierMain A,SupplierClass B Where A.ClassID=B.ClassID Order by B.InOrder,B.className,A.myName", "Supplier")
                For Each DR As System.Data.DataRow In ThisDs.Tables("Supplier").Rows
                    ' Each item keeps the supplier ID as its value and shows "class:name-contact",
                    ' which EditButton_Click later converts back with CInt.
                    SupplierComboBox.Items.Add(New item(DR("供应商ID").ToString, DR("类别").ToString & ":" & DR("名称").ToString & "-" & DR("联系人").ToString))
                    If CInt(DR("供应商ID").ToString) = SelectID Then
                        SupplierComboBox.SelectedIndex = I
                    End If
                    I += 1
                Next
            Finally
                ' The connection is closed in Finally, but a query or conversion error still
                ' propagates to the caller, which is Config_Load here.
                ThisClass.CloseDB()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as LoadSupplier for operators, displayed as "class:user name-contact name" and
    ''' sorted by class order, class name, then user name.
    ''' </summary>
    Public Sub LoadCreator(ByVal SelectID As Integer)
        CreatorComboBox.Items.Clear()
        Dim ThisDs As DataSet
        Dim ThisClass As New ClassData
        Dim I As Integer = 0
        If ThisClass.OpenDB = True Then
            Try
                ThisDs = ThisClass.GetDateSet("select A.ID as 用户ID,A.UserName as 用户名,A.ContactName as 名称,B.ClassName as 类别 from UserMain A,UserClass B Where A.ClassID=B.ClassID order by B.InOrder,B.ClassName,A.UserName", "Creator")
                For Each DR As System.Data.DataRow In ThisDs.Tables("Creator").Rows
                    CreatorComboBox.Items.Add(New item(DR("用户ID").ToString, DR("类别").ToString & ":" & DR("用户名").ToString & "-" & DR("名称").ToString))
                    If CInt(DR("用户ID").ToString) = SelectID Then
                        CreatorComboBox.SelectedIndex = I
                    End If
                    I += 1
                Next
            Finally
                ThisClass.CloseDB()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as LoadSupplier for sellers, joined to SellerClass and sorted the same way.
    ''' </summary>
    Public Sub LoadSeller(ByVal SelectID As Integer)
        SellerComboBox.Items.Clear()
        Dim ThisDs As DataSet
        Dim ThisClass As New ClassData
        Dim I As Integer = 0
        If ThisClass.OpenDB = True Then
            Try
                ThisDs = ThisClass.GetDateSet("select A.ID as 代理商ID,A.MyName as 名称,B.ClassName as 类别,A.UserLevel as 等级,A.Telephone as 电话,A.ContactName as 联系人,A.Address as 地址 from SellerMain A,SellerClass B Where A.ClassID=B.ClassID order by B.InOrder,B.className,A.myName ", "Seller")
                For Each DR As System.Data.DataRow In ThisDs.Tables("Seller").Rows
                    SellerComboBox.Items.Add(New item(DR("代理商ID").ToString, DR("类别").ToString & ":" & DR("名称").ToString & "-" & DR("联系人").ToString))
                    If CInt(DR("代理商ID").ToString) = SelectID Then
                        SellerComboBox.SelectedIndex = I
                    End If
                    I += 1
                Next
            Finally
                ThisClass.CloseDB()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the default-store list from the store-name text and selects the stored default when
    ''' it is within range.
    ''' </summary>
    Public Sub FreshStoreTypeComboBox()
        StoreTypeComboBox.Items.Clear()
        Dim StoreArr() As Object
        StoreArr = Split(InStringFormat(StoreTypeArrayTextBox.Text), "|")
        ' Entry 0 is always the main store, so combo index and store number stay equal: index 1 is
        ' StoreNum1.
        StoreTypeComboBox.Items.Add(New item(CStr(0), "库存(主)"))
        Dim I As Integer
        For I = 0 To UBound(StoreArr)
            ' Each store entry shows its number and name, such as "库存2(Branch)" for the second
            ' name.
            StoreTypeComboBox.Items.Add(New item(CStr(I + 1), "库存" & (I + 1).ToString & "(" & StoreArr(I).ToString & ")"))
        Next I
        If InNumFormat(DefaultStoreType) <= I And I > 0 Then
            StoreTypeComboBox.SelectedIndex = CInt(InNumFormat(DefaultStoreType))
        Else
            StoreTypeComboBox.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the total print width whenever any width or the left margin changes.
    ''' </summary>
    Private Sub DescribeColumnWidthTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DescribeColumnWidthTextBox.TextChanged, TypeColumnWidthTextBox.TextChanged, SubtotalColumnWidthTextBox.TextChanged, UnitColumnWidthTextBox.TextChanged, NumColumnWidthTextBox.TextChanged, PriceColumnWidthTextBox.TextChanged, ModelStandardColumnWidthTextBox.TextChanged, NameColumnWidthTextBox.TextChanged, BarcodeColumnWidthTextBox.TextChanged, IDColumnWidthTextBox.TextChanged, LeftMarginTextBox.TextChanged
        ' The margin counts as one unit per 6 of its value, rounded up: ten widths totalling 100
        ' plus a margin of 70 gives 100 + 12 = 112, which is over 110 and turns the label red.
        If InNumFormat(IDColumnWidthTextBox.Text) + InNumFormat(BarcodeColumnWidthTextBox.Text) + InNumFormat(NameColumnWidthTextBox.Text) + InNumFormat(TypeColumnWidthTextBox.Text) + InNumFormat(ModelStandardColumnWidthTextBox.Text) + InNumFormat(PriceColumnWidthTextBox.Text) + InNumFormat(NumColumnWidthTextBox.Text) + InNumFormat(UnitColumnWidthTextBox.Text) + InNumFormat(SubtotalColumnWidthTextBox.Text) + InNumFormat(DescribeColumnWidthTextBox.Text) + Math.Ceiling(InNumFormat(LeftMarginTextBox.Text) / 6) > 110 Then
            Label20.ForeColor = Drawing.Color.Red
        Else
            Label20.ForeColor = Drawing.Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Keeps the default-store list in step with the store names as they are typed, before anything
    ''' is saved.
    ''' </summary>
    Private Sub StoreTypeArrayTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StoreTypeArrayTextBox.TextChanged
        FreshStoreTypeComboBox()
    End Sub
End Class
