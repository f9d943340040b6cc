''' <summary>
''' Keeps the ordered list of comment groups, plus a comment marker, author and project name taken
''' from a settings group. The constructor loads from the store: the "Union" section maps each group
''' name to an order. The parameterless settings group is inserted at the position saved under the
''' CommentGroup section, and every Order is then renumbered 0 to n-1 by list index. Add, Copy,
''' Remove, Resort and LimitLength edit that list in memory. SaveSetting rewrites the name list and
''' then asks each group to save itself. The group with an empty Name is treated as the general
''' group: LimitLength always keeps it and GeneralGroup returns it.
''' </summary>
Friend Class Union
    Implements IGroup

    ''' <summary>
    ''' Value name in the CommentGroup section that GetAllCommentGroup reads as the list position of
    ''' the settings group.
    ''' </summary>
    Private Const KEY_ORDER As String = "Order"

    ''' <summary>
    ''' List order is the display order. After loading, Remove and Resort, each element's Order
    ''' equals its index. It is assigned in the constructor, so it is never Nothing after New.
    ''' </summary>
    Private mcommentGroups As ArrayList
#Region "自身の設定"
    ''' <summary>コメント開始符号</summary>
    Private mCommentMarker As String = String.Empty
    ''' <summary>作成者名</summary>
    Private mAuthor As String = String.Empty
    ''' <summary>プロジェクト名</summary>
    Private mProjectName As String = String.Empty
#End Region

    ''' <summary>キャプション内でオーダー上の正しい位置に置くためのプロパティ</summary>
    ''' <remarks></remarks>
    Private morderNumber As Integer

    ''' <summary>コメントグループの登録を行います</summary>
    ''' <param name="groupName">登録するコメントグループの識別名</param>
    ''' <returns>登録された新たなコメントグループクラス</returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal groupName As String) As CommentGroup
        ' An empty name throws. A duplicate name shows a message and returns Nothing instead of
        ' throwing, so callers must check the result.
        If Len(groupName) = 0 Then
            Throw New ArgumentNullException
        End If

        Dim currentGroups As CommentGroup
        For Each currentGroups In mcommentGroups
            If currentGroups.Name = groupName Then
                MsgBox("既に登録されたグループ名です" & vbCrLf & "グループ名：" & groupName, MsgBoxStyle.Exclamation)
                Return Nothing
            End If
        Next

        Dim element As New CommentGroup(groupName)

        With element
            ' Count is read before the add, so with three groups the new one gets Order 3, which
            ' matches its index at the end of the list.
            .Order = mcommentGroups.Count
        End With

        mcommentGroups.Add(element)
        Return element
    End Function

    ''' <summary>コメントグループのコピーを行います</summary>
    ''' <param name="originalName">複製する元となるグループ</param>
    ''' <param name="newName">コピー先のグループ名</param>
    ''' <returns>登録されたコメントグループにより返されます</returns>
    ''' <remarks></remarks>
    Public Function Copy(ByVal originalName As String, ByVal newName As String) As CommentGroup
        Const THROW_EXISTS As Boolean = True

        Dim originalGroup As CommentGroup = Nothing
        Dim currentGroup As CommentGroup

        ' Unlike Add, every failure here throws ArgumentOutOfRangeException: an empty new name, an
        ' unknown source name, or a new name already in use.
        If Len(newName) = 0 Then
            Throw New ArgumentOutOfRangeException
        End If

        For Each currentGroup In mcommentGroups
            With currentGroup
                If .Name = originalName Then
                    originalGroup = currentGroup
                    Exit For
                End If
            End With
        Next

        If IsNothing(originalGroup) = THROW_EXISTS Then
            Throw New ArgumentOutOfRangeException
        Else
            For Each currentGroup In mcommentGroups
                With currentGroup
                    If .Name = newName Then
                        Throw New ArgumentOutOfRangeException
                    End If
                End With
            Next

            Dim theGroup As CommentGroup = originalGroup.Copy(newName)
            ' The copy is appended at the end of the list.
            mcommentGroups.Add(theGroup)
            Return theGroup
        End If
    End Function

    ''' <summary>すべての設定を取得します</summary>
    ''' <remarks>保存時と逆の方向で取得しなければいけない</remarks>
    Private Sub GetAllCommentGroup()
        Dim order As Integer = 0
        Dim commentGroup As CommentGroup
        Dim groupName As String
        Dim groupKeys() As String
        Dim className As String = TypeName(Me)
        ' A parameterless group whose marker, project name and author become this Union's own.
        Dim groupSetting As New CommentGroup

        With groupSetting
            ' Val gives 0 when no order is stored, which puts the settings group first.
            .Order = Val(_Parameters.GetValue(GetType(CommentGroup).Name, Union.KEY_ORDER))
            CommentMarker = .CommentMarker
            ProjectName = .ProjectName
            Author = .Author
        End With

        Dim buffCommentGroups As New ArrayList

        ' Each key in the "Union" section is a group name; Nothing means no named groups were
        ' saved.
        groupKeys = _Parameters.GetAllKeys(className)

        If IsNothing(groupKeys) = False Then
            For Each groupName In groupKeys
                commentGroup = New CommentGroup(groupName)

                With commentGroup
                    ' The list order, not this stored value, decides the final Order, because the
                    ' loop below renumbers every element by index.
                    .Order = _Parameters.GetValue(className, groupName)
                End With

                buffCommentGroups.Add(commentGroup)
            Next
        End If

        Try
            ' A saved index past the end makes Insert throw, and the group is appended instead.
            ' With A and B loaded, index 1 gives [A, settings, B] and index 5 gives [A, B,
            ' settings].
            buffCommentGroups.Insert(groupSetting.Order, groupSetting)
        Catch
            buffCommentGroups.Add(groupSetting)
        End Try

        'Orderプロパティを振り直し
        Dim currentGroup As CommentGroup
        ' For [A, settings, B] this assigns Orders 0, 1 and 2.
        For Each currentGroup In buffCommentGroups
            currentGroup.Order = order
            order += 1
        Next

        Me.mcommentGroups = buffCommentGroups
    End Sub

    ''' <summary>コメントグループの登録解除</summary>
    ''' <param name="instanceName">登録解除するコメントグループの識別名</param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal instanceName As String) Implements IGroup.Remove
        Dim element As CommentGroup
        Dim index As Integer = 0

        ' If no group matches, index ends equal to Count and RemoveAt throws
        ' ArgumentOutOfRangeException.
        If Len(instanceName) = 0 Then
            Throw New ArgumentNullException
        Else
            For Each element In mcommentGroups
                If element.Name = instanceName Then Exit For
                index = index + 1
            Next
            mcommentGroups.RemoveAt(index)

            Dim itemCount As Integer = 0
            ' Renumbers Order to match the positions left, so the general group saves its place.
            For Each element In mcommentGroups
                element.Order = itemCount
                itemCount += 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' リストコントロールにコメントの設定
    ''' </summary>
    ''' <param name="targetCtrl">コントロール</param>
    ''' <remarks></remarks>
    Public Sub SetItems(ByRef targetCtrl As System.Windows.Forms.ListControl) Implements IGroup.SetItems
        Const THROW_NULL As Boolean = True
        Dim currentGroup As CommentGroup

        If IsNothing(targetCtrl) = THROW_NULL Then
            Throw New ArgumentNullException
        Else
            ' The CommentGroup objects themselves become the items. Only a ComboBox gets its first
            ' item selected; a ListBox is filled without a selection, and other ListControl types
            ' are left unchanged.
            If TypeOf targetCtrl Is ComboBox Then
                Dim listCombo As ComboBox = targetCtrl
                With listCombo.Items
                    .Clear()

                    For Each currentGroup In mcommentGroups
                        .Add(currentGroup)
                    Next
                End With
                If mcommentGroups.Count <> 0 Then
                    targetCtrl.SelectedIndex = 0
                End If
            ElseIf TypeOf targetCtrl Is ListBox Then
                Dim listBox As ListBox = targetCtrl
                With listBox.Items
                    .Clear()

                    For Each currentGroup In mcommentGroups
                        .Add(currentGroup)
                    Next
                End With
            End If
        End If
    End Sub

    ''' <summary>すべてのコメントグループを保存します</summary>
    ''' <remarks></remarks>
    Public Sub SaveSetting() Implements IGroup.SaveSetting
        ' Names and orders are written first, because SaveGroupNames clears the whole "Union"
        ' section before rewriting it.
        SaveGroupNames()

        Dim currentGroup As CommentGroup

        For Each currentGroup In mcommentGroups
            With currentGroup
                .SaveSetting()
            End With
        Next
    End Sub

    ''' <summary>メニューの文字列を返します</summary>
    ''' <param name="parentMenu">結果を返すメニュー</param>
    ''' <remarks></remarks>
    Public Sub BuildMenu(ByRef parentMenu As System.Windows.Forms.MenuItem)
        Const THROW_NULL As Boolean = True

        If IsNothing(parentMenu) = THROW_NULL Then
            Throw New ArgumentNullException
        Else
            Dim currentGroup As CommentGroup
            Dim menu As System.Windows.Forms.MenuItem

            For Each currentGroup In mcommentGroups
                ' One MenuItem per group, labelled with the group's ToString, is appended to
                ' existing items; nothing is cleared and no click handlers are attached.
                menu = New MenuItem(currentGroup.ToString)
                parentMenu.MenuItems.Add(menu)
            Next
        End If
    End Sub

    ''' <summary>登録されているすべてのグループ名を保存します</summary>
    ''' <remarks></remarks>
    Private Sub SaveGroupNames()
        ' Clearing the section first ensures removed groups leave no stale keys behind.
        _Parameters.DeleteSection(TypeName(Me))

        Dim element As CommentGroup
        For Each element In mcommentGroups
            With element
                ' A group with an empty Name is not listed here. On load, the only group not taken
                ' from this section is the parameterless one placed by the CommentGroup section's
                ' Order.
                If Len(.Name) <> 0 Then
                    _Parameters.Save(TypeName(Me), .Name, .Order)
                End If
            End With
        Next
    End Sub

    ''' <summary>インスタンスの配列を複製します</summary>
    ''' <returns>インスタンスの配列</returns>
    ''' <remarks></remarks>
    Public Function Clone() As IGroup Implements IGroup.Clone
        ' The new Union reloads from the store, so changes not yet saved in this instance are not
        ' carried over.
        Return New Union
    End Function

    ''' <value>グループ名(キー)から値の取得</value>
    ''' <returns>コメントグループクラス</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Item(ByVal groupName As String) As Object Implements IGroup.Item
        Get
            Dim element As CommentGroup
            Dim index As Integer = 0

            If Len(groupName) = 0 Then
                Throw New ArgumentNullException
            Else
                For Each element In mcommentGroups
                    ' Matches on ToString rather than Name. If nothing matches, index equals
                    ' Count, the indexer throws, and the Catch returns Nothing.
                    If element.ToString = groupName Then
                        Exit For
                    Else
                        index = index + 1
                    End If
                Next
                Try
                    Return mcommentGroups(index)
                Catch
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ReadOnly Property Name() As String Implements IGroup.Name
        Get
            ' Every read throws, because a Union has no name of its own.
            Throw New ArgumentException
        End Get
    End Property

    Public Property Order() As Integer Implements IGroup.Order
        Get
            Return morderNumber
        End Get
        Set(ByVal Value As Integer)
            ' Negative values are rejected; any other value is kept as given.
            If Value < 0 Then
                Throw New ArgumentOutOfRangeException
            Else
                morderNumber = Value
            End If
        End Set
    End Property

    Friend ReadOnly Property List() As ArrayList
        Get
            ' Returns the live list, so changes a caller makes to it change this Union directly.
            Return mcommentGroups
        End Get
    End Property

    ''' <summary>
    ''' 格納できる上限を設定します
    ''' </summary>
    ''' <param name="expressLength">格納数</param>
    ''' <remarks></remarks>
    Public Sub LimitLength(ByVal expressLength As Integer) Implements IGroup.LimitLength
        ' Keeps the first groups up to the limit, but always reserves a place for the general
        ' group. For [A, B, G, C] with G general, a limit of 2 gives [A, G], a limit of 3 gives
        ' [A, B, G], and a limit of 0 gives [G].
        Dim allowGeneralGroup As Boolean = False

        If expressLength < 0 Then
            Throw New ArgumentOutOfRangeException
        End If
        Dim elementCollection As New ArrayList
        Dim element As CommentGroup

        For Each element In mcommentGroups
            If expressLength > 0 Then
                If Len(element.Name) = 0 Then
                    allowGeneralGroup = True
                End If

                ' Until the general group has been seen, the last place is left for it.
                If allowGeneralGroup = False And expressLength <= 1 Then
                    Exit For
                End If
                elementCollection.Add(element)

                expressLength -= 1
            End If
        Next

        ' When the general group was not reached inside the limit, it is appended after the kept
        ' groups. Without any general group, the reserved place stays empty, so a limit of 2 keeps
        ' only A.
        If allowGeneralGroup = False Then
            For Each element In mcommentGroups
                If Len(element.Name) = 0 Then
                    elementCollection.Add(element)

                    Exit For
                End If
            Next
        End If

        ' Order values are not renumbered here.
        mcommentGroups = elementCollection
    End Sub

    ''' <summary>作成者名を設定/取得します</summary>
    ''' <value>作成者名</value>
    ''' <returns>作成者名</returns>
    ''' <remarks></remarks>
    Property Author() As String Implements IGroup.Author
        Get
            Return mAuthor
        End Get
        Set(ByVal Value As String)
            mAuthor = Value
        End Set
    End Property

    ''' <summary>コメント開始記号を設定/取得します</summary>
    ''' <value>コメント開始記号</value>
    ''' <returns>コメント開始記号</returns>
    ''' <remarks></remarks>
    Property CommentMarker() As String Implements IGroup.CommentMarker
        Get
            Return mCommentMarker
        End Get
        Set(ByVal Value As String)
            mCommentMarker = Value
        End Set
    End Property

    ''' <summary>プロジェクト名を設定/取得します。</summary>
    ''' <value>プロジェクト名</value>
    ''' <returns>プロジェクト名</returns>
    ''' <remarks></remarks>
    Property ProjectName() As String Implements IGroup.ProjectName
        Get
            Return mProjectName
        End Get
        Set(ByVal Value As String)
            mProjectName = value
        End Set
    End Property

    ''' <summary>一般コメントグループを返します</summary>
    ReadOnly Property GeneralGroup() As CommentGroup
        Get
            Dim foundGroup As CommentGroup

            Dim group As CommentGroup

            ' Returns the first group with an empty Name; if there is none, foundGroup keeps its
            ' default Nothing.
            For Each group In mcommentGroups
                With group
                    If Len(.Name) = 0 Then
                        foundGroup = group
                        Exit For
                    End If
                End With
            Next

            Return foundGroup
        End Get
    End Property

    ''' <summary>
    ''' クラスの生成
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        ' Loading runs in the constructor, so each New Union reads the current saved state.
        GetAllCommentGroup()
    End Sub

    ''' <summary>指定したグループを上位または下位にオーダーします</summary>
    ''' <param name="targetGroup">上位、下位に動かすグループ</param>
    ''' <param name="moveDirection">動かす方向</param>
    ''' <remarks></remarks>
    Public Sub Resort(ByVal targetGroup As IComment, ByVal moveDirection As IGroup.Direction) Implements IGroup.Resort
        Const THROW_NULL As Boolean = True
        Dim movedGroup As CommentGroup
        Dim item As CommentGroup
        Dim position As Integer = 0

        ' A null target, or a list with fewer than two groups, throws ArgumentNullException before
        ' any search.
        If IsNothing(targetGroup) = THROW_NULL OrElse mcommentGroups.Count < 2 Then
            Throw New ArgumentNullException
        Else
            ' Only CommentGroup targets are accepted, because the list holds CommentGroup
            ' elements.
            If TypeOf targetGroup Is CommentGroup = False Then
                Throw New ArgumentOutOfRangeException
            Else
                For Each item In mcommentGroups
                    ' Matches on Name. If nothing matches, position equals Count and one of the
                    ' checks below throws.
                    If item.Name = targetGroup.Name Then Exit For
                    position += 1
                Next

                ' Moving the first group back or the last group forward has no place to go, and
                ' throws before the group is taken out of the list.
                If position + moveDirection < 0 OrElse position + moveDirection >= mcommentGroups.Count Then
                    Throw New ArgumentOutOfRangeException
                End If
                With mcommentGroups
                    movedGroup = .Item(position)
                    .RemoveAt(position)
                End With

                Select Case moveDirection
                    Case IGroup.Direction.MovePrivious
                        ' The insert index is counted after removal.
                        mcommentGroups.Insert(position - 1, movedGroup)
                    Case IGroup.Direction.MoveNext
                        ' Moving A next in [A, B, C]: removal gives [B, C], and inserting at 1
                        ' gives [B, A, C].
                        mcommentGroups.Insert(position + 1, movedGroup)
                    Case Else
                        Throw New ArgumentOutOfRangeException
                End Select

                ' Renumbers Orders to the new positions. Moving C back in [A, B, C] gives [A, C,
                ' B] with Orders 0, 1 and 2.
                Dim itemCount As Integer = 0
                For Each item In mcommentGroups
                    item.Order = itemCount
                    itemCount += 1
                Next
            End If
        End If
    End Sub

End Class
