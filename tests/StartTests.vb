''' <summary>
''' Starts the program through UI.Run and checks what start leaves in the startup folder: config.xml
''' marked unconfigured, an exact database copy, a working connection and an enabled login button.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartOnNewFolderWritesConfigCopiesDatabaseAndEnablesLogin()
        UI.Run(Sub()
                   Dim login = UI.StartProgram()
                   Dim dir = Application.StartupPath
                   Assert.Contains("<IsConfig>No</IsConfig>", File.ReadAllText(Path.Combine(dir, "config.xml")))
                   ' Compared byte for byte, so any change made during the copy fails the test.
                   Assert.Equal(File.ReadAllBytes(Path.Combine(dir, "ZalmeLiaBasic.accdb")), File.ReadAllBytes(Path.Combine(dir, "ZalmeLia.accdb")))
                   Assert.True(Modcon.DatabaseConnect)
                   Assert.Equal("登录", login.LoginButton.Text)
                   Assert.True(login.LoginButton.Enabled)
                   ' UI.Seen must still be empty once start has finished.
                   Assert.Empty(UI.Seen)
               End Sub)
    End Sub
End Class
