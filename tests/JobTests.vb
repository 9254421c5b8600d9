Imports System.IO
Imports Xunit

Public Class JobTests
    <Fact>
    Public Sub IniGivesInstallerPathUnderEmptyKey()
        Dim IniPath As String = Path.GetTempFileName()
        ' setup.exe has no =, so IndexOf gives -1 and the whole line is stored under the empty
        ' key.
        File.WriteAllText(IniPath, "Title = Uninstaller" & vbLf & "setup.exe" & vbLf)
        Dim Ini As New INIs.UninstallerINI(IniPath)
        Assert.Equal("setup.exe", Ini(""))
        Assert.Equal("", Ini("Missing"))
        ' A missing file makes the constructor return before reading anything, so every key gives
        ' "".
        Assert.Equal("", New INIs.UninstallerINI(IniPath & ".gone").Item(""))
    End Sub

    <Fact>
    Public Sub TempCopyOpensItsWindowInsteadOfCopyingItself()
        ' Path.Combine drops the earlier parts when a later one is rooted, so on Windows Folder is
        ' C:\Windows\Temp\Uninstaller itself.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "C:\Windows\Temp\Uninstaller")
        Dim Exe As String = Path.Combine(Directory.CreateDirectory(Folder).FullName, "Uninstaller.exe")
        File.Copy(GetType(INIs.UninstallerINI).Assembly.Location, Exe)
        Using Copy As Process = Process.Start(New ProcessStartInfo("mono", """" & Exe & """") With {.UseShellExecute = False})
            ' WaitForExit(8000) is false if the copy still runs after eight seconds, and the copy
            ' is killed before any assertion.
            Dim StillRunning As Boolean = Not Copy.WaitForExit(8000)
            If StillRunning Then Copy.Kill()
            Assert.True(StillRunning)
            Assert.Empty(Directory.GetDirectories(Folder))
        End Using
    End Sub
End Class
