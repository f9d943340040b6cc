''' <summary>
''' Checks that choosing a group in the main window's menu moves the check mark, fills the kind
''' combo with that group's kinds and is remembered for the next start.
''' </summary>
Public Class GroupTests
    Public Sub New()
        Driver.Fresh()
    End Sub

    <Fact> Public Sub AGroupChosenInTheMenuFillsTheComboInheritsTheCommonValuesAndIsRemembered()
        Dim before, after As New List(Of String), kinds As New List(Of String), chosen As CodeComments.Comment = Nothing
        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Sub(f)
                Dim w = DirectCast(f, CodeComments.MainWindow)
                ' After Fresh the common group is the checked one.
                before.AddRange(w.mnuGroup.MenuItems.Cast(Of MenuItem).Where(Function(m) m.Checked).Select(Function(m) m.Text))
                w.mnuGroup.MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = "ユーザ設定").PerformClick()
                after.AddRange(w.mnuGroup.MenuItems.Cast(Of MenuItem).Where(Function(m) m.Checked).Select(Function(m) m.Text))
                For Each k In w.cmboItems.Items : kinds.Add(k.ToString) : Next
                chosen = DirectCast(w.cmboItems.SelectedItem, CodeComments.Comment)
                w.Close()
            End Sub)
        Assert.Empty(messages)
        Assert.Equal({"<<グループ共通>>"}, before)
        Assert.Equal({"ユーザ設定"}, after)
        Assert.Equal({"プロパティ", "クラス"}, kinds)
        ' The selected kind's comment marker, project name and author are checked against the
        ' preset values.
        Assert.Equal({"'", "サンプル", "ゲストユーザ"}, {chosen.CommentMarker, chosen.ProjectName, chosen.Author})

        Dim again As String = Nothing
        ' No LastGroup is set here, so a first kind of プロパティ shows the menu choice was stored.
        Driver.Run(AddressOf CodeComments.Main,
            Sub(f)
                again = DirectCast(f, CodeComments.MainWindow).cmboItems.Items(0).ToString
                f.Close()
            End Sub)
        Assert.Equal("プロパティ", again)
    End Sub
End Class
