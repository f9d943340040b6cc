''' <summary>
''' A modal editor for one group's item list. The constructor picks a mode object from the group's
''' runtime type: a CommentMode for a CommentGroup, and a GroupMode, cast to Union, for anything
''' else. The mode handles adding, reordering and the item-count check, and tracks the list
''' selection through its own handler on the same ListBox. The dialog's button handlers check the
''' name typed in the text box, pass the work to the mode or group, then refill the list with
''' SetItems and reset which buttons are enabled. Save hands the edited group to the owning
''' OptionDialog, and Cancel hands back a clone taken at construction, so the Owner must be an
''' OptionDialog.
''' </summary>
Friend Class AddDialog

    Public Sub New(ByVal currentGroup As IGroup)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        If IsNothing(currentGroup) Then
            'occurerror
            Throw New System.ArgumentNullException
        End If
        mcurrentGroup = currentGroup

        ' The clone is taken before any edit so that Cancel can pass this untouched copy back to
        ' the owner instead of the edited group.
        moldGroup = currentGroup.Clone

        ' Any group that is not a CommentGroup is cast to Union, so another IGroup type fails here
        ' with an InvalidCastException.
        If TypeOf (currentGroup) Is CommentGroup Then
            Me.mcurrentMode = New _
                      CommentMode(CType(currentGroup, CommentGroup), Me)
        Else
            Me.mcurrentMode = New _
                      GroupMode(CType(currentGroup, Union), Me)
        End If

    End Sub

#Region " 宣言 "
    Private mcurrentGroup As IGroup
    Private moldGroup As IGroup
    Private mcurrentMode As IMode

    Private mcurrentObject As IComment
    ''' <summary>
    ''' Set from the mode's CurrentItem whenever the selection changes, and cleared after a delete
    ''' or copy. The Delete, Up, Down and Copy handlers read it, so they depend on those buttons
    ''' being disabled while nothing is selected.
    ''' </summary>
    Friend ReadOnly Property CurrentObject() As IComment
        Get
            Return Me.mcurrentObject
        End Get
    End Property

    ''' <summary>
    ''' Counts the list items. At 3 or more it asks _Shareware.Restrict(True) and refuses if that
    ''' returns False. For example, with 2 items it returns True without calling Restrict.
    ''' </summary>
    Private Function CheckRistrict() As Boolean
        Dim nItemCount As Integer

        nItemCount = Me.lstItems.Items.Count
        If nItemCount >= 3 Then
            If Not _Shareware.Restrict(True) Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The name is trimmed, so "  abc " is checked as "abc". An empty or blank name clears the box
    ''' and fails without a message. A name the group already finds through Item shows a warning and
    ''' returns focus to the box.
    ''' </summary>
    Private Function ValidateNewItem() As Boolean
        Dim item As IComment
        Dim notdefinedname As String

        notdefinedname = Trim(Me.tbxItemName.Text)
        If Len(notdefinedname) = 0 Then
            Me.tbxItemName.Text = String.Empty
            Return False
        End If
        ' A result of Nothing is taken to mean the name is not yet used in the current group.
        item = Me.mcurrentGroup.Item(notdefinedname)
        If IsNothing(item) Then
            Return True
        End If
        MsgBox("既に登録済みの名前です", MsgBoxStyle.Exclamation)
        Me.tbxItemName.Focus()
        Return False
    End Function

    Private Sub AddDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The list is filled before the mode adjusts the caption and controls.
        Me.mcurrentGroup.SetItems(Me.lstItems)
        Me.mcurrentMode.InitializeControl()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If Not Me.ValidateNewItem() Then
            Exit Sub
        End If
        ' Order matters: the name is checked first, then the mode's count limit, and only then is
        ' the item added under the trimmed name.
        If Not Me.mcurrentMode.CheckRestrict() Then
            Exit Sub
        End If
        Me.mcurrentMode.Add(Trim(Me.tbxItemName.Text))
        Me.mcurrentGroup.SetItems(Me.lstItems)

        With Me.tbxItemName
            .Text = String.Empty
            .Focus()
        End With
        ' SetItems has just refilled the list, so the buttons that act on a selected item are
        ' turned off until a new selection is made.
        Me.cmdDelete.Enabled = False
        Me.cmdCopy.Enabled = False
        Me.cmdUp.Enabled = False
        Me.cmdDown.Enabled = False
    End Sub

    Private Sub cmdReference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReference.Click

    End Sub

    Private Sub tbxTemplatePathName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxTemplatePathName.Leave

    End Sub

    Private Sub cmdChangeName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeName.Click
        If Not Me.ValidateNewItem() Then
            Exit Sub
        End If

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim pOwner As OptionDialog

        pOwner = CType(Me.Owner, OptionDialog)
        ' This passes the live group, which a delete may have replaced with the mode's
        ' CurrentGroup.
        pOwner.SetComment(Me.mcurrentGroup)
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim pOwner As OptionDialog

        pOwner = CType(Me.Owner, OptionDialog)
        pOwner.SetComment(Me.moldGroup)
        Me.Close()
    End Sub

    Private Sub lstItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstItems.SelectedIndexChanged
        ' The mode's own handler for this same event sets CurrentItem, so this line relies on that
        ' handler having already updated it.
        Me.mcurrentObject = Me.mcurrentMode.CurrentItem
        Me.cmdDelete.Enabled = True
        Me.cmdUp.Enabled = True
        Me.cmdDown.Enabled = True
        Me.cmdCopy.Enabled = True
        ' The first row disables Up and the last row disables Down. With a single item both are
        ' off. For example, with 3 items and index 2 selected, only Down is disabled.
        If Me.lstItems.SelectedIndex = 0 Then
            Me.cmdUp.Enabled = False
        End If
        If Me.lstItems.SelectedIndex = Me.lstItems.Items.Count - 1 Then
            Me.cmdDown.Enabled = False
        End If

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' An item with an empty name counts as the shared entry and is refused with a message
        ' instead of being removed.
        If Len(Me.CurrentObject.Name) = 0 Then
            MsgBox("共通の項目は削除できません", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
        Else
            ' The group is taken again from the mode before Remove, so the removal and the refresh
            ' act on the object the mode holds.
            Me.mcurrentGroup = Me.mcurrentMode.CurrentGroup
            Me.mcurrentGroup.Remove(Me.CurrentObject.Name)
            Me.mcurrentGroup.SetItems(Me.lstItems)
            Me.mcurrentObject = Nothing
        End If

        Me.tbxItemName.Text = String.Empty
        Me.cmdUp.Enabled = False
        Me.cmdDown.Enabled = False
        Me.cmdDelete.Enabled = False
        Me.cmdCopy.Enabled = False
        Me.cmdAdd.Enabled = True
    End Sub

    Private Sub tbxItemName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxItemName.TextChanged

    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        ' The sender is late-bound. The clicked button stays disabled until the reselection below
        ' raises SelectedIndexChanged and sets the buttons by the new position.
        sender.enabled = False
        Me.mcurrentMode.Resort(Me.CurrentObject, IGroup.Direction.MoveNext)
        Me.mcurrentGroup.SetItems(Me.lstItems)
        ' The item's Order is used as its list index to reselect it after the refresh, so the
        ' moved item stays selected.
        Me.lstItems.SelectedIndex = Me.CurrentObject.Order
    End Sub

    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        sender.enabled = False
        Me.mcurrentMode.Resort(Me.CurrentObject, IGroup.Direction.MovePrivious)
        Me.mcurrentGroup.SetItems(Me.lstItems)
        Me.lstItems.SelectedIndex = Me.CurrentObject.Order
    End Sub

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        Dim pGroup As Union
        ' The cast assumes group mode. CommentMode hides the Copy button, so only a Union-backed
        ' dialog reaches this.
        pGroup = CType(Me.mcurrentGroup, Union)
        If Not Me.ValidateNewItem() Then
            Exit Sub
        End If
        If Not Me.mcurrentMode.CheckRestrict Then
            Exit Sub
        End If

        ' Copies the selected item under the trimmed name from the text box, after the same name
        ' and count checks that Add uses.
        pGroup.Copy(Me.CurrentObject.Name, Trim(Me.tbxItemName.Text))

        Me.mcurrentObject = Nothing
        Me.mcurrentGroup.SetItems(Me.lstItems)
        Me.cmdCopy.Enabled = False
        Me.cmdDelete.Enabled = False
        Me.cmdUp.Enabled = False
        Me.cmdDown.Enabled = False
        Me.cmdAdd.Enabled = True
    End Sub

#Region " True Inscope Class "

    ''' <summary>
    ''' Base class for the two modes. Each subclass keeps its own references to the live group and a
    ''' clone of it, and reacts to the dialog's ListBox through the WithEvents field declared here.
    ''' </summary>
    Private MustInherit Class IMode

        Public MustOverride Sub Add(ByVal expressionName As String)
        Public MustOverride Sub Resort(ByRef targetItem As IComment, ByVal moveDirection As IGroup.Direction)
        Protected MustOverride Sub DialogInitialize()
        Public Sub InitializeControl()
            Me.DialogInitialize()
        End Sub
        Public MustOverride Function CheckRestrict() As Boolean

        Public MustOverride ReadOnly Property CurrentItem() As IComment
        Public MustOverride ReadOnly Property CurrentGroup() As IGroup
        Public MustOverride ReadOnly Property OldGroup() As IGroup

        Protected mparentDialog As AddDialog

        ''' <summary>
        ''' Because this field is WithEvents, the Handles clause below is wired as soon as the
        ''' constructor assigns the dialog's ListBox to it.
        ''' </summary>
        Protected WithEvents mparentlstItems As ListBox
        Public Sub New(ByRef parentDialog As AddDialog)
            If IsNothing(parentDialog) Then
                Throw New System.ArgumentNullException
            End If
            Me.mparentDialog = parentDialog
            Me.mparentlstItems = Me.mparentDialog.lstItems
        End Sub
        ''' <summary>
        ''' The handler is abstract but carries the Handles clause, so whichever subclass overrides
        ''' it receives every selection change.
        ''' </summary>
        Protected MustOverride Sub mparentlstItems_SelectedIndexChanged( _
                                                            ByVal sender As Object, _
                                                            ByVal e As System.EventArgs) Handles mparentlstItems.SelectedIndexChanged
    End Class
#End Region

#Region " Comment Class "
    Private Class CommentMode
        Inherits IMode

        Private mcurrentGroup As CommentGroup
        Private moldGroup As CommentGroup
        Private mcurrentComment As Comment

        Public Overrides Sub Add(ByVal expressionName As String)
            ' The dialog trims and checks the name before calling, so an empty name reaching here
            ' shows a caller that skipped that check.
            If Len(expressionName) = 0 Then
                Throw New System.ArgumentNullException
            End If
            Me.mcurrentGroup.Add(expressionName)
        End Sub
        Public Overrides Sub Resort(ByRef targetItem As IComment, ByVal moveDirection As IGroup.Direction)
            Me.mcurrentGroup.Resort(targetItem, moveDirection)
        End Sub

        Public Sub New(ByRef currentGroup As CommentGroup, ByRef parentDialog As AddDialog)
            MyBase.new(parentDialog)
            If IsNothing(currentGroup) Then
                'OccurError
                Throw New System.ArgumentNullException
            End If
            Me.mcurrentGroup = currentGroup
            Me.moldGroup = CType(currentGroup.Clone, CommentGroup)
        End Sub

        Protected Overrides Sub DialogInitialize()
            With Me.mparentDialog
                .lblCaption.Text = "コメントの種類"
                .cmdCopy.Visible = False
            End With
        End Sub

        Protected Overrides Sub mparentlstItems_SelectedIndexChanged( _
                                ByVal sender As Object, _
                                        ByVal e As System.EventArgs)
            'updateControl
            With Me.mparentDialog
                ' The selected row is taken to be a Comment. Its name is copied into the text box,
                ' where the dialog's name check then reads it.
                Me.mcurrentComment = CType(.lstItems.SelectedItem, Comment)
                .tbxItemName.Text = Me.mcurrentComment.Name
            End With
        End Sub

        Public Overrides ReadOnly Property CurrentItem() As IComment
            Get
                Return Me.mcurrentComment
            End Get
        End Property
        Public Overrides ReadOnly Property CurrentGroup() As IGroup
            Get
                Return Me.mcurrentGroup
            End Get
        End Property
        Public Overrides ReadOnly Property OldGroup() As IGroup
            Get
                Return Me.moldGroup
            End Get
        End Property

        Public Overrides Function CheckRestrict() As Boolean
            Dim nItemCount As Integer

            nItemCount = Me.mparentlstItems.Items.Count
            ' Comment lists allow up to 2 items freely. Adding to a list of 3 or more asks
            ' _Shareware.Restrict(True) first.
            If nItemCount >= 3 Then
                If Not _Shareware.Restrict(True) Then
                    Return False
                End If
            End If
            Return True
        End Function
    End Class
#End Region

#Region " GroupClass "
    Private Class GroupMode
        Inherits IMode

        Private mcurrentUnion As Union
        Private moldUnion As Union
        Private mcurrentGroup As CommentGroup

        Public Overrides Sub Add(ByVal groupName As String)
            If Len(groupName) = 0 Then
                Throw New System.ArgumentNullException
            End If
            Me.mcurrentUnion.Add(groupName)
        End Sub

        Protected Overrides Sub DialogInitialize()
            Me.mparentDialog.lblCaption.Text = "グループの種類"
        End Sub

        Public Overrides Sub Resort(ByRef targetGroup As IComment, ByVal moveDirection As IGroup.Direction)
            Me.mcurrentUnion.Resort(targetGroup, moveDirection)
        End Sub

        Protected Overrides Sub mparentlstItems_SelectedIndexChanged( _
                                ByVal sender As Object, _
                                        ByVal e As System.EventArgs)
            'updateControl
            With Me.mparentDialog
                ' The selected row is taken to be a CommentGroup, and its ToString value is what
                ' shows in the text box as the name.
                Me.mcurrentGroup = CType(.lstItems.SelectedItem, CommentGroup)
                .tbxItemName.Text = Me.mcurrentGroup.ToString
            End With
        End Sub
        Public Overrides ReadOnly Property CurrentItem() As IComment
            Get
                Return Me.mcurrentGroup
            End Get
        End Property

        Public Sub New(ByRef currentGroup As Union, ByRef parentDialog As AddDialog)
            MyBase.new(parentDialog)
            If IsNothing(currentGroup) Then
                'OccurError
                Throw New System.ArgumentNullException
            End If
            Me.mcurrentUnion = currentGroup
            Me.moldUnion = CType(currentGroup.Clone, Union)
        End Sub

        Public Overrides ReadOnly Property CurrentGroup() As IGroup
            Get
                Return Me.mcurrentUnion
            End Get
        End Property
        Public Overrides ReadOnly Property OldGroup() As IGroup
            Get
                Return Me.moldUnion
            End Get
        End Property

        Public Overrides Function CheckRestrict() As Boolean
            Dim nItemCount As Integer

            nItemCount = Me.mparentlstItems.Items.Count
            ' Group lists have a lower limit than comment lists. For example, with 2 groups
            ' listed, adding or copying asks _Shareware.Restrict(True), while with 1 group it
            ' returns True at once.
            If nItemCount >= 2 Then
                If Not _Shareware.Restrict(True) Then
                    Return False
                End If
            End If
            Return True
        End Function
    End Class
#End Region

#End Region

End Class
