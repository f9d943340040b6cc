''' <summary>
''' コメントグループのドメイングループ
''' </summary>
Friend Class CommentGroup : Implements IGroup

#Region "定数宣言"
    ''' <summary>
    ''' Separates the parts of registry section paths, as in Union\Web\CommentName.
    ''' </summary>
    Private Const DELIMITER_PATH As String = "\"            'パス入切区切り文字  "\"
    Private Const SECTION_COMMENTNAME As String = "CommentName"

    Private Const KEY_NAME As String = "Name"
    Private Const KEY_COMMENTMARKER As String = "CommentMarker"
    Private Const KEY_PROJECTNAME As String = "ProjectName"
    Private Const KEY_AUTHOR As String = "Author"
    Private Const KEY_ORDER As String = "Order"

    ''' <summary>
    ''' ToString shows this for the unnamed group, whose settings live under the section
    ''' 'CommentGroup'.
    ''' </summary>
    Private Const DEFAULT_NAME As String = "<<グループ共通>>"

#End Region

#Region "プロパティ定義"
    ''' <summary>
    ''' 名前取得
    ''' </summary>
    Public ReadOnly Property Name() As String Implements IComment.Name
        Get
            Return mstrName
        End Get
    End Property
#End Region

#Region "メソッド"
    ''' <summary>
    ''' グループ追加
    ''' </summary>
    ''' <param name="commentName">グループ名</param>
    ''' <returns>追加されたグループ</returns>
    Public Function Add(ByVal commentName As String) As Comment
        If Len(commentName) = 0 Then Throw New ArgumentNullException()

        Dim objComment As New Comment(commentName)
        With objComment
            .CommentMarker = CommentMarker
            .Author = Author
            .ProjectName = ProjectName
            ' The zero-based Order equals the count before adding, which is the comment's position
            ' once it is appended at the end.
            .Order = mcolComments.Count
        End With
        Try
            ' Collection keys ignore case, so a name differing only in case is also refused. A
            ' duplicate is reported and Nothing is returned rather than an exception.
            mcolComments.Add(objComment, commentName)
            Return objComment
        Catch ex As Exception
            MsgBox("既に登録されたコメント名です" & vbNewLine & _
                            "コメント名：" & commentName, MsgBoxStyle.Exclamation)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' コメントグループの複写を作成する
    ''' </summary>
    ''' <param name="newName">複製グループの名前</param>
    ''' <returns>複製したオブジェクト</returns>
    Public Function Copy(ByVal newName As String) As CommentGroup
        If Len(newName) = 0 Then Throw New ArgumentNullException
        If newName = mstrName Then Throw New ArgumentOutOfRangeException

        ' This constructor does not read the registry, so the copy starts with no comments.
        Dim objCopy As New CommentGroup(Nothing, newName)
        Dim objCopyComment As Comment
        For Each objComment As Comment In mcolComments
            With objComment
                ' Source names are already unique keys, so Add cannot refuse them here. The copies
                ' take the new group's marker, author and project, which are still empty at this
                ' point; SaveSetting later pushes the group values into every comment.
                objCopyComment = objCopy.Add(.Name)
                objCopyComment.PathName = .PathName
            End With
        Next

        With objCopy
            .CommentMarker = CommentMarker
            .ProjectName = ProjectName
            .Author = Author
        End With

        Return objCopy
    End Function
    ''' <summary>
    ''' グループ除去
    ''' </summary>
    ''' <param name="commentName">グループ名</param>
    Public Sub Remove(ByVal commentName As String) Implements IGroup.Remove
        If Len(commentName) = 0 Then Throw New ArgumentNullException()

        ' Collection.Remove throws when no comment has this key.
        mcolComments.Remove(commentName)

        ' Order values are rewritten to match the positions left, because Resort finds the
        ' neighbour from Order and Add numbers the next comment from the count.
        Dim intOrder As Int32 = 0
        For Each objComment As Comment In mcolComments
            objComment.Order = intOrder
            intOrder += 1
        Next
    End Sub

    ''' <summary>
    ''' 保持しているコメントグループのインスタンスを簡単に複製する
    ''' </summary>
    Public Function Clone() As IGroup Implements IGroup.Clone
        ' The new group is loaded from the registry section for this name, or from the unnamed
        ' group's section, so in-memory changes that have not been saved are not carried over.
        If Len(Name) = 0 Then
            Return New CommentGroup()
        Else
            Return New CommentGroup(Name)
        End If
    End Function

    ''' <summary>
    ''' コメントの移動を行う
    ''' </summary>
    ''' <param name="targetComment">移動するコメント</param>
    ''' <param name="moveDirection">移動方向</param>
    Public Sub Resort(ByVal targetComment As IComment, _
                     ByVal moveDirection As IGroup.Direction) Implements IGroup.Resort

        ' Fewer than two comments also raises ArgumentNullException, since there is no neighbour
        ' to move past.
        If IsNothing(targetComment) = True OrElse mcolComments.Count < 2 Then Throw New ArgumentNullException
        If TypeOf (targetComment) Is Comment = False Then Throw New ArgumentOutOfRangeException

        Dim objBaseComment As Comment
        Select Case moveDirection
            Case IGroup.Direction.MovePrivious
                ' Order is zero-based and collection indexes are one-based, so Item(Order) is the
                ' comment just before the target. For A, B, C, moving C back finds B, removes C
                ' and re-adds it before B, giving A, C, B. Moving the first comment back asks for
                ' Item(0), which throws.
                objBaseComment = DirectCast(mcolComments.Item(targetComment.Order), Comment)
                mcolComments.Remove(targetComment.Name)
                mcolComments.Add(targetComment, targetComment.Name, objBaseComment.Name)
            Case IGroup.Direction.MoveNext
                ' Item(Order + 2) is the comment just after the target. Moving A forward in A, B,
                ' C finds B, removes A and re-adds it after B, giving B, A, C. Moving the last
                ' comment forward asks for an index past the end and throws.
                objBaseComment = DirectCast(mcolComments.Item(targetComment.Order + 2), Comment)
                mcolComments.Remove(targetComment.Name)
                mcolComments.Add(targetComment, targetComment.Name, , objBaseComment.Name)
            Case Else
                Throw New ArgumentOutOfRangeException
        End Select

        ' Renumbering restores the rule that Order equals the collection index minus one, which
        ' later Resort and Add calls rely on.
        Dim intOrder As Int32 = 0
        For Each objComment As Comment In mcolComments
            objComment.Order = intOrder
            intOrder += 1
        Next
    End Sub
    ''' <summary>
    ''' パスを持つコメントテンプレートをすべて取得して格納する
    ''' </summary>
    Private Sub GetAllComments()
        Dim objComment As Comment
        Dim strCommentName As String
        With mParameters
            ' The group-wide settings are read first because each loaded comment copies them.
            CommentMarker = .GetValue(GetSectionName(), KEY_COMMENTMARKER)
            ProjectName = .GetValue(GetSectionName(), KEY_PROJECTNAME)
            Author = .GetValue(GetSectionName(), KEY_AUTHOR)
        End With
        ' Each key under the CommentName section is a comment name, and its value is that
        ' comment's template path.
        Dim strCommentNames() As String = GetCommentNames()

        If IsNothing(strCommentNames) = True Then Exit Sub

        For Each strCommentName In strCommentNames
            objComment = New Comment(strCommentName)
            With objComment
                .PathName = GetPathName(.Name)
                .CommentMarker = CommentMarker
                .ProjectName = ProjectName
                .Author = Author
            End With
            mcolComments.Add(objComment, objComment.Name)
            ' Order is set after adding, so it equals the new count minus one, which is the
            ' comment's zero-based position.
            objComment.Order = mcolComments.Count - 1
        Next

    End Sub
    ''' <summary>
    ''' 表示数の設定を上限数に制限する
    ''' </summary>
    Public Sub LimitLength(ByVal expressLength As Integer) Implements IGroup.LimitLength
        ' Keeps the first expressLength comments in their current order and drops the rest, so 0
        ' empties the group. The kept comments form a prefix, so their Order values still match
        ' their positions.
        If expressLength < 0 Then Throw New ArgumentOutOfRangeException()
        Dim objComments As New Collection
        For Each objComment As Comment In mcolComments
            If expressLength <= 0 Then Exit For
            objComments.Add(objComment, objComment.Name)
            expressLength -= 1
        Next

        mcolComments = objComments
    End Sub
    ''' <summary>
    ''' 内容をレジストリに保存する
    ''' </summary>
    Public Sub SaveSetting() Implements IGroup.SaveSetting

        ' The group values are pushed into every comment before saving, so the comments carry the
        ' settings being written.
        For Each objComment As Comment In mcolComments
            With objComment
                .CommentMarker = mCommentMarker
                .ProjectName = mProjectName
                .Author = mAuthor
            End With
        Next

        Dim strGroupPath As String
        If Len(Name) = 0 Then
            ' Only the unnamed group saves its Order, under the section named after this type.
            strGroupPath = TypeName(Me)
            mParameters.Save(strGroupPath, KEY_ORDER, CStr(Order))
        Else
            strGroupPath = GetType(Union).Name & DELIMITER_PATH & Name
        End If

        With mParameters
            .Save(strGroupPath, KEY_COMMENTMARKER, CommentMarker)
            .Save(strGroupPath, KEY_PROJECTNAME, ProjectName)
            .Save(strGroupPath, KEY_AUTHOR, Author)
            strGroupPath = strGroupPath & DELIMITER_PATH & SECTION_COMMENTNAME
            ' The whole CommentName section is cleared before it is rewritten, so comments that
            ' were removed or trimmed by LimitLength also leave the registry.
            .DeleteSection(strGroupPath)

            For Each objComment As Comment In mcolComments
                .Save(strGroupPath, objComment.Name, objComment.PathName)
            Next
        End With
    End Sub

    ''' <summary>
    ''' レジストリのセクション名を作成する
    ''' </summary>
    Private Function GetSectionName() As String
        ' The unnamed group uses 'CommentGroup'. A group named 'Web' uses the name of type Union
        ' followed by '\Web'.
        If Len(Name) = 0 Then
            Return TypeName(Me)
        Else
            Return GetType(Union).Name & DELIMITER_PATH & Name
        End If
    End Function

    ''' <summary>
    ''' レジストリから全コメント名を取得する
    ''' </summary>
    Private Function GetCommentNames() As String()

        Dim strSection As String = GetSectionName() & DELIMITER_PATH & SECTION_COMMENTNAME
        Return mParameters.GetAllKeys(strSection)

    End Function
    ''' <summary>
    ''' パス一覧の取得
    ''' </summary>
    Private Function GetPathName(ByVal commentName As String) As String
        If Len(commentName) = 0 Then Throw New ArgumentNullException
        Dim strSection As String = GetSectionName() & DELIMITER_PATH & SECTION_COMMENTNAME

        ' Returns the template path saved under this comment name.
        Return mParameters.GetValue(strSection, commentName)
    End Function
    ''' <summary>
    ''' インデクサ
    ''' </summary>
    Public ReadOnly Property Item(ByVal commentName As String) As Object Implements IGroup.Item
        Get
            If Len(commentName) = 0 Then Throw New ArgumentNullException

            Try
                ' A missing name yields Nothing instead of an exception, and keys match without
                ' regard to case.
                Return mcolComments(commentName)
            Catch
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' 作者名の設定
    ''' </summary>
    Public Property Author() As String Implements IComment.Author
        Get
            Return mAuthor
        End Get
        Set(ByVal Value As String)
            mAuthor = Value
        End Set
    End Property
    ''' <summary>
    ''' コメントマークの設定
    ''' </summary>
    Public Property CommentMarker() As String Implements IComment.CommentMarker
        Get
            Return mCommentMarker
        End Get
        Set(ByVal Value As String)
            mCommentMarker = Value
        End Set
    End Property
    ''' <summary>
    ''' プロジェクト名の設定
    ''' </summary>
    Public Property ProjectName() As String Implements IComment.ProjectName
        Get
            Return mProjectName
        End Get
        Set(ByVal Value As String)
            mProjectName = Value
        End Set
    End Property
    ''' <summary>
    ''' 表示上の順番設定
    ''' </summary>
    Public Property Order() As Integer Implements IComment.Order
        Get
            Return mintOrder
        End Get
        Set(ByVal Value As Integer)
            If Value < 0 Then Throw New ArgumentOutOfRangeException()
            mintOrder = Value
        End Set
    End Property
    ''' <summary>
    ''' コントロールにアイテム追加する
    ''' </summary>
    ''' <param name="targetCtrl">アイテムの追加対象コントロール</param>
    Public Sub SetItems(ByRef targetCtrl As ListControl) Implements IGroup.SetItems
        If IsNothing(targetCtrl) = True Then Throw New ArgumentNullException
        Dim objComment As Comment

        ' The items are Comment objects shown through ToString. Only a ComboBox gets its first
        ' item selected, and any ListControl that is neither a ComboBox nor a ListBox is left
        ' untouched.
        If TypeOf (targetCtrl) Is ComboBox Then
            Dim objCombo As ComboBox = DirectCast(targetCtrl, ComboBox)
            With objCombo
                With .Items
                    .Clear()
                    For Each objComment In mcolComments
                        .Add(objComment)
                    Next
                End With

                If mcolComments.Count <> 0 Then targetCtrl.SelectedIndex = 0
            End With
        ElseIf TypeOf (targetCtrl) Is ListBox Then
            Dim objList As ListBox = DirectCast(targetCtrl, ListBox)
            With objList
                With .Items
                    .Clear()
                    For Each objComment In mcolComments
                        .Add(objComment)
                    Next
                End With
            End With
        End If

    End Sub
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' カスタムコンストラクタ
    ''' </summary>
    Public Sub New(ByVal emptyObject As Object, ByVal newName As String)
        ' The first argument is not used. This constructor skips the registry load so that Copy
        ' can fill the group itself.
        MyBase.New()
        If Len(newName) = 0 Then Throw New ArgumentNullException

        mstrName = newName
        mcolComments = New Collection
        mParameters = New ParametersRegistry

    End Sub

    ''' <summary>
    ''' Loads the named group's settings and comments from the registry.
    ''' </summary>
    Public Sub New(ByVal groupName As String)
        MyBase.New()
        If Len(groupName) = 0 Then Throw New ArgumentNullException

        mstrName = groupName
        ClassInitialize()
    End Sub
    ''' <summary>
    ''' Builds the unnamed group and loads its settings and comments.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ClassInitialize()
    End Sub

    Private Sub ClassInitialize()

        mcolComments = New Collection
        mParameters = New ParametersRegistry
        GetAllComments()
    End Sub

#End Region

#Region "メンバ変数"
    Private mCommentMarker As String = String.Empty
    Private mProjectName As String = String.Empty
    Private mAuthor As String = String.Empty
    Private mcolComments As Collection
    Private mParameters As ParametersRegistry
    Private mintOrder As Integer
    Private mintGroupCount As Integer
    Private mstrName As String = String.Empty             'コメントグループ名
#End Region

#Region "オーバーライドメソッド"

    ''' <summary>
    ''' Comboにそのまま表示するための処理
    ''' </summary>
    Public Overrides Function ToString() As String
        If Len(Name) = 0 Then Return DEFAULT_NAME
        Return Name
    End Function
#End Region
End Class
