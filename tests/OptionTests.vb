Imports System.Reflection

Public Class OptionTests
    Public Sub New()
        Driver.Fresh()
    End Sub

    ''' <summary>
    ''' The window's current Union lives in a private field, so it is read through reflection.
    ''' </summary>
    Private Shared Function Union(w As CodeComments.MainWindow) As CodeComments.Union
        Return GetType(CodeComments.MainWindow).GetField("mcurrentUnion", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(w)
    End Function

    <Fact> Public Sub SettingsAreSavedReadBackAndOnTopAndEscApplyAtOnce()
        Dim readBack As New List(Of Object), onTop As Boolean, escCloses As Boolean
        ' Forms: main window, a first options dialog that sets and saves, a second that reads back
        ' and cancels; the main window step then checks the window.
        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Driver.Options(2,
                Sub(w)
                    ' Read after both dialogs have closed, showing that on-top and Esc-to-close
                    ' take effect without a restart.
                    onTop = w.TopMost
                    escCloses = w.CancelButton Is w.cmdClose
                End Sub),
            Sub(f)
                Driver.Ctl(Of TextBox)(f, "tbxAuthor").Text = "著者"
                Driver.Ctl(Of CheckBox)(f, "chkMainWindowPasition").Checked = True
                Driver.Ctl(Of CheckBox)(f, "chkTopMost").Checked = True
                Driver.Ctl(Of RadioButton)(f, "radMainWindowEscClose").Checked = True
                Driver.Ctl(Of CheckBox)(f, "chkDialogPosition").Checked = True
                Driver.Ctl(Of ComboBox)(f, "cmboImeMode").SelectedIndex = 1
                Driver.Ctl(Of CheckBox)(f, "chkInputEnterSend").Checked = True
                Driver.Ctl(Of Button)(f, "cmdSave").PerformClick()
            End Sub,
            Sub(f)
                readBack.AddRange({Driver.Ctl(Of TextBox)(f, "tbxAuthor").Text,
                                   Driver.Ctl(Of CheckBox)(f, "chkMainWindowPasition").Checked,
                                   Driver.Ctl(Of CheckBox)(f, "chkTopMost").Checked,
                                   Driver.Ctl(Of RadioButton)(f, "radMainWindowEscClose").Checked,
                                   Driver.Ctl(Of CheckBox)(f, "chkDialogPosition").Checked,
                                   Driver.Ctl(Of ComboBox)(f, "cmboImeMode").SelectedIndex,
                                   Driver.Ctl(Of CheckBox)(f, "chkInputEnterSend").Checked})
                Driver.Ctl(Of Button)(f, "cmdCancel").PerformClick()
            End Sub)
        Assert.Empty(messages)
        ' The values set in the first dialog come back in the second, in the order read.
        Assert.Equal(New Object() {"著者", True, True, True, True, 1, True}, readBack)
        Assert.True(onTop)
        Assert.True(escCloses)
        ' The author is stored on the common group of a newly loaded Union.
        Assert.Equal("著者", New CodeComments.Union().GeneralGroup.Author)
    End Sub

    <Fact> Public Sub CancelHandsBackTheSavedUnion()
        Dim author As String = Nothing, dialog As Form = Nothing
        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Driver.Options(1, Sub(w) author = Union(w).GeneralGroup.Author),
            Sub(f)
                dialog = f
                Driver.Ctl(Of TextBox)(f, "tbxAuthor").Text = "変更"
                Driver.Ctl(Of Button)(f, "cmdCancel").PerformClick()
            End Sub)
        Assert.Empty(messages)
        Assert.Equal("ゲストユーザ", author)
        ' Cancel must also dispose the dialog.
        Assert.True(dialog.IsDisposed)
    End Sub

    <Fact> Public Sub ATypedTemplatePathIsKeptByTheKind()
        Dim kind As String = Nothing
        Dim messages = Driver.Run(AddressOf CodeComments.Main, Driver.Options(1),
            Sub(f)
                kind = Driver.Ctl(Of ComboBox)(f, "cmboChildItems").SelectedItem.ToString
                ' TypePath fires the box's Leave handler, the point at which a typed path is
                ' expected to reach the kind.
                Driver.TypePath(f, kind, "/typed/Template.txt")
                Driver.Ctl(Of Button)(f, "cmdSave").PerformClick()
            End Sub)
        Assert.Empty(messages)
        ' A CommentGroup built without a name loads the stored kinds, so this checks what was
        ' saved.
        Assert.Equal("/typed/Template.txt", New CodeComments.CommentGroup().Item(kind).PathName)
    End Sub

    <Fact> Public Sub ATemplateChosenWithReferenceIsKeptByTheKind()
        Dim kind As String = Nothing, chooser As FileDialog = Nothing
        ' A template in the Sample folder beside the program's assembly.
        Dim chosen As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(CodeComments.Union).Assembly.Location), "Sample", "ClassComments.txt")
        ' Reads private fields of the platform's file dialog by name; chooser is captured, so it
        ' must be set before the dialog opens.
        Dim field = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(chooser)
        Dim messages = Driver.Run(AddressOf CodeComments.Main, Driver.Options(1),
            Sub(f)
                kind = Driver.Ctl(Of ComboBox)(f, "cmboChildItems").SelectedItem.ToString
                chooser = DirectCast(f, CodeComments.OptionDialog).openFileDialog
                ' Opens the file dialog; the next step fills and confirms it, and only then is the
                ' box checked.
                Driver.Ctl(Of Button)(f, "cmdReference").PerformClick()
                Assert.Equal(chosen, Driver.Ctl(Of TextBox)(f, "tbxTemplatePathName").Text)
                Driver.Ctl(Of Button)(f, "cmdSave").PerformClick()
            End Sub,
            Sub(f)
                DirectCast(field("fileNameComboBox"), ComboBox).Text = chosen
                ' Types the path into the dialog's name box and presses its open button as a user
                ' would.
                DirectCast(field("openSaveButton"), Button).PerformClick()
            End Sub)
        Assert.Empty(messages)
        Assert.Equal(chosen, New CodeComments.CommentGroup().Item(kind).PathName)
    End Sub
End Class
