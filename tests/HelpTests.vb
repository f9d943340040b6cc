Imports System.IO

Public Class HelpTests
    Public Sub New()
        Driver.Fresh()
    End Sub

    <Fact> Public Sub HelpOpensTheShippedFileInTheViewer()
        Dim viewer As String = Path.GetTempFileName(), seen As String = viewer & ".seen"
        ' A shell script that writes its first argument to the .seen file, made executable and
        ' named in MONO_HELP_VIEWER so the help menu runs it.
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & seen & """" & vbLf)
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Sub(main)
                DirectCast(main, CodeComments.MainWindow).mnuShowHelp.PerformClick()
                main.Close()
            End Sub)
        Assert.Empty(messages)
        ' The viewer runs as a separate process, so its file is polled for up to ten seconds.
        For i As Integer = 1 To 100
            If File.Exists(seen) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Dim shown As String = File.ReadAllText(seen).Trim()
        Assert.EndsWith("CodeComments.chm", shown)
        ' The path passed must point to a file that exists.
        Assert.True(File.Exists(shown), shown)
    End Sub
End Class
