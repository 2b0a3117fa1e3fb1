' Lets the user set up a page and then print a fixed sample document. Button1 builds test header,
' body and end strings with their line counts and creates a StringPrintDocument from them. It
' applies any page settings saved earlier and prints only when the print dialog returns OK.
' Button2 creates the shared PageSettings on first use and edits it through a page setup dialog,
' so it must be clicked before Button1 for those settings to apply. Button3 and the Load handler
' do nothing.
Imports System
Imports System.Windows.Forms
Imports System.Drawing

Imports System.Drawing.Printing

Partial Public Class StringPrintForm

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Print "

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click

        Dim PrintKind As Integer = 0   '打印类型  
        ' This is never assigned, so the document receives Nothing for its grid and 0 for its
        ' print type.
        Dim BodyDatagrid As System.Windows.Forms.DataGridView
        Dim StrHead As String = ""      '抬头 1
        Dim StrHead2 As String = ""     '抬头 2
        Dim StrBody As String = ""      '表体1
        Dim StrBody2 As String = ""     '表体2
        Dim StrEnd As String = ""       '表尾1
        Dim StrEnd2 As String = ""     '表尾2
        ' Each count should equal the number of line feeds in its string, because the print
        ' document multiplies it by a font height to move past that block. The zero counts go with
        ' the empty second blocks.
        Dim intStrHeadRow As Integer = 0    '抬头1行数
        Dim intStrHeadRow2 As Integer = 0   '抬头2行数
        Dim intStrBodyRow As Integer = 0    '表体1行数
        Dim intStrBodyRow2 As Integer = 0   '表体2行数
        Dim intStrEndRow As Integer = 0     '表尾1行数
        Dim intStrEndRow2 As Integer = 0   '表尾2行数

        '测试数据
        StrHead = "aaaaaaaaaaaaaa" & Chr(10)
        ' StrHead ends with one line feed, so its count is 1. StrEnd below follows the same rule.
        intStrHeadRow = 1
        StrEnd = "CCCCCCCCCCCCCCCCCCC" & Chr(10)
        intStrEndRow = 1
        ' This dash line both opens and closes the body, framing the sample rows.
        Dim stTitle As String = "------------------------------------------------------------------------------------------------------------------------------------" & Chr(10)
        StrBody = stTitle
        ' Each appended sample line ends with Chr(10), so it prints on a line of its own.
        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & "sssssssssssaa" & Chr(10)

        StrBody = StrBody & "sssssssssssaaq" & Chr(10)

        StrBody = StrBody & "sssssssssssaa2" & Chr(10)

        StrBody = StrBody & "sssssssssssaa3" & Chr(10)

        StrBody = StrBody & "sssssssssssaa4" & Chr(10)

        StrBody = StrBody & stTitle
        ' The two dash lines plus the 100 sample lines between them make 102, which matches the
        ' line feeds in StrBody.
        intStrBodyRow = 102


        ' Passed as the last constructor argument and left empty for this sample.
        Dim ModelStr As String = ""
        ' The Finally block is empty and there is no Catch, so an exception from creating or
        ' printing the document passes out of this handler.
        Try
            Dim PrintDoc As New StringPrintDocument(StrHead, intStrHeadRow, StrHead2, intStrHeadRow2, StrBody, intStrBodyRow, StrBody2, intStrBodyRow2, _
                                                    StrEnd, intStrEndRow, StrEnd2, intStrEndRow2, BodyDatagrid, PrintKind, ModelStr)
            ' If Button2 has never been clicked, the field is Nothing and the document keeps its
            ' own default page settings.
            If Not storedPageSettings Is Nothing Then
                PrintDoc.DefaultPageSettings = storedPageSettings
            End If
            Dim PrintDialougeBox As New PrintDialog()
            PrintDialougeBox.Document = PrintDoc
            Dim result As System.Windows.Forms.DialogResult = PrintDialougeBox.ShowDialog()
            ' Cancelling the dialog prints nothing. On OK, Print runs on the printer chosen in the
            ' dialog.
            If result = DialogResult.OK Then
                PrintDoc.Print()
            End If

        Finally
        End Try
    End Sub
#End Region

#Region " Page Setup "

    Private Sub StringPrintForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' This stays Nothing until Button2 is first clicked. After that, the same object is reused by
    ''' later page setups and print jobs.
    ''' </summary>
    Private storedPageSettings As System.Drawing.Printing.PageSettings
    ''' <summary>
    ''' Because the stored object is reused, choices made in one page setup become the starting
    ''' values the next time. The dialog's result is not checked.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Try
            Dim setupDlg As New PageSetupDialog()
            If storedPageSettings Is Nothing Then
                storedPageSettings = New PageSettings()
            Else
            End If
            setupDlg.PageSettings = storedPageSettings
            setupDlg.ShowDialog()
        Catch ex As Exception
            ' Errors from creating or showing the dialog are reported in a message box rather than
            ' passing out of the handler.
            MessageBox.Show("An error occurred - " + ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' This handler is empty, so clicking Button3 has no effect.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

    End Sub
End Class
