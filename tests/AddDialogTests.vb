''' <summary>
''' Drive the group and kind add/change dialogs through the options dialog and check what they save.
''' Each test hands Driver.Run its steps in the order the forms open. The main window step opens the
''' options dialog, and an AddChange step opens the add/change dialog from it. The next step works
''' that dialog, then control returns to AddChange, which records the combo and saves. Saved results
''' are read back by building new Union or CommentGroup objects, and the constructor wipes stored
''' settings and reruns the presets first.
''' </summary>
Public Class AddDialogTests
    Public Sub New()
        Driver.Fresh()
    End Sub

    ''' <summary>
    ''' Names in the list box in displayed order, as Pick and the assertions look them up.
    ''' </summary>
    Private Shared Function Items(f As Form) As String()
        Return Driver.Ctl(Of ListBox)(f, "lstItems").Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray()
    End Function

    ''' <summary>
    ''' Types a name and presses an action button, so the dialog reads whatever the box holds at
    ''' click time, blanks included.
    ''' </summary>
    Private Shared Sub Enter(f As Form, name As String, button As String)
        Driver.Ctl(Of TextBox)(f, "tbxItemName").Text = name
        Driver.Ctl(Of Button)(f, button).PerformClick()
    End Sub

    Private Shared Sub Pick(f As Form, name As String, button As String)
        Dim list = Driver.Ctl(Of ListBox)(f, "lstItems")
        ' Selects by the name's current position; a name not in the list gives -1 and so clears
        ' the selection.
        list.SelectedIndex = Array.IndexOf(Items(f), name)
        Driver.Ctl(Of Button)(f, button).PerformClick()
    End Sub

    ''' <summary>An options step: opens the add/change dialog with the button, then saves with 設定.</summary>
    Private Shared Function AddChange(button As String, shown As List(Of String())) As Action(Of Form)
        ' The click returns once the add/change dialog it opens has closed, so the combo is read
        ' after that dialog's own step has run.
        Return Sub(f)
                   Driver.Ctl(Of Button)(f, button).PerformClick()
                   ' The parent button edits groups shown in cmboParentItems; any other button is
                   ' taken to edit kinds in cmboChildItems.
                   Dim combo = Driver.Ctl(Of ComboBox)(f, If(button = "cmdParentAdd", "cmboParentItems", "cmboChildItems"))
                   shown.Add(combo.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray())
                   Driver.Ctl(Of Button)(f, "cmdSave").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Makes a change and then cancels it, so later assertions can check that 捨て was never kept.
    ''' </summary>
    Private Shared Sub Cancel(f As Form)
        Enter(f, "捨て", "cmdAdd")
        Driver.Ctl(Of Button)(f, "cmdCancel").PerformClick()
    End Sub

    <Fact> Public Sub GroupsAreAddedCopiedMovedAndDeletedAndCancelDropsChanges()
        Dim shown As New List(Of String()), dialog As Form = Nothing
        ' Forms open in this order: main window, first options dialog, its add/change dialog,
        ' second options dialog, then a second add/change dialog that is cancelled.
        Dim messages = Driver.Run(AddressOf CodeComments.Main, Driver.Options(2), AddChange("cmdParentAdd", shown),
            Sub(f)
                dialog = f
                ' A blank name is expected to add nothing and raise no message, since only two
                ' messages are asserted.
                Enter(f, "  ", "cmdAdd")
                ' ユーザ設定 already exists, giving the first expected message.
                Enter(f, "ユーザ設定", "cmdAdd")
                Enter(f, "新規", "cmdAdd")
                ' Index 1 is ユーザ設定, so the copy takes its project name and kinds, as the closing
                ' assertions check.
                Driver.Ctl(Of ListBox)(f, "lstItems").SelectedIndex = 1
                Enter(f, "写し", "cmdCopy")
                ' The common group refuses deletion, giving the second message.
                Pick(f, "<<グループ共通>>", "cmdDelete")
                Pick(f, "新規", "cmdDelete")
                ' With 写し added after ユーザ設定, moving it up and then moving the common group down
                ' yields 写し, <<グループ共通>>, ユーザ設定, the order expected of shown(0).
                Pick(f, "写し", "cmdUp")
                Pick(f, "<<グループ共通>>", "cmdDown")
                Driver.Ctl(Of Button)(f, "cmdSave").PerformClick()
            End Sub,
            AddChange("cmdParentAdd", shown), AddressOf Cancel)
        Assert.Equal({"既に登録済みの名前です", "共通の項目は削除できません"}, messages)
        ' Left to the finalizer, a dialog that owned a message box lays itself out there and ends the program.
        Assert.True(dialog.IsDisposed)
        Assert.Equal({"写し", "<<グループ共通>>", "ユーザ設定"}, shown(0))
        Dim saved As New CodeComments.Union
        ' The cancelled second round must leave the same names; only membership is compared, hence
        ' the sort.
        Assert.Equal(shown(0).OrderBy(Function(n) n), shown(1).OrderBy(Function(n) n))
        ' A newly built Union loads the stored groups, so this checks what was written rather than
        ' what the combo held.
        Assert.Equal(shown(0).OrderBy(Function(n) n), saved.List.Cast(Of Object).Select(Function(g) g.ToString).OrderBy(Function(n) n))
        Assert.Equal("サンプル", saved.Item("写し").ProjectName)
        Assert.NotNull(saved.Item("写し").Item("クラス"))
    End Sub

    <Fact> Public Sub AfterSaveTheMainWindowShowsTheSavedKindsAndPaths()
        Dim kind As String = Nothing, path As String = Nothing, shown As New List(Of String())
        ' Forms open as: main window, options that set a path, options with a cancelled kind
        ' dialog, then options with a cancelled group dialog and a kind dialog that adds 遅れ.
        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Sub(main)
                Dim w = DirectCast(main, CodeComments.MainWindow)
                w.mnuSettingOptions.PerformClick()
                ' Read after the options dialog saved, so the kind listed in the main window must
                ' carry the path typed there.
                path = w.cmboItems.Items.Cast(Of CodeComments.Comment).First(Function(k) k.ToString = kind).PathName
                w.mnuGroup.MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = "<<グループ共通>>").PerformClick()
                For i = 1 To 2
                    w.mnuSettingOptions.PerformClick()
                    shown.Add(w.cmboItems.Items.Cast(Of Object).Select(Function(k) k.ToString).ToArray())
                Next
                w.Close()
            End Sub,
            Sub(f)
                kind = Driver.Ctl(Of ComboBox)(f, "cmboChildItems").SelectedItem.ToString
                Driver.TypePath(f, kind, "/other/Template.txt")
                Driver.Ctl(Of Button)(f, "cmdSave").PerformClick()
            End Sub,
            AddChange("cmdChildAdd", New List(Of String())), AddressOf Cancel,
            Sub(f)
                ' The group dialog opened here is cancelled by the next step; the kind dialog then
                ' adds 遅れ, so TypePath can find it in cmboChildItems.
                Driver.Ctl(Of Button)(f, "cmdParentAdd").PerformClick()
                Driver.Ctl(Of Button)(f, "cmdChildAdd").PerformClick()
                Driver.TypePath(f, "遅れ", "/late/Template.txt")
                Driver.Ctl(Of Button)(f, "cmdSave").PerformClick()
            End Sub,
            Sub(f) Driver.Ctl(Of Button)(f, "cmdCancel").PerformClick(),
            Sub(f)
                Enter(f, "遅れ", "cmdAdd")
                Driver.Ctl(Of Button)(f, "cmdSave").PerformClick()
            End Sub)
        Assert.Empty(messages)
        Assert.Equal("/other/Template.txt", path)
        ' The kind entered before cancelling must not reach the main window.
        Assert.DoesNotContain("捨て", shown(0))
        Assert.Contains("遅れ", shown(1))
    End Sub

    <Fact> Public Sub KindsAreAddedMovedAndDeletedAndCancelDropsChanges()
        Dim shown As New List(Of String()), first As String = Nothing, moved As String = Nothing, dialog As Form = Nothing
        Dim messages = Driver.Run(AddressOf CodeComments.Main, Driver.Options(2), AddChange("cmdChildAdd", shown),
            Sub(f)
                dialog = f
                ' The first name is captured rather than assumed, so the test does not depend on
                ' the preset order.
                first = Items(f)(0)
                ' メソッド is expected to exist already, giving the only message.
                Enter(f, "メソッド", "cmdAdd")
                Enter(f, "新種", "cmdAdd")
                ' With kinds A, B, C and A first: adding gives A, B, C, 新種; up gives A, B, 新種, C;
                ' deleting A gives B, 新種, C; B down gives 新種, B, C.
                Pick(f, "新種", "cmdUp")
                Pick(f, first, "cmdDelete")
                ' After the delete, moving the new first kind down passes the one next to it.
                moved = Items(f)(0)
                Pick(f, moved, "cmdDown")
                Driver.Ctl(Of Button)(f, "cmdSave").PerformClick()
            End Sub,
            AddChange("cmdChildAdd", shown), AddressOf Cancel)
        Assert.Equal({"既に登録済みの名前です"}, messages)
        Assert.True(dialog.IsDisposed)
        Assert.Equal(3, shown(0).Length)
        Assert.Equal({"新種", moved}, shown(0).Take(2))
        Assert.DoesNotContain(first, shown(0))
        Assert.Equal(shown(0).OrderBy(Function(n) n), shown(1).OrderBy(Function(n) n))
        ' A CommentGroup built with no name is expected to load the saved kinds, which SetItems
        ' lists into the box.
        Dim list As New ListBox
        Dim saved As New CodeComments.CommentGroup
        saved.SetItems(list)
        Assert.Equal(shown(0).OrderBy(Function(n) n), list.Items.Cast(Of Object).Select(Function(i) i.ToString).OrderBy(Function(n) n))
    End Sub

    <Fact> Public Sub AfterARemovedGroupTheCommonGroupKeepsItsPlaceAndNoGroupMovesPastAnEnd()
        Dim groups As New CodeComments.Union
        groups.Add("新規")
        ' With 新規 added last, moving the common group on gives ユーザ設定, common, 新規, and removing
        ' ユーザ設定 puts the common group back first.
        groups.Resort(groups.GeneralGroup, CodeComments.IGroup.Direction.MoveNext)
        groups.Remove("ユーザ設定")
        ' Saved and reread so the order checked is the stored one.
        groups.SaveSetting()
        Assert.Equal({"<<グループ共通>>", "新規"}, New CodeComments.Union().List.Cast(Of Object).Select(Function(g) g.ToString))
        ' The common group is now first, so moving it earlier is refused and the count stays at
        ' two.
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() groups.Resort(groups.GeneralGroup, CodeComments.IGroup.Direction.MovePrivious))
        Assert.Equal(2, groups.List.Count)
    End Sub
End Class
