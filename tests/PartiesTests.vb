' Sellers, suppliers, operators and their classes, through the forms as the main window and the `>>` buttons open them.
' The six forms share their designs: the helpers reach their controls by name.
Public Class PartiesTests
    ' Starts the program anew and logs in; a user's restart keeps the database (same:=True).
    Private Shared Function Login(name As String, password As String, Optional manager As Boolean = True, Optional same As Boolean = False) As MainManage
        ' StartProgram deletes ZalmeLia.accdb, and Login puts a fresh copy in its place. For
        ' same:=True the file's bytes are read first and written back before the login button is
        ' pressed, so the login reads the data the test added earlier.
        Dim db = Path.Combine(Application.StartupPath, "ZalmeLia.accdb")
        Dim kept = If(same, File.ReadAllBytes(db), Nothing)
        Dim f = UI.StartProgram()
        If same Then File.WriteAllBytes(db, kept)
        ' Both radio buttons are set, so the choice never depends on what an earlier test left on
        ' the Login form.
        f.ManageRadioButton.Checked = manager
        f.UserRadioButton.Checked = Not manager
        f.TextBox1.Text = name : f.TextBox2.Text = password
        f.LoginButton.PerformClick()
        ' Boxes raised by the login are dropped, so the test's expected list starts with the
        ' parties form.
        UI.Seen.Clear()
        Return UI.Forms.MainManage
    End Function

    Private Shared Function C(f As Form, name As String) As Object
        ' Find searches nested containers too, and (0) throws when no control has the name. The
        ' Object return lets callers use Text, Checked or PerformClick late-bound.
        Return f.Controls.Find(name, True)(0)
    End Function

    Private Shared Function Grid(f As Form) As DataGridView
        ' The grid's name is derived from the form's type, e.g. SupplierManage gives
        ' SupplierDataGridView.
        Return C(f, f.GetType().Name.Replace("Manage", "DataGridView"))
    End Function

    Private Shared Sub Press(f As Form, ParamArray names() As String)
        For Each n In names
            C(f, n).PerformClick()
        Next
    End Sub

    ' A user's click (or double-click) on a grid row.
    Private Shared Sub ClickRow(f As Form, row As Integer, Optional handler As String = "OnMouseClick")
        UI.ClickRow(Grid(f), row, handler)
    End Sub

    Private Shared Function RowOf(f As Form, value As String) As Integer
        ' Column 1 holds the party's name. First throws when no row matches, which fails the test.
        Return Grid(f).Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(1).Value.ToString() = value).Index
    End Function

    ' Add, edit and delete one party on its form.
    Private Shared Sub AddEditDelete(f As Form, table As String, name As String)
        Press(f, "AddButton")
        ' The first class is chosen so the new record has a ClassID.
        C(f, "ClassComboBox").SelectedIndex = 0
        ' Only the operator form has a user name box.
        If TypeOf f Is UserManage Then C(f, "UserNameTextBox").Text = name
        C(f, "NameTextBox").Text = name : C(f, "PasswordTextBox").Text = "abc123"
        ' Show reloads the grid after the submit, so RowOf can find the new row.
        Press(f, "SubmitButton", "ShowButton")
        ' Clicking the row loads its fields into the form, IDTextBox included, which the edit and
        ' the query below rely on.
        ClickRow(f, RowOf(f, name))
        Press(f, "ChangeButton")
        C(f, "TelephoneTextBox").Text = "5551234"
        Press(f, "SubmitButton")
        Assert.Equal("5551234", Scalar("select Telephone from " & table & " where ID=" & C(f, "IDTextBox").Text))
        Press(f, "ShowButton")
        ClickRow(f, RowOf(f, name))
        Press(f, "DeleteButton")
        ' Two boxes each for add, edit and delete: a confirmation, answered OK by default, then
        ' the result.
        Assert.Equal({"确定提交该数据？！", "操作成功!", "确定提交该数据？！", "操作成功!", "确定删除该数据？注意，如果该分类包含子类也将会删除！", "删除成功!"}, UI.Seen)
        ' Only the one row the fresh database already held remains.
        Assert.Equal(1, CInt(Scalar("select count(*) from " & table)))
    End Sub

    <Fact>
    Public Sub SupplierAddEditDelete()
        Run(Sub()
                ' The action is queued before the click because the menu item opens the form
                ' modally and blocks until the action has run and the form has closed.
                OnDialog(Sub(f) AddEditDelete(f, "SupplierMain", "东方批发"))
                Login("admin", "123").SupplierManageToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub SellerAddEditDelete()
        Run(Sub()
                OnDialog(Sub(f) AddEditDelete(f, "SellerMain", "西城商行"))
                Login("admin", "123").SellerManageToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub UserAddEditDelete()
        Run(Sub()
                OnDialog(Sub(f) AddEditDelete(f, "UserMain", "zhang3"))
                Login("admin", "123").UserManageToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    ' Add, edit (moved under a parent), reset and delete on a class form.
    Private Shared Sub ClassJobs(f As Form, table As String)
        Dim tree As TreeView = C(f, "ClassTreeView")
        Press(f, "AddButton")
        C(f, "ClassNameTextBox").Text = "新类别"
        Press(f, "ClassSubmitButton")
        ' A class added without a parent is a root node, so it is looked for among the top-level
        ' nodes only.
        tree.SelectedNode = tree.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "新类别")
        Press(f, "EditButton")
        C(f, "ParentIDSetCheckBox").Checked = True
        ' Selects the entry whose item value is "1", making class 1 the parent.
        C(f, "ClassComboBox").SelectedIndex = CType(C(f, "ClassComboBox").Items, ComboBox.ObjectCollection).Cast(Of item)().ToList().FindIndex(Function(i) i.value = "1")
        C(f, "ClassNameTextBox").Text = "改后类别"
        Press(f, "ClassSubmitButton")
        Assert.Equal("1", Scalar("select ParentID from " & table & " where ClassName='改后类别'"))
        ' After the submit the form shows the ID of the class just edited.
        Assert.Equal(Scalar("select ClassID from " & table & " where ClassName='改后类别'"), C(f, "ClassIDTextBox").Text)
        Press(f, "ResetButton")
        Assert.Equal("", C(f, "ClassNameTextBox").Text)
        ' The moved class is now the first child of the first root node.
        tree.SelectedNode = tree.Nodes(0).Nodes(0)
        Press(f, "DeleteButton")
        Assert.Equal({"确定提交该数据？！", "操作成功!", "确定提交该数据？！", "操作成功!", "确定删除该数据？注意，如果该分类包含子类也将会删除！", "删除成功!"}, UI.Seen)
        ' Deleting removes the node from the tree as well as the row, leaving one class in the
        ' table.
        Assert.Equal(0, tree.Nodes(0).Nodes.Count)
        Assert.Equal(1, CInt(Scalar("select count(*) from " & table)))
    End Sub

    <Fact>
    Public Sub SupplierClassAddEditResetDelete()
        Run(Sub()
                OnDialog(Sub(f) ClassJobs(f, "SupplierClass"))
                Login("admin", "123").SupplierClassManageToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub SellerClassAddEditResetDelete()
        Run(Sub()
                OnDialog(Sub(f) ClassJobs(f, "SellerClass"))
                Login("admin", "123").SellerClassManageToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub UserClassAddEditResetDelete()
        Run(Sub()
                OnDialog(Sub(f) ClassJobs(f, "UserClass"))
                Login("admin", "123").UserClassManageToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    ' Class tree, show, show all and the name/pinyin search, then the pinyin refresh and the Excel export.
    Private Shared Sub BrowseRefreshExport(f As Form, table As String, title As String)
        Dim g = Grid(f), tree As TreeView = C(f, "ClassTreeView")
        tree.SelectedNode = tree.Nodes(0)
        ' Selecting the root class lists its one party. Show and Show All then give the same
        ' single row.
        Assert.Equal(1, g.Rows.Count)
        Press(f, "ShowButton")
        Assert.Equal(1, g.Rows.Count)
        Press(f, "ShowAllButton")
        Assert.Equal(1, g.Rows.Count)
        C(f, "ByNameTextBox").Text = "wm"
        ' Typing searches at once. "wm" matches nothing until the search words are refreshed.
        Assert.Equal(0, g.Rows.Count)
        Press(f, "ShowButton", "ReFreshSearchWordButton")
        ' After the refresh the stored search word starts with WM, the initials of the default
        ' party's name.
        Assert.StartsWith("WM", Scalar("select SearchWord from " & table))
        ' The search runs when the text changes, so the box is set to something else first;
        ' assigning "wm" again unchanged would not search.
        C(f, "ByNameTextBox").Text = "x"
        C(f, "ByNameTextBox").Text = "wm"
        Assert.Equal(1, g.Rows.Count)
        Press(f, "ExcelButton")
        ' The exported file is named from the company, the form's title, 表 and today's date.
        Dim csv = File.ReadAllText(Path.Combine(Application.StartupPath, Modcon.CompanyName & title & "表" & Now.ToString("yyyyMMdd") & ".csv"))
        Assert.Contains(g.Rows(0).Cells(1).Value.ToString(), csv)
    End Sub

    <Fact>
    Public Sub SupplierBrowseSearchRefreshExport()
        Run(Sub()
                OnDialog(Sub(f) BrowseRefreshExport(f, "SupplierMain", "供应商"))
                Login("admin", "123").SupplierManageToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub SellerBrowseSearchRefreshExport()
        Run(Sub()
                OnDialog(Sub(f) BrowseRefreshExport(f, "SellerMain", "代理商"))
                Login("admin", "123").SellerManageToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub UserBrowseSearchRefreshExport()
        Run(Sub()
                OnDialog(Sub(f) BrowseRefreshExport(f, "UserMain", "用户"))
                Login("admin", "123").UserManageToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    ' A double-click on a row hands its ID back to the form whose `>>` opened the list.
    Private Shared Sub Pick(f As Form)
        ' The picked row is the grid's last one after Show All, which the test relies on being the
        ' row Added has just inserted.
        Press(f, "ShowAllButton")
        ClickRow(f, Grid(f).Rows.Count - 1, "OnMouseDoubleClick")
    End Sub

    Private Shared Function Added(table As String, nameColumn As String) As String
        Dim db As New ClassData
        db.OpenDB()
        ' A party named 'picked' in class 1, inserted directly so the pick has a known target.
        db.ExecuteCommand("insert into " & table & "(" & nameColumn & ",ContactName,ClassID) values('picked','picked',1)")
        db.CloseDB()
        ' The largest ID is the new row's. It is returned as text to compare with the combo item's
        ' value.
        Return Scalar("select max(ID) from " & table)
    End Function

    <Fact>
    Public Sub PickSupplierAndOperatorForProductIn()
        Run(Sub()
                Dim main = Login("admin", "123")
                Dim supplier = Added("SupplierMain", "MyName"), creator = Added("UserMain", "UserName")
                ' ProductIn opens without blocking. The two Pick actions are used in order by the
                ' two lists its buttons open modally: suppliers first, then operators.
                main.ProductInButton.PerformClick()
                OnDialog(AddressOf Pick)
                OnDialog(AddressOf Pick)
                UI.Forms.ProductIn.SupplierManageShowButton.PerformClick()
                UI.Forms.ProductIn.UserManageShowButton.PerformClick()
                ' Picking a row has selected the combo item carrying that row's ID.
                Assert.Equal(supplier, DirectCast(UI.Forms.ProductIn.SupplierComboBox.SelectedItem, item).value)
                Assert.Equal(creator, DirectCast(UI.Forms.ProductIn.CreatorComboBox.SelectedItem, item).value)
            End Sub)
    End Sub

    <Fact>
    Public Sub PickSellerForProductOut()
        Run(Sub()
                Dim main = Login("admin", "123")
                Dim seller = Added("SellerMain", "MyName")
                main.ProductOutButton.PerformClick()
                OnDialog(AddressOf Pick)
                UI.Forms.ProductOut.SellerManageShowButton.PerformClick()
                Assert.Equal(seller, DirectCast(UI.Forms.ProductOut.SellerComboBox.SelectedItem, item).value)
            End Sub)
    End Sub
    ' The `>>` beside the class tree opens the class form; a class added there shows in the list's tree on return.
    <Fact>
    Public Sub ClassFormFromTheListRefreshesItsTree()
        Run(Sub()
                Dim main = Login("admin", "123")
                For Each item In {main.SupplierManageToolStripMenuItem, main.SellerManageToolStripMenuItem, main.UserManageToolStripMenuItem}
                    ' The outer action queues the inner one before pressing the class button, so
                    ' the class form opened inside the list's modal loop takes it.
                    OnDialog(Sub(f)
                                 OnDialog(Sub(k)
                                              Press(k, "AddButton")
                                              C(k, "ClassNameTextBox").Text = "新类别"
                                              Press(k, "ClassSubmitButton")
                                          End Sub)
                                 ' The class button's name is derived from the form's type, as
                                 ' with the grid.
                                 Press(f, f.GetType().Name.Replace("Manage", "ClassManageShowButton"))
                                 ' On returning from the class form the list's tree already shows
                                 ' the new class.
                                 Assert.Equal("新类别", DirectCast(C(f, "ClassTreeView"), TreeView).Nodes(0).Text)
                             End Sub)
                    item.PerformClick()
                Next
                ' One confirmation and one success box per list, three times.
                Assert.Equal(String.Concat(Enumerable.Repeat("确定提交该数据？！操作成功!", 3)), String.Concat(UI.Seen))
            End Sub)
    End Sub

    <Fact>
    Public Sub PickForTheRecordForms()
        Run(Sub()
                Dim main = Login("admin", "123")
                Dim supplier = Added("SupplierMain", "MyName"), creator = Added("UserMain", "UserName")
                main.ProductInManageToolStripMenuItem.PerformClick()
                main.ProductOutManageToolStripMenuItem.PerformClick()
                ' Actions are used in order: the supplier list from ProductInManage first, then
                ' the operator list from ProductOutManage.
                OnDialog(AddressOf Pick)
                OnDialog(AddressOf Pick)
                UI.Forms.ProductInManage.SupplierManageShowButton.PerformClick()
                UI.Forms.ProductOutManage.UserManageShowButton.PerformClick()
                Assert.Equal(supplier, DirectCast(UI.Forms.ProductInManage.SupplierComboBox.SelectedItem, item).value)
                Assert.Equal(creator, DirectCast(UI.Forms.ProductOutManage.CreatorComboBox.SelectedItem, item).value)
            End Sub)
    End Sub

    ' An operator added in 用户管理 logs in with the 用户 choice; at the default level 3 the parties' lists are read-only.
    <Fact>
    Public Sub AddedOperatorLogsInWithLevelThreeRights()
        Run(Sub()
                OnDialog(Sub(f)
                             Press(f, "AddButton")
                             C(f, "ClassComboBox").SelectedIndex = 0
                             ' The user name box is distinct from the real name box. Level 3 is
                             ' typed in explicitly.
                             C(f, "UserNameTextBox").Text = "li4" : C(f, "PasswordTextBox").Text = "pw123" : C(f, "NameTextBox").Text = "李四" : C(f, "LevelTextBox").Text = "3"
                             Press(f, "SubmitButton")
                         End Sub)
                Login("admin", "123").UserManageToolStripMenuItem.PerformClick()
                ' same:=True keeps li4 in the database. manager:=False logs in with the 用户 choice.
                Dim main = Login("li4", "pw123", manager:=False, same:=True)
                Assert.Equal({"li4", "李四", "3"}, {Modcon.UserName, UserRealName, CStr(UserLevel)})
                ' At level 3 the top user menu is taken off the menu strip.
                Assert.False(main.TopMenuStrip.Items.Contains(main.TopUserToolStripMenuItem))
                main.ProductInButton.PerformClick()
                ' Level 3 gets no operator picker on ProductIn.
                Assert.False(UI.Forms.ProductIn.UserManageShowButton.Visible)
                OnDialog(Sub(f)
                             ' Or over the four flags, so this passes only when all four buttons
                             ' are disabled.
                             Assert.False(C(f, "AddButton").Enabled Or C(f, "ChangeButton").Enabled Or C(f, "DeleteButton").Enabled Or C(f, "ExcelButton").Enabled)
                             Press(f, "ShowButton")
                             ' The password column stays hidden for level 3.
                             Assert.False(Grid(f).Columns("用户密码").Visible)
                         End Sub)
                UI.Forms.ProductIn.SupplierManageShowButton.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub EmptyNamesAreRefused()
        Run(Sub()
                Dim main = Login("admin", "123")
                For Each item In {main.SupplierManageToolStripMenuItem, main.UserManageToolStripMenuItem, main.SupplierClassManageToolStripMenuItem}
                    OnDialog(Sub(f)
                                 Press(f, "AddButton")
                                 ' The class form is left with no parent chosen (-1). The party
                                 ' forms take the first class.
                                 C(f, "ClassComboBox").SelectedIndex = If(TypeOf f Is SupplierClassManage, -1, 0)
                                 C(f, If(TypeOf f Is SupplierClassManage, "ClassNameTextBox", "NameTextBox")).Text = ""
                                 ' The operator form gets a user name and password, so the empty
                                 ' real name is the only thing missing.
                                 If TypeOf f Is UserManage Then C(f, "UserNameTextBox").Text = "wang5" : C(f, "PasswordTextBox").Text = "abc123"
                                 Press(f, If(TypeOf f Is SupplierClassManage, "ClassSubmitButton", "SubmitButton"))
                             End Sub)
                    item.PerformClick()
                Next
                Assert.Equal({"确定提交该数据？！", "名字未填写！", "确定提交该数据？！", "名字未填写！", "确定提交该数据？！", "类别名称未填写！"}, UI.Seen)
                ' Each table still holds only its one starting row.
                Assert.Equal("1 1 1", Scalar("select (select count(*) from SupplierMain) || ' ' || (select count(*) from UserMain) || ' ' || (select count(*) from SupplierClass)"))
            End Sub)
    End Sub

    <Fact>
    Public Sub UserNameThatExistsIsRefusedOnAddAndEdit()
        Run(Sub()
                OnDialog(Sub(f)
                             ' The second name differs only in case and is still refused, so the
                             ' user name check ignores case.
                             For Each name In {"zhang3", "ZHANG3"}
                                 Press(f, "AddButton")
                                 C(f, "ClassComboBox").SelectedIndex = 0
                                 C(f, "UserNameTextBox").Text = name : C(f, "PasswordTextBox").Text = "abc123" : C(f, "NameTextBox").Text = "张三"
                                 Press(f, "SubmitButton")
                             Next
                             Press(f, "ShowButton")
                             ' Renaming the starting operator to an existing name is refused as
                             ' well.
                             ClickRow(f, RowOf(f, "无名用户"))
                             Press(f, "ChangeButton")
                             C(f, "UserNameTextBox").Text = "zhang3"
                             Press(f, "SubmitButton")
                         End Sub)
                Login("admin", "123").UserManageToolStripMenuItem.PerformClick()
                Assert.Equal({"确定提交该数据？！", "操作成功!", "确定提交该数据？！", "用户名已存在！请重新输入！", "确定提交该数据？！", "用户名已存在！请重新输入！"}, UI.Seen)
                Assert.Equal("1", Scalar("select count(*) from UserMain where UserName='zhang3'"))
            End Sub)
    End Sub

    ' The code deletes a class whatever is in it: its suppliers then show under 显示所有 only. A class can't be moved
    ' under itself or under one of its own children.
    <Fact>
    Public Sub ClassRulesOnDeleteInUseAndOnParent()
        Run(Sub()
                Dim main = Login("admin", "123")
                OnDialog(Sub(f)
                             Dim tree As TreeView = C(f, "ClassTreeView")
                             tree.SelectedNode = tree.Nodes(0)
                             ' Index 0 is the class itself and index 1 its child 子类, inserted
                             ' below before the form opens. Both moves are refused.
                             For Each parent In {0, 1}
                                 Press(f, "EditButton")
                                 C(f, "ParentIDSetCheckBox").Checked = True
                                 C(f, "ClassComboBox").SelectedIndex = parent
                                 Press(f, "ClassSubmitButton")
                             Next
                             ' Deleting the root class takes its child with it.
                             Press(f, "DeleteButton")
                         End Sub)
                Dim db As New ClassData
                db.OpenDB()
                ' Runs before the menu click even though the action was queued earlier: the action
                ' only runs once the form has opened.
                db.ExecuteCommand("insert into SupplierClass(ClassName,ParentID) values('子类',1)")
                db.CloseDB()
                main.SupplierClassManageToolStripMenuItem.PerformClick()
                Assert.Equal({"确定提交该数据？！", "不能把自已做为父类或子类！", "确定提交该数据？！", "不充许当前设置的父类在子类中！", "确定删除该数据？注意，如果该分类包含子类也将会删除！", "删除成功!"}, UI.Seen)
                OnDialog(Sub(f)
                             Press(f, "ShowButton")
                             ' Show finds no rows once the supplier's class is gone. Show All
                             ' still lists the supplier.
                             Assert.Equal(0, Grid(f).Rows.Count)
                             Press(f, "ShowAllButton")
                             Assert.Equal("无名供应商", Grid(f).Rows(0).Cells(1).Value)
                         End Sub)
                main.SupplierManageToolStripMenuItem.PerformClick()
            End Sub)
    End Sub
End Class
