' Builds comment text from a template file in which placeholders of the form $Kind_content_$ mark
' the values to insert. InitializeControl reads the file at PathName and scans it once for each of
' five placeholder kinds, making one element object per placeholder. It then adds a label and a
' text box to the given form for each input placeholder. GetCommentText later replaces each
' placeholder with its element's value: the typed text, the current time in the given format, the
' author, the project name or the comment marker. PathName must be set and InitializeControl run
' before GetCommentText, and the user's typing happens in between. Option Compare Text makes InStr
' and Replace match the tags without regard to case.
Option Compare Text

Imports System.Text

''' <summary>
''' コメント処理ドメイン
''' </summary>
Public Class Comment : Implements IComment

#Region "プロパティ定義"
    ''' <summary>
    ''' コメントの表示順番設定
    ''' </summary>
    Public Property Order() As Integer Implements IComment.Order
        Get
            Return mintOrder
        End Get
        Set(ByVal Value As Integer)
            ' Negative positions are refused; CommentGroup assigns zero-based positions that must
            ' match the comment's place in its collection.
            If Value < 0 Then Throw New ArgumentOutOfRangeException()
            mintOrder = Value
        End Set
    End Property
    ''' <summary>
    ''' 名前
    ''' </summary>
    Public ReadOnly Property Name() As String Implements IComment.Name
        Get
            Return mstrName
        End Get
    End Property
    ''' <summary>
    ''' テンプレートパス設定
    ''' </summary>
    Public Property PathName() As String
        Get
            ' InitializeControl builds no controls while this is empty, and AnalizeTemplate opens
            ' the file found at this path.
            Return mstrPathName
        End Get
        Set(ByVal Value As String)
            mstrPathName = Value
        End Set
    End Property
#End Region

#Region "メソッド定義"
    ''' <summary>
    ''' 名前の変更
    ''' </summary>
    Public Sub ChangeName(ByVal newName As String)
        ' Len treats Nothing as zero length, so both Nothing and an empty string raise
        ' ArgumentNullException.
        If Len(newName) = 0 Then Throw New ArgumentNullException

        mstrName = newName
    End Sub
    ''' <summary>
    ''' 内部で保持しているオブジェクトを含んでコメントテキストを
    ''' 取得する
    ''' </summary>
    Public Function GetCommentText() As String
        ' Relies on InitializeControl having filled mstrTemplateText and mcolElement; before that
        ' the element collection is Nothing.
        Dim strCommandText As String = mstrTemplateText

        For Each objElement As Element In mcolElement
            ' Only the first remaining occurrence is replaced, because every placeholder in the
            ' template got its own element: two identical $Author_x_$ placeholders give two
            ' elements, and each replaces one occurrence in turn. Replacement follows collection
            ' order: all input placeholders, then date, author, project and comment placeholders.
            strCommandText = Replace(strCommandText, objElement.Field, objElement.GetString, 1, 1)
        Next

        Return strCommandText
    End Function
    ''' <summary>
    ''' 対象テキストを変換する
    ''' </summary>
    ''' <param name="templateText">変換対象文字列（変換後の文字列が設定される）</param>
    ''' <param name="targetElement">変換元オブジェクト</param>
    Private Sub ReplaceText(ByRef templateText As String, ByVal targetElement As Element)
        ' Unlike GetCommentText, this replaces every occurrence of the element's placeholder and
        ' writes the result back through the ByRef argument; an empty text or a missing element
        ' raises ArgumentNullException.
        If Len(templateText) = 0 OrElse IsNothing(targetElement) = True Then Throw New ArgumentNullException

        With targetElement
            templateText = Replace(templateText, .Field, .GetString)
        End With
    End Sub

    ''' <summary>
    ''' 設定されたコメントテンプレートパスより
    ''' 変換に必要なオブジェクトを生成するメソッド
    ''' </summary>
    Private Sub AnalizeTemplate()
        Dim objElement As Element
        Dim objTemplate As New Template

        ' If the file cannot be opened, Template reports the error and returns Nothing, which
        ' becomes the template text.
        mstrTemplateText = objTemplate.GetStream(PathName)

        ' Each pass scans the whole template for one kind, using a prototype element whose
        ' CreateObject makes the real instances. The call order fixes the order of mcolElement,
        ' and so the replacement order in GetCommentText: input, date, author, project, comment.
        objElement = New InputElement
        GetElementList(mstrTemplateText, objElement)
        objElement = New DateTimeElement
        GetElementList(mstrTemplateText, objElement)
        objElement = New AuthorElement
        GetElementList(mstrTemplateText, objElement)
        objElement = New ProjectElement
        GetElementList(mstrTemplateText, objElement)
        objElement = New CommentElement
        GetElementList(mstrTemplateText, objElement)
    End Sub
    ''' <summary>
    ''' コメントテンプレートの内容から変換に必要なオブジェクト
    ''' を生成するメソッド
    ''' </summary>
    ''' <param name="commentStream">コメントテンプレートから読み込んだ内容設定</param>
    ''' <param name="targetElement">取り出す対象の要素オブジェクト</param>
    Private Sub GetElementList(ByVal commentStream As String, ByVal targetElement As Element)
        If IsNothing(targetElement) = True Then Throw New ArgumentNullException
        Const FIRST_NUMBER As Integer = 1

        Dim intStartNumber As Integer
        Dim intEndNumber As Integer
        Dim intSlicePoint As Integer = FIRST_NUMBER
        Dim intLength As Integer
        Dim intLengthBeginTag As Integer
        Dim intLengthTag As Integer
        Dim objCreate As Element
        Dim strElementField As String
        Dim strStartTag As String
        Dim strEndTag As String
        ' The start tag is '$', a kind name and '_', and every kind shares the end tag '_$'.
        With targetElement
            strStartTag = .StartTag
            strEndTag = .EndTag

            intLengthBeginTag = Len(strStartTag)
            intLengthTag = Len(strEndTag)
        End With

        Do

            ' Worked trace for 'A $Input_Title_$ B': the start tag '$Input_' (7 characters) is
            ' found at 3 and the end tag at 15. The content starts at 3+7=10 and has length
            ' 15-10=5, which gives 'Title'. The scan then resumes at 15+2=17.
            intStartNumber = InStr(intSlicePoint, commentStream, strStartTag)
            ' Running out of start tags, or finding a start tag with no end tag after it, ends the
            ' scan for this kind.
            If intStartNumber = 0 Then Exit Do
            intSlicePoint = intStartNumber
            intEndNumber = intSlicePoint + intLengthBeginTag

            ' The end tag is searched from the start of the start tag. For '$Input_$' it is
            ' therefore found at 7, inside the start tag, so the length becomes 7-8=-1, the
            ' placeholder is skipped and the scan resumes at 9.
            intStartNumber = InStr(intSlicePoint, commentStream, strEndTag)
            If intStartNumber = 0 Then Exit Do
            intEndNumber = intStartNumber
            intSlicePoint = intSlicePoint + intLengthBeginTag

            intLength = intEndNumber - intSlicePoint

            ' A zero length is accepted, so '$Input__$' yields an element with empty content.
            If intLength >= 0 Then

                strElementField = Mid(commentStream, intSlicePoint, intLength)
                ' Each element copies the comment's marker, project name and author as they are
                ' now; later changes reach the elements only when InitializeControl rebuilds them.
                objCreate = targetElement.CreateObject


                With objCreate
                    .SetContent(strElementField)
                    .CommentMarker = CommentMarker
                    .ProjectName = ProjectName
                    .Author = Author
                End With

                ' Once ten or more elements are held across all kinds,
                ' Common._Shareware.Restrict(False) is consulted before each addition. A False
                ' result ends this kind's scan without adding, while AnalizeTemplate still goes on
                ' with the remaining kinds.
                If mcolElement.Count >= 10 Then

                    If Common._Shareware.Restrict(False) = False Then Exit Sub
                End If
                mcolElement.Add(objCreate)
            End If

            ' Resuming right after the end tag keeps the next start-tag search from finding the
            ' placeholder just handled.
            intSlicePoint = intEndNumber + intLengthTag
        Loop While intStartNumber <> 0

    End Sub
    ''' <summary>
    ''' コントロール追加
    ''' </summary>
    ''' <param name="targetForm">コントロールの追加対象となるフォーム</param>
    Public Sub InitializeControl(ByVal targetForm As Form)
        If IsNothing(targetForm) = True Then Throw New ArgumentNullException
        ' With no template path the user is warned and nothing else changes: no controls are
        ' added, and the form height and the element collection stay as they were.
        If Len(PathName) = 0 Then
            MsgBox("コメントのテンプレートファイルが未設定です" & vbNewLine & _
                    "コメント名：" & Name, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' A fresh collection on every call keeps elements from an earlier initialisation from
        ' being substituted a second time.
        mcolElement = New Collection

        AnalizeTemplate()
        ' GetInputElements must run before any LabelCtrl or TextBoxCtrl access, because those
        ' controls are created lazily and take their Top from the Order it assigns.
        Dim colInputElements As Collection = GetInputElements()

        If colInputElements.Count = 0 Then
            CaseNoInput(targetForm)
        Else
            For Each objElement As InputElement In colInputElements
                With targetForm
                    .Controls.Add(objElement.LabelCtrl)
                    .Controls.Add(objElement.TextBoxCtrl)
                End With
            Next
        End If

        With targetForm
            ' Each input row adds 25 pixels (5 of spacing plus 20 of height), matching
            ' InputElement.GetTop. With no inputs the height is unchanged and only the notice
            ' label is shown.
            .Height = .Height + (InputElement.CTRL_SPACE + InputElement.CTRL_HEIGHT) * colInputElements.Count
        End With
    End Sub
    ''' <summary>
    ''' 入力項目がない場合の処理
    ''' </summary>
    Private Sub CaseNoInput(ByVal targetForm As Form)
        Dim objLabel As New Label
        If IsNothing(targetForm) = True Then Throw New ArgumentNullException

        With objLabel
            .Height = 20
            .Width = 315
            .Top = 10
            .Left = 5
            .Text = "コメントに入力する項目はないのでそのまま転送して下さい"
        End With

        Beep()
        targetForm.Controls.Add(objLabel)
    End Sub
    ''' <summary>
    ''' 生成されたElementの内　Inputオブジェクトのリストを取得する
    ''' </summary>
    Private Function GetInputElements() As Collection
        Dim intLoopCount As Integer = 0
        Dim colForm As New Collection
        For Each objElement As Element In mcolElement
            ' Input elements are numbered 0, 1, 2 in collection order, which is their order in the
            ' template, so the form rows follow the file. Other kinds are skipped without using up
            ' a number.
            If TypeOf (objElement) Is InputElement Then
                Dim objInputElement As InputElement = DirectCast(objElement, InputElement)
                objInputElement.Order = intLoopCount
                colForm.Add(objInputElement)
                intLoopCount += 1
            End If
        Next

        Return colForm
    End Function

#End Region

#Region "オーバーロード"
    ''' <summary>
    ''' ToString
    ''' </summary>
    Overrides Function ToString() As String
        ' Combo boxes and list boxes that hold Comment objects display this name.
        Return Name
    End Function
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' Author, CommentMarker and ProjectName are copied into each element during InitializeControl;
    ''' CommentGroup sets them when comments are added, loaded or saved.
    ''' </summary>
    Public Property Author() As String Implements IComment.Author
        Get
            Return mAuthor
        End Get
        Set(ByVal Value As String)
            mAuthor = Value
        End Set
    End Property
    Public Property CommentMarker() As String Implements IComment.CommentMarker
        Get
            Return mCommentMarker
        End Get
        Set(ByVal Value As String)
            mCommentMarker = Value
        End Set
    End Property
    Public Property ProjectName() As String Implements IComment.ProjectName
        Get
            Return mProjectName
        End Get
        Set(ByVal Value As String)
            mProjectName = Value
        End Set
    End Property
#End Region

#Region "メンバ変数"
    Private mCommentMarker As String
    Private mProjectName As String
    Private mAuthor As String
    ''' <summary>
    ''' Filled by InitializeControl and grouped by placeholder kind; Nothing until then.
    ''' </summary>
    Private mcolElement As Collection
    Private mintOrder As Integer            '順番
    Private mstrName As String              '名前（コマンド名）
    Private mstrPathName As String = String.Empty        'パス
    ''' <summary>
    ''' GetCommentText substitutes into a copy of this text, so the raw template stays intact and
    ''' can be substituted again.
    ''' </summary>
    Private mstrTemplateText As String
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' カスタムコンストラクタ
    ''' </summary>
    Public Sub New(ByVal commentName As String)
        MyBase.New()
        ' Nothing and empty names are both rejected, since Len of Nothing is zero.
        If Len(commentName) = 0 Then Throw New ArgumentNullException

        mstrName = commentName
    End Sub
#End Region

#Region "列挙体"
    ''' <summary>
    ''' エレメント抽象クラス
    ''' </summary>
    Private MustInherit Class Element

#Region "定数定義"
        ''' <summary>
        ''' Together these form the placeholder shape $Kind_content_$: '$' opens the start tag, and
        ''' '_' ends it and also begins the end tag '_$'.
        ''' </summary>
        Protected Const TAG_FRONT_DELIMITER As String = "$"
        Protected Const DELIMITER As String = "_"
#End Region

#Region "プロパティ定義"

        ''' <summary>
        ''' 文字列取得
        ''' </summary>
        Public MustOverride Function GetString() As String

        ''' <summary>
        ''' Elementオブジェクトの生成
        ''' </summary>
        Public MustOverride Function CreateObject() As Element

        ''' <summary>
        ''' 開始タグ
        ''' </summary>
        Public MustOverride ReadOnly Property StartTag() As String

#End Region

#Region "メソッド定義"

        ''' <summary>
        ''' 要素の設定
        ''' </summary>
        Public Sub SetContent(ByVal contentText As String)
            ' The content is the text between the tags. Input labels and date formats use it, and
            ' every kind needs it to rebuild Field.
            mstrContent = contentText
        End Sub
#End Region

#Region "プロパティ定義"
        ''' <summary>
        ''' フォーム
        ''' </summary>
        ReadOnly Property Field() As String
            Get
                With Me
                    ' Rebuilds the exact placeholder text that GetCommentText searches for, e.g.
                    ' '$Input_' & 'Title' & '_$' = '$Input_Title_$'.
                    Return .StartTag & .mstrContent & .EndTag
                End With
            End Get
        End Property
        ''' <summary>
        ''' 終了タグ
        ''' </summary>
        ReadOnly Property EndTag() As String
            Get
                Return "_$"
            End Get
        End Property
#End Region

#Region "メンバ変数"

        ''' <summary>
        ''' Copied from the owning Comment when the element is created; the comment, author and
        ''' project kinds return these from GetString.
        ''' </summary>
        Public CommentMarker As String
        Public ProjectName As String
        Public Author As String
        Protected mstrContent As String        '要素の内容
#End Region
    End Class
    ''' <summary>
    ''' インプットエレメント
    ''' </summary>
    Private Class InputElement : Inherits Element
#Region "定数宣言"
        ''' <summary>
        ''' Comment also uses CTRL_SPACE and CTRL_HEIGHT to grow the form by one row per input.
        ''' </summary>
        Friend Const CTRL_SPACE As Integer = 5
        Friend Const CTRL_HEIGHT As Integer = 20
        Private Const LABEL_WIDTH As Integer = 120
        Private Const LABEL_LEFT As Integer = 5

        Private Const TEXTBOX_WIDTH As Integer = 365
        Private Const TEXTBOX_LEFT As Integer = 130

#End Region

#Region "プロパティ宣言"
        ''' <summary>
        ''' ラベルオブジェクト
        ''' </summary>
        Friend ReadOnly Property LabelCtrl() As Label
            Get
                ' Created once and then cached, so Order must already be set when this is first
                ' read; the caption comes from the placeholder content.
                If IsNothing(mlblLabel) = True Then
                    mlblLabel = New Label
                    With mlblLabel
                        .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                        .Height = CTRL_HEIGHT
                        .Width = LABEL_WIDTH
                        .Text = GetLabelText()
                        .Left = LABEL_LEFT
                        .Top = GetTop()
                    End With
                End If
                Return mlblLabel
            End Get
        End Property

        ''' <summary>
        ''' テキストボックス
        ''' </summary>
        Friend ReadOnly Property TextBoxCtrl() As TextBox
            Get
                If IsNothing(mtxtTextBox) = True Then
                    mtxtTextBox = New TextBox
                    With mtxtTextBox
                        .Height = CTRL_HEIGHT
                        .Width = TEXTBOX_WIDTH
                        .Left = TEXTBOX_LEFT
                        .Top = GetTop()
                        .TabIndex = 0
                    End With
                End If
                Return mtxtTextBox
            End Get
        End Property
        ''' <summary>
        ''' Top計算
        ''' </summary>
        Private Function GetTop() As Integer
            ' Rows are 25 pixels apart: Order 0 gives 5*1+20*0=5, Order 1 gives 5*2+20*1=30, and
            ' Order 2 gives 5*3+20*2=55.
            Return CTRL_SPACE * (Order + 1) + (CTRL_HEIGHT * Order)
        End Function

        ''' <summary>
        ''' インプットコントロールの順序
        ''' </summary>
        Public Property Order() As Integer
            Get
                Return mintOrder
            End Get
            Set(ByVal Value As Integer)
                If Value < 0 Then Throw New ArgumentOutOfRangeException()
                mintOrder = Value
            End Set
        End Property

#End Region

#Region "メソッド"
        ''' <summary>
        ''' 対象文字列の取得
        ''' </summary>
        Public Overrides Function GetString() As String
            ' Returns whatever the user has typed at the moment GetCommentText runs.
            Return Me.TextBoxCtrl.Text
        End Function

        Private Function GetLabelText() As String

            ' A binary split on '_' turns '$Input_Title_$' into '$Input', 'Title' and '$', so item
            ' 1 is the caption. Content that contains an underscore, such as 'Due_Date', is cut to
            ' 'Due'.
            Dim elements() As String = Split(Field, DELIMITER, -1, CompareMethod.Binary)

            Try
                Return elements(1)
            Catch
                Return String.Empty
            End Try

        End Function
#End Region

#Region "オーバーライドメソッド"

        ''' <summary>
        ''' 開始タグ
        ''' </summary>
        Public Overrides ReadOnly Property StartTag() As String
            Get
                Return "$Input" & DELIMITER
            End Get
        End Property

        ''' <summary>
        ''' Elementオブジェクトの生成
        ''' </summary>
        Public Overrides Function CreateObject() As Element
            ' The prototype in GetElementList calls this to make a fresh instance for each
            ' placeholder found.
            Return New InputElement
        End Function
#End Region

#Region "メンバ変数"
        Private mlblLabel As Label
        Private mtxtTextBox As TextBox
        Private mintOrder As Integer
#End Region
    End Class
    ''' <summary>
    ''' コメントエレメント
    ''' </summary>
    Private Class CommentElement : Inherits Element
#Region "オーバーライドメソッド"
        ''' <summary>
        ''' ヘッダーコメント
        ''' </summary>
        Public Overrides Function GetString() As String
            ' The placeholder's content is ignored, and the comment marker copied at creation is
            ' inserted in its place.
            Return CommentMarker
        End Function

        ''' <summary>
        ''' 開始タグ
        ''' </summary>
        Public Overrides ReadOnly Property StartTag() As String
            Get
                Return "$Comment" & DELIMITER
            End Get
        End Property

        ''' <summary>
        ''' Elementオブジェクトの生成
        ''' </summary>
        Public Overrides Function CreateObject() As Element
            Return New CommentElement
        End Function
#End Region
    End Class

    ''' <summary>
    ''' 作者エレメント
    ''' </summary>
    Private Class AuthorElement : Inherits Element

#Region "オーバーライドメソッド"
        ''' <summary>
        ''' 作者
        ''' </summary>
        Public Overrides Function GetString() As String
            ' The content is ignored, and the author copied at creation is inserted.
            Return Me.Author
        End Function

        ''' <summary>
        ''' 開始タグ
        ''' </summary>
        Public Overrides ReadOnly Property StartTag() As String
            Get
                Return "$Author" & DELIMITER
            End Get
        End Property

        ''' <summary>
        ''' Elementオブジェクトの生成
        ''' </summary>
        Public Overrides Function CreateObject() As Element
            Return New AuthorElement
        End Function
#End Region
    End Class
    ''' <summary>
    ''' プロジェクトエレメント
    ''' </summary>
    Private Class ProjectElement : Inherits Element

#Region "オーバーライドメソッド"
        ''' <summary>
        ''' プロジェクト
        ''' </summary>
        Public Overrides Function GetString() As String
            ' The content is ignored, and the project name copied at creation is inserted.
            Return Me.ProjectName
        End Function

        ''' <summary>
        ''' 開始タグ
        ''' </summary>
        Public Overrides ReadOnly Property StartTag() As String
            Get
                Return "$Project" & Element.DELIMITER
            End Get
        End Property

        ''' <summary>
        ''' Elementオブジェクトの生成
        ''' </summary>
        Public Overrides Function CreateObject() As Element
            Return New ProjectElement
        End Function
#End Region
    End Class

    ''' <summary>
    ''' 日付エレメントオブジェクト
    ''' </summary>
    Private Class DateTimeElement : Inherits Element

#Region "オーバーライドメソッド"
        ''' <summary>
        ''' システム時間の取得
        ''' </summary>
        Public Overrides Function GetString() As String
            Dim dtDateTime As DateTime = Now

            ' The placeholder content serves as the format string, so '$DateTime_yyyy/MM/dd_$'
            ' becomes the current date in that pattern. The time is read on each call.
            Return Format(dtDateTime, Me.mstrContent)
        End Function

        ''' <summary>
        ''' フォーマット文字列
        ''' </summary>
        Private Function GetFormatString() As String
            ' Takes item 1 of the placeholder split on '_'; this matches mstrContent unless the
            ' content itself contains an underscore.
            Dim strElements() As String = Split(Field, DELIMITER, -1, CompareMethod.Binary)

            Try
                Return strElements(1)
            Catch
                Return String.Empty
            End Try
        End Function

        ''' <summary>
        ''' 開始タグ
        ''' </summary>
        Public Overrides ReadOnly Property StartTag() As String
            Get
                Return "$DateTime" & DELIMITER
            End Get
        End Property

        ''' <summary>
        ''' Elementオブジェクトの生成
        ''' </summary>
        Public Overrides Function CreateObject() As Element
            Return New DateTimeElement
        End Function
#End Region
    End Class
#End Region


End Class
