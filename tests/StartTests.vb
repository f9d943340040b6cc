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
        Assert.Equal({"プロパティ", "クラス"}, kinds)
        Assert.Equal({"<<グループ共通>>", "ユーザ設定"}, groups)
        Assert.Equal("ユーザ設定", checkedGroup)
    End Sub
End Class
