''' <summary>
''' Holds a value and its display text; ToString returns only the text, so the value stays hidden.
''' </summary>
Public Class item
    '用于下拉选择框ComBox显示

    Public text As String
    Public value As String

    Sub New(ByVal v As String, ByVal t As String)
        value = v
        text = t
    End Sub

    Public Overrides Function ToString() As String
        Return text
    End Function

End Class
