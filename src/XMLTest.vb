Public Class XMLTest
    Public doc As New Xml.XmlDocument
    Public rootnode As Xml.XmlElement
    Public strPathConfig As String = Application.StartupPath & "\config.xml"
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim stringWrite As String = ""
        ' An existing file is left untouched, so the address written by earlier clicks survives.
        If IO.File.Exists(strPathConfig) Then
        Else
            stringWrite = stringWrite & "<?xml version=""1.0""?>"
            stringWrite = stringWrite & Environment.NewLine & "<Config>"
            ' Escape turns characters such as < and & into entities so values cannot break the
            ' element markup.
            stringWrite = stringWrite & Environment.NewLine & "<SoftVersion>" & System.Security.SecurityElement.Escape(CStr(SoftVersion)) & "</SoftVersion>"
            stringWrite = stringWrite & Environment.NewLine & "<DatabaseAddress>" & System.Security.SecurityElement.Escape(CStr(DatabaseAddress)) & "</DatabaseAddress>"
            stringWrite = stringWrite & Environment.NewLine & "<DatabaseName>" & System.Security.SecurityElement.Escape(CStr(DatabaseName)) & "</DatabaseName>"
            stringWrite = stringWrite & Environment.NewLine & "<DatabaseUser>" & System.Security.SecurityElement.Escape(CStr(DatabaseUser)) & "</DatabaseUser>"
            stringWrite = stringWrite & Environment.NewLine & "<DatabasePassword>" & System.Security.SecurityElement.Escape(CStr(DatabasePassword)) & "</DatabasePassword>"
            stringWrite = stringWrite & Environment.NewLine & "<RegisterCode>" & System.Security.SecurityElement.Escape(CStr(RegisterCode)) & "</RegisterCode>"
            stringWrite = stringWrite & Environment.NewLine & "<IsConfig>No</IsConfig>"
            stringWrite = stringWrite & "</Config>"
            IO.File.WriteAllText(strPathConfig, stringWrite)
        End If

        Dim configxml As New Xml.XmlDocument
        configxml.Load(strPathConfig)

        ' If the root element is not named Config, SelectSingleNode returns Nothing and reading
        ' ChildNodes throws.
        Dim confignodelist As Xml.XmlNodeList = configxml.SelectSingleNode("Config").ChildNodes
        For Each x As Xml.XmlNode In confignodelist
            If x.Name = "DatabaseAddress" Then
                MsgBox("success")
                MsgBox(x.InnerText)
            End If
        Next

        ' This pass edits only the in-memory document, so the boxes above show the value from
        ' before the change.
        confignodelist = configxml.SelectSingleNode("Config").ChildNodes
        For Each x As Xml.XmlNode In confignodelist
            If x.Name = "DatabaseAddress" Then
                x.InnerText = "127.0.0.1"
            End If
        Next

        configxml.Save(strPathConfig)

    End Sub

    Private Sub XMLTest_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

End Class
