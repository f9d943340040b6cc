Imports System.Windows.Forms

''' <summary><seealso cref="CommentGroup"/>の機能を実現するために規定されたインターフェース</summary>
Public Interface IGroup
    Inherits IComment
#Region "Enumeration v"
    ''' <summary>CommentのDropDownList順の変更時の上下移動表現</summary>
    ''' <remarks>移動先の値ベースで上下移動を表現し状態変数を兼ねる</remarks>
    Enum Direction
        ''' <summary>前へ</summary>
        MovePrivious = -1
        ''' <summary>次へ</summary>
        MoveNext = 1
    End Enum
#End Region

    ''' <summary>該当項目を削除</summary>
	''' <param name="instanceName"><seealso cref="BasicComment.Name"/></param>
	Sub Remove(ByVal instanceName As String)
	''' <summary>Blue層Project中での設定項目を上書き保存</summary>
	Sub SaveSetting()
	''' <summary>DropDownListに項目を追加</summary>
	''' <param name="targetCtrl">追加されるDropDownList</param>
	''' <remarks>Load時の初期化用</remarks>
	Sub SetItems(ByRef targetCtrl As ListControl)
	''' <summary>DropDownList順変更時にPrivious⇔Next間で置換</summary>
    ''' <param name="targetItem">移動元</param>
    ''' <param name="moveDirection">移動方向</param>
    ''' <value><seealso cref="IComment.Order"/></value>
    Sub Resort(ByVal targetItem As IComment, ByVal moveDirection As IGroup.Direction)
	''' <summary>複製</summary>
	Function Clone() As IGroup
	''' <summary>長すぎるCommentをロード時にShort版に差し替える
	''' </summary>
	''' <param name="expressLength"><seealso cref="BasicComment.CommentMarker"/></param>
	Sub LimitLength(ByVal expressLength As Integer)
	''' <summary>名前で項目を取得（無ければNothing）</summary>
	ReadOnly Property Item(ByVal instanceName As String) As Object
End Interface
