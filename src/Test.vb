' Draws text straight onto the form's surface with GDI+ when either button is clicked, and
' provides a helper that measures a string by counting characters with an Asc code of 1 to 255 as
' one unit and any other character as two. Text drawn this way is not kept, so the next repaint of
' the form erases it.
Imports System.Drawing.Text
Imports System.Drawing
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Public Class Test

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim bb = 0
        Dim b As String = "abcd"
        Dim bbqwe As String = "aaa123"
        Dim bb12 = "aaa123我们的"

        Dim bb123 = "aaa123我们的   "

        ' Len counts UTF-16 characters, so "aaa123我们的" gives 9 and trailing spaces count too,
        ' giving 12 for bb123.
        Dim A = b & "的长度为：" & Len(b) & bbqwe & "的长度为：" & Len(bbqwe) & bb12 & "的长度为：" & Len(bb12) & bb123 & "的长度为：" & Len(bb123)
        Dim cc As Char = "我"
        cc = "m"
        ' The vbLf separators make DrawString start a new line at each break, and long runs wrap
        ' inside the layout rectangle.
        Dim bsqwe = "dddddddddddddddddddddddddddddddddddddddddddddddddddddddasdfsssssssssddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddd" & vbLf & _
"asddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddasdfsssssssssddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddddd" & vbLf & _
"rrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrr" & vbLf & _
"rrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrr" & vbLf & _
"rrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrr" & vbLf & _
"rrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrr"
        Dim G = Me.CreateGraphics
        Dim F As New Font("Arial", 16)

        Dim drawFormat As New StringFormat
        ' DisplayFormatControl makes format control characters show as visible glyphs instead of
        ' being hidden.
        drawFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        G.DrawString(bsqwe, F, Brushes.Black, New RectangleF(10, 10, 1000, 1000), drawFormat)
        ' Each GDI+ object is disposed once drawing ends, releasing its native handle.
        drawFormat.Dispose()
        F.Dispose()
        G.Dispose()

    End Sub
    ''' <summary>
    ''' The result is returned as an Object, since no return type is declared; an empty string
    ''' returns 0.
    ''' </summary>
    Public Function StrLen(ByVal strtxt As String)
        Dim nLen As Integer = 0
        Dim c As Char
        Dim i As Integer
        i = 0
        nLen = 0
        If Len(strtxt) <> 0 Then
            For i = 1 To Len(strtxt)
                ' Mid returns up to i characters from position i, and the conversion to Char keeps
                ' only the first, which is the character at i.
                c = Mid(strtxt, i, i)
                If Asc(c) > 0 And Asc(c) <= 255 Then
                    nLen += 1
                Else
                    nLen += 2
                End If
            Next
        Else
            nLen = 0
        End If
        StrLen = nLen
    End Function
    Private Sub Test_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click


        Dim G = Me.CreateGraphics

        Dim F As New Font("黑体", 16)


        Dim drawFormat As New StringFormat
        drawFormat.FormatFlags = StringFormatFlags.DisplayFormatControl


        ' The layout height follows the form's current Height, so text below that point is
        ' clipped.
        G.DrawString(TestStr, F, Brushes.Black, New RectangleF(10, 10, 1000, Me.Height), drawFormat)
        drawFormat.Dispose()
        F.Dispose()
        G.Dispose()
    End Sub
End Class
