' Manages seller records in a WinForms screen backed by an OLE DB database. A tree of seller
' classes, built recursively from SellerClass, filters the grid. Clicking a grid row loads that
' seller into the edit boxes, and the Add or Change button arms SubmitButton, which builds an
' Insert or Update from those boxes. The shared obj connection is opened before the recursive tree
' and combo loaders run and closed after them, while each grid query opens its own ClassData.
' Searching, the pinyin keyword refresh and the Excel export all read whatever the grid currently
' shows, and in pick mode a double-click hands the seller back to the calling form.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Public Class SellerManage
    ''' <summary>
    ''' Shared connection helper for the tree, combo and detail loaders; the recursive loaders query
    ''' through it without opening it, so callers wrap them in OpenDB and CloseDB.
    ''' </summary>
    Dim obj As New ClassData
    ''' <summary>
    ''' Holds "Add" or "Change" once AddButton or ChangeButton arms the form; SubmitButton picks
    ''' Insert or Update from it, and any other value (Nothing after a submit, "Delete" after a
    ''' delete) ends in the choose-an-operation message.
    ''' </summary>
    Dim buttonMode As String = Nothing

    Private Sub SellerManage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf
        Me.Icon = New Icon(Application.StartupPath & "\" & "ZalmeLia.ico")
        ShowClassList()

        SellerDataGridView.AllowUserToAddRows = False

        ' Each button is enabled only when RoleCheck grants the named permission to the current
        ' UserLevel; the level box and the class manager button are gated by their own
        ' permissions.
        AddButton.Enabled = RoleCheck(UserLevel, "UserAdd")
        ChangeButton.Enabled = RoleCheck(UserLevel, "UserEdit")
        DeleteButton.Enabled = RoleCheck(UserLevel, "UserDelete")
        ExcelButton.Enabled = RoleCheck(UserLevel, "UserExcel")
        LevelTextBox.Enabled = RoleCheck(UserLevel, "UserLevelManage")
        SellerClassManageShowButton.Enabled = RoleCheck(UserLevel, "SellerClassManage")
        ' InfoLabel is shown only in pick mode, when LastFormEdit is already set as this form
        ' loads; the double-click handler is what uses that mode.
        If LastFormEdit Then
            InfoLabel.Visible = True
        Else
            InfoLabel.Visible = False
        End If
        Me.Text = "代理商管理" & "-" & Modcon.CompanyName & "-" & SoftInfo
    End Sub

    Public Sub ShowClassList()
        ClassTreeView.Nodes.Clear()
        If obj.OpenDB = True Then
            ' Starts from the roots (ParentID=0); LoadClassTreeView then recurses through their
            ' children while obj stays open.
            LoadClassTreeView("select * from SellerClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Adds one tree node per row returned by StrSql, under TTnode or at top level when TTnode is
    ''' Nothing, stores ClassID as text in Tag, then recurses with a query for that class's
    ''' children. Recursion stops at a class with no child rows. Every node that receives children
    ''' is expanded during the child call, so the tree opens fully.
    ''' </summary>
    Private Sub LoadClassTreeView(ByVal StrSql As String, ByVal TTnode As System.Windows.Forms.TreeNode)
        Dim RootTreeNode As New System.Windows.Forms.TreeNode
        Dim MyDatatable As DataTable
        MyDatatable = obj.GetDateSetNoName(StrSql).Tables(0)
        If MyDatatable.Rows.Count = 0 Then Exit Sub
        For i As Integer = 0 To MyDatatable.Rows.Count - 1
            If TTnode Is Nothing Then
                RootTreeNode = ClassTreeView.Nodes.Add(MyDatatable.Rows(i).Item("ClassName").ToString)
                RootTreeNode.Tag = MyDatatable.Rows(i).Item("ClassID").ToString
                ' Val turns the stored ClassID text back into a number for the next level's
                ' ParentID filter; for example ClassID 5 queries ParentID=5.
                LoadClassTreeView("select * from SellerClass where ParentID=" & Val(MyDatatable.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", RootTreeNode)
            Else
                RootTreeNode = TTnode.Nodes.Add(MyDatatable.Rows(i).Item("ClassName").ToString)
                RootTreeNode.Tag = MyDatatable.Rows(i).Item("ClassID").ToString
                LoadClassTreeView("select * from SellerClass where ParentID=" & Val(MyDatatable.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", RootTreeNode)
                TTnode.Expand()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows only sellers whose ClassID equals the selected node's Tag; sellers of child classes
    ''' are not included, because the filter is a single equality inside an inner join.
    ''' </summary>
    Private Sub ClassTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ClassTreeView.AfterSelect
        Dim myConnection As New ClassData
        Dim myds As DataSet
        If myConnection.OpenDB = True Then
            myds = myConnection.GetDateSet("select A.ID as 代理商ID,A.MyName as 名称,A.MyPassWord as 用户密码,B.ClassName as 类别,A.UserLevel as 等级,A.ContactName as 联系人,A.SearchWord as 搜索关键字,A.Telephone as 电话,A.Area as 区域,A.Address as 地址,A.MyDescribe as 其它 from SellerMain A,SellerClass B Where A.ClassID=B.ClassID And A.ClassID=" & Val(ClassTreeView.SelectedNode.Tag), "Seller")
            SellerDataGridView.DataSource = myds.Tables("Seller").DefaultView
            ' The password column is hidden after binding when the user lacks the UserPassWord
            ' right; the same check follows every rebinding of the grid below.
            If RoleCheck(UserLevel, "UserPassWord") = False Then SellerDataGridView.Columns.Item("用户密码").Visible = False
            myConnection.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Fills ClassComboBox depth-first with item(ClassID, label) entries whose labels draw the
    ''' tree: the last sibling gets ┗ and passes two spaces to its children, others get ┣ and pass
    ''' ┃. For roots A and B where A has child A1, the labels are ┣A, ┃┗A1, ┗B.
    ''' </summary>
    Private Sub LoadClassComboBox(ByVal StrSql As String, ByVal HeadStr As String)
        Dim ChildHead As String
        ChildHead = HeadStr
        Dim MyDatatable As DataTable
        MyDatatable = obj.GetDateSetNoName(StrSql).Tables(0)
        Dim ForeHead As String
        If MyDatatable.Rows.Count = 0 Then Exit Sub
        For i As Integer = 0 To MyDatatable.Rows.Count - 1
            If i = MyDatatable.Rows.Count - 1 Then
                ForeHead = "┗"
                ChildHead = HeadStr & "  "
            Else
                ForeHead = "┣"
                ChildHead = HeadStr & "┃"
            End If
            ClassComboBox.Items.Add(New item(MyDatatable.Rows(i).Item("ClassID").ToString, HeadStr & ForeHead & MyDatatable.Rows(i).Item("ClassName").ToString))

            LoadClassComboBox("select * from SellerClass where ParentID=" & Val(MyDatatable.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", ChildHead)

        Next
    End Sub

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        buttonMode = "Add"
        ClassComboBox.Items.Clear()
        ' Text "0" is only display text; SelectedIndex stays -1 until the user picks an entry,
        ' which SubmitButton treats as no class.
        ClassComboBox.Text = "0"
        If obj.OpenDB = True Then
            LoadClassComboBox("select * from SellerClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
        ' Clearing the ID means Change and Delete refuse to run until a grid row is clicked again.
        IDTextBox.Text = ""

        SubmitButton.Enabled = True
    End Sub

    Private Sub ChangeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeButton.Click
        If IDTextBox.Text = "" Or IDTextBox.Text = Nothing Then
            MsgBox("请选择一个代理商！")
            Exit Sub
        End If
        buttonMode = "Change"
        ClassComboBox.Items.Clear()
        ' The combo is rebuilt with no selected entry, so unless the user picks one, the Update
        ' leaves the seller's ClassID unchanged.
        If obj.OpenDB = True Then
            LoadClassComboBox("select * from SellerClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
        SubmitButton.Enabled = True
    End Sub

    Private Sub SubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitButton.Click
        If MessageBox.Show("确定提交该数据？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' Only Add warns about a missing class; for Change a missing selection simply keeps the
        ' stored class.
        If buttonMode = "Add" And ClassComboBox.SelectedIndex = -1 Then
            If MessageBox.Show("未选择分类！可能会导至该数据无效！是否继续？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        End If
        Dim Sql As String = ""
        Dim tID As String = ""
        Dim tClassStr As String = ""
        Dim tItem As item = Nothing
        ' No selection means ClassID 1 for an Insert and no ClassID clause at all for an Update;
        ' with a selected entry of value 7, tID is "7" and tClassStr is ",ClassID=7".
        If ClassComboBox.SelectedIndex = -1 Then
            tID = "1"
            tClassStr = ""
        Else
            tItem = TryCast(ClassComboBox.Items(ClassComboBox.SelectedIndex), item)
            If Not tItem Is Nothing Then tID = tItem.value : tClassStr = ",ClassID=" & tItem.value
        End If
        Dim tLevel As Integer
        If NameTextBox.Text = "" Then MsgBox("名字未填写！") : Exit Sub
        If PasswordTextBox.Text = "" Then MsgBox("密码未填写！") : Exit Sub
        ' A non-numeric or empty level falls back to 3, so "abc" gives 3 and "5" gives 5. The
        ' KeyPress filter limits typing to digits, but pasted text can still reach here.
        If Not IsNumeric(LevelTextBox.Text) Or LevelTextBox.Text = "" Then tLevel = 3 Else tLevel = LevelTextBox.Text
        If buttonMode = "Add" Then
            ' Text fields pass through InStringFormat and the level through InNumFormat before
            ' being spliced in; tID goes in unquoted as the class number.
            Sql = "Insert into SellerMain(MyName,MyPassword,ClassID,UserLevel,Area,ContactName,SearchWord,Telephone,Address,MyDescribe) Values('" & InStringFormat(NameTextBox.Text) & "','" & InStringFormat(PasswordTextBox.Text) & "'," & tID & "," & InNumFormat(tLevel) & ",'" & InStringFormat(AreaTextBox.Text) & "','" & InStringFormat(ContactNameTextBox.Text) & "','" & InStringFormat(SearchWordTextBox.Text) & "','" & InStringFormat(TelephoneTextBox.Text) & "','" & InStringFormat(AddressTextBox.Text) & "','" & InStringFormat(DescribeTextBox.Text) & "') "
        ElseIf buttonMode = "Change" Then
            ' The Update targets the seller whose ID the last grid click put into IDTextBox.
            Sql = "Update SellerMain set MyName='" & InStringFormat(NameTextBox.Text) & "',MyPassWord='" & InStringFormat(PasswordTextBox.Text) & "'" & tClassStr & ",UserLevel=" & InNumFormat(tLevel) & ",Area='" & InStringFormat(AreaTextBox.Text) & "',ContactName='" & InStringFormat(ContactNameTextBox.Text) & "',SearchWord='" & InStringFormat(SearchWordTextBox.Text) & "',Telephone='" & InStringFormat(TelephoneTextBox.Text) & "',Address='" & InStringFormat(AddressTextBox.Text) & "',MyDescribe='" & InStringFormat(DescribeTextBox.Text) & "' where ID=" & InNumFormat(Val(IDTextBox.Text)) & " "
        Else
            MsgBox("请选择一个操作")
            Exit Sub
        End If
        Dim myConnection As New ClassData
        Dim t As Boolean
        If myConnection.OpenDB = True Then
            t = myConnection.ExecuteCommand(Sql)
            If t = True Then
                MsgBox("操作成功!")
            Else
                MsgBox("操作失败!")
            End If
            myConnection.CloseDB()
        End If
        ' Resetting disarms the form, so another submit needs Add or Change pressed again; the
        ' grid keeps its old rows until it is reloaded by a class click, search or Show button.
        buttonMode = Nothing
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        SubmitButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Reads the clicked seller again by the ID in the first grid column rather than from the grid
    ''' cells, so the password is filled even when its grid column is hidden.
    ''' </summary>
    Private Sub SellerDataGridView_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SellerDataGridView.MouseClick
        If SellerDataGridView.RowCount <= 0 Then Exit Sub
        Dim MyDataReader As OleDb.OleDbDataReader
        Dim Sql As String
        If obj.OpenDB = True Then
            Sql = "select * From SellerMain where ID=" & (InNumFormat(SellerDataGridView.CurrentRow.Cells.Item(0).Value.ToString)) & ""
            MyDataReader = obj.GetDataReader(Sql)
            If MyDataReader.Read Then
                IDTextBox.Text = MyDataReader.Item("ID").ToString
                ClassComboBox.Text = SellerDataGridView.CurrentRow.Cells("类别").Value.ToString
                ' Changing these boxes fires NameTextBox_TextChanged, which rebuilds
                ' SearchWordTextBox from pinyin, so the stored SearchWord is never copied in
                ' directly.
                NameTextBox.Text = MyDataReader.Item("MyName").ToString
                PasswordTextBox.Text = MyDataReader.Item("MyPassword").ToString
                LevelTextBox.Text = MyDataReader.Item("UserLevel").ToString
                AreaTextBox.Text = MyDataReader.Item("Area").ToString
                ContactNameTextBox.Text = MyDataReader.Item("ContactName").ToString
                TelephoneTextBox.Text = MyDataReader.Item("Telephone").ToString
                AddressTextBox.Text = MyDataReader.Item("Address").ToString
                DescribeTextBox.Text = MyDataReader.Item("MyDescribe").ToString
            End If
            obj.CloseDB()
        End If
        ' Clicking a row disarms any pending Add or Change; the user must press Change after
        ' choosing the seller.
        SubmitButton.Enabled = False
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        ' The confirmation comes before the ID check, so the prompt appears even when no seller is
        ' loaded.
        If MessageBox.Show("确定删除该数据？注意，如果该分类包含子类也将会删除！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If IDTextBox.Text = "" Or IDTextBox.Text = Nothing Then
            MsgBox("请选择一个代理商！")
            Exit Sub
        End If
        Dim Sql As String
        Dim myConnection As New ClassData
        ' Only the SellerMain row with this ID is deleted; SellerClass rows are not touched here.
        Sql = "Delete From SellerMain where ID=" & InNumFormat(Val(IDTextBox.Text)) & " "
        If myConnection.OpenDB = True Then
            If myConnection.ExecuteCommand(Sql) Then
                MsgBox("删除成功!")
            Else
                MsgBox("删除失败!")
            End If
            myConnection.CloseDB()
        End If
        ' Marking the mode as "Delete" keeps a later submit from reusing a previous Add or Change.
        buttonMode = "Delete"
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        NameTextBox.Text = ""
        IDTextBox.Text = ""
        ' The level box is set to "0" through implicit conversion rather than emptied.
        LevelTextBox.Text = 0
        AreaTextBox.Text = ""
        ContactNameTextBox.Text = ""
        TelephoneTextBox.Text = ""
        AddressTextBox.Text = ""
        DescribeTextBox.Text = ""
        SubmitButton.Enabled = False
    End Sub

    Private Sub LevelTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LevelTextBox.KeyPress
        ' Accepts digits and backspace (character 8) only; every other key is swallowed by setting
        ' Handled.
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The inner join lists only sellers whose ClassID matches an existing class.
    ''' </summary>
    Private Sub ShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowButton.Click
        Dim myConnection As New ClassData
        Dim myds As DataSet
        IDTextBox.Text = ""
        If myConnection.OpenDB = True Then
            myds = myConnection.GetDateSet("select A.ID as 代理商ID,A.MyName as 名称,A.MyPassWord as 用户密码,B.ClassName as 类别,A.UserLevel as 等级,A.ContactName as 联系人,A.SearchWord as 搜索关键字,A.Telephone as 电话,A.Area as 区域,A.Address as 地址,A.MyDescribe as 其它 from SellerMain A,SellerClass B Where A.ClassID=B.ClassID ", "Seller")
            SellerDataGridView.DataSource = myds.Tables("Seller").DefaultView
            If RoleCheck(UserLevel, "UserPassWord") = False Then SellerDataGridView.Columns.Item("用户密码").Visible = False
            myConnection.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' The left join also lists sellers whose ClassID matches no class, with an empty category, and
    ''' distinct collapses identical result rows.
    ''' </summary>
    Private Sub ShowAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAllButton.Click
        Dim myConnection As New ClassData
        Dim myds As DataSet
        IDTextBox.Text = ""
        If myConnection.OpenDB = True Then
            myds = myConnection.GetDateSet("select distinct A.ID as 代理商ID,A.MyName as 名称,A.MyPassWord as 用户密码,B.ClassName as 类别,A.UserLevel as 等级,A.ContactName as 联系人,A.SearchWord as 搜索关键字,A.Telephone as 电话,A.Area as 区域,A.Address as 地址,A.MyDescribe as 其它 from SellerMain A left join SellerClass B On A.ClassID=B.ClassID ", "Seller")
            SellerDataGridView.DataSource = myds.Tables("Seller").DefaultView
            If RoleCheck(UserLevel, "UserPassWord") = False Then SellerDataGridView.Columns.Item("用户密码").Visible = False
            myConnection.CloseDB()
        End If
    End Sub

    Private Sub ExcelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelButton.Click
        If SellerDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有用户！")
        Else
            Try
                SellerExcel()
            Catch ex As Exception
                MsgBox(ex.Message.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Exports the grid as currently bound to a new, visible Excel workbook through late-bound COM.
    ''' Row 1 holds a merged title, row 2 the column headers, and each grid row follows with
    ''' borders; a merged footer closes the sheet. Any Excel or COM error propagates to
    ''' ExcelButton_Click, which shows its message.
    ''' </summary>
    Public Sub SellerExcel()
        Dim LieNum As Integer
        Dim i, j, k As Integer
        Dim RowNum As Integer
        Dim tStr As String
        Dim m_objExcel As Object
        m_objExcel = CreateObject("Excel.Application")
        m_objExcel.visible = True
        LieNum = SellerDataGridView.Columns.Count
        RowNum = SellerDataGridView.Rows.Count
        i = 1 : j = 0
        Dim misBooks As Object = m_objExcel.Workbooks.Add
        misBooks.Application.ActiveWindow.Caption = Modcon.CompanyName & "代理商表" & Now.ToString("yyyyMMdd")
        Dim ws As Object = misBooks.Worksheets("sheet1")
        Dim Sheet As Object : Sheet = ws

        ' Select makes this range the application Selection, which the With block below formats
        ' and merges across all LieNum columns.
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).Select()
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).Font.Name = "黑体"
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).Font.Bold = True
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).Borders.LineStyle = 1
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).RowHeight = 60
        Sheet = Nothing

        With m_objExcel.Selection
            .HorizontalAlignment = -4108
            .VerticalAlignment = -4108
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = -5002
            .MergeCells = True
        End With

        tStr = "" & Modcon.CompanyName & "代理商表（日期：" & Now.ToString("yyyy-MM-dd") & "）" & vbLf
        ' After the merge, writing cell (1,1) places the title in the merged area.
        m_objExcel.cells(i, 1) = tStr

        i = i + 1
        For j = 0 To LieNum - 1
            m_objExcel.cells(i, j + 1) = SellerDataGridView.Columns.Item(j).HeaderText
        Next

        Sheet = ws
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).Font.Name = "黑体"
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).Font.Bold = True
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).Borders.LineStyle = 1
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).ColumnWidth = 15
        Sheet = Nothing

        ' Data rows start at row 3, because i is 2 after the header row and is incremented before
        ' each data row.
        For k = 0 To RowNum - 1
            i = i + 1
            j = 0
            For j = 0 To LieNum - 1
                m_objExcel.cells(i, j + 1) = SellerDataGridView.Rows(k).Cells(j).Value.ToString
            Next
            ws.Range(ws.Cells(i, 1), ws.Cells(i, LieNum)).Borders.LineStyle = 1
        Next
        i = i + 1
        Sheet = ws
        ' The footer row is selected and merged the same way as the title row, but with a height
        ' of 50.
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).Select()
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).Font.Name = "黑体"
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).Font.Bold = True
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).Borders.LineStyle = 1
        Sheet.Range(Sheet.Cells(i, 1), Sheet.Cells(i, LieNum)).RowHeight = 50
        Sheet = Nothing

        With m_objExcel.Selection
            .HorizontalAlignment = -4108
            .VerticalAlignment = -4108
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = -5002
            .MergeCells = True
        End With
        With m_objExcel
            ' Here i is RowNum + 3, so i - 3 is the number of exported rows; for example, 10 grid
            ' rows fill rows 3 to 12, the footer sits on row 13, and 13 - 3 gives 10.
            .Cells(i, 1) = vbLf & "代理商总数：" & i - 3 & " 位 " & vbLf & vbLf & Modcon.CompanyName & "  电话：" & Telephone & " 地址：" & Address & vbLf
        End With
        Dim Setting As Object = ws.PageSetup
        Setting = Nothing
        m_objExcel.Visible = True
    End Sub

    Private Sub SellerCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("共" & SellerDataGridView.Rows.Count & "位代理商")
    End Sub

    Private Sub SellerManage_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Leaves pick mode however the form is closed, so LastForm and LastFormEdit do not stay
        ' set for the next opening.
        If LastFormEdit Then
            LastForm = ""
            LastFormEdit = False
        End If
    End Sub

    ''' <summary>
    ''' Paints the 1-based row number right-aligned in the row header, in a box four pixels narrower
    ''' than the header; RowIndex 0 shows 1.
    ''' </summary>
    Private Sub SellerDataGridView_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles SellerDataGridView.RowPostPaint
        Try
            Dim rectangle_Renamed As New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, SellerDataGridView.RowHeadersWidth - 4, e.RowBounds.Height)
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), SellerDataGridView.RowHeadersDefaultCellStyle.Font, rectangle_Renamed, SellerDataGridView.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.Right)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a new query on every keystroke. The trimmed text is split on spaces, and each token
    ''' adds an And group requiring it in at least one of eight columns via like '%token%', so "ab
    ''' cd" matches only sellers containing both tokens. The inner join leaves out sellers with no
    ''' matching class.
    ''' </summary>
    Private Sub ByNameTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByNameTextBox.TextChanged
        Dim myConnection As New ClassData
        Dim myds As DataSet
        IDTextBox.Text = ""
        SubmitButton.Enabled = False
        Dim i As Integer = 0
        Dim sss As String = ""
        ' An empty box yields one empty token, and consecutive spaces yield empty tokens too; each
        ' such token produces '%%' patterns.
        Dim s() As String = Split(ByNameTextBox.Text.Trim, " ")
        For i = 0 To UBound(s)
            sss = sss & " And (A.MyName like '%" & CommonReplace(s(i)) & "%' or A.ContactName like '%" & CommonReplace(s(i)) & "%' or B.ClassName like '%" & CommonReplace(s(i)) & "%' or A.SearchWord like '%" & CommonReplace(s(i)) & "%' or A.Area like '%" & CommonReplace(s(i)) & "%' or A.Telephone like '%" & CommonReplace(s(i)) & "%' or A.Address like '%" & CommonReplace(s(i)) & "%' or A.MyDescribe like '%" & CommonReplace(s(i)) & "%')"
        Next
        If myConnection.OpenDB Then
            myds = myConnection.GetDateSet("select A.ID as 代理商ID,A.MyName as 名称,A.MyPassWord as 用户密码,B.ClassName as 类别,A.UserLevel as 等级,A.ContactName as 联系人,A.SearchWord as 搜索关键字,A.Telephone as 电话,A.Area as 区域,A.Address as 地址,A.MyDescribe as 其它 from SellerMain A,SellerClass B Where A.ClassID=B.ClassID " & sss, "SellerMain")
            SellerDataGridView.DataSource = myds.Tables("SellerMain").DefaultView
            If RoleCheck(UserLevel, "UserPassWord") = False Then SellerDataGridView.Columns.Item("用户密码").Visible = False
            myConnection.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the name, contact and area boxes: the keyword is the pinyin of name, contact, area
    ''' and class text, each trimmed, joined with spaces and passed through ReplaceSpace.
    ''' </summary>
    Private Sub NameTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NameTextBox.TextChanged, ContactNameTextBox.TextChanged, AreaTextBox.TextChanged
        SearchWordTextBox.Text = ReplaceSpace(Trim(GetPinYin(NameTextBox.Text)) & " " & Trim(GetPinYin(ContactNameTextBox.Text)) & " " & Trim(GetPinYin(AreaTextBox.Text)) & " " & Trim(GetPinYin(ClassComboBox.Text)))
    End Sub

    ''' <summary>
    ''' Rewrites SearchWord for every seller in the grid from the grid's own name, contact, category
    ''' and area cells, in that order, which differs from the name, contact, area, class order used
    ''' by the edit form.
    ''' </summary>
    Private Sub ReFreshSearchWordButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReFreshSearchWordButton.Click
        If SellerDataGridView.Rows.Count <= 0 Then MsgBox("当前代理商表没有代理商要更新！") : Exit Sub
        If MessageBox.Show("确定更新当前代理商表里的拼音搜萦关键字？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
            Dim myConnection As New ClassData
            Dim sql As String
            Dim myDataReader As OleDb.OleDbDataReader
            Dim i As Integer
            Dim z As Integer
            If myConnection.OpenDB() = True Then
                For i = 0 To SellerDataGridView.Rows.Count - 1
                    ' CType to Integer throws if the ID cell text is not numeric.
                    sql = "update SellerMain set SearchWord='" & ReplaceSpace(Trim(GetPinYin(SellerDataGridView.Rows(i).Cells("名称").Value.ToString)) & " " & Trim(GetPinYin(SellerDataGridView.Rows(i).Cells("联系人").Value.ToString)) & " " & Trim(GetPinYin(SellerDataGridView.Rows(i).Cells("类别").Value.ToString)) & " " & Trim(GetPinYin(SellerDataGridView.Rows(i).Cells("区域").Value.ToString))) & "' where ID=" & InNumFormat(CType(SellerDataGridView.Rows(i).Cells("代理商ID").Value.ToString, Integer)) & ""
                    ' z counts updates that ExecuteCommand reports as succeeded for a nonzero ID;
                    ' AndAlso skips the ID test when the update fails.
                    If myConnection.ExecuteCommand(sql) AndAlso SellerDataGridView.Rows(i).Cells("代理商ID").Value <> 0 Then z = z + 1
                Next
                myConnection.CloseDB()
                MsgBox("成功更新代理商表里的  " & z & " 条记录！")
            End If
        End If
    End Sub

    ''' <summary>
    ''' On leaving the box, a password that is not 3 to 20 ASCII letters or digits triggers a
    ''' message, and focus is sent back to the box.
    ''' </summary>
    Private Sub PasswordTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasswordTextBox.Leave
        Dim reg As New Regex("^[a-zA-Z0-9]{3,20}$")
        If Not reg.IsMatch(PasswordTextBox.Text.ToString) Then
            MsgBox("3-20位英文数字或下划线!")
            PasswordTextBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs the same keyword rebuild as NameTextBox_TextChanged, so picking a class refreshes it;
    ''' the combo text converted here includes the tree prefix characters.
    ''' </summary>
    Private Sub ClassComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassComboBox.SelectedIndexChanged
        SearchWordTextBox.Text = ReplaceSpace(Trim(GetPinYin(NameTextBox.Text)) & " " & Trim(GetPinYin(ContactNameTextBox.Text)) & " " & Trim(GetPinYin(AreaTextBox.Text)) & " " & Trim(GetPinYin(ClassComboBox.Text)))
    End Sub

    ''' <summary>
    ''' Clears the edit boxes and rebuilds the combo but leaves IDTextBox, LevelTextBox and
    ''' buttonMode as they were, so a pending Change still targets the same seller.
    ''' </summary>
    Private Sub ResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = "0"
        If obj.OpenDB = True Then
            LoadClassComboBox("select * from SellerClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
        NameTextBox.Text = ""
        PasswordTextBox.Text = ""
        AreaTextBox.Text = ""
        ContactNameTextBox.Text = ""
        TelephoneTextBox.Text = ""
        AddressTextBox.Text = ""
        DescribeTextBox.Text = ""
    End Sub

    Private Sub SellerClassManageShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SellerClassManageShowButton.Click
        ' LastClassForm and LastClassFormEdit are set before ShowDialog, so they are already in
        ' place while the modal class form runs.
        LastClassForm = "SellerManage"
        LastClassFormEdit = True
        SellerClassManage.ShowDialog()
    End Sub

    ''' <summary>
    ''' In pick mode, passes the double-clicked seller's ID from the first grid column to LoadSeller
    ''' on ProductOut or ProductOutManage, chosen by LastForm, then clears the flags and closes.
    ''' Outside pick mode a double-click does nothing beyond the MouseClick load.
    ''' </summary>
    Private Sub SellerDataGridView_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SellerDataGridView.MouseDoubleClick
        If SellerDataGridView.RowCount <= 0 Then Exit Sub
        If LastForm = "ProductOut" And LastFormEdit Then ProductOut.LoadSeller(Convert.ToInt32(InNumFormat(SellerDataGridView.CurrentRow.Cells.Item(0).Value.ToString)))
        If LastForm = "ProductOutManage" And LastFormEdit Then ProductOutManage.LoadSeller(Convert.ToInt32(InNumFormat(SellerDataGridView.CurrentRow.Cells.Item(0).Value.ToString)))
        If LastFormEdit Then LastForm = "" : LastFormEdit = False : Me.Close()
    End Sub
End Class
