' Defines a designer-compatible component that owns a child container, plus a PrintDocument that
' prints a text stream page by page. The caller supplies an open StreamReader. OnBeginPrint
' creates a 10-point Arial font. Each OnPrintPage call draws as many lines as fit within the
' margins and asks for another page while text remains. OnEndPrint disposes the font, while the
' reader is left open.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO

'定义打印
Friend Class PrintClass
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' The parameterless constructor runs first so components exists. Adding to the container then
    ''' makes disposing the container dispose this component.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Windows.Forms 类撰写设计器所必需的
        Container.Add(Me)

    End Sub


    Public Sub New()
        MyBase.New()

        'Windows.Forms 类撰写设计器所必需的
        InitializeComponent()

    End Sub

    'Component 重写 Dispose，以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only on explicit disposal.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows.Forms 类撰写设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows.Forms 类撰写设计器所必需的
    '可以使用 Windows.Forms 类撰写设计器修改此过程。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class

Namespace Global.Microsoft.Samples.WinForms.VB.PrintingExample5

    Public Class TextFilePrintDocument
        Inherits PrintDocument

        Private printFont As Font
        Private streamToPrint As StreamReader

        Public Sub New(ByVal streamToPrint As StreamReader)
            Me.streamToPrint = streamToPrint
        End Sub 'New

        Protected Overrides Sub OnBeginPrint(ByVal ev As PrintEventArgs)

            MyBase.OnBeginPrint(ev)

            printFont = New Font("Arial", 10)

        End Sub 'OnBeginPrint

        Protected Overrides Sub OnEndPrint(ByVal ev As PrintEventArgs)

            MyBase.OnEndPrint(ev)

            If printFont IsNot Nothing Then
                printFont.Dispose()
                printFont = Nothing
            End If

        End Sub 'OnEndPrint

        ' Print one page of the stream by sending the appropriate text and settings to the
        ' PrintPageEventArgs object passed into this method.
        Protected Overrides Sub OnPrintPage(ByVal ev As PrintPageEventArgs)

            MyBase.OnPrintPage(ev)

            Dim linesPerPage As Single = 0
            Dim yPos As Single = 0
            Dim xPos As Single = 0
            Dim count As Integer = 0

            ' Calculate the number of lines per page.
            linesPerPage = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)

            Dim line As String = streamToPrint.ReadLine

            While count < linesPerPage And line IsNot Nothing
                yPos = ev.MarginBounds.Top + (count * printFont.GetHeight(ev.Graphics))
                xPos = ev.MarginBounds.Left
                ev.Graphics.DrawString(line, printFont, Brushes.Black, xPos, yPos, New StringFormat)
                count += 1
                ' Once the page is full, no further line is read, so the next page starts with the
                ' first unprinted line rather than losing one.
                If count < linesPerPage Then
                    line = streamToPrint.ReadLine
                End If
            End While

            ' If more lines exist, print another page.
            If line IsNot Nothing AndAlso Not streamToPrint.EndOfStream Then
                ev.HasMorePages = True
            Else
                ev.HasMorePages = False
            End If

        End Sub 'OnPrintPage

    End Class
End Namespace
