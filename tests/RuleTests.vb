''' <summary>
''' Exercise Union and CommentGroup directly: moving items to either end, trimming with LimitLength,
''' and the guards on Copy and Item.
''' </summary>
Public Class RuleTests
    Public Sub New()
        Driver.Fresh()
    End Sub

    Private Shared Function Names(group As CodeComments.IGroup) As String()
        Dim list As New ListBox
        group.SetItems(list)
        ' Each entry is its name followed by its Order, so one check covers position and the
        ' stored order number together.
        Return list.Items.Cast(Of CodeComments.IComment).Select(Function(i) i.ToString & i.Order).ToArray()
    End Function

    <Fact> Public Sub UnionMovesToBothEndsAndLimitsKeepingTheCommonGroup()
        Dim union As New CodeComments.Union
        union.Add("第三")
        ' From <<グループ共通>>, ユーザ設定, 第三: ユーザ設定 up gives ユーザ設定, <<グループ共通>>, 第三; the common group down
        ' then gives ユーザ設定, 第三, <<グループ共通>>.
        union.Resort(union.Item("ユーザ設定"), CodeComments.IGroup.Direction.MovePrivious)
        union.Resort(union.Item("<<グループ共通>>"), CodeComments.IGroup.Direction.MoveNext)
        Assert.Equal({"ユーザ設定0", "第三1", "<<グループ共通>>2"}, Names(union))
        ' Trimming to two drops 第三 rather than the last entry, so the common group stays.
        union.LimitLength(2)
        Assert.Equal({"ユーザ設定", "<<グループ共通>>"}, union.List.Cast(Of Object).Select(Function(g) g.ToString))
    End Sub

    <Fact> Public Sub KindsMoveToBothEndsAndLimitToTheFirst()
        Dim group As New CodeComments.CommentGroup("新")
        Dim a = group.Add("甲"), b = group.Add("乙"), c = group.Add("丙")
        ' 甲, 乙, 丙 becomes 乙, 甲, 丙, then 乙, 丙, 甲; LimitLength then keeps the first two.
        group.Resort(b, CodeComments.IGroup.Direction.MovePrivious)
        group.Resort(a, CodeComments.IGroup.Direction.MoveNext)
        Assert.Equal({"乙0", "丙1", "甲2"}, Names(group))
        group.LimitLength(2)
        Assert.Equal({"乙0", "丙1"}, Names(group))
    End Sub

    <Fact> Public Sub CopyRefusesATakenNameAndItemGivesNothingForAnUnknownName()
        Dim union As New CodeComments.Union
        ' A copy onto its own name is refused whether made through the Union or the group.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() union.Copy("ユーザ設定", "ユーザ設定"))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() union.Item("ユーザ設定").Copy("ユーザ設定"))
        Assert.NotNull(union.Copy("ユーザ設定", "写し").Item("クラス"))
        Assert.Null(union.Item("無い"))
        Assert.Null(union.Item("写し").Item("無い"))
    End Sub
End Class
