' Lays out and prints one receipt-style page from a DataGridView. The constructor only stores the
' caller's texts, their line counts, the grid, a print-type code and PLID. OnPrintPage then draws,
' from top to bottom, the title, a second header, a caption, two lines per grid row and the end
' text, plus a description block when MyDescribe is not empty. A running vertical position, RectY,
' grows after every block, so each block's place depends on all the blocks above it. The shared
' PrintFont field is disposed and replaced at several steps, so its size at any point depends on
' the order of those steps.
Imports System.Drawing
Imports System.Drawing.Font
Imports System.Drawing.Printing
Imports System.Drawing.StringFormat
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.DataRow

''' <summary>
''' 自定义打印函数40*,倍率[0.72,0.9]
''' </summary>
''' <remarks></remarks>
Public Class StringPrintDocumentSmall
    Inherits PrintDocument
    ''' <summary>
    ''' Each text block has a matching line count. OnPrintPage multiplies that count by the height
    ''' of the current font to move RectY past the block, so a count lower than the block's real
    ''' number of lines makes the next block overlap it.
    ''' </summary>
    Private StrHeadRow As Integer
    Private StrHeadRow2 As Integer
    Private StrBodyRow As Integer
    Private StrBodyRow2 As Integer
    Private StrEndRow As Integer
    Private StrEndRow2 As Integer
    Private StrHead As String
    Private StrHead2 As String
    Private StrBody As String
    Private StrBody2 As String
    Private StrEnd As String
    Private StrEnd2 As String
    ''' <summary>
    ''' OnPrintPage compares this with enuprintType values to choose the grid columns. The two table
    ''' types read cells by index, the two commodity types read cells by column name, and any other
    ''' value gives empty text.
    ''' </summary>
    Private DataGridViewPrintType As Integer
    Private PLID As String
    Private StringToPrint As String
    ''' <summary>
    ''' OnPrintPage recreates this font at 12 points for the title and at 9 points for everything
    ''' else, so it is left at 9 points after a page.
    ''' </summary>
    Private PrintFont As New Font("宋体", 10)
    Private TableFont As New Font("宋体", 10)
    Private TableFontDescribe As New Font("宋体", 8)
    Private HeadFont As New Font("黑体", 12, FontStyle.Underline)
    Private SubHeadFont As New Font("楷体_GB2312", 10, FontStyle.Regular)
    Private HeadText As String
    Private SubHeadLeftText As String
    Private SubHeadRightText As String

    Private HeadHeight As Integer = 40     '抬头文字高度
    Private SubHeadHeight As Integer = 30  '副标题文字高度
    Private FootFont As New Font("黑体", 12, FontStyle.Underline)
    Private SubFootFont As New Font("楷体_GB2312", 10, FontStyle.Regular)
    Private FootText As String
    Private SubFootLeftText As String
    Private SubfootRightText As String

    Private FootHeight As Integer = 40     '页脚文字高度
    Private SubFootHeight As Integer = 30  '页脚副标题对象文字高度

    ''' <summary>
    ''' Field initializers run in declaration order, so TableFont already exists here. Its size is
    ''' 10 points, and 10 × 0.72 = 7.2 rounds to 7 as an Integer, so boxes that are 26 units wide
    ''' come to 182.
    ''' </summary>
    Private X_unit As Integer = TableFont.SizeInPoints * 0.72
    ''' <summary>
    ''' Font.Height is a whole number of pixels, and the product is rounded again. If Height were
    ''' 15, then 15 × 0.9 = 13.5 would round to even and give 14. This value is the step for each
    ''' printed line.
    ''' </summary>
    Private Y_unit As Integer = TableFont.Height * 0.9
    Private PrintPageCount As String
    Private PrintingLineNumber As Integer = 0
    Private PageRecordNumber As Integer
    Private PrintingPageNumber As Integer = 0
    Private PageNumber As Integer
    Private PrintRecordLeave As Integer
    Private PrintRecordComplete As Integer = 0
    Private PrintRecordNumber As Integer
    Private Totalpage As Integer
    Private DataGridColumn As DataColumn
    Private DataGridRow As DataRow
    Private InPutDataTable As New DataTable
    Private PrintDataGridView As New DataGridView
    Private Cols As Integer
    Private Rows As Integer = 0
    Private Pleft As Integer
    Private Ptop As Integer
    Private Pright As Integer
    Private Pbottom As Integer
    Private Pwidth As Integer
    Private Pheigh As Integer
    Private DrawBrush As New SolidBrush(Color.Black)
#Region " 打印设置 "
    ''' <summary>
    ''' Stores every argument as given, with no checks. All layout happens in OnPrintPage, so a
    ''' wrong column name or a grid of Nothing only fails once printing starts.
    ''' </summary>
    Public Sub New(ByVal StrHead As String, ByVal StrHeadRow As Integer, ByVal StrHead2 As String, ByVal StrHeadRow2 As Integer, ByVal StrBody As String, ByVal StrBodyRow As Integer, ByVal StrBody2 As String, ByVal StrBodyRow2 As Integer, ByVal StrEnd As String, ByVal StrEndRow As Integer, ByVal StrEnd2 As String, ByVal StrEndRow2 As Integer, _
                   ByVal PrintDataGridView As DataGridView, ByVal DataGridViewPrintType As Integer, ByVal PLID As String)
        MyBase.New()
        Me.StrHead = StrHead
        Me.StrHead2 = StrHead2
        Me.StrBody = StrBody
        Me.StrBody2 = StrBody2
        Me.StrEnd = StrEnd
        Me.StrEnd2 = StrEnd2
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
    Protected Overrides Sub OnBeginPrint(ByVal ev As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnBeginPrint(ev)

    End Sub
    ''' <summary>
    ''' Draws the whole document in one call with no bottom-of-page check. RectY grows by two Y_unit
    ''' steps for each grid row, so every row is placed on this one page.
    ''' </summary>
    Protected Overrides Sub OnPrintPage(ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        MyBase.OnPrintPage(ev)
        ' Mono's print graphics draw lines in the page unit (1/100 inch) but text in points whatever the page
        ' unit, and Font.GetHeight(Graphics) follows the page unit only: no unit and scale fit all three. There
        ' the page is drawn on a 300 dpi bitmap counted in 1/100 inch, put on the print page at the end.
        Dim PageGraphics As Graphics = Nothing
        Static PageImage As Bitmap ' kept till the next page: cairo reads it only when the page is sent
        ' The replacement ev keeps the original margin and page bounds, so every later drawing
        ' call in this method goes to the bitmap unchanged. The bitmap is three times the page
        ' bounds in each direction to match the scale of 3.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then PageGraphics = ev.Graphics : PageImage = New Bitmap(ev.PageBounds.Width * 3, ev.PageBounds.Height * 3) : ev = New PrintPageEventArgs(Graphics.FromImage(PageImage), ev.MarginBounds, ev.PageBounds, ev.PageSettings) : ev.Graphics.ScaleTransform(3, 3)
        Dim LineIndex As Integer = 0

        Dim HeadStringFormat As StringFormat
        Dim SubHeadStringFormat As StringFormat
        Dim BodyStringFormat As StringFormat
        Dim BodyLeftStringFormat As StringFormat

        Dim RectX As New Single
        Dim RectY As Single = 0

        Dim BodyRectWidth As New Single
        Dim MyPen As Pen

        Dim StrLeftString, StrRightString As String
        Dim RigthledtString As String
        Dim rect As Rectangle
        Dim NextRectBottom As Single


        LineIndex = 0
        '可用空间
        RectX = Modcon.LeftMargin + 10

        NextRectBottom = Modcon.TopMargin

        BodyRectWidth = (ev.MarginBounds.Height / PrintFont.GetHeight(ev.Graphics)) * StrHeadRow + PrintFont.GetHeight(ev.Graphics) * StrBodyRow + PrintFont.GetHeight(ev.Graphics) * StrEndRow

        RectY = NextRectBottom
        SubHeadStringFormat = New StringFormat
        SubHeadStringFormat.LineAlignment = StringAlignment.Center
        SubHeadStringFormat.FormatFlags = StringFormatFlags.LineLimit
        SubHeadStringFormat.FormatFlags = StringFormatFlags.FitBlackBox
        SubHeadStringFormat.Alignment = StringAlignment.Near

        BodyStringFormat = New StringFormat
        BodyStringFormat.LineAlignment = StringAlignment.Center
        BodyStringFormat.FormatFlags = StringFormatFlags.LineLimit
        BodyStringFormat.FormatFlags = StringFormatFlags.FitBlackBox
        BodyStringFormat.Alignment = StringAlignment.Far


        HeadStringFormat = New StringFormat
        HeadStringFormat.LineAlignment = StringAlignment.Center
        HeadStringFormat.FormatFlags = StringFormatFlags.LineLimit
        HeadStringFormat.FormatFlags = StringFormatFlags.FitBlackBox
        HeadStringFormat.Alignment = StringAlignment.Center

        BodyLeftStringFormat = New StringFormat
        BodyLeftStringFormat.LineAlignment = StringAlignment.Near
        BodyLeftStringFormat.FormatFlags = StringFormatFlags.LineLimit
        Dim BodyCenterStringFormat As New StringFormat
        ' PlainStringFormat keeps the default settings and is used with point positions. Text
        ' drawn that way is not wrapped to any width, but each line feed still starts a new line.
        Dim PlainStringFormat As New StringFormat
        BodyCenterStringFormat.LineAlignment = StringAlignment.Near
        BodyCenterStringFormat.Alignment = StringAlignment.Center
        BodyCenterStringFormat.FormatFlags = StringFormatFlags.LineLimit


        rect = New Rectangle
        MyPen = New Pen(Brushes.Black, 1)
        StrLeftString = ""
        RigthledtString = ""
        rect.X = RectX

        ' The old font is disposed before a new one is assigned, which releases its handle. The
        ' title is drawn in 12 points.
        PrintFont.Dispose()
        PrintFont = New System.Drawing.Font("宋体", 12)
        rect.X = rect.X


        rect.Y = RectY
        ' The title box is 26 X_unit wide and 1.5 Y_unit tall, which is 182 by 21 when X_unit is 7
        ' and Y_unit is 14. HeadStringFormat centres the title both ways inside it.
        rect.Width = X_unit * 26
        rect.Height = Y_unit * 1.5


        ev.Graphics.DrawString(InStringFormat(StrHead), PrintFont, DrawBrush, rect, HeadStringFormat)
        ' This step uses the 12-point height, measured before the font switches to 9 points. If
        ' StrHeadRow is 0, the second header starts on the title's top edge.
        RectY = RectY + PrintFont.GetHeight(ev.Graphics) * StrHeadRow
        PrintFont.Dispose()
        PrintFont = New System.Drawing.Font("宋体", 9)
        ' StrHead2 is drawn at a point, so it is not wrapped. Its own line feeds still break
        ' lines, which is why StrHeadRow2 must count them.
        ev.Graphics.DrawString(InStringFormat(StrHead2), PrintFont, Brushes.Black, RectX, RectY, PlainStringFormat)
        RectY = RectY + PrintFont.GetHeight(ev.Graphics) * StrHeadRow2
        rect.X = RectX


        rect.X = rect.X

        rect.Y = RectY
        rect.Width = X_unit * 26
        rect.Height = Y_unit
        RigthledtString = ""
        ' This caption describes the two-line layout below. The first line of each row holds the
        ' name, and the second holds the code, price, quantity and subtotal.
        RigthledtString = "[品名]  编码/价格*数量=小计"
        ev.Graphics.DrawString(RigthledtString, PrintFont, Brushes.Black, RectX, RectY, PlainStringFormat)
        RectY = RectY + Y_unit * 2
        ' The field Rows serves as the loop counter, so it holds the grid's row count when the
        ' loop ends. Each row takes two lines, so 30 rows at a Y_unit of 14 take 840 units.
        For Rows = 0 To PrintDataGridView.Rows.Count - 1
            rect.X = RectX


            rect.X = rect.X

            rect.Y = RectY
            rect.Width = X_unit * 26
            rect.Height = Y_unit
            StrLeftString = ""
            RigthledtString = ""
            ' A cell holding DBNull gives empty text through ToString, but a cell whose Value is
            ' Nothing makes ToString throw, which stops the page.
            If DataGridViewPrintType = enuprintType.outTable Or DataGridViewPrintType = enuprintType.InTable Then '普通报表
                ' Numbering starts at 1: grid row 0 prints as "[1]." followed by cells 1 and 3,
                ' with nothing between them.
                StrLeftString = "[" & (Rows + 1) & "]." & InStringFormat(PrintDataGridView.Rows(Rows).Cells(1).Value.ToString()) & InStringFormat(PrintDataGridView.Rows(Rows).Cells(3).Value.ToString())
            ElseIf DataGridViewPrintType = enuprintType.outCommodity Or DataGridViewPrintType = enuprintType.inCommodity Then '订单
                ' Trim wraps only the brand, model and specification part. An empty brand or
                ' specification loses its outer space, but an empty model leaves two spaces in the
                ' middle. For example, brand "", model "X" and spec "10" give "X 10".
                StrLeftString = "[" & (Rows + 1) & "]." & InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品名称").Value.ToString()) & Trim(InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品品牌").Value.ToString()) & " " & InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品型号").Value.ToString()) & " " & InStringFormat(PrintDataGridView.Rows(Rows).Cells("商品规格").Value.ToString()))
            Else
            End If
            RigthledtString = StrLeftString
            ev.Graphics.DrawString(RigthledtString, PrintFont, Brushes.Black, RectX, RectY, PlainStringFormat)
            RectY = RectY + Y_unit * 1

            rect.X = RectX


            rect.X = rect.X

            rect.Y = RectY
            rect.Width = X_unit * 26
            rect.Height = Y_unit
            StrLeftString = ""
            RigthledtString = ""
            '生成价格*数量=小计
            If DataGridViewPrintType = enuprintType.outTable Or DataGridViewPrintType = enuprintType.InTable Then '普通报表
                StrLeftString = InStringFormat(PrintDataGridView.Rows(Rows).Cells(8).Value.ToString())
            ElseIf DataGridViewPrintType = enuprintType.outCommodity Or DataGridViewPrintType = enuprintType.inCommodity Then '订单
                StrLeftString = InStringFormat(PrintDataGridView.Rows(Rows).Cells("条形码").Value.ToString())
            Else
            End If
            ' RigthledtString was just cleared, so this gives only the code. The next steps append
            ' "/price", "*quantity" and "=subtotal".
            RigthledtString = RigthledtString & StrLeftString

            StrLeftString = ""
            '价格
            If DataGridViewPrintType = enuprintType.outTable Or DataGridViewPrintType = enuprintType.InTable Then '普通报表
                StrLeftString = InNumFormat(PrintDataGridView.Rows(Rows).Cells(4).Value.ToString())
            ElseIf DataGridViewPrintType = enuprintType.outCommodity Then '订单
                ' The two commodity types read price and quantity from different named columns.
                ' The code and subtotal columns are the same for both types.
                StrLeftString = InNumFormat(PrintDataGridView.Rows(Rows).Cells("入库价").Value.ToString())
            ElseIf DataGridViewPrintType = enuprintType.inCommodity Then
                StrLeftString = InNumFormat(PrintDataGridView.Rows(Rows).Cells("出库价").Value.ToString())
            Else
            End If
            RigthledtString = RigthledtString & "/" & StrLeftString

            '数量
            StrLeftString = ""
            If DataGridViewPrintType = enuprintType.outTable Or DataGridViewPrintType = enuprintType.InTable Then '普通报表
                StrLeftString = InNumFormat(PrintDataGridView.Rows(Rows).Cells(5).Value.ToString())
            ElseIf DataGridViewPrintType = enuprintType.outCommodity Then '订单
                StrLeftString = InNumFormat(PrintDataGridView.Rows(Rows).Cells("入库数量").Value.ToString())
            ElseIf DataGridViewPrintType = enuprintType.inCommodity Then
                StrLeftString = InNumFormat(PrintDataGridView.Rows(Rows).Cells("出库数量").Value.ToString())
            Else
            End If
            RigthledtString = RigthledtString & "*" & StrLeftString

            '小计
            StrLeftString = ""
            If DataGridViewPrintType = enuprintType.outTable Or DataGridViewPrintType = enuprintType.InTable Then '普通报表
                StrLeftString = InNumFormat(PrintDataGridView.Rows(Rows).Cells(7).Value.ToString())
            ElseIf DataGridViewPrintType = enuprintType.outCommodity Or DataGridViewPrintType = enuprintType.inCommodity Then '订单
                StrLeftString = InNumFormat(PrintDataGridView.Rows(Rows).Cells("小计").Value.ToString())
            Else
            End If
            RigthledtString = RigthledtString & "=" & StrLeftString

            ev.Graphics.DrawString(RigthledtString, PrintFont, Brushes.Black, RectX, RectY, PlainStringFormat)
            RectY = RectY + Y_unit * 1

        Next
        RectY = RectY + Y_unit * 1
        rect.X = RectX

        PrintFont.Dispose()
        PrintFont = New System.Drawing.Font("宋体", 9)
        rect.X = rect.X
        rect.Y = RectY
        rect.Width = X_unit * 25
        ' The end box is 25 X_unit wide (175 when X_unit is 7) and as tall as StrEndRow lines of
        ' the 9-point font. StrEnd wraps inside it, is centred vertically, and, unlike the
        ' headers, is drawn without InStringFormat.
        rect.Height = PrintFont.GetHeight(ev.Graphics) * StrEndRow
        ev.Graphics.DrawString(StrEnd, PrintFont, DrawBrush, rect, SubHeadStringFormat)

        RectY = RectY + PrintFont.GetHeight(ev.Graphics) * StrEndRow
        RectY = RectY + Y_unit * 1
        If String.IsNullOrEmpty(MyDescribe) = True Or MyDescribe = "" Then
        Else
            rect.X = RectX

            PrintFont.Dispose()
            PrintFont = New System.Drawing.Font("宋体", 9)

            rect.X = rect.X

            rect.Y = RectY
            rect.Width = X_unit * 25

            ' The box height assumes about 25 characters per line. If StrLen gives 60,
            ' Math.Ceiling(2.4) = 3, so the box is 3 Y_unit tall, or 42 units when Y_unit is 14.
            rect.Height = Y_unit * Math.Ceiling(StrLen(MyDescribe) / 25)

            ev.Graphics.DrawString(InStringFormat(MyDescribe), PrintFont, DrawBrush, rect, HeadStringFormat)
            RectY = RectY + rect.Height = Y_unit * Math.Ceiling(StrLen(MyDescribe) / 25)
        End If
        ' Only objects created in this call are disposed here. PrintFont stays alive in its field
        ' until the next call replaces it.
        MyPen.Dispose()
        HeadStringFormat.Dispose()
        SubHeadStringFormat.Dispose()
        BodyStringFormat.Dispose()
        BodyLeftStringFormat.Dispose()
        BodyCenterStringFormat.Dispose()
        PlainStringFormat.Dispose()
        ' Setting this to False ends the job after this page, whatever the number of grid rows.
        ev.HasMorePages = False
        ' Stretches the bitmap back onto the real print graphics at page size, which undoes the
        ' threefold enlargement made at the start.
        If PageGraphics IsNot Nothing Then PageGraphics.DrawImage(PageImage, 0, 0, ev.PageBounds.Width, ev.PageBounds.Height)
    End Sub
#End Region
End Class
