''' <summary>
''' Tests the version dialog reached from the main window's Help menu, and the refusal of a wrong
''' license key. Driver.Run gives the handlers to the forms in the order they appear: main window,
''' then Release, then the key-entry form opened by cmdRegist. The shown label texts, the state
''' after the failed entry and the strings Driver.Run returns are collected into locals and checked
''' afterwards.
''' </summary>
Public Class VersionTests
    Public Sub New()
        Driver.Fresh()
    End Sub

    <Fact> Public Sub VersionShowsProductAndRefusesAWrongKey()
        Dim shown As New List(Of String), afterWrongKey As String = Nothing, stateAfter As String = Nothing, key As Form = Nothing
        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Sub(main)
                DirectCast(main, CodeComments.MainWindow).mnuHelpVersion.PerformClick()
                main.Close()
            End Sub,
            Sub(f)
                Dim r = DirectCast(f, CodeComments.Release)
                shown.AddRange({r.lblDisplayAppName.Text, r.lblDisplayVersion.Text, r.lblCopyright.Text, r.lblRegisted.Text})
                r.cmdRegist.PerformClick()
                stateAfter = r.lblRegisted.Text
                r.cmdOK.PerformClick()
            End Sub,
            Sub(f)
                key = f
                Driver.Ctl(Of TextBox)(f, "tbxPass").Text = "wrongkey"
                Driver.Ctl(Of Button)(f, "cmdOK").PerformClick()
                ' A wrong key must empty the password box so it can be typed again.
                afterWrongKey = Driver.Ctl(Of TextBox)(f, "tbxPass").Text
                Driver.Ctl(Of Button)(f, "cmdCancel").PerformClick()
            End Sub)
        Assert.Equal({"CodeComments", "1.2.0000.0000", "Copyright (C) 2009 CodeComments", "未入力"}, shown)
        Assert.Equal("", afterWrongKey)
        ' The registration label stays unchanged after a refused key.
        Assert.Equal("未入力", stateAfter)
        ' Cancelling the key-entry form must dispose it, not only hide it.
        Assert.True(key.IsDisposed)
        Assert.Equal({"ライセンスキーが誤りです。" & vbCrLf & "再度入力してください。", "ライセンスキーを取得してください。"}, messages)
    End Sub
End Class
