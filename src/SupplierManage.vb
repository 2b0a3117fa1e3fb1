' Provides a supplier maintenance form: a tree of supplier classes, a grid of suppliers, and a set
' of edit boxes that feed insert, update and delete statements against SupplierMain. Class rows
' from SupplierClass are read recursively by ParentID, starting at 0, to build both the tree and
' an indented combo box whose selected item supplies the ClassID. Clicking a grid row copies that
' record into the edit boxes. Add or Change then sets buttonMode and enables Submit, which builds
' the SQL for that mode and resets the mode afterwards. When another form opens this one to pick a
' supplier (LastFormEdit), double-clicking a row hands the supplier ID back to ProductIn or
' ProductInManage and closes the form. The grid can also be filtered by keywords, exported to
' Excel, and used to rebuild the pinyin SearchWord column.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.DataGridView
Imports System.Data.OleDb
Public Class SupplierManage
    ''' <summary>
    ''' Shared connection holder for the two recursive loaders and the grid click handler.
    ''' LoadClassTreeView and LoadClassComboBox query through it without opening it themselves, so
    ''' callers wrap them in OpenDB and CloseDB. The other handlers create their own ClassData
    ''' instead.
    ''' </summary>
    Private obj As New ClassData
    ''' <summary>
    ''' Holds "Add", "Change", "Delete" or Nothing. SubmitButton_Click acts only on "Add" or
    ''' "Change" and sets it back to Nothing after running, so each submit needs a fresh Add or
    ''' Change click.
    ''' </summary>
    Private buttonMode As String = Nothing

    '窗体初始化信息
    Private Sub SupplierManage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' sender is this form, and ImeMode is set on it through a late-bound call.
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf
        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\ZalmeLia.ico")
        ' The class tree is loaded here, but the grid stays empty until a class is selected or one
        ' of the show buttons is pressed.
        ShowClassList()
        SupplierDataGridView.AllowUserToAddRows = False
        ' Each control is enabled only if RoleCheck grants the named right to the current
        ' UserLevel. With LevelTextBox disabled, Submit uses whatever text it holds, or 3 when
        ' that text is empty or not numeric.
        AddButton.Enabled = RoleCheck(UserLevel, "UserAdd")
        ChangeButton.Enabled = RoleCheck(UserLevel, "UserEdit")
        DeleteButton.Enabled = RoleCheck(UserLevel, "UserDelete")
        ExcelButton.Enabled = RoleCheck(UserLevel, "UserExcel")
        LevelTextBox.Enabled = RoleCheck(UserLevel, "UserLevelManage")
        SupplierClassManageShowButton.Enabled = RoleCheck(UserLevel, "SupplierClassManage")
        ' LastFormEdit marks that another form opened this one to pick a supplier. InfoLabel is
        ' shown only in that mode, and the double-click handler checks the same flag.
        If LastFormEdit = True Then
            InfoLabel.Visible = True
        Else
            InfoLabel.Visible = False
        End If
        Me.Text = "供就商管理-" & Modcon.CompanyName & "-" & SoftInfo
    End Sub
    'settree
    Public Sub ShowClassList()
        ' The tree is cleared first, so repeated calls rebuild it rather than append to it. If
        ' OpenDB fails, the tree is left empty.
        ClassTreeView.Nodes.Clear()
        If obj.OpenDB = True Then
            ' Passing Nothing as the parent makes the root classes (ParentID=0) top-level nodes.
            ' The recursion then walks every descendant while obj stays open, which is why CloseDB
            ' comes only after the call returns.
            LoadClassTreeView("select * from SupplierClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
    End Sub
    '递归函数设计树
    Private Sub LoadClassTreeView(ByVal StrSql As String, ByVal TTnode As TreeNode)
        Dim n1 As New TreeNode
        Dim i As Integer
        ' Each call runs one query through the shared obj connection, and an empty result ends
        ' that branch of the recursion.
        Dim dt As DataTable = obj.GetDateSetNoName(StrSql).Tables(0)
        If dt.Rows.Count = 0 Then
            Exit Sub
        End If
        For i = 0 To dt.Rows.Count - 1
            If TTnode Is Nothing Then
                ' Root rows are added directly to the TreeView. The ClassID is stored as a string
                ' in Tag, which ClassTreeView_AfterSelect reads back with Val.
                n1 = ClassTreeView.Nodes.Add(dt.Rows(i).Item("ClassName").ToString())
                n1.Tag = dt.Rows(i).Item("ClassID").ToString()
                ' Loading is depth-first: the children of this class are loaded under n1 before
                ' the next sibling is added. Within each level, order follows InOrder, then
                ' ClassName, then ClassID.
                LoadClassTreeView("select * from SupplierClass where ParentID=" & Val(dt.Rows(i).Item("ClassID").ToString()) & " Order By InOrder,ClassName,ClassID", n1)
            Else
                n1 = TTnode.Nodes.Add(dt.Rows(i).Item("ClassName").ToString())
                n1.Tag = dt.Rows(i).Item("ClassID").ToString()
                LoadClassTreeView("select * from SupplierClass where ParentID=" & Val(dt.Rows(i).Item("ClassID").ToString()) & " Order By InOrder,ClassName,ClassID", n1)
                ' The parent is expanded after each child is added. As a result, every node that
                ' has children ends up expanded, roots included.
                TTnode.Expand()
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Shows only the suppliers whose ClassID equals the selected node's Tag. Because of the inner
    ''' join and the equality test, suppliers of child classes are not included.
    ''' </summary>
    Private Sub ClassTreeView_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ClassTreeView.AfterSelect
        Dim sql As ClassData = New ClassData()
        Dim ds As DataSet
        If sql.OpenDB() = True Then
            ds = sql.GetDateSet("select A.ID as 供应商ID,A.MyName as 名称,A.MyPassWord as 用户密码,B.ClassName as 类别,A.UserLevel as 等级,A.ContactName as 联系人,A.SearchWord as 搜索关键字,A.Telephone as 电话,A.Area as 区域,A.Address as 地址,A.MyDescribe as 其它 from SupplierMain A,SupplierClass B Where A.ClassID=B.ClassID And A.ClassID=" & Val(ClassTreeView.SelectedNode.Tag), "Seller")
            SupplierDataGridView.DataSource = ds.Tables("Seller").DefaultView
            ' When the user lacks the UserPassWord right, the password column is hidden rather
            ' than removed. The same check follows every grid reload in this form.
            If RoleCheck(UserLevel, "UserPassWord") = False Then
                SupplierDataGridView.Columns("用户密码").Visible = False
            End If
            sql.CloseDB()
        End If
    End Sub
    '填充下拉菜单递归函数
    Private Sub LoadClassComboBox(ByVal StrSql As String, ByVal HeadStr As String)
        Dim headnstr1 As String
        Dim headstr2 As String = HeadStr
        Dim dt As DataTable = obj.GetDateSetNoName(StrSql).Tables(0)
        Dim i As Integer
        If dt.Rows.Count = 0 Then
            Exit Sub
        End If
        For i = 0 To dt.Rows.Count - 1
            ' Each row gets a branch glyph and passes a longer prefix to its children. The last
            ' sibling uses ┗ and passes two spaces; the others use ┣ and pass ┃. Example with
            ' roots A and B, where A has children A1 and A2: the items read ┣A, ┃┣A1, ┃┗A2, ┗B.
            If i = dt.Rows.Count - 1 Then
                headnstr1 = "┗"
                headstr2 = HeadStr & "  "
            Else
                headnstr1 = "┣"
                headstr2 = HeadStr & "┃"
            End If
            ' Each item pairs the ClassID with the indented display text. SubmitButton_Click reads
            ' the ID back through the value of the selected item.
            ClassComboBox.Items.Add(New item(dt.Rows(i).Item("ClassID").ToString(), HeadStr & headnstr1 & dt.Rows(i).Item("ClassName").ToString()))
            ' Like the tree loader, this recurses through obj, so it must run between OpenDB and
            ' CloseDB. Children are added right after their parent, which keeps the list in tree
            ' order.
            LoadClassComboBox("select * from SupplierClass where ParentID=" & Val(dt.Rows(i).Item("ClassID").ToString()) & " Order By InOrder,ClassName,ClassID", headstr2)
        Next i
    End Sub
    '录入
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        ' Add does not clear the edit boxes, so values left from a clicked row are submitted as
        ' the new supplier. IDTextBox is emptied, so Change and Delete need a new row pick
        ' afterwards.
        buttonMode = "Add"
        ClassComboBox.Items.Clear()
        ' Items were just cleared, so SelectedIndex is -1. Unless the user picks a class, Submit
        ' will warn and insert ClassID 1.
        ClassComboBox.Text = "0"
        If obj.OpenDB = True Then
            LoadClassComboBox("select * from SupplierClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
        IDTextBox.Text = ""
        SubmitButton.Enabled = True
    End Sub
    '更改
    Private Sub ChangeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeButton.Click
        ' IDTextBox is filled only by clicking a grid row, so this guard makes Change target a
        ' loaded record.
        If IDTextBox.Text = "" Or IDTextBox.Text = Nothing Then
            MsgBox("请选择一个供应商！")
            Exit Sub
        End If
        buttonMode = "Change"
        ' Reloading the list clears any selection. If none is picked again, Submit leaves
        ' ClassIDSql empty and the update keeps the stored ClassID.
        ClassComboBox.Items.Clear()
        If obj.OpenDB = True Then
            LoadClassComboBox("select * from SupplierClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
        SubmitButton.Enabled = True
    End Sub
    '提交按钮
    Private Sub SubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitButton.Click
        ' Confirmation comes first, so cancelling leaves buttonMode and the enabled Submit button
        ' as they were.
        If MessageBox.Show("确定提交该数据？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            Exit Sub
        End If
        ' Only inserts warn about a missing class, because an update without a selection keeps the
        ' existing ClassID.
        If buttonMode = "Add" And ClassComboBox.SelectedIndex = -1 Then
            If MessageBox.Show("未选择分类！可能会导至该数据无效！是否继续？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        Dim MysqlCommand As String = "", ClassID As String = "", ClassIDSql As String = ""
        Dim level As Integer
        ' With no selection, inserts fall back to ClassID 1 and updates omit the ClassID clause.
        ' With a selection, both use the item's value.
        If ClassComboBox.SelectedIndex = -1 Then
            ClassID = "1"
            ClassIDSql = ""
        Else
            Dim itm As item = TryCast(ClassComboBox.Items.Item(ClassComboBox.SelectedIndex), item)
            ' TryCast yields Nothing if the entry is not an item, which leaves both ClassID
            ' strings empty.
            If itm IsNot Nothing Then
                ClassID = itm.value
                ClassIDSql = ",ClassID=" & itm.value
            End If
        End If

        If NameTextBox.Text = "" Then
            MsgBox("名字未填写！")
            Exit Sub
        End If

        If PasswordTextBox.Text = "" Then
            MsgBox("密码未填写！")
            Exit Sub
        End If

        ' An empty or non-numeric level defaults to 3. Or evaluates both tests.
        If IsNumeric(LevelTextBox.Text) = False Or LevelTextBox.Text = "" Then
            level = 3
        Else
            level = LevelTextBox.Text
        End If
        If buttonMode = "Add" Then
            ' Text fields pass through InStringFormat and are wrapped in quotes, while ClassID and
            ' the level go in unquoted.
            MysqlCommand = "Insert into SupplierMain(MyName,MyPassword,ClassID,UserLevel,Area,ContactName,SearchWord,Telephone,Address,MyDescribe) Values('" & InStringFormat(NameTextBox.Text) & "','" & InStringFormat(PasswordTextBox.Text) & "'," & ClassID & "," & InNumFormat(level) & ",'" & InStringFormat(AreaTextBox.Text) & "','" & InStringFormat(ContactNameTextBox.Text) & "','" & InStringFormat(SearchWordTextBox.Text) & "','" & InStringFormat(TelephoneTextBox.Text) & "','" & InStringFormat(AddressTextBox.Text) & "','" & InStringFormat(DescribeTextBox.Text) & "') "
        ElseIf buttonMode = "Change" Then
            ' ClassIDSql is either empty or a comma plus ClassID= and the chosen value, so it
            ' slots in between the password and UserLevel assignments. The row is chosen by the ID
            ' loaded from the grid click.
            MysqlCommand = "Update SupplierMain set MyName='" & InStringFormat(NameTextBox.Text) & "',MyPassWord='" & InStringFormat(PasswordTextBox.Text) & "'" & ClassIDSql & ",UserLevel=" & InNumFormat(level) & ",Area='" & InStringFormat(AreaTextBox.Text) & "',ContactName='" & InStringFormat(ContactNameTextBox.Text) & "',SearchWord='" & InStringFormat(SearchWordTextBox.Text) & "',Telephone='" & InStringFormat(TelephoneTextBox.Text) & "',Address='" & InStringFormat(AddressTextBox.Text) & "',MyDescribe='" & InStringFormat(DescribeTextBox.Text) & "' where ID=" & InNumFormat(Val(IDTextBox.Text)) & " "
        Else
            ' Reached when buttonMode is Nothing or "Delete", that is, when Submit is pressed
            ' without a preceding Add or Change.
            MsgBox("请选择一个操作")
            Exit Sub
        End If

        Dim sql As ClassData = New ClassData()
        If sql.OpenDB = True Then
            If sql.ExecuteCommand(MysqlCommand) = True Then
                MsgBox("操作成功!")
            Else
                MsgBox("操作失败!")
            End If
            sql.CloseDB()
        End If
        ' The mode, class list and Submit button are reset whether or not the command succeeded or
        ' the connection opened.
        buttonMode = Nothing
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        SubmitButton.Enabled = False
    End Sub

    '方格点击事件
    Private Sub SupplierDataGridView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SupplierDataGridView.MouseClick
        ' AllowUserToAddRows is off, so RowCount is zero exactly when no supplier is loaded.
        If SupplierDataGridView.RowCount <= 0 Then
            Exit Sub
        End If
        If obj.OpenDB = True Then
            ' Cell 0 is the 供应商ID column in every grid query of this form. The full record is
            ' re-read from SupplierMain by that ID.
            Dim sql As String = "select * From SupplierMain where ID=" & InNumFormat(SupplierDataGridView.CurrentRow.Cells(0).Value.ToString()) & ""
            Dim reader As OleDbDataReader = obj.GetDataReader(sql)
            If reader.Read Then
                IDTextBox.Text = reader("ID").ToString()
                ' Only the class name is copied here, from the grid's 类别 column. Submit takes its
                ' ClassID from a selected combo item, not from this text.
                ClassComboBox.Text = SupplierDataGridView.CurrentRow.Cells("类别").Value.ToString()
                ' Setting the name, area and contact boxes fires NameTextBox_TextChanged. That
                ' handler regenerates SearchWordTextBox instead of it being read from the record.
                NameTextBox.Text = reader("MyName").ToString()
                PasswordTextBox.Text = reader("MyPassword").ToString()
                LevelTextBox.Text = reader("UserLevel").ToString()
                AreaTextBox.Text = reader("Area").ToString()
                ContactNameTextBox.Text = reader("ContactName").ToString()
                TelephoneTextBox.Text = reader("Telephone").ToString()
                AddressTextBox.Text = reader("Address").ToString()
                DescribeTextBox.Text = reader("MyDescribe").ToString()
            End If
            obj.CloseDB()
        End If
        ' Loading a record disables Submit, so an edit needs an explicit Change click.
        SubmitButton.Enabled = False
    End Sub
    '删除按钮
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        ' Confirmation is asked before the ID check, so an empty selection still prompts first.
        If MessageBox.Show("确定删除该数据？注意，如果该分类包含子类也将会删除！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            Exit Sub
        End If
        If IDTextBox.Text = "" Or IDTextBox.Text = Nothing Then
            MsgBox("请选择一个供应商！")
            Exit Sub
        End If
        Dim MysqlCommand As String
        ' Val turns the ID text into a number before InNumFormat, and only the SupplierMain row
        ' with that ID is targeted.
        MysqlCommand = "Delete From SupplierMain where ID=" & InNumFormat(Val(IDTextBox.Text)) & " "
        Dim sql As ClassData = New ClassData()
        If sql.OpenDB = True Then
            If sql.ExecuteCommand(MysqlCommand) = True Then
                MsgBox("删除成功!")
            Else
                MsgBox("删除失败!")
            End If
            sql.CloseDB()
        End If
        ' Setting "Delete" sends a later Submit into the branch that asks the user to choose an
        ' operation. The edit boxes are then cleared and the level reset to 3, much as
        ' ResetButton_Click does.
        buttonMode = "Delete"
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        NameTextBox.Text = ""
        IDTextBox.Text = ""
        LevelTextBox.Text = 3
        AreaTextBox.Text = ""
        ContactNameTextBox.Text = ""
        TelephoneTextBox.Text = ""
        AddressTextBox.Text = ""
        DescribeTextBox.Text = ""
        SubmitButton.Enabled = False
    End Sub
    '等级只能输入数字
    Private Sub LevelTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LevelTextBox.KeyPress
        ' Digit keys and the ChrW(8) control key pass; any other key is swallowed by setting
        ' Handled.
        If Char.IsDigit(e.KeyChar) = True Or e.KeyChar = Microsoft.VisualBasic.ChrW(8) = True Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Lists every supplier whose ClassID matches a class through the inner join. IDTextBox is
    ''' cleared first, so Change and Delete need a new row click.
    ''' </summary>
    Private Sub ShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowButton.Click
        Dim sql As ClassData = New ClassData()
        Dim ds As DataSet
        IDTextBox.Text = ""
        If sql.OpenDB() = True Then
            ds = sql.GetDateSet("select A.ID as 供应商ID,A.MyName as 名称,A.MyPassWord as 用户密码,B.ClassName as 类别,A.UserLevel as 等级,A.ContactName as 联系人,A.SearchWord as 搜索关键字,A.Telephone as 电话,A.Area as 区域,A.Address as 地址,A.MyDescribe as 其它 from SupplierMain A,SupplierClass B Where A.ClassID=B.ClassID ", "Seller")
            SupplierDataGridView.DataSource = ds.Tables("Seller").DefaultView
            If RoleCheck(UserLevel, "UserPassWord") = False Then
                SupplierDataGridView.Columns("用户密码").Visible = False
            End If
            sql.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Uses a left join, so suppliers whose ClassID has no SupplierClass row also appear, with an
    ''' empty 类别 column.
    ''' </summary>
    Private Sub ShowAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAllButton.Click
        Dim sql As ClassData = New ClassData()
        Dim ds As DataSet
        IDTextBox.Text = ""
        If sql.OpenDB() = True Then
            ds = sql.GetDateSet("select distinct A.ID as 供应商ID,A.MyName as 名称,A.MyPassWord as 用户密码,B.ClassName as 类别,A.UserLevel as 等级,A.ContactName as 联系人,A.SearchWord as 搜索关键字,A.Telephone as 电话,A.Area as 区域,A.Address as 地址,A.MyDescribe as 其它 from SupplierMain A left join SupplierClass B On A.ClassID=B.ClassID ", "Seller")
            SupplierDataGridView.DataSource = ds.Tables("Seller").DefaultView
            If RoleCheck(UserLevel, "UserPassWord") = False Then
                SupplierDataGridView.Columns("用户密码").Visible = False
            End If
            sql.CloseDB()
        End If
    End Sub

    ' 导出Excel
    Private Sub ExcelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelButton.Click
        ' Adding rows is disabled, so Rows.Count counts only loaded suppliers. Any failure while
        ' driving Excel is caught and shown as a message.
        If SupplierDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有用户！")
            Exit Sub
        End If
        Try
            SupplierExcel()
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Drives Excel through late-bound CreateObject calls, resolved at run time. Sheet layout: row
    ''' 1 holds a merged title, row 2 the headers, then one row per grid row from row 3, then a
    ''' merged footer.
    ''' </summary>
    Public Sub SupplierExcel()

        'Create new Excel object.
        Dim myExcel = CreateObject("Excel.Application")
        myExcel.visible = True
        Dim mybook, mysheet
        Dim r, c, i As Integer
        ' r holds the column count and c the row count. VB names are case-insensitive, so R and C
        ' below are these same variables.
        r = SupplierDataGridView.Columns.Count
        c = SupplierDataGridView.Rows.Count

        ' ROW_Index tracks the current sheet row and is 1-based like Excel cells. COLUMN_Index is
        ' 0-based for the grid and shifted by one when writing.
        Dim ROW_Index = 1
        Dim COLUMN_Index = 0
        Dim str As String
        mybook = myExcel.Workbooks.Add
        ' The window caption and the sheet title both carry the company name and today's date.
        mybook.Application.ActiveWindow.Caption = Modcon.CompanyName & "供应商表" & Now.ToString("yyyyMMdd")
        mysheet = mybook.Worksheets("sheet1")

        '表头
        With mysheet
            ' The title range across all R columns is selected so the myExcel.Selection block
            ' below formats and merges exactly that range. The Select must come before that block.
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).Select()
            '设置字体
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).Font.Name = "黑体"
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).Font.Bold = True
            '设置边框
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).Borders.LineStyle = 1
            '标题
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).RowHeight = 60
        End With

        With myExcel.Selection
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

        '公司名称以及表名称
        str = vbCrLf & Modcon.CompanyName & "供应商表（日期：" & Now.ToString("yyyy-MM-dd") & "）" & vbCrLf
        ' Writing to the first cell of the merged range spreads the title across the row. The
        ' vbCrLf padding adds blank lines inside the 60-high row.
        myExcel.Cells(ROW_Index, 1) = str

        'Put Column heading in Excel sheet.
        ROW_Index = ROW_Index + 1
        ' Headers come from the grid's HeaderText, which holds the column aliases in the SQL.
        ' Every column is written, whether visible in the grid or not.
        For COLUMN_Index = 0 To R - 1
            myExcel.Cells(ROW_Index, COLUMN_Index + 1) = SupplierDataGridView.Columns(COLUMN_Index).HeaderText
        Next

        With mysheet
            '设置字体
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).Font.Name = "黑体"
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).Font.Bold = True
            '设置边框
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).Borders.LineStyle = 1
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).ColumnWidth = 15
        End With

        'Output data.
        For i = 0 To C - 1
            ' Each grid row i lands on sheet row i + 3, after the title and header rows, and every
            ' data row gets its own border.
            ROW_Index = ROW_Index + 1
            COLUMN_Index = 0
            For COLUMN_Index = 0 To R - 1
                myExcel.Cells(ROW_Index, COLUMN_Index + 1) = SupplierDataGridView.Rows(i).Cells(COLUMN_Index).Value.ToString
            Next
            mysheet.Range(mysheet.Cells(ROW_Index, 1), mysheet.Cells(ROW_Index, R)).Borders.LineStyle = 1
        Next

        ' The footer goes one row below the last data row. With 5 grid rows, the data fills rows 3
        ' to 7, the footer is row 8, and the count printed is 8 - 3 = 5.
        ROW_Index = ROW_Index + 1
        With mysheet
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).Select()
            '设置字体
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).Font.Name = "黑体"
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).Font.Bold = True
            '设置边框
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).Borders.LineStyle = 1
            .Range(.Cells(ROW_Index, 1), .Cells(ROW_Index, R)).RowHeight = 50
        End With

        With myExcel.Selection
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

        ' Telephone and Address here are the unqualified names, not the form's TelephoneTextBox
        ' and AddressTextBox.
        myExcel.Cells(ROW_Index, 1) = vbCrLf & "供应商总数：" & ROW_Index - 3 & " 位 " & Chr(13) & vbCrLf & Modcon.CompanyName & "  电话：" & Telephone & " 地址：" & Address & vbCrLf

        With mysheet.PageSetup
        End With

        myExcel.Visible = True

    End Sub
    '显示供应商数目
    Private Sub SupplierCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With AllowUserToAddRows off, Rows.Count equals the number of suppliers currently in the
        ' grid, whatever query loaded them.
        MsgBox("共" & SupplierDataGridView.Rows.Count & "位供应商")
    End Sub
    '给方形的行也增加顺序号
    Private Sub SupplierDataGridView_RowPostPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles SupplierDataGridView.RowPostPaint

        Dim RectangleHeader As Rectangle
        Try
            ' Paints a 1-based row number, right-aligned, in the row header, leaving a 4-pixel
            ' margin on the header's right side.
            RectangleHeader = New Rectangle(e.RowBounds.Location.X, _
            e.RowBounds.Location.Y, _
            SupplierDataGridView.RowHeadersWidth - 4, _
            e.RowBounds.Height)

            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, _
                SupplierDataGridView.RowHeadersDefaultCellStyle.Font, _
                RectangleHeader, _
                SupplierDataGridView.RowHeadersDefaultCellStyle.ForeColor, _
                TextFormatFlags.Right)
        Catch dbEx As Exception
            ' A drawing error is reported in a message box instead of propagating out of the paint
            ' event.
            MsgBox(dbEx.ToString(), MsgBoxStyle.Critical)
        End Try

    End Sub

    '按查找文本框改变事件
    Private Sub ByNameTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByNameTextBox.TextChanged
        Dim SqlTemp As New ClassData
        ' Any change to the search text clears the loaded ID and disables Submit, so Change and
        ' Delete need a new row click after filtering.
        IDTextBox.Text = ""
        SubmitButton.Enabled = False
        Dim i As Integer = 0, SQLFrom As String = ""

        ' The trimmed text is split on spaces. Each token adds an And group requiring it to appear
        ' in at least one of eight columns, so every token must match somewhere. Example: "ab 12"
        ' gives one group built on '%ab%' and another on '%12%'.
        Dim arr() As String = Split(ByNameTextBox.Text.Trim(), " ")

        For i = 0 To UBound(arr)
            SQLFrom = SQLFrom & " And (A.MyName like '%" & CommonReplace(arr(i)) & "%' or A.ContactName like '%" & CommonReplace(arr(i)) & "%' or B.ClassName like '%" & CommonReplace(arr(i)) & "%' or A.SearchWord like '%" & CommonReplace(arr(i)) & "%' or A.Area like '%" & CommonReplace(arr(i)) & "%' or A.Telephone like '%" & CommonReplace(arr(i)) & "%' or A.Address like '%" & CommonReplace(arr(i)) & "%' or A.MyDescribe like '%" & CommonReplace(arr(i)) & "%')"
        Next

        Dim ds As DataSet

        If SqlTemp.OpenDB() = True Then
            ' Uses the inner join, so suppliers without a matching class are never found by this
            ' search.
            ds = SqlTemp.GetDateSet("select A.ID as 供应商ID,A.MyName as 名称,A.MyPassWord as 用户密码,B.ClassName as 类别,A.UserLevel as 等级,A.ContactName as 联系人,A.SearchWord as 搜索关键字,A.Telephone as 电话,A.Area as 区域,A.Address as 地址,A.MyDescribe as 其它 from SupplierMain A,SupplierClass B Where A.ClassID=B.ClassID " & SQLFrom, "SupplierMain")
            SupplierDataGridView.DataSource = ds.Tables("SupplierMain").DefaultView
            If RoleCheck(UserLevel, "UserPassWord") = False Then
                SupplierDataGridView.Columns("用户密码").Visible = False
            End If
            SqlTemp.CloseDB()
        End If
    End Sub
    '名称框改变
    Private Sub NameTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NameTextBox.TextChanged, AreaTextBox.TextChanged, ContactNameTextBox.TextChanged
        ' Shared by the name, area and contact boxes. The pinyin of name, contact, area and the
        ' combo's class text is trimmed, space-joined and passed through ReplaceSpace to form
        ' SearchWordTextBox.
        SearchWordTextBox.Text = ReplaceSpace(Trim(GetPinYin(NameTextBox.Text)) & " " & Trim(GetPinYin(ContactNameTextBox.Text)) & " " & Trim(GetPinYin(AreaTextBox.Text)) & " " & Trim(GetPinYin(ClassComboBox.Text)))
    End Sub
    '更新搜索关键字
    Private Sub ReFreshSearchWordButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReFreshSearchWordButton.Click
        ' Works only on the rows currently in the grid, so only suppliers from the present filter
        ' or class are rewritten.
        If SupplierDataGridView.Rows.Count <= 0 Then
            MsgBox("当前供应商表没有代理商要更新！")
            Exit Sub
        End If
        If MessageBox.Show("确定更新当前供应商表里的拼音搜萦关键字？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
            Dim sql As String
            Dim ClsData As New ClassData
            Dim i, count As Integer
            If ClsData.OpenDB = True Then
                For i = 0 To (SupplierDataGridView.Rows.Count - 1)
                    ' Rebuilds the keyword from the grid cells in the order name, contact, class,
                    ' area, and writes it by the row's ID. The text-box handlers of this form use
                    ' the order name, contact, area, class.
                    sql = "update SupplierMain set SearchWord='" & ReplaceSpace(Trim(GetPinYin(SupplierDataGridView.Rows(i).Cells("名称").Value.ToString)) & " " & Trim(GetPinYin(SupplierDataGridView.Rows(i).Cells("联系人").Value.ToString)) & " " & Trim(GetPinYin(SupplierDataGridView.Rows(i).Cells("类别").Value.ToString)) & " " & Trim(GetPinYin(SupplierDataGridView.Rows(i).Cells("区域").Value.ToString))) & "' where ID=" & InNumFormat(CInt(SupplierDataGridView.Rows(i).Cells("供应商ID").Value.ToString)) & ""
                    ' A row is counted only when the command reports success and its ID is
                    ' non-zero. And evaluates both sides, so the update runs either way.
                    If ClsData.ExecuteCommand(sql) = True And SupplierDataGridView.Rows(i).Cells("供应商ID").Value <> 0 Then
                        count = count + 1
                    End If

                Next
                ClsData.CloseDB()
                ' The count is reported only if the connection opened.
                MsgBox("成功更新供应商表里的  " & count & " 条记录！")
            End If
        End If
    End Sub
    '密码文本框失开焦检查格式是否有效
    Private Sub PasswordTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasswordTextBox.Leave
        ' Accepts 3 to 20 ASCII letters or digits and nothing else. On a mismatch, focus is put
        ' back on the box.
        Dim reg As New System.Text.RegularExpressions.Regex("^[a-zA-Z0-9]{3,20}$")
        If reg.IsMatch(PasswordTextBox.Text.ToString) = False Then
            MsgBox("3-20位英文数字或下划线!")
            PasswordTextBox.Focus()
        End If
    End Sub
    '下拉列表改变事件
    Private Sub ClassComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassComboBox.SelectedIndexChanged
        ' Recomputes the keywords when a class is picked, because the class text is part of
        ' SearchWord. The expression is the same as in NameTextBox_TextChanged.
        SearchWordTextBox.Text = ReplaceSpace(Trim(GetPinYin(NameTextBox.Text)) & " " & Trim(GetPinYin(ContactNameTextBox.Text)) & " " & Trim(GetPinYin(AreaTextBox.Text)) & " " & Trim(GetPinYin(ClassComboBox.Text)))
    End Sub

    ''' <summary>
    ''' Clears the edit boxes and reloads the class list. buttonMode, IDTextBox and the Submit state
    ''' are left alone, so a pending Change still targets the same ID.
    ''' </summary>
    Private Sub ResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = "0"
        If obj.OpenDB = True Then
            LoadClassComboBox("select * from SupplierClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
        NameTextBox.Text = ""
        PasswordTextBox.Text = ""
        LevelTextBox.Text = 3
        AreaTextBox.Text = ""
        ContactNameTextBox.Text = ""
        TelephoneTextBox.Text = ""
        AddressTextBox.Text = ""
        DescribeTextBox.Text = ""
    End Sub
    '打开供应商分类管理
    Private Sub SupplierClassManageShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierClassManageShowButton.Click
        ' The two globals tell the class form which form opened it. It is shown modally, so this
        ' form waits until it closes.
        LastClassForm = "SupplierManage"
        LastClassFormEdit = True
        SupplierClassManage.ShowDialog()
    End Sub
    Private Sub SupplierDataGridView_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SupplierDataGridView.MouseDoubleClick

        If SupplierDataGridView.RowCount <= 0 Then
            Exit Sub
        End If

        ' In picker mode, the ID in cell 0 goes to whichever form set LastForm, then the flags are
        ' cleared and this form closes. Without LastFormEdit, a double-click does nothing here.
        If LastForm = "ProductIn" And LastFormEdit = True Then
            ProductIn.LoadSupplier(Convert.ToInt32(InNumFormat(SupplierDataGridView.CurrentRow.Cells(0).Value.ToString())))
        End If
        If LastForm = "ProductInManage" And LastFormEdit = True Then
            ProductInManage.LoadSupplier(Convert.ToInt32(InNumFormat(SupplierDataGridView.CurrentRow.Cells(0).Value.ToString())))
        End If
        If LastFormEdit = True Then
            ' The flags are cleared before Close, so FormClosing finds LastFormEdit already False.
            LastForm = ""
            LastFormEdit = False
            Me.Close()
        End If
    End Sub
    Private Sub SupplierManage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the picker flags when the form is closed any other way, so the next opening is
        ' not treated as a pick for the earlier caller.
        If LastFormEdit = True Then
            LastForm = ""
            LastFormEdit = False
        End If
    End Sub

End Class
