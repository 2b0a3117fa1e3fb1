' The Access database as the program reaches it: Login and ClassData on the OLE DB stand-in, over a
' fresh copy of the shipped ZalmeLiaBasic.accdb, with statements as the jobs send them.
Public Class DatabaseTests

    Private Shared Function Value(data As ClassData, sql As String) As Object
        ' This reads the first column of the first row of the first table, so a query with no rows
        ' throws instead of giving Nothing.
        Return data.GetDateSetNoName(sql).Tables(0).Rows(0)(0)
    End Function

    <Fact>
    Public Sub AdminAndDefaultUserLogInToTheMainWindow()
        UI.Run(Sub()
                   For Each account In {"Manager admin", "UserMain 无名用户"}
                       ' Each entry holds the table and the user name, separated by a space. Both
                       ' accounts use password 123, and the program is started again for each.
                       Dim table = account.Split(" "c)(0), name = account.Split(" "c)(1)
                       Dim login = UI.StartProgram()
                       ' The administrator option is set only for the Manager table, so the
                       ' default user logs in against UserMain.
                       login.ManageRadioButton.Checked = (table = "Manager")
                       login.TextBox1.Text = name
                       login.TextBox2.Text = "123"
                       login.LoginButton.PerformClick()
                       Assert.Equal({"恭喜你已成功登录", "欢迎进入系统!"}, UI.Seen)
                       ' Single fails if the login left no main window or more than one.
                       Dim main = Application.OpenForms.OfType(Of MainManage)().Single()
                       Assert.True(main.Visible)
                       Assert.Contains("库存小于或等于0的商品：0件", main.ProductInfoLabel.Text)
                       Dim data As New ClassData
                       data.OpenDB()
                       ' A MyCount of 1 and a LastLoginTime within the last minute show that this
                       ' login wrote both values to the account's row in the fresh database.
                       Assert.Equal(1, CInt(Value(data, "select MyCount from " & table & " where UserName='" & name & "'")))
                       Assert.InRange(CDate(Value(data, "select LastLoginTime from " & table & " where UserName='" & name & "'")), Now.AddMinutes(-1), Now)
                       data.CloseDB()
                       ' Seen is cleared so the second account's boxes are compared on their own.
                       UI.Seen.Clear()
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub WrongPasswordCountsDownToClosingAndEmptyNameIsRefused()
        UI.Run(Sub()
                   Dim login = UI.StartProgram()
                   ' Setting 5 makes the countdown known: the five wrong passwords leave 4, 3, 2,
                   ' 1 and 0 tries, and the last one closes the form. It is set back to 5
                   ' afterwards for the tests that follow.
                   Modcon.TryLoginNum = 5
                   AddHandler login.FormClosed, Sub() UI.Seen.Add("[closed]")
                   login.ManageRadioButton.Checked = True
                   ' The empty name is refused with its own message and does not use up a try,
                   ' since the countdown after it still starts at 4.
                   login.TextBox1.Text = ""
                   login.LoginButton.PerformClick()
                   login.TextBox1.Text = "admin"
                   login.TextBox2.Text = "1234"
                   For i = 1 To 5
                       login.LoginButton.PerformClick()
                   Next
                   Modcon.TryLoginNum = 5
                   Dim tries = From n In {4, 3, 2, 1, 0} Select "密码和账号不符，请重试，并检查该账号是否存在。" & vbLf & "你当前还有" & n & "次尝试登录机会！"
                   Assert.Equal({"用户名不能为空"}.Concat(tries).Concat({"[closed]"}), UI.Seen)
               End Sub)
    End Sub

    <Fact>
    Public Sub NewListIsTheTopOneByIdAndDatesSelectByDay()
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim data As New ClassData
                   data.OpenDB()
                   For Each note In {"a", "b"}
                       ' Now() is written as Access SQL, the way the jobs send it, and the check
                       ' below needs it to store the current time.
                       Assert.True(data.ExecuteCommand("insert into ProductInList (CreatorID,SupplierID,RecordTime,MyDescribe,MakeUpLevel,MakeUpLevelDepth,IsValid,StoreType) values(1,1,Now(),'" & note & "',0,0,1,0) "))
                   Next
                   ' Descending order with top 1 picks the newest list, which must be the second
                   ' insert, the one with note b.
                   Dim dr = data.GetDataReader("select top 1 ID from ProductInList order by ID desc")
                   Assert.True(dr.Read)
                   Assert.Equal("b", Value(data, "select MyDescribe from ProductInList where ID=" & dr("ID")))
                   dr.Close()
                   Assert.InRange(CDate(Value(data, "select RecordTime from ProductInList where MyDescribe='b'")), Now.AddMinutes(-1), Now)
                   ' The four times lie around the range used below: one is a second before its
                   ' start and one a second after its end. Only the two between them count, giving
                   ' 2.
                   For Each day In {"2024-03-04 23:59:59", "2024-03-05 08:00:00", "2024-03-06 18:00:00", "2024-03-07 00:00:01"}
                       data.ExecuteCommand("insert into ProductIn (ProductID,InPrice,InNum,ProductInListID,RecordTime,IsValid,MyDescribe) values(1,1,1,1,'" & day & "',1,'') ")
                   Next
                   Assert.Equal(2, CInt(Value(data, "select count(*) from ProductIn A where A.IsValid=1 And A.RecordTime Between #2024-03-05 00:00:00# and #2024-03-07 00:00:00#")))
                   data.CloseDB()
               End Sub)
    End Sub

    <Fact>
    Public Sub JoinedTextStaysTextAndAddedColumnsTakeValues()
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim data As New ClassData
                   data.OpenDB()
                   data.ExecuteCommand("insert into ProductMain (ClassID,MyName,IsValid) values(1,'w',1)")
                   data.ExecuteCommand("insert into ProductIn (ProductID,InPrice,InNum,ProductInListID,RecordTime,IsValid,MyDescribe) values(1,1,1,1,Now(),1,'note') ")
                   ' Here + on text must join instead of add, and Left keeps at most 200
                   ' characters, giving note followed by the bracketed text.
                   data.ExecuteCommand("Update ProductIn set IsValid=0,MyDescribe=Left(MyDescribe+'(admin,2024-03-05 10:00:00)',200)  where ID=1")
                   Assert.Equal("note(admin,2024-03-05 10:00:00)", Value(data, "select MyDescribe from ProductIn where ID=1"))
                   ' & joins the numbers ClassID 1 and ID 1 into text, giving C1ID1.
                   data.ExecuteCommand("update ProductMain set Barcode='C'&ClassID&'ID'&ID where ID=1")
                   Assert.Equal("C1ID1", Value(data, "select Barcode from ProductMain where ID=1"))
                   Assert.False(data.GetDateSet("select top 1 * from ProductMain", "ProductMain").Tables("ProductMain").Columns.Contains("Price5"))
                   ' The new column must accept the text '2.5' as the number 2.5 and return it
                   ' through an alias with a Chinese name.
                   data.ExecuteCommand("alter table ProductMain add Price5 float default 0 ")
                   data.ExecuteCommand("update ProductMain set Price5=0 ")
                   data.ExecuteCommand("update ProductMain set Price5='2.5' where ID=1")
                   Assert.Equal(2.5, CDbl(Value(data, "select A.Price5 as 价格5 from ProductMain A where A.ID=1")))
                   ' None of these statements may have raised an error box.
                   Assert.Empty(UI.Seen)
                   data.CloseDB()
               End Sub)
    End Sub

    <Fact>
    Public Sub BadStatementIsReportedAndLaterWritesStillCommit()
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim data As New ClassData
                   data.OpenDB()
                   ' The bad column makes ExecuteCommand return False and report once, naming the
                   ' column. The next write must still return True and, read again after closing
                   ' and reopening, must still be there.
                   Assert.False(data.ExecuteCommand("update ProductMain set NoSuchColumn=1"))
                   Assert.True(data.ExecuteCommand("update CommonSetting set ItemValue='x' where ItemKey='MyNote'"))
                   data.CloseDB()
                   Assert.Single(UI.Seen)
                   Assert.Contains("NoSuchColumn", UI.Seen(0))
                   data.OpenDB()
                   Assert.Equal("x", Value(data, "select ItemValue from CommonSetting where ItemKey='MyNote'"))
                   data.CloseDB()
               End Sub)
    End Sub
End Class
