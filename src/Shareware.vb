''' <summary>シェアウエア的制限について定義するベース フォーム クラス</summary>
''' <remarks>このクラスをシェアウェア使用制限チェックの決まり事とする。</remarks>
Friend Class Shareware

#Region "レジストリ情報"
	''' <summary>シェアウェア登録状況を保存するためのセクション名を定義</summary>
	Const SECTION_SHAREWARE As String = "Shareware"
	''' <summary>シェアウェア登録状況を保存するための登録項目名を定義</summary>
	Const KEY_USER_REGISTER As String = "Register"
	''' <summary>シェアウェア登録状況を保存するための登録情報項目名を定義</summary>
	Const KEY_USER_ACCOUNTS As String = "Accounts"
	''' <summary>シェアウェアインストール日を保存するための登録項目名を定義</summary>
	Const KEY_INSTALLEDDATE As String = "InstalledDate"
#End Region

#Region "member変数"
	''' <summary>シェアウェア使用制限解除用のパスワード</summary>
	Private mstrPass As String
	''' <summary>シェアウェア登録が完了したかを示す値</summary>
	Private mblnRegistration As Boolean
#End Region

#Region "メッセージ定義"
	Private Const MESSAGE_MATCH As String = "ライセンスキーの入力が完了しました。" + _
		ControlChars.CrLf + "シェアウェア送金をありがとうございます。"
	Private Const MESSAGE_NOMATCH As String = "ライセンスキーが誤りです。" + _
		ControlChars.CrLf + "再度入力してください。"
	Private Const MESSAGE_EXPECT As String = _
		"ライセンスキーを取得してください。"
#End Region

#Region "method"
#Region "[Win Form デザイナにより生成されたコード]"
	''' <summary>
	''' The designer-generated setup must run before any handler here, because the handlers and
	''' Clear use the tbxPass, cmdOK and cmdCancel controls it creates.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
#End Region

	''' <summary>
	''' The steps run in this order: persist the registration, tell the user, raise the flag that
	''' Matching reports, then close. A caller that checks Matching after the dialog closes
	''' therefore sees True only on this path.
	''' </summary>
	Private Sub Recognize()
		Register()
		MsgBox(MESSAGE_MATCH, _
			MsgBoxStyle.Information)
		mblnMatch = True
		Me.Close()
	End Sub

	''' <summary>
	''' A wrong key leaves the dialog open. The message is shown, then Clear empties the box and
	''' refocuses it so the user can type again.
	''' </summary>
	Private Sub Retry()
		MsgBox(MESSAGE_NOMATCH, _
			MsgBoxStyle.Information)
		Clear()
	End Sub

	''' <summary>
	''' Cancelling closes the dialog without touching mblnMatch, so Matching stays False.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		MsgBox(MESSAGE_EXPECT, _
			MsgBoxStyle.Information)
		Me.Close()
	End Sub

	''' <summary>ライセンスキーの入力画面をクリア</summary>
	Private Sub Clear()
		With Me
			.tbxPass.Text = String.Empty
			.tbxPass.Focus()
		End With
	End Sub

#Region "公開メソッド"
#Region "ライセンスキー登録情報へのアクセスメソッド"
	''' <summary>ライセンスキー認証によってシェアウェア登録が完了しているかを示す値</summary>
	Friend ReadOnly Property Matching() As Boolean
		Get
			Return mblnMatch
		End Get
	End Property
#End Region
#End Region

#Region "ライセンスキー認証チェックメソッド"
	''' <summary>
	''' This is set only by Recognize and never reset, so one instance reports True from its first
	''' successful key entry onward.
	''' </summary>
	Private mblnMatch As Boolean = False
	''' <summary>シェアウェア使用制限解除のためのパスワード</summary>
	Private ReadOnly Property Password() As String
		Get
			' SetPassword must be called before the OK button is used. Otherwise the getter throws
			' when cmdOK_Click compares the input.
			If Len(mstrPassword) = 0 Then
				Throw New _
					ApplicationException("ライセンスキーが未設定です")
			End If
			Return mstrPassword
		End Get
	End Property
	Private mstrPassword As String
	Friend Sub SetPassword(ByVal sValue As String)
		' The value is trimmed before storing, and cmdOK_Click trims the input too. A key with
		' surrounding spaces therefore still matches, and an all-space value is rejected here.
		sValue = Trim(sValue)
		If Len(sValue) = 0 Then
			Throw New ArgumentNullException()
		Else
			mstrPassword = sValue
		End If
	End Sub
	''' <summary>パスワードが一致した場合、使用制限を解除する</summary>
	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		' The comparison uses the default string equality, so it is case-sensitive.
		If Trim(Me.tbxPass.Text) = _
			Me.Password Then
			Recognize()
		Else
			Retry()
		End If
	End Sub
#End Region

#Region "シェアウェア使用制限チェック"
	'このコンポーネントを使うクライアントフォーム等ベースフォーム
	'クラスなど上記以外の制限も掛ける場合、基本処理をクラス内に
	'定義し流用しやすくした
	''' <summary>シェアウェア使用制限機能による機能制限を持つ処理で使用者に処理中断を要求</summary>
	''' <param name="displayMessage">使用者への警告メッセージの 表示を行うかどうか</param>
	''' <returns>使用可能ならTrue、試用期間が過ぎていればFalse</returns>
	Public Function CheckTerm(ByVal displayMessage As Boolean) As Boolean
		'使用可能であればTrue（シェアウェア登録をパスした）
		If CheckingRutine(displayMessage) Then Return True
		If displayMessage Then
			MsgBox("試用期間を過ぎています。ライセンスキーを取得してください。" + _
				ControlChars.CrLf + "(機能制限中)", MsgBoxStyle.Exclamation)
		End If
		Return False
	End Function
	''' <summary>シェアウェア使用制限機能によるアプリケーション制限を持つ場所で使用者の操作を制限する</summary>
	''' <param name="displayMessage">使用者への警告メッセージの 表示を行うかどうか</param>
	''' <returns>使用可能ならTrue、試用期間が過ぎていればFalse</returns>
	Public Function Restrict( _
	 ByVal displayMessage As Boolean) As Boolean
		'使用可能であればTrue（シェアウェア登録をパスした）
		If CheckingRutine(displayMessage) Then Return True
		If displayMessage Then
			MsgBox("試用期間を過ぎているので" + _
				ControlChars.CrLf + "現在の操作は出来ません。" + ControlChars.CrLf + _
				"ライセンスキーを取得してください。", MsgBoxStyle.Information)
		End If
		Return False
	End Function
	''' <summary>チェックルーチンの実体</summary>
	Private Function CheckingRutine(ByVal displayMessage As Boolean) As Boolean
		'シェアウェアで登録状態であればTrue（登録をパスした）
		If Registration Then Return True

		'シェアウェアインストール（Setupに限定）から使用可能日数を
		'チェックし、規定日数以上は処理を流さない
		Dim intDays As Integer = GetRemaindFreeDays()
		' A remaining count of 0 still passes, so the last day is usable. The near-expiry warning
		' fires once the count is at or below LimitDays.
		Dim releaseInfo As New Release()
		'使用日数が残っているかをチェック
		If intDays >= 0 Then
			'残日数が猶予日数以下であれば警告メッセージ
			If displayMessage AndAlso (intDays <= releaseInfo.LimitDays) Then
				MsgBox("試用期間の終了が近づいています", MsgBoxStyle.Information)
			End If
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>試用残日数を算出して返す</summary>
	Friend Function GetRemaindFreeDays() As Integer
		Dim releaseInfo As New Release()
		' This is FreeDays minus the whole days since the stored install date. For example, a
		' FreeDays of 30 and an install ten days ago leave 20. With no readable install date, the
		' year-1 default date makes the result strongly negative, so the trial counts as over.
		Return releaseInfo.FreeDays - _
			DateDiff(DateInterval.Day, GetInstalledDate(), Today)
	End Function
	''' <summary>シェアウェア ユーザーがインストールした日にちを返す</summary>
	Private Function GetInstalledDate() As DateTime
		Dim dateValue As String
		Dim valuesEncryption As New Encryption
		Dim maybeExpress As String = Trim( _
				Common._ParametersEx.GetValue(SECTION_SHAREWARE, _
				KEY_INSTALLEDDATE))

		' A stored value shorter than three characters is treated as absent, and the default
		' DateTime is returned.
		If Len(maybeExpress) < 3 Then Return New DateTime()
		Dim resultValue As Integer = _
			valuesEncryption.Decode(maybeExpress)

		dateValue = ConvertDateString(resultValue)
		If IsDate(dateValue) Then
			Return CDate(dateValue)
		Else
			Return New DateTime()
		End If
	End Function
	''' <summary>保存時のフォーマット情報から日付文字列に変換</summary>
	''' <param name="expressValue">変換される数値</param>
	''' <returns>変換された日付文字列（yyyy/MM/dd）</returns>
	Private Function ConvertDateString(ByVal expressValue As Integer) As String
		' The number is left-padded with zeros to eight digits and split as 4/2/2. For example,
		' 1234567 becomes "01234567" and then "0123/45/67", which IsDate rejects, so
		' GetInstalledDate falls back to the default date.
		Dim maybe As String = Strings.Right("00000000" & Trim(expressValue), Len("00000000"))
		Dim returnValue As String
		returnValue = Strings.Left(maybe, 4) & "/"
		returnValue &= Mid(maybe, 5, 2) & "/"
		returnValue &= Strings.Right(maybe, 2)
		Return returnValue
	End Function

	''' <summary>本日をインストールした日として保存する（Setup.exe専用）</summary>
	Friend Shared Sub SaveInstallDate()
		Dim SetupEncode As New Encryption()
		' The date is saved as an eight-digit yyyyMMdd integer, which is the shape
		' ConvertDateString expects after Decode.
		Dim dates As String = Format(System.DateTime.Today, _
			"yyyyMMdd")
		dates = SetupEncode.Encode( _
			CInt(dates))
		' GetType(Shareware).Name yields "Shareware", the same text as SECTION_SHAREWARE, so
		' GetInstalledDate and UserInstalled read back this entry.
		Common._ParametersEx.Save(GetType(Shareware).Name, _
			KEY_INSTALLEDDATE, dates)
	End Sub
	''' <summary>シェアウェアをユーザーがインストールしているかを示す値</summary>
	''' <returns>シェアウェア インストールフラグ上インストール済みならtrue、未インストールならfalse</returns>
	''' <remarks>書き込み対象をクラス名としている（読込時は準拠する）</remarks>
	Friend Shared ReadOnly Property UserInstalled() As Boolean
		Get
			' Any non-empty stored install value counts as installed; it is not decoded or
			' validated.
			Return Not _
				(Len(Common._ParametersEx.GetValue(GetType(Shareware).Name, _
				KEY_INSTALLEDDATE)) = 0)
		End Get
	End Property
#End Region

#Region "BASE制約チェック"
	''' <summary>シェアウェア登録が完了したことをレジストリに保存</summary>
	Private Sub Register()
		'シェアウェア登録が完了していればTrueを保持（使用に制約はかけない）
		Dim ownerForm As Release = DirectCast(Owner, Release)
		' The flag is written before ChangeRegistration is called. This requires the dialog to
		' have been shown with a Release form as its Owner.
		Common._ParametersEx.Save(SECTION_SHAREWARE, KEY_USER_REGISTER, _
			CStr(True))

		ownerForm.ChangeRegistration()
	End Sub
	''' <summary>シェアウェア登録が完了しているかを示す値</summary>
	Public ReadOnly Property Registration() As Boolean
		Get
			'レジストリへのアクセス量を抑える
			If Not mblnRegistration Then
				' Only a True result is cached. While the value is False, every read queries
				' storage again, so a registration saved elsewhere is picked up. A non-empty value
				' that CBool cannot parse raises an exception.
				Dim strRegistration As String = _
					Common._ParametersEx.GetValue(SECTION_SHAREWARE, KEY_USER_REGISTER)
				'登録されていなければFalse
				If Len(strRegistration) = 0 Then
					mblnRegistration = False
				Else
					'登録されていればTrue
					mblnRegistration = _
						CBool(strRegistration)
				End If
			End If
			Return mblnRegistration
		End Get
	End Property
#End Region
#End Region
End Class
