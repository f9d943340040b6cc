''' <summary><seealso cref="BasicComment"/>の機能を実現するために規定されたインターフェース</summary>
Public Interface IComment
	''' <summary>所属するCommentGroupの名前</summary>
	''' <returns><seealso cref="IComment.Name"/></returns>
	Property ProjectName() As String
	''' <summary>所属するBlue層Project</summary>
	''' <returns><seealso cref="BasicComment.Author"/></returns>
	Property Author() As String
	''' <summary>Project起動アプリケーション文字列</summary>
	''' <returns><seealso cref="BasicComment.CommentMarker"/></returns>
	Property CommentMarker() As String
	''' <summary>DropDownListの項目順を保持</summary>
	''' <returns><seealso cref="BasicComment.Order"/></returns>
	Property Order() As Integer
	''' <summary>Blue層Projectのアイテム名</summary>
	ReadOnly Property Name() As String
End Interface
