Imports System.IO

Public Class SetupTests
    Public Sub New()
        Driver.Fresh()
    End Sub

    ''' <summary>
    ''' Lists a group's kinds, checking that each preset template file exists, and sorts the names
    ''' so order does not matter.
    ''' </summary>
    Private Shared Function Kinds(group As CodeComments.CommentGroup) As List(Of String)
        Dim list As New ListBox
        group.SetItems(list)
        Dim found As New List(Of String)
        For Each kind As CodeComments.Comment In list.Items
            Assert.True(File.Exists(kind.PathName), kind.PathName)
            found.Add(kind.Name)
        Next
        found.Sort()
        Return found
    End Function

    <Fact> Public Sub SetupPresetsGroupsHotkeyAndVersionAndKeepsTheFirstInstallDate()
        Dim union As New CodeComments.Union
        Assert.Equal({"<<グループ共通>>", "ユーザ設定"}, union.List.Cast(Of Object).Select(Function(g) g.ToString))
        Assert.Equal({"イベント", "ファイル", "メソッド"}, Kinds(union.Item("<<グループ共通>>")))
        Assert.Equal({"クラス", "プロパティ"}, Kinds(union.Item("ユーザ設定")))
        ' The preset hotkey string, starting with F11's key code and no modifiers.
        Assert.Equal("122;0;F11;False", CodeComments._Parameters.GetValue("Hotkey", "0"))
        Assert.Equal("1.2.0000.0000", CodeComments.Release.GetUserVersion())
        ' A fresh install starts with 90 free days.
        Assert.Equal(90, New CodeComments.Shareware().GetRemaindFreeDays())

        Driver.Installed(30)
        ' Running setup again after recording an install 30 days back must keep that date, leaving
        ' 60 days.
        Driver.Run(AddressOf CodeComments.SetupPreset)
        Assert.Equal(60, New CodeComments.Shareware().GetRemaindFreeDays())
    End Sub
End Class
