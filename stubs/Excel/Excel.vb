' Stand-in for Excel, which the export code reaches by late binding on CreateObject("Excel.Application").
' Off Windows, CreateObject makes the class here whose ProgId fits. It keeps what the code writes into
' each cell, and each time the code makes Excel visible it saves the first sheet of every open workbook
' as a CSV file (UTF-8) in the program folder, named after the workbook's window caption.
' Only the members the export code calls; formatting is held but not saved. Range and Shape are also
' named as types by that code.
Namespace Global.Microsoft.Office.Interop.Excel

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Public Property Selection As Range

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return Workbooks.Active.Window
            End Get
        End Property

        ''' <summary>
        ''' Excel's Application.Cells refers to the active sheet. Here it always uses the first
        ''' sheet of the workbook last returned by Workbooks.Add, and it fails if none was added.
        ''' </summary>
        Public Property Cells(ByVal row As Integer, ByVal column As Integer) As Object
            Get
                Return Workbooks.Active.Sheets(0).Cells(row, column)
            End Get
            Set(ByVal value As Object)
                Workbooks.Active.Sheets(0).Cells(row, column) = value
            End Set
        End Property

        ''' <summary>
        ''' Setting False does nothing here, and no window ever appears, whereas Excel shows or
        ''' hides its window.
        ''' </summary>
        Public WriteOnly Property Visible As Boolean
            Set(ByVal value As Boolean)
                If value Then
                    For Each Book As Workbook In Workbooks.Books
                        Book.SaveCsv()
                    Next
                End If
            End Set
        End Property
    End Class

    Public Class Workbooks
        Friend ReadOnly Books As New List(Of Workbook)
        Friend Active As Workbook
        Private ReadOnly App As Application

        Friend Sub New(ByVal owner As Application)
            App = owner
        End Sub

        Public Function Add() As Workbook
            Active = New Workbook(App, "Book" & (Books.Count + 1))
            Books.Add(Active)
            Return Active
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Application As Application
        Friend ReadOnly Window As New Window
        Friend ReadOnly Sheets As New List(Of Worksheet)

        Friend Sub New(ByVal app As Application, ByVal name As String)
            Application = app
            Window.Caption = name
            Sheets.Add(New Worksheet(app, "Sheet1"))
        End Sub

        Public Function Worksheets(ByVal name As String) As Worksheet
            Dim Found As Worksheet = Sheets.Find(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
            If Found Is Nothing Then Throw New ArgumentException("No worksheet named " & name)
            Return Found
        End Function

        Friend Sub SaveCsv()
            Dim Sheet As Worksheet = Sheets(0)
            Dim LastRow As Integer = 0, LastColumn As Integer = 0
            For Each Key In Sheet.Values.Keys
                LastRow = Math.Max(LastRow, Key.Row)
                LastColumn = Math.Max(LastColumn, Key.Column)
            Next
            Dim Csv As New Text.StringBuilder
            For r As Integer = 1 To LastRow
                Dim Fields As New List(Of String)
                For c As Integer = 1 To LastColumn
                    Dim Value As Object = Nothing
                    Sheet.Values.TryGetValue((r, c), Value)
                    Dim Field As String = Convert.ToString(Value)
                    If Field.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then Field = """" & Field.Replace("""", """""") & """"
                    Fields.Add(Field)
                Next
                Csv.Append(String.Join(",", Fields)).Append(ControlChars.CrLf)
            Next
            IO.File.WriteAllText(IO.Path.Combine(System.Windows.Forms.Application.StartupPath, Window.Caption & ".csv"), Csv.ToString(), Text.Encoding.UTF8)
        End Sub
    End Class

    Public Class Window
        Public Property Caption As String
    End Class

    Public Class Worksheet
        Friend ReadOnly Name As String
        Public ReadOnly Property Shapes As New List(Of Shape)
        Public ReadOnly Property PageSetup As New PageSetup
        Friend ReadOnly Values As New Dictionary(Of (Row As Integer, Column As Integer), Object)
        Private ReadOnly App As Application

        Friend Sub New(ByVal app As Application, ByVal sheetName As String)
            Me.App = app
            Name = sheetName
        End Sub

        Public Property Cells(ByVal row As Integer, ByVal column As Integer) As Object
            Get
                ' Each read returns a new Range with no Value, unlike Excel, where the Range reads
                ' the cell. Formatting set on it is lost.
                Return New Range(Me, row, column, row, column)
            End Get
            Set(ByVal value As Object)
                Values((row, column)) = value
            End Set
        End Property

        Public Function Range(ByVal cell1 As Range, ByVal cell2 As Range) As Range
            Return New Range(Me, cell1.Row, cell1.Column, cell2.Row, cell2.Column)
        End Function

        ' Pastes the picture on the clipboard at the selected cell, as Excel does.
        Public Sub Paste()
            ' Excel pastes whatever the clipboard holds. This stub adds only an image, places no
            ' Shape at a cell, and ignores other contents.
            If Clipboard.ContainsImage() Then Shapes.Add(New Shape(Clipboard.GetImage()))
        End Sub

        Friend Sub SelectRange(ByVal selected As Range)
            App.Selection = selected
        End Sub
    End Class

    Public Class Range
        Friend ReadOnly Row, Column As Integer
        Public ReadOnly Property Font As New Font
        Public ReadOnly Property Borders As New Borders
        Public Property RowHeight As Object
        Public Property ColumnWidth As Object
        Public Property HorizontalAlignment As Object
        Public Property VerticalAlignment As Object
        Public Property WrapText As Object
        Public Property Orientation As Object
        Public Property AddIndent As Object
        Public Property IndentLevel As Object
        Public Property ShrinkToFit As Object
        Public Property ReadingOrder As Object
        Public Property MergeCells As Object
        Private ReadOnly Sheet As Worksheet
        Private ReadOnly LastRow, LastColumn As Integer

        Friend Sub New(ByVal owner As Worksheet, ByVal row1 As Integer, ByVal column1 As Integer, ByVal row2 As Integer, ByVal column2 As Integer)
            Sheet = owner
            Row = Math.Min(row1, row2) : LastRow = Math.Max(row1, row2)
            Column = Math.Min(column1, column2) : LastColumn = Math.Max(column1, column2)
        End Sub

        Public Sub [Select]()
            Sheet.SelectRange(Me)
        End Sub

        Public Sub Clear()
            ' Only stored values are removed, whereas Excel's Clear also clears formatting.
            For r As Integer = Row To LastRow
                For c As Integer = Column To LastColumn
                    Sheet.Values.Remove((r, c))
                Next
            Next
        End Sub
    End Class

    Public Class Font
        Public Property Name As Object
        Public Property Bold As Object
    End Class

    Public Class Borders
        Public Property LineStyle As Object
    End Class

    Public Class PageSetup
        Public Property CenterHeader As Object
        Public Property RightFooter As Object
    End Class

    Public Class Shape
        Friend ReadOnly Picture As Image
        Public Property Width As Single
        Public Property Height As Single

        Friend Sub New(ByVal pasted As Image)
            Picture = pasted
            Width = pasted.Width
            Height = pasted.Height
        End Sub
    End Class

End Namespace
