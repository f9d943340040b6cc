''' <summary>
''' Checks how the program starts: Main opens the group named by LastGroup, with its kinds in the
''' combo and that group checked in the menu, and a second copy is refused while one runs.
''' </summary>
Public Class StartTests
    Public Sub New()
        Driver.Fresh()
    End Sub

    <Fact> Public Sub MainOpensTheLastGroupWithItsKindsAndTheGroupMenu()
        CodeComments.LastGroup = "ユーザ設定"
        Dim kinds As New List(Of String), groups As New List(Of String), checkedGroup As String = ""
        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Sub(f)
                Dim w = DirectCast(f, CodeComments.MainWindow)
                For Each k In w.cmboItems.Items : kinds.Add(k.ToString) : Next
                For Each m As MenuItem In w.mnuGroup.MenuItems
                    groups.Add(m.Text)
                    If m.Checked Then checkedGroup = m.Text
                Next
                w.Close()
            End Sub)
        Assert.Empty(messages)
        ' The kinds come in this order, not alphabetically sorted.
        Assert.Equal({"プロパティ", "クラス"}, kinds)
        Assert.Equal({"<<グループ共通>>", "ユーザ設定"}, groups)
        Assert.Equal("ユーザ設定", checkedGroup)
    End Sub

    <Fact> Public Sub ASecondCopyIsRefused()
        ' The runtime under this process's name, as the README's start runs the program under its own.
        Dim runtime As String = IO.Path.Combine(IO.Path.GetTempPath(), Process.GetCurrentProcess().ProcessName)
        IO.File.Copy("/usr/bin/mono-sgen", runtime, True)
        Process.Start("chmod", "+x " & runtime).WaitForExit()
        ' A first copy is started in its own process and given two seconds to come up before Main
        ' runs here.
        Using first As Process = Process.Start(runtime, GetType(CodeComments.MainWindow).Assembly.Location)
            Try
                Threading.Thread.Sleep(2000)
                Assert.Equal({"このアプリケーションの複数起動はできません。"}, Driver.Run(AddressOf CodeComments.Main))
            Finally
                ' Killed in Finally so the first copy does not outlive the test.
                first.Kill()
            End Try
        End Using
    End Sub
End Class
