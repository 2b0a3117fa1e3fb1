' Exports the form's inbound product grid to a new, visible Excel workbook through late-bound COM
' automation. The first row is a merged title block with the company name, list number PLID, print
' time and remark. When a selected supplier is found in SupplierMain, the title block also carries
' that supplier's details. A header row built from the grid's column headers follows, then one
' bordered row per grid row, then a merged footer row. HangChange tracks the current Excel row as
' each section is written, and the footer depends on CreatorName being set earlier in the same
' method and on ProductCount refreshing ProductCountLabel.
Imports System.Management
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Math
Imports System.Data.OleDb
Imports System.Security.Cryptography

Partial Public Class ProductIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 准备数据到Excel中，并创建Excel
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ProductListExcel()
        ' Declared as Object, so every Excel member used below is resolved at run time rather than
        ' checked when compiling.
        Dim xlApp As Object
        Dim xlBook As Object
        Dim xlSheet As Object
        xlApp = CreateObject("Excel.Application")
        xlApp.visible = True
        xlBook = xlApp.Workbooks.Add()
        ' The window caption joins the company name, "入库单" and the current date formatted as
        ' yyyyMMdd.
        xlBook.Application.ActiveWindow.Caption = (Modcon.CompanyName + "入库单" + Now.ToString("yyyyMMdd"))
        ' The worksheet is looked up by the name "sheet1" in the newly added workbook.
        xlSheet = xlBook.Worksheets("sheet1")

        Dim i As Integer
        Dim RowCount As Integer = ProductInDataGridView.Rows.Count
        Dim ColumnCount As Integer = ProductInDataGridView.Columns.Count
        Dim HangChange As Integer = 1 '记录行变换
        Dim LieChange As Integer = 0 '记录列变换

        Dim TitleString As String

        ' Selecting the range is required because the With block below formats xlApp.selection,
        ' not the range object itself.
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).Select()
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).Font.Name = "黑体"
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).Font.Bold = True
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).Borders.LineStyle = 1
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).RowHeight = 80

        With xlApp.selection
            .HorizontalAlignment = -4108
            .VerticalAlignment = -4108
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = -5002
            ' Merging row 1 across all grid columns lets the title text span the full table width.
            .MergeCells = True
        End With

        ' With no creator chosen, the logged-in UserName is used; CreatorName is read again when
        ' the footer is written.
        If (CreatorComboBox.SelectedIndex = -1) Then
            CreatorName = UserName
        Else
            Dim CreatorItem As item
            CreatorItem = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
            If CreatorItem IsNot Nothing Then
                CreatorName = CreatorItem.text.ToString
            End If
        End If

        ' The default title carries blank supplier placeholders and is kept when no supplier is
        ' selected or found.
        TitleString = ("" & vbLf & Modcon.CompanyName + "入库单" & vbLf & "单号：" + PLID + "  打印时间：" + Now.ToString("yyyy-MM-dd HH:mm:ss") & "  本单备注：" + ListDescribeComboBox.Text & vbLf)

        '供应商
        '=====================================================================
        TitleString &= ("供应商：_____ " + "联系人：_____ " + "客户电话：_____ " + "地址：__________" & vbLf)

        If SupplierComboBox.SelectedIndex = -1 Then
        Else
            Dim SupplierItem As item
            SupplierItem = TryCast(SupplierComboBox.Items(SupplierComboBox.SelectedIndex), item)
            If SupplierItem IsNot Nothing Then
                Dim ClassDataObj As ClassData = New ClassData
                If ClassDataObj.OpenDB Then
                    ' The supplier ID comes from the combo item's value, converted with CInt.
                    Dim SQL As String = "select * From SupplierMain where ID=" & CInt(SupplierItem.value) & ""
                    Dim DataReader As OleDb.OleDbDataReader = ClassDataObj.GetDataReader(SQL)
                    If DataReader.Read Then
                        ' TitleString is rebuilt from scratch rather than appended to, so the
                        ' placeholder supplier line is replaced by real data.
                        TitleString = ("" & vbLf & Modcon.CompanyName + "入库单" & vbLf & "单号：" + PLID + "  打印时间：" + Now.ToString("yyyy-MM-dd HH:mm:ss") & "  本单备注：" + ListDescribeComboBox.Text & vbLf)
                        TitleString &= ("供应商：" + DataReader("MyName").ToString() + " 联系人：" + DataReader("ContactName").ToString() + " 电话：" + DataReader("Telephone").ToString() + " 客户地址：" + DataReader("Address").ToString() + "" & vbLf)
                    End If
                    ' CloseDB is called only on the path where OpenDB succeeded.
                    ClassDataObj.CloseDB()
                End If
            End If
        End If

        '=====================================================================

        xlApp.Cells(HangChange, 1) = TitleString

        ' Row 2 receives the column headers.
        HangChange = HangChange + 1

        '表头
        For LieChange = 0 To ColumnCount - 1
            xlApp.Cells(HangChange, LieChange + 1) = ProductInDataGridView.Columns(LieChange).HeaderText
        Next LieChange

        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).Font.Name = "黑体"
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).Font.Bold = True
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).Borders.LineStyle = 1
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).ColumnWidth = 12


        '内容
        For i = 0 To RowCount - 1
            HangChange = HangChange + 1
            LieChange = 0
            For LieChange = 0 To ColumnCount - 1
                ' Excel cells are 1-based while grid columns are 0-based, hence the LieChange + 1
                ' offset.
                xlApp.Cells(HangChange, LieChange + 1) = ProductInDataGridView.Rows(i).Cells(LieChange).Value.ToString()
            Next
            xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).Borders.LineStyle = 1 '新建Excel表格边框

        Next i

        '最后一行
        HangChange = HangChange + 1

        ' This repeats the select-then-format pattern, this time for the footer row.
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).Select()
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).Font.Name = "黑体"
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).Font.Bold = True
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).Borders.LineStyle = 1
        ' The 180-point height leaves room for the five lines of footer text joined with vbLf.
        xlSheet.Range(xlSheet.Cells(HangChange, 1), xlSheet.Cells(HangChange, ColumnCount)).RowHeight = 180

        Dim xlSelection As Object = xlApp.Selection
        xlSelection.HorizontalAlignment = -4108
        xlSelection.VerticalAlignment = -4108
        xlSelection.WrapText = False
        xlSelection.Orientation = 0
        xlSelection.AddIndent = False
        xlSelection.IndentLevel = 0
        xlSelection.ShrinkToFit = False
        xlSelection.ReadingOrder = -5002
        xlSelection.MergeCells = True
        xlSelection = Nothing

        ' ProductCount runs first so that ProductCountLabel holds current totals when it is read
        ' into the footer.
        ProductCount()
        xlApp.Cells(HangChange, 1) = ProductCountLabel.Text + vbLf + "白单(存根)          红单(客户)          黄单(回单)          蓝单(____)" + vbLf + "打单员：" + CreatorName + " 业务员：_____ 仓管员：_____ 检货员：_____ (收/发)货员：_____" + vbLf + "  电话：" & Telephone & "  传真：" & Facsimile & " 地址：" & Address & vbLf & ModFunction.CompanyDescribeFormat(MyDescribe)

        Dim xlApp2 As Object = xlSheet.PageSetup
        xlApp2 = Nothing

        xlApp.Visible = True

    End Sub

End Class
