' Prints one sheet for a goods list held in a DataGridView: a note box, a title and header lines,
' a bordered table with one row per grid row, a summary row, and footer text. The constructor only
' stores the header, body and footer texts, their line counts, the grid, a type code that picks
' how cells are looked up, and the document number. OnPrintPage does all the layout top-down,
' moving a Y cursor and, inside each table row, an X cursor. Which columns appear, their widths
' and their left-to-right order come from the shared Modcon settings: a column prints only when
' its width is above zero, and columns are taken in ascending order number. Sizes are multiples of
' X_unit and Y_unit, and HasMorePages is set to False, so each print job ends after this one page.
Imports System.Drawing.Printing

Public Class StringPrintDocument : Inherits PrintDocument
    ''' <summary>
    ''' StrHeadRow, StrHeadRow2 and StrEndRow are multipliers for a text line height: after StrHead,
    ''' StrHead2 or StrEnd is drawn, the Y cursor moves down that many lines of the font then in
    ''' use.
    ''' </summary>
    Private StrHeadRow As Integer
    Private StrHeadRow2 As Integer
    Private StrBodyRow As Integer
    Private StrBodyRow2 As Integer
    Private StrEndRow As Integer
    Private StrEndRow2 As Integer
    Private StrHead As String '打印第1行
    Private StrHead2 As String '打印第2行
    Private StrBody As String '打印第1行
    Private StrBody2 As String '打印第2行
    Private StrEnd As String '打印第1行
    Private StrEnd2 As String '打印第2行
    ''' <summary>
    ''' Type 1 or 3 reads grid cells by position (name 1, category 2, spec 3, price 4, quantity 5,
    ''' unit 6, subtotal 7, barcode 8, remark 9). Type 2 or 4 reads them by column header text, and
    ''' price, quantity and remark use different headers for 2 and 4. Any other value assigns
    ''' nothing, so a cell keeps the value left by an earlier column or row, or the initial "" or 0.
    ''' </summary>
    Private DataGridViewPrintType As Integer '打印标题选择1现金零售单；2入库单；3拣货单；4出库单；5供货单；6退货单；7，盘点单；
    ''' <summary>
    ''' Printed in the narrow side label next to the table, together with the page count text.
    ''' </summary>
    Private PLID As String '单号
    Private StringToPrint As String ' 要打印的内容
    ''' <summary>
    ''' PrintFont is a field that OnPrintPage reassigns many times. Its value at the end of one page
    ''' is still in place when the next OnPrintPage call begins.
    ''' </summary>
    Private PrintFont As Font = New Font("宋体", 10) ' 打印字体
    ''' <summary>
    ''' TableFont is replaced for every table row and every cell. TableFontBig and TableFontSmall
    ''' are the two sizes a cell can choose between, recreated each row so every third row can be
    ''' bold italic.
    ''' </summary>
    Private TableFont As Font = New Font("宋体", 10) ' 表格打印字体
    Private TableFontBig As Font = New Font("宋体", 10) ' 表格大号打印字体
    Private TableFontSmall As Font = New Font("宋体", 8) ' 表格小号打印字体
    Private TableFontDescribe As Font = New Font("宋体", 8) ' 表格打印备注字体
    Private HeadFont As Font = New Font("黑体", 12, FontStyle.Underline) ' 打印大标题字体
    Private SubHeadFont As Font = New Font("楷体_GB2312", 10, FontStyle.Regular) ' 打印小标题字体
    Private HeadText As String ' 报表头
    Private SubHeadLeftText As String ' 小标题的左部份
    Private SubHeadRightText As String '小标题的右部份
    Private HeadHeight As Integer = 40
    Private SubHeadHeight As Integer = 30
    Private FootFont As Font = New Font("黑体", 12, FontStyle.Underline) ' 打印页脚字体
    Private SubFootFont As Font = New Font("楷体_GB2312", 10, FontStyle.Regular) ' 打印页脚小标题字体
    Private FootText As String ' 报表尾
    Private SubFootLeftText As String ' 页脚小标题的左部份
    Private SubfootRightText As String '页脚小标题的右部份
    Private FootHeight As Integer = 40
    Private SubFootHeight As Integer = 30
    ''' <summary>
    ''' This is a field initializer, so it uses the 10 pt TableFont set on the line above and is
    ''' fixed for the object's lifetime, whatever TableFont is later. 10 * 0.72 = 7.2, stored as
    ''' Integer 7, so a Modcon column width of 20 gives a 140-unit cell.
    ''' </summary>
    Private X_unit As Integer = TableFont.SizeInPoints * 0.72 'X轴的正方形标准，一个汉字宽度为2个这个长度，一个英数字为1个这个长度
    ''' <summary>
    ''' Font.Height here is measured for the screen, not the printer, and the product is rounded to
    ''' Integer. Every table row, note box line and side label height is a multiple of this value.
    ''' </summary>
    Private Y_unit As Integer = TableFont.Height * 1.5 'Y轴的正方形标准,行的高度
    ''' <summary>
    ''' Holds text like "第2页，共3页", built in the row loop when a row starts a new page.
    ''' </summary>
    Private PrintPageCount As String '打印页数
    Private PrintingLineNumber As Integer = 0   '发送给打印机的进度，正在处理的行
    Private PageRecordNumber As Integer '每页打印的行数
    Private PrintingPageNumber As Integer = 0   '发送给打印机的进度，正在处理的页面
    Private PageNumber As Integer   '是现在正在打印第几页
    Private PrintRecordLeave As Integer  '总共还剩多少行需要打印
    Private PrintRecordComplete As Integer = 0 '已完成的行数
    Private PrintRecordNumber As Integer    '每页要打印的行数
    Private Totalpage As Integer  '总页数
    Private DataGridColumn As DataColumn
    Private DataGridRow As DataRow
    Private InPutDataTable As New DataTable  '要打印的DataTable
    ''' <summary>
    ''' The constructor replaces this empty grid with the caller's grid. The reference is kept, so
    ''' the rows printed are whatever the grid holds when OnPrintPage runs.
    ''' </summary>
    Private PrintDataGridView As New DataGridView()   '打印用的DATAGRIDVIEW
    Private Cols As Integer   '列数
    Private Rows As Integer = 0   '行数
    Private Pleft As Integer '当前打印页面的边距信息
    Private Ptop As Integer
    Private Pright As Integer
    Private Pbottom As Integer
    Private Pwidth As Integer
    Private Pheigh As Integer
    ''' <summary>
    ''' The black brush used for most text. Some captions and free lines pass Brushes.Black directly
    ''' instead.
    ''' </summary>
    Private DrawBrush As New SolidBrush(Color.Black)

    '初始化
    Public Sub New(ByVal StrHead As String, ByVal StrHeadRow As Integer, ByVal StrHead2 As String, ByVal StrHeadRow2 As Integer, _
                   ByVal StrBody As String, ByVal StrBodyRow As Integer, ByVal StrBody2 As String, ByVal StrBodyRow2 As Integer, _
                   ByVal StrEnd As String, ByVal StrEndRow As Integer, ByVal StrEnd2 As String, ByVal StrEndRow2 As Integer, ByVal PrintDataGridView As DataGridView, _
                   ByVal DataGridViewPrintType As Integer, ByVal PLID As String)
        ' Only stores the arguments and checks none of them. Nulls or a mismatched type code
        ' surface later, inside OnPrintPage.
        Me.StrHead = StrHead
        Me.StrHead2 = StrHead2
        Me.StrBody = StrBody
        Me.StrBody2 = StrBody2
        Me.StrEnd = StrEnd
        Me.StrEnd2 = StrEnd2
        '一共书写的行数
        Me.StrHeadRow = StrHeadRow
        Me.StrHeadRow2 = StrHeadRow2
        Me.StrBodyRow = StrBodyRow
        Me.StrBodyRow2 = StrBodyRow2
        Me.StrEndRow = StrEndRow
        Me.StrEndRow2 = StrEndRow2
        Me.PrintDataGridView = PrintDataGridView
        Me.DataGridViewPrintType = DataGridViewPrintType
        Me.PLID = PLID
    End Sub

    '开始打印时
    Protected Overrides Sub OnBeginPrint(ByVal ev As System.Drawing.Printing.PrintEventArgs)
        ' Only forwards to the base class, which raises the BeginPrint event. No per-job counters
        ' are reset here; OnPrintPage recomputes everything it needs on each call.
        MyBase.OnBeginPrint(ev)
    End Sub

    '打印页面时，每打印一页都调用一次
    Protected Overrides Sub OnPrintPage(ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        ' The base call raises the PrintPage event first, so any attached handler draws before
        ' this layout. Under Mono it still draws on the real page graphics, because ev is swapped
        ' only on the next lines.
        MyBase.OnPrintPage(ev)
        ' Mono's print graphics draw lines in the page unit (1/100 inch) but text in points whatever the page
        ' unit, and Font.GetHeight(Graphics) follows the page unit only: no unit and scale fit all three. There
        ' the page is drawn on a 300 dpi bitmap counted in 1/100 inch, put on the print page at the end.
        Dim PageGraphics As Graphics = Nothing
        Static PageImage As Bitmap ' kept till the next page: cairo reads it only when the page is sent
        ' Type.GetType("Mono.Runtime") returns Nothing on other runtimes, so there PageGraphics
        ' stays Nothing and everything below draws straight onto the printer graphics. Under Mono,
        ' ev is replaced with new arguments that carry the same bounds and settings, so all code
        ' below is unchanged.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then PageGraphics = ev.Graphics : PageImage = New Bitmap(ev.PageBounds.Width * 3, ev.PageBounds.Height * 3) : ev = New PrintPageEventArgs(Graphics.FromImage(PageImage), ev.MarginBounds, ev.PageBounds, ev.PageSettings) : ev.Graphics.ScaleTransform(3, 3)

        Dim Counter As Integer = 0  '计数器
        ' Margins come from Modcon, not from ev.MarginBounds, so the printer's own margin settings
        ' do not move the layout. The extra 10 shifts the whole table right by 10 units.
        Dim X_Pos As Single = Modcon.LeftMargin + 10 'X轴从左边距加10个象素开始书写
        Dim Y_Top As Single = Modcon.TopMargin '上边距
        Dim StrRowheight As Single = ev.MarginBounds.Height / PrintFont.GetHeight(ev.Graphics) * StrHeadRow + PrintFont.GetHeight(ev.Graphics) * StrBodyRow + PrintFont.GetHeight(ev.Graphics) * StrEndRow
        Dim Y_Pos As Single = Y_Top      '从上边距开始书写
        Dim StringFormat As System.Drawing.StringFormat =
        New System.Drawing.StringFormat()    '单元格文字靠左居中
        Dim StringFormat2 As System.Drawing.StringFormat =
        New System.Drawing.StringFormat()    '单元格文字靠右居中
        Dim StringFormat3 As System.Drawing.StringFormat =
        New System.Drawing.StringFormat()    '单元格文字居中
        Dim StringFormat4 As System.Drawing.StringFormat =
        New System.Drawing.StringFormat()    '备注文字靠左上
        Dim StringFormat5 As System.Drawing.StringFormat =
        New System.Drawing.StringFormat()    '单号页码文字居中靠上
        ' RectF is an integer Rectangle, so every Single, Double or Decimal assigned to it is
        ' rounded. For example, X_unit * 1.8 = 7 * 1.8 = 12.6 is stored as 13.
        Dim RectF As Rectangle '指定的位置来写入相应的文字
        ' LastColumnInOrder and NowColumnInOrder drive the column ordering: each pass picks the
        ' smallest order number greater than the previous pick. 100000 is the "nothing found yet"
        ' start value.
        Dim LastColumnInOrder As Decimal '上一个循环得到的列的序列号
        Dim NowColumnInOrder As Decimal '本次循环得到的列的序列号
        Dim Columnwidth As Decimal '准备要分配的列的宽度
        Dim TableColumnWidth As Double
        Dim PrintStringCell As String
        Dim PrintPageCount2 As String
        Dim FreeMemo As Font
        Dim seed As Integer
        Dim SeedNumber As Integer

        ' Each FormatFlags assignment replaces the previous one. These formats therefore end with
        ' FitBlackBox only, while StringFormat4 keeps LineLimit.
        StringFormat.LineAlignment = StringAlignment.Center
        StringFormat.FormatFlags = StringFormatFlags.LineLimit
        StringFormat.FormatFlags = StringFormatFlags.FitBlackBox
        StringFormat.Alignment = StringAlignment.Near '在X轴上面靠左输入

        StringFormat2.LineAlignment = StringAlignment.Center
        StringFormat2.FormatFlags = StringFormatFlags.LineLimit
        StringFormat2.FormatFlags = StringFormatFlags.FitBlackBox
        StringFormat2.Alignment = StringAlignment.Far '在X轴上面靠右输入

        StringFormat3.LineAlignment = StringAlignment.Center
        StringFormat3.FormatFlags = StringFormatFlags.LineLimit
        StringFormat3.FormatFlags = StringFormatFlags.FitBlackBox
        StringFormat3.Alignment = StringAlignment.Center '在X轴上面居中输入

        StringFormat4.LineAlignment = StringAlignment.Near
        StringFormat4.FormatFlags = StringFormatFlags.LineLimit
        StringFormat4.Alignment = StringAlignment.Near

        StringFormat5.LineAlignment = StringAlignment.Near
        StringFormat5.Alignment = StringAlignment.Center
        StringFormat5.FormatFlags = StringFormatFlags.LineLimit
        StringFormat5.FormatFlags = StringFormatFlags.FitBlackBox

        ' One rectangle is reused for every cell and box. Each block sets the X, Y, Width and
        ' Height it needs, and the X value left behind by one block is where the next cell starts.
        RectF = New Rectangle '在打印象素矩阵中想要写入汉字的位置和大小
        Dim CellPen As Pen = New Pen(Brushes.Black, 1.0F) '给单元格画边线的笔

        ' CInt rounds the Modcon value. A value of 0 with more than 18 grid rows makes the Mod
        ' below raise DivideByZeroException.
        PrintRecordNumber = CInt(Modcon.PrintRecordNumber) '得到每页需要打印的行数
        ' The first page is counted as holding 18 rows and each later page PrintRecordNumber rows.
        ' With 40 rows and 20 per page: 22 rows are left over, 22 Mod 20 = 2, so 22 \ 20 + 1 + 1 =
        ' 3 pages. With 38 rows: 20 Mod 20 = 0, so 1 + 1 = 2 pages.
        If PrintDataGridView.Rows.Count > 18 Then
            If (PrintDataGridView.Rows.Count - 18) Mod PrintRecordNumber = 0 Then
                Totalpage = (PrintDataGridView.Rows.Count - 18) \ PrintRecordNumber + 1
            Else
                Totalpage = (PrintDataGridView.Rows.Count - 18) \ PrintRecordNumber + 1 + 1 '有余数时最后一页必须加1
            End If
        Else
            Totalpage = 1
        End If

        '得到列的宽度的合计
        Dim PrintTableTitleColumn As Decimal = 0  '需要打印的列的宽度，一个汉字为2，一个字母为1，在写范围时，要乘以X_unit
        ' PrintTableTitleColumn is the table's total width in X_unit units, counting only columns
        ' wider than zero. For widths ID 4, Name 30 and Num 8 it is 42, which is 294 units once
        ' multiplied by X_unit.
        Dim PrintTableColumnCount As Integer = 0 '需要打印的列数
        Dim RecordsPerPrintPage As Decimal = 0
        ' These cell holders are set once per page, not once per row. A type code that assigns
        ' nothing leaves the previous row's value in place.
        Dim PrintStringHead As String = ""  '条形码
        Dim PrintString As String = ""    '名称
        Dim PrintString2 As String = ""   '类别
        Dim PrintStringNumber As String = ""    '规格
        Dim PrintPrice As Decimal = 0 '价格
        Dim PrintNum As Decimal = 0 '数量
        Dim PrintStringUnit As String = "" '单位
        Dim PrintSubtotal As Decimal = 0 '小计
        Dim PrintDescribe As String = "" '备注

        If Modcon.IDColumnWidth > 0 Then
            PrintTableTitleColumn = PrintTableTitleColumn + Modcon.IDColumnWidth
            PrintTableColumnCount = PrintTableColumnCount + 1 '列数加1
        End If
        If Modcon.BarcodeColumnWidth > 0 Then
            PrintTableTitleColumn = PrintTableTitleColumn + Modcon.BarcodeColumnWidth
            PrintTableColumnCount = PrintTableColumnCount + 1 '列数加1
        End If
        If Modcon.NameColumnWidth > 0 Then
            PrintTableTitleColumn = PrintTableTitleColumn + Modcon.NameColumnWidth
            PrintTableColumnCount = PrintTableColumnCount + 1 '列数加1
        End If
        If Modcon.TypeColumnWidth > 0 Then
            PrintTableTitleColumn = PrintTableTitleColumn + Modcon.TypeColumnWidth
            PrintTableColumnCount = PrintTableColumnCount + 1 '列数加1
        End If
        If Modcon.ModelStandardColumnWidth > 0 Then
            PrintTableTitleColumn = PrintTableTitleColumn + Modcon.ModelStandardColumnWidth
            PrintTableColumnCount = PrintTableColumnCount + 1 '列数加1
        End If
        If Modcon.PriceColumnWidth > 0 Then
            PrintTableTitleColumn = PrintTableTitleColumn + Modcon.PriceColumnWidth
            PrintTableColumnCount = PrintTableColumnCount + 1 '列数加1
        End If
        If Modcon.NumColumnWidth > 0 Then
            PrintTableTitleColumn = PrintTableTitleColumn + Modcon.NumColumnWidth
            PrintTableColumnCount = PrintTableColumnCount + 1 '列数加1
        End If
        If Modcon.UnitColumnWidth > 0 Then
            PrintTableTitleColumn = PrintTableTitleColumn + Modcon.UnitColumnWidth
            PrintTableColumnCount = PrintTableColumnCount + 1 '列数加1
        End If
        If Modcon.SubtotalColumnWidth > 0 Then
            PrintTableTitleColumn = PrintTableTitleColumn + Modcon.SubtotalColumnWidth
            PrintTableColumnCount = PrintTableColumnCount + 1 '列数加1
        End If
        If Modcon.DescribeColumnWidth > 0 Then
            PrintTableTitleColumn = PrintTableTitleColumn + Modcon.DescribeColumnWidth
            PrintTableColumnCount = PrintTableColumnCount + 1 '列数加1
        End If
        ' VB compares Nothing = "" as True, so either test alone would skip a missing note. The
        ' empty Then branch means the box is drawn only for a non-empty note.
        If String.IsNullOrEmpty(Modcon.MyNote) Or Modcon.MyNote = "" Then

        Else
            RectF.X = X_Pos
            PrintFont = New Font("宋体", 8)
            ' The box is 30 units wide and starts 28 units inside the table width, so its right
            ' edge sits 2 units past the table's right edge. With a total of 42 it spans units 14
            ' to 44.
            RectF.X = RectF.X + X_unit * ((PrintTableTitleColumn - 30) + 2)
            RectF.Y = Y_Pos
            RectF.Width = X_unit * 30
            ' One Y_unit row per 50 StrLen units, rounded up. A StrLen of 120 gives Ceiling(2.4) =
            ' 3 rows.
            RectF.Height = (Y_unit * Math.Ceiling(StrLen(Modcon.MyNote) / 50))
            ev.Graphics.DrawString(InStringFormat(Modcon.MyNote), PrintFont, DrawBrush, RectF, StringFormat4)
            ev.Graphics.DrawRectangle(CellPen, RectF)

        End If

        RectF.X = X_Pos
        PrintFont = New Font("宋体", 14, FontStyle.Bold)
        RectF.X = RectF.X
        RectF.Y = Y_Pos
        ' Sums all ten widths, including zero ones. When no width is negative this equals
        ' PrintTableTitleColumn, so the title is centred over exactly the table width.
        RectF.Width = X_unit * (Modcon.IDColumnWidth + Modcon.BarcodeColumnWidth + Modcon.NameColumnWidth + Modcon.TypeColumnWidth + Modcon.ModelStandardColumnWidth + Modcon.PriceColumnWidth + Modcon.NumColumnWidth + Modcon.UnitColumnWidth + Modcon.SubtotalColumnWidth + Modcon.DescribeColumnWidth)
        RectF.Height = Y_unit
        ev.Graphics.DrawString(InStringFormat(StrHead), PrintFont, DrawBrush, RectF, StringFormat3) ' 将表头写入
        ' PrintFont is now the 14 pt bold title font, so the cursor moves StrHeadRow lines of that
        ' larger height.
        Y_Pos = Y_Pos + PrintFont.GetHeight(ev.Graphics) * StrHeadRow

        ' This font is sized in pixels, not points, unlike every other font here.
        FreeMemo = New Font("黑体", 10, FontStyle.Underline, GraphicsUnit.Pixel)
        PrintPageCount2 = "(示例科技www.vendor.example)"

        ' The caption is placed 35 units left of the table's right edge, and vertically 8 units
        ' plus one title line below the top margin. It does not move Y_Pos.
        ev.Graphics.DrawString(InStringFormat(PrintPageCount2), FreeMemo, System.Drawing.Brushes.Black,
            X_Pos + X_unit * (PrintTableTitleColumn - 35), Y_Top + 8 + PrintFont.GetHeight(ev.Graphics) * 1, _
            New System.Drawing.StringFormat())

        If (String.IsNullOrEmpty(Modcon.ListAccessDescribe) Or Trim(Modcon.ListAccessDescribe) = "") Then

        Else
            PrintFont = New Font("宋体", 10)
            ' The remark is drawn one 10 pt line above the current cursor, inside the space the
            ' title block already reserved, and Y_Pos is not advanced.
            ev.Graphics.DrawString(InStringFormat("本单备注：" & Modcon.ListAccessDescribe), PrintFont, System.Drawing.Brushes.Black, X_Pos + 10, Y_Pos - PrintFont.GetHeight(ev.Graphics) * 1, _
                New System.Drawing.StringFormat())
        End If

        PrintFont = New Font("宋体", 10)
        ' Drawn with InStringFormat and a 10-unit indent. StrHeadRow2 lines of 10 pt text are then
        ' skipped.
        ev.Graphics.DrawString(InStringFormat(StrHead2), PrintFont, System.Drawing.Brushes.Black, X_Pos + 10, Y_Pos, _
             New System.Drawing.StringFormat()) '页头第二个自由行的文字
        Y_Pos = Y_Pos + PrintFont.GetHeight(ev.Graphics) * StrHeadRow2

        NowColumnInOrder = 100000
        LastColumnInOrder = -1
        Columnwidth = 0

        RectF.X = X_Pos

        TableFont = New Font("黑体", 10, FontStyle.Bold)
        PrintStringCell = ""
        TableColumnWidth = 0
        '打印标题
        NowColumnInOrder = 100000
        LastColumnInOrder = -1
        Columnwidth = 0

        ' Eleven passes cover up to ten distinct order numbers. After they run out,
        ' NowColumnInOrder stays 100000 and no column matches. Example: ID=1, Name=3, Num=2 gives
        ' ID, then Num, then Name. Order values below 0 are never picked, because the first pass
        ' needs a value above -1. A zero-width column still uses up its pass.
        For seed = 0 To 10
            NowColumnInOrder = 100000
            '找出大于上一个序号的最小序号
            If (Modcon.IDColumnInOrder > LastColumnInOrder) And (Modcon.IDColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.IDColumnInOrder
            If (Modcon.BarcodeColumnInOrder > LastColumnInOrder) And (Modcon.BarcodeColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.BarcodeColumnInOrder
            If (Modcon.NameColumnInOrder > LastColumnInOrder) And (Modcon.NameColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.NameColumnInOrder
            If (Modcon.TypeColumnInOrder > LastColumnInOrder) And (Modcon.TypeColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.TypeColumnInOrder
            If (Modcon.ModelStandardColumnInOrder > LastColumnInOrder) And (Modcon.ModelStandardColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.ModelStandardColumnInOrder
            If (Modcon.PriceColumnInOrder > LastColumnInOrder) And (Modcon.PriceColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.PriceColumnInOrder
            If (Modcon.NumColumnInOrder > LastColumnInOrder) And (Modcon.NumColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.NumColumnInOrder
            If (Modcon.UnitColumnInOrder > LastColumnInOrder) And (Modcon.UnitColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.UnitColumnInOrder
            If (Modcon.SubtotalColumnInOrder > LastColumnInOrder) And (Modcon.SubtotalColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.SubtotalColumnInOrder
            If (Modcon.DescribeColumnInOrder > LastColumnInOrder) And (Modcon.DescribeColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.DescribeColumnInOrder
            LastColumnInOrder = NowColumnInOrder '赋值到上个点，为下次循环做准备


            ' Columns that share an order number are all drawn in the same pass, in the fixed
            ' sequence of these If blocks, each moving RectF.X on by its own width.
            If (Modcon.IDColumnWidth > 0) And (Modcon.IDColumnInOrder = NowColumnInOrder) Then
                RectF.X = RectF.X
                RectF.Y = Y_Pos
                RectF.Width = Modcon.IDColumnWidth * X_unit
                RectF.Height = Y_unit '打印一行占用的距离
                ev.Graphics.DrawString("序号", TableFont, DrawBrush, RectF, StringFormat) ' 将表头写入
                ev.Graphics.DrawRectangle(CellPen, RectF)
                RectF.X = RectF.X + (Modcon.IDColumnWidth * X_unit)

            End If
            If (Modcon.BarcodeColumnWidth > 0) And (Modcon.BarcodeColumnInOrder = NowColumnInOrder) Then
                RectF.Y = Y_Pos
                RectF.Width = Modcon.BarcodeColumnWidth * X_unit
                RectF.Height = Y_unit '打印一行占用的距离
                ev.Graphics.DrawString("条型码", TableFont, DrawBrush, RectF, StringFormat) ' 将表头写入
                ev.Graphics.DrawRectangle(CellPen, RectF)
                RectF.X = RectF.X + (Modcon.BarcodeColumnWidth * X_unit)

            End If
            If (Modcon.NameColumnWidth > 0) And (Modcon.NameColumnInOrder = NowColumnInOrder) Then
                RectF.Y = Y_Pos
                RectF.Width = Modcon.NameColumnWidth * X_unit
                RectF.Height = Y_unit '打印一行占用的距离
                PrintStringCell = "名称"
                TableColumnWidth = 0
                ' When Name shares its order number with Type or ModelStandard, the header text
                ' lists the shared names too, for example "名称 类别". A Type column with the same
                ' order and a positive width would still print its own cell as well.
                If Modcon.NameColumnInOrder = Modcon.TypeColumnInOrder Then PrintStringCell = PrintStringCell & " 类别"
                If Modcon.NameColumnInOrder = Modcon.ModelStandardColumnInOrder Then PrintStringCell = PrintStringCell & " 规格"
                ev.Graphics.DrawString(PrintStringCell, TableFont, DrawBrush, RectF, StringFormat) ' 将表头写入
                ev.Graphics.DrawRectangle(CellPen, RectF)
                RectF.X = RectF.X + (Modcon.NameColumnWidth * X_unit)
            End If
            If (Modcon.TypeColumnWidth > 0) And (Modcon.TypeColumnInOrder = NowColumnInOrder) Then
                RectF.Y = Y_Pos
                RectF.Width = Modcon.TypeColumnWidth * X_unit
                RectF.Height = Y_unit '打印一行占用的距离
                PrintStringCell = "类别"
                TableColumnWidth = 0
                If Modcon.TypeColumnInOrder = Modcon.NameColumnInOrder Then PrintStringCell = PrintStringCell & " 名称"
                If Modcon.TypeColumnInOrder = Modcon.ModelStandardColumnInOrder Then PrintStringCell = PrintStringCell & " 规格"
                ev.Graphics.DrawString(PrintStringCell, TableFont, DrawBrush, RectF, StringFormat) ' 将表头写入
                ev.Graphics.DrawRectangle(CellPen, RectF)
                RectF.X = RectF.X + (Modcon.TypeColumnWidth * X_unit)
            End If
            If (Modcon.ModelStandardColumnWidth > 0) And (Modcon.ModelStandardColumnInOrder = NowColumnInOrder) Then
                RectF.Y = Y_Pos
                RectF.Width = Modcon.ModelStandardColumnWidth * X_unit
                RectF.Height = Y_unit '打印一行占用的距离
                PrintStringCell = "规格"
                TableColumnWidth = 0
                If Modcon.ModelStandardColumnInOrder = Modcon.NameColumnInOrder Then PrintStringCell = PrintStringCell & " 名称"
                If Modcon.ModelStandardColumnInOrder = Modcon.TypeColumnInOrder Then PrintStringCell = PrintStringCell & " 类别"
                ev.Graphics.DrawString(PrintStringCell, TableFont, DrawBrush, RectF, StringFormat) ' 将表头写入
                ev.Graphics.DrawRectangle(CellPen, RectF)
                RectF.X = RectF.X + (Modcon.ModelStandardColumnWidth * X_unit)
            End If
            If (Modcon.PriceColumnWidth > 0) And (Modcon.PriceColumnInOrder = NowColumnInOrder) Then
                RectF.Y = Y_Pos
                RectF.Width = Modcon.PriceColumnWidth * X_unit
                RectF.Height = Y_unit '打印一行占用的距离
                ev.Graphics.DrawString("价格", TableFont, DrawBrush, RectF, StringFormat) ' 将表头写入
                ev.Graphics.DrawRectangle(CellPen, RectF)
                RectF.X = RectF.X + (Modcon.PriceColumnWidth * X_unit)
            End If
            If (Modcon.NumColumnWidth > 0) And (Modcon.NumColumnInOrder = NowColumnInOrder) Then
                RectF.Y = Y_Pos
                RectF.Width = Modcon.NumColumnWidth * X_unit
                RectF.Height = Y_unit '打印一行占用的距离
                ev.Graphics.DrawString("数量", TableFont, DrawBrush, RectF, StringFormat) ' 将表头写入
                ev.Graphics.DrawRectangle(CellPen, RectF)
                RectF.X = RectF.X + (Modcon.NumColumnWidth * X_unit)
            End If
            If (Modcon.UnitColumnWidth > 0 And Modcon.UnitColumnInOrder = NowColumnInOrder) Then
                ' The unit header shows the package-count suffix whenever PackageNumColumnWidth is
                ' positive, even though that width is not itself a printed column.
                If Modcon.PackageNumColumnWidth > 0 Then PrintStringCell = "单位{包装数}" Else PrintStringCell = "单位"
                RectF.Y = Y_Pos
                RectF.Width = Modcon.UnitColumnWidth * X_unit
                RectF.Height = Y_unit '打印一行占用的距离
                ev.Graphics.DrawString(PrintStringCell, TableFont, DrawBrush, RectF, StringFormat) ' 将表头写入
                ev.Graphics.DrawRectangle(CellPen, RectF)
                RectF.X = RectF.X + (Modcon.UnitColumnWidth * X_unit)
            End If
            If (Modcon.SubtotalColumnWidth > 0) And (Modcon.SubtotalColumnInOrder = NowColumnInOrder) Then
                RectF.Y = Y_Pos
                RectF.Width = Modcon.SubtotalColumnWidth * X_unit
                RectF.Height = Y_unit '打印一行占用的距离
                ev.Graphics.DrawString("小计", TableFont, DrawBrush, RectF, StringFormat) ' 将表头写入
                ev.Graphics.DrawRectangle(CellPen, RectF)
                RectF.X = RectF.X + (Modcon.SubtotalColumnWidth * X_unit)
            End If
            If (Modcon.DescribeColumnWidth > 0) And (Modcon.DescribeColumnInOrder = NowColumnInOrder) Then
                RectF.Y = Y_Pos
                RectF.Width = Modcon.DescribeColumnWidth * X_unit
                RectF.Height = Y_unit '打印一行占用的距离
                ev.Graphics.DrawString("备注", TableFont, DrawBrush, RectF, StringFormat) ' 将表头写入
                ev.Graphics.DrawRectangle(CellPen, RectF)
                RectF.X = RectF.X + (Modcon.DescribeColumnWidth * X_unit)
            End If
        Next
        ' The header row takes one Y_unit, the same height as every data row.
        Y_Pos = Y_Pos + Y_unit * 1


        '中间主体信息
        For Rows = 0 To PrintDataGridView.Rows.Count - 1
            ' Rows 3, 6, 9 and so on (1-based) are bold italic, making every third line stand out.
            If ((Rows + 1) Mod 3 = 0) Then
                TableFont = New Font("宋体", 10, FontStyle.Bold Or FontStyle.Italic)
                TableFontBig = New Font("宋体", 10, FontStyle.Bold Or FontStyle.Italic)
                TableFontSmall = New Font("宋体", 8, FontStyle.Bold Or FontStyle.Italic)
            Else
                TableFont = New Font("宋体", 10)
                TableFontBig = New Font("宋体", 10)
                TableFontSmall = New Font("宋体", 8)
            End If

            ' Each row restarts the column selection from scratch, with the same ordering rules as
            ' the header row, so data cells line up under their headers.
            RectF.X = X_Pos
            NowColumnInOrder = 100000
            LastColumnInOrder = -1
            Columnwidth = 0
            '按序号打印每一列
            For SeedNumber = 0 To 10
                NowColumnInOrder = 100000
                '找出大于上一个序号的最小序号
                If (Modcon.IDColumnInOrder > LastColumnInOrder) And (Modcon.IDColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.IDColumnInOrder
                If (Modcon.BarcodeColumnInOrder > LastColumnInOrder) And (Modcon.BarcodeColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.BarcodeColumnInOrder
                If (Modcon.NameColumnInOrder > LastColumnInOrder) And (Modcon.NameColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.NameColumnInOrder
                If (Modcon.TypeColumnInOrder > LastColumnInOrder) And (Modcon.TypeColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.TypeColumnInOrder
                If (Modcon.ModelStandardColumnInOrder > LastColumnInOrder) And (Modcon.ModelStandardColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.ModelStandardColumnInOrder
                If (Modcon.PriceColumnInOrder > LastColumnInOrder) And (Modcon.PriceColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.PriceColumnInOrder
                If (Modcon.NumColumnInOrder > LastColumnInOrder) And (Modcon.NumColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.NumColumnInOrder
                If (Modcon.UnitColumnInOrder > LastColumnInOrder) And (Modcon.UnitColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.UnitColumnInOrder
                If (Modcon.SubtotalColumnInOrder > LastColumnInOrder) And (Modcon.SubtotalColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.SubtotalColumnInOrder
                If (Modcon.DescribeColumnInOrder > LastColumnInOrder) And (Modcon.DescribeColumnInOrder < NowColumnInOrder) Then NowColumnInOrder = Modcon.DescribeColumnInOrder
                LastColumnInOrder = NowColumnInOrder '赋值到上个点，为下次循环做准备

                If (Modcon.IDColumnWidth > 0) And (Modcon.IDColumnInOrder = NowColumnInOrder) Then
                    RectF.X = RectF.X
                    RectF.Y = Y_Pos
                    RectF.Width = Modcon.IDColumnWidth * X_unit
                    RectF.Height = Y_unit '打印一行占用的距离
                    ' A cell switches to the 8 pt font when its StrLen is at least the column
                    ' width. For example, an ID width of 2 keeps 10 pt for rows 1 to 9 and
                    ' switches for row 10, if StrLen counts one per digit.
                    If StrLen((Rows + 1).ToString()) >= Modcon.IDColumnWidth Then
                        TableFont = TableFontSmall
                    Else
                        TableFont = TableFontBig
                    End If
                    ' The Integer row number is converted to text implicitly. It is the 1-based
                    ' grid position, not a value from the grid.
                    ev.Graphics.DrawString((Rows + 1), TableFont, DrawBrush, RectF, StringFormat3)
                    ev.Graphics.DrawRectangle(CellPen, RectF)
                    RectF.X = RectF.X + (Modcon.IDColumnWidth * X_unit)
                End If
                If (Modcon.BarcodeColumnWidth > 0) And (Modcon.BarcodeColumnInOrder = NowColumnInOrder) Then
                    RectF.Y = Y_Pos
                    RectF.Width = Modcon.BarcodeColumnWidth * X_unit
                    RectF.Height = Y_unit '打印一行占用的距离
                    ' Type 1 or 3 reads the barcode from cell 8. Type 2 or 4 reads the "条形码"
                    ' column.
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        PrintStringHead = InStringFormat(PrintDataGridView.Rows(Rows).Cells(8).Value.ToString) '把回车符取掉
                    ElseIf (DataGridViewPrintType = 2) Or (DataGridViewPrintType = 4) Then
                        PrintStringHead = InStringFormat(PrintDataGridView.Rows(Rows).Cells("条形码").Value.ToString) '把回车符取掉
                    Else
                        '什么都不是
                    End If
                    If StrLen(PrintStringHead) >= Modcon.BarcodeColumnWidth Then
                        TableFont = TableFontSmall
                    Else
                        TableFont = TableFontBig
                    End If
                    ev.Graphics.DrawString(PrintStringHead, TableFont, DrawBrush, RectF, StringFormat)
                    ev.Graphics.DrawRectangle(CellPen, RectF)
                    RectF.X = RectF.X + (Modcon.BarcodeColumnWidth * X_unit)
                End If
                If (Modcon.NameColumnWidth > 0) And (Modcon.NameColumnInOrder = NowColumnInOrder) Then
                    RectF.Y = Y_Pos
                    RectF.Width = Modcon.NameColumnWidth * X_unit
                    RectF.Height = Y_unit '打印一行占用的距离
                    ' All three texts are re-read here because the name cell may append category
                    ' and spec when they share its order number.
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        PrintString = InStringFormat(PrintDataGridView.Rows(Rows).Cells(1).Value.ToString) '把回车符取掉
                    ElseIf (DataGridViewPrintType = 2) Or (DataGridViewPrintType = 4) Then
                        PrintString = InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品名称").Value.ToString) '把回车符取掉
                    Else
                        '什么都不是
                    End If
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        PrintString2 = InStringFormat(PrintDataGridView.Rows(Rows).Cells(2).Value.ToString) '把回车符取掉
                    ElseIf (DataGridViewPrintType = 2) Or (DataGridViewPrintType = 4) Then
                        PrintString2 = InStringFormat(PrintDataGridView.Rows(Rows).Cells("类别名称").Value.ToString) '把回车符取掉
                    Else
                        '什么都不是
                    End If
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        PrintStringNumber = InStringFormat(PrintDataGridView.Rows(Rows).Cells(3).Value.ToString) '把回车符取掉
                    ElseIf (DataGridViewPrintType = 2) Or (DataGridViewPrintType = 4) Then
                        ' Brand, model and spec are joined with single spaces and only the outer
                        ' spaces are trimmed. "", "X1", "" gives "X1", but "A", "", "B" gives "A
                        ' B" with two spaces.
                        PrintStringNumber = Trim(InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品品牌").Value.ToString) & " " & _
                                        InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品型号").Value.ToString) & " " & _
                                        InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品规格").Value.ToString))
                    Else
                        '什么都不是
                    End If
                    PrintStringCell = PrintString
                    TableColumnWidth = 0
                    If Modcon.NameColumnInOrder = Modcon.TypeColumnInOrder Then PrintStringCell = PrintStringCell & " " & PrintString2
                    If Modcon.NameColumnInOrder = Modcon.ModelStandardColumnInOrder Then PrintStringCell = PrintStringCell & " " & PrintStringNumber
                    ' PrintString is overwritten with the combined text. This does not leak into
                    ' the Type or ModelStandard cells of the same row, because each of those
                    ' blocks re-reads all three values.
                    PrintString = PrintStringCell
                    If StrLen(PrintString) >= Modcon.NameColumnWidth Then
                        TableFont = TableFontSmall
                    Else
                        TableFont = TableFontBig
                    End If

                    ev.Graphics.DrawString(PrintString, TableFont, DrawBrush, RectF, StringFormat)
                    ev.Graphics.DrawRectangle(CellPen, RectF)
                    RectF.X = RectF.X + (Modcon.NameColumnWidth * X_unit)
                End If
                If (Modcon.TypeColumnWidth > 0) And (Modcon.TypeColumnInOrder = NowColumnInOrder) Then
                    RectF.Y = Y_Pos
                    RectF.Width = Modcon.TypeColumnWidth * X_unit
                    RectF.Height = Y_unit '打印一行占用的距离
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        PrintString = InStringFormat(PrintDataGridView.Rows(Rows).Cells(1).Value.ToString) '把回车符取掉
                    ElseIf (DataGridViewPrintType = 2) Or (DataGridViewPrintType = 4) Then
                        PrintString = InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品名称").Value.ToString) '把回车符取掉
                    Else
                        '什么都不是
                    End If
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        PrintString2 = InStringFormat(PrintDataGridView.Rows(Rows).Cells(2).Value.ToString) '把回车符取掉
                    ElseIf (DataGridViewPrintType = 2) Or (DataGridViewPrintType = 4) Then
                        PrintString2 = InStringFormat(PrintDataGridView.Rows(Rows).Cells("类别名称").Value.ToString) '把回车符取掉
                    Else
                        '什么都不是
                    End If
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        PrintStringNumber = InStringFormat(PrintDataGridView.Rows(Rows).Cells(3).Value.ToString) '把回车符取掉
                    ElseIf (DataGridViewPrintType = 2) Or (DataGridViewPrintType = 4) Then
                        PrintStringNumber = Trim(InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品品牌").Value.ToString) & " " & _
                                        InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品型号").Value.ToString) & " " & _
                                        InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品规格").Value.ToString))
                    Else
                        '什么都不是
                    End If
                    ' The category cell puts its own text first, then name, then spec, the mirror
                    ' of the name cell's order.
                    PrintStringCell = PrintString2
                    TableColumnWidth = 0
                    If Modcon.TypeColumnInOrder = Modcon.NameColumnInOrder Then PrintStringCell = PrintStringCell & " " & PrintString
                    If Modcon.TypeColumnInOrder = Modcon.ModelStandardColumnInOrder Then PrintStringCell = PrintStringCell & " " & PrintStringNumber
                    PrintString2 = PrintStringCell
                    If StrLen(PrintString2) >= Modcon.TypeColumnWidth Then
                        TableFont = TableFontSmall
                    Else
                        TableFont = TableFontBig
                    End If

                    ev.Graphics.DrawString(PrintString2, TableFont, DrawBrush, RectF, StringFormat)
                    ev.Graphics.DrawRectangle(CellPen, RectF)
                    RectF.X = RectF.X + (Modcon.TypeColumnWidth * X_unit)
                End If

                If (Modcon.ModelStandardColumnWidth > 0) And (Modcon.ModelStandardColumnInOrder = NowColumnInOrder) Then
                    RectF.Y = Y_Pos
                    RectF.Width = Modcon.ModelStandardColumnWidth * X_unit
                    RectF.Height = Y_unit '打印一行占用的距离
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        PrintString = InStringFormat(PrintDataGridView.Rows(Rows).Cells(1).Value.ToString) '把回车符取掉
                    ElseIf (DataGridViewPrintType = 2) Or (DataGridViewPrintType = 4) Then
                        PrintString = InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品名称").Value.ToString) '把回车符取掉
                    Else
                        '什么都不是
                    End If
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        PrintString2 = InStringFormat(PrintDataGridView.Rows(Rows).Cells(2).Value.ToString) '把回车符取掉
                    ElseIf (DataGridViewPrintType = 2) Or (DataGridViewPrintType = 4) Then
                        PrintString2 = InStringFormat(PrintDataGridView.Rows(Rows).Cells("类别名称").Value.ToString) '把回车符取掉
                    Else
                        '什么都不是
                    End If
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        PrintStringNumber = InStringFormat(PrintDataGridView.Rows(Rows).Cells(3).Value.ToString) '把回车符取掉
                    ElseIf (DataGridViewPrintType = 2) Or (DataGridViewPrintType = 4) Then
                        PrintStringNumber = Trim(InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品品牌").Value.ToString) & " " & _
                                        InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品型号").Value.ToString) & " " & _
                                        InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品规格").Value.ToString))
                    Else
                        '什么都不是
                    End If
                    ' The spec cell starts with spec, then name, then category, for whichever of
                    ' those share its order number.
                    PrintStringCell = PrintStringNumber
                    TableColumnWidth = 0
                    If Modcon.ModelStandardColumnInOrder = Modcon.NameColumnInOrder Then PrintStringCell = PrintStringCell & " " & PrintString
                    If Modcon.ModelStandardColumnInOrder = Modcon.TypeColumnInOrder Then PrintStringCell = PrintStringCell & " " & PrintString2
                    PrintStringNumber = PrintStringCell
                    If StrLen(PrintStringNumber) >= Modcon.ModelStandardColumnWidth Then
                        TableFont = TableFontSmall
                    Else
                        TableFont = TableFontBig
                    End If

                    ev.Graphics.DrawString(PrintStringNumber, TableFont, DrawBrush, RectF, StringFormat)
                    ev.Graphics.DrawRectangle(CellPen, RectF)
                    RectF.X = RectF.X + (Modcon.ModelStandardColumnWidth * X_unit)
                End If

                If (Modcon.PriceColumnWidth > 0) And (Modcon.PriceColumnInOrder = NowColumnInOrder) Then
                    RectF.Y = Y_Pos
                    RectF.Width = Modcon.PriceColumnWidth * X_unit
                    RectF.Height = Y_unit '打印一行占用的距离
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        ' The InNumFormat result is stored in a Decimal, so the cell shows that
                        ' Decimal's own ToString text, centred by StringFormat3.
                        PrintPrice = InNumFormat(PrintDataGridView.Rows(Rows).Cells(4).Value.ToString)
                    ElseIf DataGridViewPrintType = 2 Then
                        PrintPrice = InNumFormat(PrintDataGridView.Rows(Rows).Cells("入库价").Value.ToString)
                    ElseIf DataGridViewPrintType = 4 Then
                        PrintPrice = InNumFormat(PrintDataGridView.Rows(Rows).Cells("出库价").Value.ToString)
                    Else
                        '什么都不是
                    End If
                    If StrLen(PrintPrice.ToString) >= Modcon.PriceColumnWidth Then
                        TableFont = TableFontSmall
                    Else
                        TableFont = TableFontBig
                    End If
                    ev.Graphics.DrawString(PrintPrice, TableFont, DrawBrush, RectF, StringFormat3)
                    ev.Graphics.DrawRectangle(CellPen, RectF)
                    RectF.X = RectF.X + (Modcon.PriceColumnWidth * X_unit)
                End If
                If (Modcon.NumColumnWidth > 0) And (Modcon.NumColumnInOrder = NowColumnInOrder) Then
                    RectF.Y = Y_Pos
                    RectF.Width = Modcon.NumColumnWidth * X_unit
                    RectF.Height = Y_unit '打印一行占用的距离
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        ' Quantities are right-aligned with StringFormat2, while price and
                        ' subtotal are centred.
                        PrintNum = InNumFormat(PrintDataGridView.Rows(Rows).Cells(5).Value.ToString)
                    ElseIf DataGridViewPrintType = 2 Then
                        PrintNum = InNumFormat(PrintDataGridView.Rows(Rows).Cells("入库数量").Value.ToString)
                    ElseIf DataGridViewPrintType = 4 Then
                        PrintNum = InNumFormat(PrintDataGridView.Rows(Rows).Cells("出库数量").Value.ToString)
                    Else
                        '什么都不是
                    End If
                    If StrLen(PrintNum.ToString) >= Modcon.NumColumnWidth Then
                        TableFont = TableFontSmall
                    Else
                        TableFont = TableFontBig
                    End If
                    ev.Graphics.DrawString(PrintNum, TableFont, DrawBrush, RectF, StringFormat2)
                    ev.Graphics.DrawRectangle(CellPen, RectF)
                    RectF.X = RectF.X + (Modcon.NumColumnWidth * X_unit)
                End If
                If (Modcon.UnitColumnWidth > 0 And Modcon.UnitColumnInOrder = NowColumnInOrder) Then
                    RectF.Y = Y_Pos
                    RectF.Width = Modcon.UnitColumnWidth * X_unit
                    RectF.Height = Y_unit '打印一行占用的距离
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        ' Type 1 or 3 reads the unit from cell 6. Type 2 or 4 reads the "单位"
                        ' column; no package count is added to the cell text here.
                        PrintStringUnit = InStringFormat(PrintDataGridView.Rows(Rows).Cells(6).Value.ToString) '把回车符取掉
                    ElseIf (DataGridViewPrintType = 2) Or (DataGridViewPrintType = 4) Then
                        PrintStringUnit = InStringFormat(PrintDataGridView.Rows(Rows).Cells("单位").Value.ToString) '把回车符取掉
                    Else
                        '什么都不是
                    End If
                    If StrLen(PrintStringUnit) >= Modcon.UnitColumnWidth Then
                        TableFont = TableFontSmall
                    Else
                        TableFont = TableFontBig
                    End If
                    ev.Graphics.DrawString(PrintStringUnit, TableFont, DrawBrush, RectF, StringFormat)
                    ev.Graphics.DrawRectangle(CellPen, RectF)
                    RectF.X = RectF.X + (Modcon.UnitColumnWidth * X_unit)
                End If
                If (Modcon.SubtotalColumnWidth > 0) And (Modcon.SubtotalColumnInOrder = NowColumnInOrder) Then
                    RectF.Y = Y_Pos
                    RectF.Width = Modcon.SubtotalColumnWidth * X_unit
                    RectF.Height = Y_unit '打印一行占用的距离
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        ' Type 1 or 3 reads the subtotal from cell 7. Type 2 or 4 reads the "小计"
                        ' column; it is printed as given and not recomputed from price and
                        ' quantity.
                        PrintSubtotal = InNumFormat(PrintDataGridView.Rows(Rows).Cells(7).Value.ToString)
                    ElseIf (DataGridViewPrintType = 2) Or (DataGridViewPrintType = 4) Then
                        PrintSubtotal = InNumFormat(PrintDataGridView.Rows(Rows).Cells("小计").Value.ToString)
                    Else
                        '什么都不是
                    End If
                    If StrLen(PrintSubtotal.ToString) >= Modcon.SubtotalColumnWidth Then
                        TableFont = TableFontSmall
                    Else
                        TableFont = TableFontBig
                    End If
                    ev.Graphics.DrawString(PrintSubtotal, TableFont, DrawBrush, RectF, StringFormat3)
                    ev.Graphics.DrawRectangle(CellPen, RectF)
                    RectF.X = RectF.X + (Modcon.SubtotalColumnWidth * X_unit)
                End If
                If (Modcon.DescribeColumnWidth > 0) And (Modcon.DescribeColumnInOrder = NowColumnInOrder) Then
                    RectF.Y = Y_Pos
                    RectF.Width = Modcon.DescribeColumnWidth * X_unit
                    RectF.Height = Y_unit '打印一行占用的距离
                    If (DataGridViewPrintType = 1) Or (DataGridViewPrintType = 3) Then
                        ' Type 2 reads the stock-in remark column and type 4 the stock-out one.
                        ' Type 1 or 3 reads cell 9.
                        PrintDescribe = InStringFormat(PrintDataGridView.Rows(Rows).Cells(9).Value.ToString) '把回车符取掉
                    ElseIf DataGridViewPrintType = 2 Then
                        PrintDescribe = InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品入库备注").Value.ToString) '把回车符取掉
                    ElseIf DataGridViewPrintType = 4 Then
                        PrintDescribe = InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品出库备注").Value.ToString) '把回车符取掉
                    Else
                        '什么都不是
                    End If
                    If StrLen(PrintDescribe) >= Modcon.DescribeColumnWidth Then
                        TableFont = TableFontSmall
                    Else
                        TableFont = TableFontBig
                    End If
                    ev.Graphics.DrawString(PrintDescribe, TableFont, DrawBrush, RectF, StringFormat)
                    ev.Graphics.DrawRectangle(CellPen, RectF)
                    RectF.X = RectF.X + (Modcon.DescribeColumnWidth * X_unit)
                End If
            Next

            ' The side label goes at the X position left after the last column, which is the
            ' table's right edge. It is 1.8 units wide (13 after rounding) and 18 rows tall, so
            ' its text wraps into a narrow vertical strip.
            PrintFont = New Font("宋体", 8)
            RectF.Y = Y_Pos
            RectF.Width = X_unit * 1.8
            RectF.Height = Y_unit * 18 '要满18行
            ' A label is drawn on each row that starts a page. With 20 rows per page, row 1 gives
            ' page 1, row 19 gives 1 \ 20 + 2 = page 2, and row 39 gives 21 \ 20 + 2 = page 3.
            ' With PrintRecordNumber 1 every Mod result is 0, so no label is drawn.
            If (Rows + 1) > 18 Then
                If (Rows + 1 - 18) Mod PrintRecordNumber = 1 Then
                    PrintPageCount = "第" & (Rows + 1 - 18) \ PrintRecordNumber + 1 + 1 & "页，共" & Totalpage & "页"
                    ev.Graphics.DrawString(" 单号：" & PLID & vbLf & "  " & PrintPageCount, PrintFont, DrawBrush, RectF, StringFormat5)
                    ' The title is repeated in a strip just left of the table. RectF.X is reset to
                    ' X_Pos at the start of the next row.
                    RectF.X = X_Pos - X_unit * 1.8
                    ev.Graphics.DrawString(StrHead, PrintFont, DrawBrush, RectF, StringFormat5)
                End If
            Else
                ' Within the first 18 rows, a smaller PrintRecordNumber can also start pages. With
                ' 10 per page, row 11 gives 11 Mod 10 = 1 and 11 \ 10 + 1 = page 2.
                If (Rows + 1) Mod PrintRecordNumber = 1 Then
                    PrintPageCount = "第" & (Rows + 1) \ PrintRecordNumber + 1 & "页，共" & Totalpage & "页"
                    ev.Graphics.DrawString(" 单号：" & PLID & vbLf & "  " & PrintPageCount, PrintFont, DrawBrush, RectF, StringFormat5)
                    RectF.X = X_Pos - X_unit * 1.8
                    ev.Graphics.DrawString(StrHead, PrintFont, DrawBrush, RectF, StringFormat5)
                End If

            End If
            Y_Pos = Y_Pos + Y_unit * 1 '向下一排移动一排位置
        Next 'THE END OF 中间主体信息

        ' The summary row is one bordered cell spanning the full table width, holding StrBody in
        ' bold after two spaces of indent.
        TableFont = New Font("宋体", 10, FontStyle.Bold)
        RectF.X = X_Pos
        RectF.X = RectF.X
        RectF.Y = Y_Pos
        RectF.Width = X_unit * PrintTableTitleColumn
        RectF.Height = Y_unit '打印一行占用的距离
        ev.Graphics.DrawString("  " & InStringFormat(StrBody), TableFont, DrawBrush, RectF, StringFormat)
        ev.Graphics.DrawRectangle(CellPen, RectF)

        Y_Pos = Y_Pos + Y_unit * 1 '跳到下一排

        If (String.IsNullOrEmpty(Modcon.OtherInfo) Or Modcon.OtherInfo = "") Then

        Else
            ' Same geometry as the note box at the top, placed just below the summary row. Y_Pos
            ' is not advanced, so StrEnd below shares these rows on the left side.
            RectF.X = X_Pos
            PrintFont = New Font("宋体", 8)
            RectF.X = RectF.X + X_unit * ((PrintTableTitleColumn - 30) + 2)
            RectF.Y = Y_Pos
            RectF.Width = X_unit * 30
            RectF.Height = (Y_unit * Math.Ceiling(StrLen(Modcon.OtherInfo) / 50))
            ev.Graphics.DrawString(InStringFormat(Modcon.OtherInfo), PrintFont, DrawBrush, RectF, StringFormat4)
            ev.Graphics.DrawRectangle(CellPen, RectF)

        End If

        PrintFont = New Font("宋体", 10)
        ' Unlike the other free texts, StrEnd is drawn as given, without InStringFormat, at X_Pos
        ' with no 10-unit indent.
        ev.Graphics.DrawString(StrEnd, PrintFont, System.Drawing.Brushes.Black, X_Pos, Y_Pos, _
             New System.Drawing.StringFormat()) '页尾的自由行的文字
        Y_Pos = Y_Pos + PrintFont.GetHeight(ev.Graphics) * StrEndRow

        If (String.IsNullOrEmpty(Modcon.MyDescribe) Or Modcon.MyDescribe = "") Then

        Else
            RectF.X = X_Pos
            PrintFont = New Font("宋体", 10)
            RectF.X = RectF.X
            RectF.Y = Y_Pos
            RectF.Width = X_unit * PrintTableTitleColumn
            ' The characters per row grow with the table width: a total width of 106 allows 80 per
            ' row, so a StrLen of 170 takes Ceiling(2.125) = 3 rows; a width of 53 allows 40 per
            ' row.
            RectF.Height = (Y_unit * Math.Ceiling(StrLen(Modcon.MyDescribe) / (((PrintTableTitleColumn) / 106) * 80)))
            ev.Graphics.DrawString(InStringFormat(Modcon.MyDescribe), PrintFont, DrawBrush, RectF, StringFormat4)
            ' The cursor moves by the full box height so anything drawn after the description
            ' starts below it.
            Y_Pos = Y_Pos + RectF.Height * 1 '跳到下一排
        End If

        ' The job always ends after this page, so the page labels drawn in the row loop all land
        ' on one sheet.
        ev.HasMorePages = False
        ' Only under Mono: the 3x bitmap is drawn onto the real page graphics, scaled back to the
        ' page bounds.
        If PageGraphics IsNot Nothing Then PageGraphics.DrawImage(PageImage, 0, 0, ev.PageBounds.Width, ev.PageBounds.Height)
    End Sub

End Class
