''' <summary>
''' Edits a Union of comment groups in a modal window, then either commits it or puts back a
''' snapshot through the owning MainWindow. The constructor accepts only a Union and clones it; Load
''' takes the Owner as the main window, copies the stored settings into the controls, fills the
''' parent combo from the union and then the child combo from the selected group. Choosing a parent
''' or child entry moves mcurrentGroup and mcurrentComment, and the text boxes write straight into
''' those objects, so edits land in the live union as they are typed. Save writes the settings and
''' the union and hands the union to the main window; Cancel hands over the clone instead.
''' </summary>
Friend Class OptionDialog : Inherits Form
    Private mparentDialog As MainWindow
    Private mcurrentUnion As Union
    Private mOldUnion As Union
    Private mcurrentGroup As CommentGroup
    Private mcurrentComment As Comment
    Private mHotkey As Hotkey

    Public Sub New(ByRef currentGroup As IGroup)
        MyBase.New()

        ' Checked before the type test, so Nothing raises ArgumentNullException rather than
        ' ArgumentOutOfRangeException.
        If IsNothing(currentGroup) = True Then Throw New ArgumentNullException

        If TypeOf (currentGroup) Is Union Then
            '.Netの機能でダイアログを保持するのかもしれないが、
            'マニュアルが無いので予約提出日までに調べる時間がない
            '現状の生存期間の規約では、キャッシュするか全てEnumeratorによる関数呼び出しのどちらかしか実現不可能
            'するとEnumeratorだと一単語名が決定するたびに
            '入力ダイアログを表示し、即座に、Unionを保存することとなり現状の設計では対応が著しく困難
            '時間が出来たら設計を見直す可能性あり
            mcurrentUnion = CType(currentGroup, Union)
            ' Snapshot taken before any control can write into the union; Cancel hands this object
            ' back to the main window.
            mOldUnion = CType(mcurrentUnion.Clone, Union)
        Else
            ' Any IGroup other than a Union, such as a single CommentGroup, is refused here.
            Throw New ArgumentOutOfRangeException
        End If

        Call InitializeComponent()
    End Sub

    Private Sub cmdParentAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdParentAdd.Click
        ' The add dialog receives the live union, so whatever it changes is committed by Save
        ' along with the other edits.
        Dim dialog As New AddDialog(mcurrentUnion)

        dialog.ShowDialog(Me)
        ' ShowDialog blocks until the child closes, and a form shown modally is not disposed on
        ' close, so it is released here.
        dialog.Dispose()
    End Sub


    Private Sub cmdChildAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChildAdd.Click
        ' Receives whichever group is selected in the parent combo at the moment of the click.
        Dim dialog As New AddDialog(mcurrentGroup)
        dialog.ShowDialog(Me)
        dialog.Dispose()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' mparentDialog is only assigned in Load from Owner, so Cancel depends on the dialog
        ' having been shown with a MainWindow owner.
        mparentDialog.SetCurrentUnion(mOldUnion)
        Call Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        With Me

            ' Each setting is copied from its control, the mirror image of the assignments in
            ' Load.
            _MainWindowSaveStartPosition = .chkMainWindowPasition.Checked
            _MainWindowTopMost = .chkTopMost.Checked

            ' Applied to the main window at once, not only stored.
            .mparentDialog.TopMost = .chkTopMost.Checked

            MainWindowCancelButton = Me.radMainWindowEscClose.Checked
            .mparentDialog.ChangeCancelButton(.radMainWindowEscClose.Checked)

            _InputDialogSaveStartPosition = .chkDialogPosition.Checked
            ' Stored as an index; -1 is stored if nothing is selected.
            _InputDialogImeMode = .cmboImeMode.SelectedIndex
            InputDialogAcceptButton = .chkInputEnterSend.Checked

            UseHotkey = .chkHotkeySetting.Checked
            ' Runs after UseHotkey is updated, and mHotkey exists only once Load has run.
            .mHotkey.SaveSetting()
        End With


        ' The union is saved first, then made current in the main window.
        Call mcurrentUnion.SaveSetting()
        Call mparentDialog.SetCurrentUnion(mcurrentUnion)

        Call Me.Close()

    End Sub

    Friend Sub SaveDefault()
    End Sub

    Private Sub InitializeControl()
        With mcurrentUnion
            Call .SetItems(cmboParentItems)

            ' The group selected by SetItems becomes current before the text boxes are filled,
            ' because their TextChanged handlers write into mcurrentGroup.
            mcurrentGroup = CType(cmboParentItems.SelectedItem, CommentGroup)

            With mcurrentGroup
                Call .SetItems(cmboChildItems)
                tbxCommentMarker.Text = .CommentMarker
                tbxProjectName.Text = .ProjectName
                tbxAuthor.Text = .Author
            End With

        End With
    End Sub

    ''' <summary>
    ''' A Union replaces the edited union and refills the parent combo; a CommentGroup is swapped in
    ''' for the group now being edited.
    ''' </summary>
    Public Sub SetComment(ByVal currentGroup As IGroup)
        If IsNothing(currentGroup) = True Then Throw New ArgumentNullException

        If TypeOf (currentGroup) Is Union Then
            mcurrentUnion = CType(currentGroup, Union)

            Call mcurrentUnion.SetItems(cmboParentItems)
        ElseIf TypeOf (currentGroup) Is CommentGroup Then
            ' A group handed back by キャンセル takes the edited one's place in the union and the list,
            ' so that 設定 saves it and not the dropped changes.
            CType(currentGroup, CommentGroup).Order = mcurrentGroup.Order
            ' Example: if the edited group sits at index 2 of List and of the combo items, the new
            ' group takes index 2 in both and inherits its Order.
            mcurrentUnion.List(mcurrentUnion.List.IndexOf(mcurrentGroup)) = currentGroup
            cmboParentItems.Items(cmboParentItems.Items.IndexOf(mcurrentGroup)) = currentGroup
            mcurrentGroup = CType(currentGroup, CommentGroup)

            Call mcurrentGroup.SetItems(cmboChildItems)
        End If

    End Sub

    Private Sub OptionDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me
            ' The Hotkey object is wired to four controls and loads its own saved state before the
            ' checkbox is set.
            .mHotkey = New Hotkey(.cmdHotkeyAssign, .chkHotkeySetting, .tbxHotkeySetting, .lblHotkeyString)
            .mHotkey.LoadSetting()
            .mHotkey.DisplayHotkeyString()

            .chkHotkeySetting.Checked = UseHotkey

            ' Owner is converted to MainWindow, so the dialog must be shown with a MainWindow as
            ' owner.
            .mparentDialog = .Owner
            .chkMainWindowPasition.Checked = _MainWindowSaveStartPosition
            .chkTopMost.Checked = _MainWindowTopMost

            .radMainWindowEscClose.Checked = MainWindowCancelButton

            .chkDialogPosition.Checked = _InputDialogSaveStartPosition
            .cmboImeMode.SelectedIndex = _InputDialogImeMode

            .chkInputEnterSend.Checked = InputDialogAcceptButton

        End With

        ' Runs after the settings are loaded, so the combos are filled last.
        Call InitializeControl()

        With cmboChildItems
            ' Selecting index 0 raises SelectedIndexChanged, which sets mcurrentComment and the
            ' template path; with an empty list mcurrentComment stays Nothing and the path
            ' handlers do nothing.
            If .Items.Count <> 0 Then
                .SelectedIndex = 0
            End If
        End With
    End Sub


    Private Sub cmdReference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReference.Click
        ' Without a selected comment there is nothing to attach a path to.
        If IsNothing(mcurrentComment) = True Then Exit Sub

        ' A Static local in an instance method lives as long as this dialog, so the last folder is
        ' remembered between clicks but not between dialogs.
        Static previousPath As String

        With Me.openFileDialog
            .FileName = Trim(tbxTemplatePathName.Text)

            .Filter = "テキストファイル (*.txt)|*.txt|全てのファイル (*.*)|*.*"
            .FilterIndex = 1
            .RestoreDirectory = True
            .Title = mcurrentComment.Name
            ' Len of an unset string is 0, so the first browse starts in My Documents.
            If Len(previousPath) = 0 Then
                .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            Else
                .InitialDirectory = previousPath
            End If

            If (.ShowDialog() = DialogResult.OK) Then
                tbxTemplatePathName.Text = .FileName
                mcurrentComment.PathName = .FileName
                ' The folder is remembered only after a file is accepted.
                previousPath = System.IO.Path.GetDirectoryName(.FileName)
            End If

        End With

    End Sub

    Private Sub tbxTemplatePathName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxTemplatePathName.Leave
        With Me
            If IsNothing(.mcurrentComment) = True Then Exit Sub

            ' A typed path is trimmed and stored when focus leaves the box, the same as a browsed
            ' one.
            .mcurrentComment.PathName = Trim(.tbxTemplatePathName.Text)

        End With
    End Sub

    Private Sub cmboChildItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboChildItems.SelectedIndexChanged
        With Me
            ' Cleared first so that when the selection is -1 and SelectedItem is Nothing, the box
            ' ends up empty.
            .tbxTemplatePathName.Text = String.Empty
            '別の処理でTemplateNameがコレクションに残るのを防ぐため
            '条件分岐をしてわざわざ此処でクリアする
            .mcurrentComment = CType(.cmboChildItems.SelectedItem, Comment)
            If Not IsNothing(.mcurrentComment) Then
                .tbxTemplatePathName.Text = .mcurrentComment.PathName
            End If

        End With
    End Sub

    Private Sub cmboParentItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboParentItems.SelectedIndexChanged

        With Me
            .mcurrentGroup = CType(.cmboParentItems.SelectedItem, CommentGroup)

            ' Setting -1 first raises the child handler, which clears the path box and
            ' mcurrentComment before the list is refilled.
            .cmboChildItems.SelectedIndex = -1
            '別の処理でグループ名がチャイルドのコレクションに残るのを防ぐため
            '条件分岐をしてコレクションをリセットする
            .mcurrentGroup.SetItems(.cmboChildItems)
        End With
        With mcurrentGroup
            ' These assignments raise TextChanged, which write the same values back into the group
            ' that was just made current.
            tbxCommentMarker.Text = .CommentMarker
            tbxProjectName.Text = .ProjectName
            tbxAuthor.Text = .Author

        End With

    End Sub

    Private Sub tbxCommentMarker_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxCommentMarker.TextChanged
        ' Every keystroke changes the live group; Save persists it and Cancel falls back to the
        ' clone.
        mcurrentGroup.CommentMarker = tbxCommentMarker.Text
    End Sub


    Private Sub tbxProjectName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxProjectName.TextChanged
        mcurrentGroup.ProjectName = tbxProjectName.Text
    End Sub

    Private Sub tbxAuthor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxAuthor.TextChanged
        mcurrentGroup.Author = tbxAuthor.Text

    End Sub

    Private Sub chkHotkeySetting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHotkeySetting.CheckedChanged
        With CType(sender, CheckBox)
            ' The label's enabled state follows the checkbox.
            lblHotkeySetting.Enabled = .Checked
        End With
    End Sub

    Private Sub lblHotkeyString_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHotkeyString.EnabledChanged
        With CType(sender, Label)
            If .Enabled = True Then
                .BackColor = SystemColors.Window
            Else
                ' Nothing is Color.Empty, which lets the label go back to its default background.
                .BackColor = Nothing
            End If
        End With
    End Sub

#Region "InputMode"
#Region "GroupMode"
    ''' <summary>
    ''' Copies one group's marker, project name, author and child list into the owning dialog's
    ''' controls.
    ''' </summary>
    Private Class GroupMode : Implements IMode

        Private mparentDialog As OptionDialog
        Private mcommentGroup As CommentGroup

        Public Sub SetControls() Implements OptionDialog.IMode.SetControls
            With mparentDialog
                .tbxCommentMarker.Text = mcommentGroup.CommentMarker
                .tbxProjectName.Text = mcommentGroup.ProjectName
                .tbxAuthor.Text = mcommentGroup.Author

                Call mcommentGroup.SetItems(.cmboChildItems)
            End With
        End Sub

        Public Sub New(ByVal currentGroup As CommentGroup, ByRef parentDialog As OptionDialog)
            MyBase.New()

            ' Both the group and the dialog are required.
            If IsNothing(currentGroup) = True OrElse _
                IsNothing(parentDialog) = True Then Throw New ArgumentNullException

            mcommentGroup = currentGroup
            mparentDialog = parentDialog

        End Sub


    End Class
#End Region

#Region "CommentMode"
    ''' <summary>
    ''' Holds one comment and the owning dialog; SetControls changes no control.
    ''' </summary>
    Private Class CommentMode : Implements IMode

        Private mparentDialog As OptionDialog
        Private mcurrentComment As Comment

        Public Sub SetControls() Implements OptionDialog.IMode.SetControls
        End Sub

        Public Sub New(ByVal currentComment As Comment, ByRef parentDialog As OptionDialog)
            MyBase.New()


            If IsNothing(currentComment) = True OrElse _
                IsNothing(parentDialog) = True Then Throw New ArgumentNullException

            ' A comment whose Name is empty or Nothing is rejected, since Len of Nothing is 0.
            If Len(currentComment.Name) = 0 Then _
            Throw New ArgumentNullException

            mcurrentComment = currentComment
            mparentDialog = parentDialog

        End Sub

    End Class
#End Region

    ''' <summary>
    ''' A mode's single job is to push its data into the dialog's controls.
    ''' </summary>
    Private Interface IMode
        Sub SetControls()
    End Interface
#End Region

End Class
