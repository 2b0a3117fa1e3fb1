''' <summary>
''' Maintains a supplier category table in which each row names its parent through ParentID, with 0
''' marking a top-level category. The tree view and the parent drop-down are both built by recursive
''' queries that start at ParentID=0 and descend one level per call, using the form-level obj.
''' Selecting a tree node copies that row into the edit fields. Add or Edit then sets buttonMode and
''' enables the submit button, which builds an INSERT or an UPDATE; the UPDATE path first rejects a
''' parent that is the class itself or one of its descendants. Submit and delete each open their own
''' ClassData and rebuild the tree afterwards.
''' </summary>
Public Class SupplierClassManage
    ''' <summary>
    ''' Result flag for CheckClassTree: the submit handler sets it to True before each check, and
    ''' only a match found in the recursion sets it to False.
    ''' </summary>
    Dim IsCheckClassTree As Boolean = True
    Dim obj As Object = New ClassData
    ''' <summary>
    ''' Holds "Add", "Change", "Delete" or Nothing; the submit handler builds SQL only for "Add" and
    ''' "Change" and shows the choose-an-operation message for anything else.
    ''' </summary>
    Dim buttonMode As String = Nothing
    Private Sub SupplierClassManage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ImeMode is set late-bound through sender, which here is the form itself.
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf
        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\ZalmeLia.ico")
        Me.ClassTreeView.Nodes.Clear()
        ShowClassList()
        Me.Text = "供应商类别管理" & "-" & Modcon.CompanyName & "-" & SoftInfo
        '下面是权限判断
        Me.AddButton.Enabled = RoleCheck(UserLevel, "ClassAdd") '如果有权限记录，则启用相应的按钮，无则禁用
        Me.EditButton.Enabled = RoleCheck(UserLevel, "ClassEdit") '如果有权限记录，则启用相应的按钮，无则禁用
        Me.DeleteButton.Enabled = RoleCheck(UserLevel, "ClassDelete") '如果有权限记录，则启用相应的按钮，无则禁用
    End Sub
    '显示类别列表
    Public Sub ShowClassList()
        If obj.OpenDB Then
            LoadClassTreeView("select * from SupplierClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.closeDB()
        End If
    End Sub
    '加载类别树表
    Private Sub LoadClassTreeView(ByVal StrSql As String, ByVal TTnode As TreeNode)
        Dim tables As DataTable
        Dim i As Integer
        Dim node As New TreeNode
        tables = obj.GetDateSetNoName(StrSql).tables(0)
        If tables.Rows.Count = 0 Then
            Exit Sub
        End If
        For i = 0 To tables.Rows.Count - 1
            ' A Nothing parent node means the rows are top-level and go straight into the tree's
            ' own collection; top-level nodes are not expanded here.
            If TTnode Is Nothing Then
                node = ClassTreeView.Nodes.Add(tables.Rows(i).Item("ClassName").ToString)
                node.Tag = tables.Rows(i).Item("ClassID").ToString
                LoadClassTreeView("select * from SupplierClass where ParentID=" & Val(tables.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", node)
            Else
                node = TTnode.Nodes.Add(tables.Rows(i).Item("ClassName").ToString)
                node.Tag = tables.Rows(i).Item("ClassID").ToString
                LoadClassTreeView("select * from SupplierClass where ParentID=" & Val(tables.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", node)
                ' Only nested parents are expanded, once per child added, so every level below the
                ' top opens automatically.
                TTnode.Expand()
            End If
        Next i
    End Sub
    '加载类别下拉列表
    Private Sub LoadClassComboBox(ByVal StrSql As String, ByVal HeadStr As String)
        Dim tables As DataTable
        Dim i As Integer
        Dim str1 As String
        Dim FrontStr As String = HeadStr
        tables = obj.GetDateSetNoName(StrSql).tables(0)
        If tables.Rows.Count = 0 Then
            Exit Sub
        End If
        For i = 0 To tables.Rows.Count - 1
            If i = tables.Rows.Count - 1 Then
                str1 = "┗"
                FrontStr = HeadStr & "  "
            Else
                str1 = "┣"
                FrontStr = HeadStr & "┃"
            End If
            ClassComboBox.Items.Add(New item(tables.Rows(i).Item("ClassID").ToString, HeadStr & str1 & tables.Rows(i).Item("ClassName").ToString))
            LoadClassComboBox("select * from SupplierClass where ParentID=" & Val(tables.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", FrontStr)
        Next
    End Sub
    '检查类别树是否存在循环
    Private Sub CheckClassTree(ByVal StrSql As String, ByVal ParentID As Integer)
        Dim tables As DataTable
        Dim i As Integer
        tables = obj.GetDateSetNoName(StrSql).tables(0)
        If tables.Rows.Count = 0 Then
            Exit Sub
        End If
        For i = 0 To tables.Rows.Count - 1
            If Val(tables.Rows(i).Item("ClassID").ToString) = ParentID Then
                IsCheckClassTree = False
                ' Exit Sub leaves only the current recursion level, so outer loops keep walking,
                ' but the flag is never set back to True.
                Exit Sub
            Else
                CheckClassTree("select * from SupplierClass where ParentID=" & Val(tables.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", ParentID)
            End If
        Next
    End Sub
    '添加按钮事件
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        buttonMode = "Add"
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = "0"
        ParentIDSetCheckBox.Checked = False
        ClassIDTextBox.Text = ""
        ClassNameLabel.Text = ""
        ' A new class defaults to top level unless the parent checkbox is used to pick one.
        ParentIDTextBox.Text = 0
        ClassSubmitButton.Enabled = True
    End Sub
    '修改按钮事件
    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        ' ClassIDTextBox is filled only by selecting a tree node, so an empty value means nothing
        ' has been selected.
        If ClassIDTextBox.Text = "" Or ClassIDTextBox.Text = Nothing Then
            MsgBox("请在类别列表中选一个类别再进行操作！")
            Exit Sub
        End If
        buttonMode = "Change"
        ClassComboBox.Items.Clear()
        ' With the checkbox unchecked, submit takes the parent from ParentIDTextBox, which still
        ' holds the selected row's stored ParentID.
        ParentIDSetCheckBox.Checked = False
        ClassSubmitButton.Enabled = True
    End Sub
    '类别下拉列表
    Private Sub ClassComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassComboBox.SelectedIndexChanged
    End Sub
    '类别确认提交按钮事件
    Private Sub ClassSubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassSubmitButton.Click
        Dim ParentID As Integer
        Dim InOrder As Integer
        Dim TmpCode As String
        If MessageBox.Show("确定提交该数据？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        TmpCode = ""
        ' A checked box with no item picked means top level (0). If the selected entry is not an
        ' item, ParentID keeps its default of 0.
        If ParentIDSetCheckBox.Checked = True Then
            If ClassComboBox.SelectedIndex = -1 Then
                ParentID = 0
            Else
                Dim str As item = TryCast(ClassComboBox.Items(ClassComboBox.SelectedIndex), item)
                If str IsNot Nothing Then
                    ParentID = str.value
                End If
            End If
        Else
            ' Implicit conversion of the text; after a selection or Add this is a number such as
            ' "0".
            ParentID = ParentIDTextBox.Text
        End If
        If ClassNameTextBox.Text = "" Then
            MsgBox("类别名称未填写！")
            Exit Sub
        End If
        ' The KeyPress filter allows only digits, so this mainly covers an empty box, which gives
        ' order 0.
        If IsNumeric(InOrderTextBox.Text) = False Then
            InOrder = 0
        Else
            InOrder = InOrderTextBox.Text
        End If
        If buttonMode = "Add" Then '当现操作为添加时
            TmpCode = "Insert into SupplierClass(ClassName,ParentID,ClassDescribe,InOrder) Values('" & InStringFormat(ClassNameTextBox.Text) & "'," & InNumFormat(ParentID) & ",'" & InStringFormat(ClassDescribeTextBox.Text) & "'," & InNumFormat(InOrder) & ") "
        ElseIf buttonMode = "Change" Then '当现操作为修改时
            ' A class cannot be its own parent; descendants are checked by CheckClassTree just
            ' below.
            If ParentID = Val(ClassIDTextBox.Text) Then
                MsgBox("不能把自已做为父类或子类！")
                Exit Sub
            End If
            IsCheckClassTree = True
            CheckClassTree("select * from SupplierClass where ParentID=" & InNumFormat(Val(ClassIDTextBox.Text)) & " Order By InOrder,ClassName,ClassID", ParentID)
            If IsCheckClassTree = False Then
                MsgBox("不充许当前设置的父类在子类中！")
                Exit Sub
            End If
            TmpCode = "Update SupplierClass set ClassName='" & InStringFormat(ClassNameTextBox.Text) & "',ParentID=" & InNumFormat(ParentID) & ",ClassDescribe='" & InStringFormat(ClassDescribeTextBox.Text) & "',InOrder=" & InNumFormat(InOrder) & " where ClassID=" & InNumFormat(Val(ClassIDTextBox.Text)) & " "
        Else
            MsgBox("请选择一个操作")
            Exit Sub
        End If
        Dim obj As New ClassData
        If obj.OpenDB Then
            If obj.ExecuteCommand(TmpCode) Then
                MsgBox("操作成功!")
            Else
                MsgBox("操作失败!")
            End If
            ' The tree is rebuilt whether or not the command succeeded, so it always shows what is
            ' stored.
            ' Under Mono, clearing the tree raises AfterSelect and would load another class into the editor.
            ClassTreeView.SelectedNode = Nothing
            Me.ClassTreeView.Nodes.Clear()
            LoadClassTreeView("select * from SupplierClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
        ' Clearing the mode means a second submit without pressing Add or Edit again reaches the
        ' choose-an-operation branch.
        buttonMode = Nothing
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        ParentIDSetCheckBox.Checked = False
        ClassSubmitButton.Enabled = False
    End Sub
    '删除按钮事件
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        Dim tmpcode As String
        If MessageBox.Show("确定删除该数据？注意，如果该分类包含子类也将会删除！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        If ClassIDTextBox.Text = "" Or ClassIDTextBox.Text = Nothing Then
            MsgBox("请在类别列表中选一个类别再进行操作！")
            Exit Sub
        End If
        ' The row to delete is chosen only by the ClassID in the text box, so a class must be
        ' selected first.
        tmpcode = "Delete From SupplierClass where ClassID=" & InNumFormat(Val(ClassIDTextBox.Text)) & " "
        Dim obj As New ClassData
        If obj.OpenDB Then
            If obj.ExecuteCommand(tmpcode) Then
                MsgBox("删除成功!")
            Else
                MsgBox("删除失败!")
            End If
            Me.ClassTreeView.Nodes.Clear()
            LoadClassTreeView("select * from SupplierClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
        ' "Delete" is not a mode the submit handler acts on, and the submit button is disabled as
        ' well.
        buttonMode = "Delete"
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        ParentIDSetCheckBox.Checked = False
        ClassIDTextBox.Text = ""
        ClassNameLabel.Text = ""
        ParentIDTextBox.Text = 0
        InOrderTextBox.Text = ""
        ClassNameTextBox.Text = ""
        ClassDescribeTextBox.Text = ""
        ClassSubmitButton.Enabled = False
    End Sub
    '设置父类复选框事件
    Private Sub ParentIDSetCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParentIDSetCheckBox.CheckedChanged
        If ParentIDSetCheckBox.Checked = True Then
            If obj.OpenDB Then
                LoadClassComboBox("select * from SupplierClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
                obj.closeDB()
            End If
        Else
            ClassComboBox.Items.Clear()
            ClassComboBox.Text = ""
        End If
    End Sub
    '类别树表点击事件
    Private Sub ClassTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ClassTreeView.AfterSelect
        Dim tmpClass As DataTable
        Dim obj As New ClassData
        If obj.OpenDB Then
            ' The node Tag holds the ClassID string, and Val turns it into the number used in the
            ' query; Rows(0) expects the class to exist.
            tmpClass = obj.GetDateSetNoName("select * from SupplierClass where ClassID=" & Val(ClassTreeView.SelectedNode.Tag)).Tables(0)
            ClassIDTextBox.Text = tmpClass.Rows(0).Item("ClassID").ToString
            ClassComboBox.Text = tmpClass.Rows(0).Item("ParentID").ToString
            ClassNameLabel.Text = tmpClass.Rows(0).Item("ClassName").ToString
            ClassNameTextBox.Text = tmpClass.Rows(0).Item("ClassName").ToString
            InOrderTextBox.Text = tmpClass.Rows(0).Item("InOrder").ToString
            ClassDescribeTextBox.Text = tmpClass.Rows(0).Item("ClassDescribe").ToString
            ParentIDTextBox.Text = tmpClass.Rows(0).Item("ParentID").ToString
            ' Selecting a node cancels a pending Add or Edit until one of those buttons is pressed
            ' again.
            ClassSubmitButton.Enabled = False
            obj.CloseDB()
        End If
    End Sub
    '排序的文本框限定为只能输入数字
    Private Sub InOrderTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InOrderTextBox.KeyPress
        ' Chr(8) is Backspace, so digits and deletions are accepted and every other key is
        ' swallowed.
        If (Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8)) = True Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
    '重置按钮事件
    Private Sub ResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        ' Only the editable fields are cleared; the selected ClassID and buttonMode stay, so a
        ' pending Edit still applies, and an empty name is refused on submit.
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = "0"
        ParentIDSetCheckBox.Checked = False
        InOrderTextBox.Text = ""
        ClassNameTextBox.Text = ""
        ClassDescribeTextBox.Text = ""
    End Sub
    Private Sub SupplierClassManage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When this form was opened from SupplierManage and LastClassFormEdit is True, that form's
        ' class list is reloaded when this one closes.
        If LastClassForm = "SupplierManage" And LastClassFormEdit = True Then
            SupplierManage.ShowClassList()
        End If
        ' Both globals are cleared so that a later opening from elsewhere does not trigger the
        ' reload.
        LastClassForm = ""
        LastClassFormEdit = False
    End Sub
End Class
