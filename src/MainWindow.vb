' A main window that lets the user pick a comment group from a menu and a comment from a combo
' box, then open an input dialog for the selected comment. The constructor loads the union of
' groups and, when _Shareware.CheckTerm fails, trims and saves it. Load registers a global hotkey,
' restores the last used group and fills the combo. WndProc brings the form forward when that
' hotkey fires. Closing unregisters the hotkey, and Closed saves the window position and the group
' name for the next start. The nested mode classes decide whether the combo is filled from one
' group or from the whole union.
Imports System.Runtime.InteropServices

#Region " メインウィンドウクラス "
Public Class MainWindow

    ''' <summary>
    ''' Key read by GetCurrentCount, stored under a section named after this class's type name.
    ''' </summary>
    Private Const KEY_CURRENTCOUNT As String = "CurrentCount"

    ''' <summary>
    ''' Holds every group, set first by GetUnion in the constructor. It supplies the group menu and
    ''' the fallback marker, project and author values.
    ''' </summary>
    Private mcurrentUnion As Union
    ''' <summary>
    ''' Set by InitializeGroup during Load before the combo is filled. When a name is not found it
    ''' falls back to a new empty CommentGroup, so later code can call its members.
    ''' </summary>
    Private mcurrentGroup As CommentGroup
    Private mcurrentComment As Comment ' 選択されてるコメント

    ''' <summary>
    ''' Assigned only by ChangeMode.
    ''' </summary>
    Private mcurrentMode As ISelectionMode

#Region " 定数 "

#End Region

#Region " Private フィールド "
    ''' <summary>
    ''' BuildGroupMenu points this at each group item in turn. Click handlers are attached with
    ''' AddHandler, so they stay on every item after the field moves on.
    ''' </summary>
    Private WithEvents mtargetMenu As System.Windows.Forms.MenuItem
#End Region

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化の処理を InitializeComponent() 呼び出しの後に追加
        mcurrentUnion = GetUnion()

        ' 評価版のときは機能制限する
        If Not _Shareware.CheckTerm(True) Then
            With mcurrentUnion
                ' The union is limited with 2 and saved before each group in its list is limited
                ' with 3 and saved.
                .LimitLength(2)
                .SaveSetting()
            End With
            Dim eachGroup As CommentGroup
            For Each eachGroup In mcurrentUnion.List
                With eachGroup
                    .LimitLength(3)
                    .SaveSetting()
                End With
            Next
        End If
    End Sub

#Region " OSAPI定義 "
    ''' <summary>
    ''' GetForegroundWindow records the window that had focus when the hotkey fired.
    ''' BringWindowToTop returns to that window after the input dialog.
    ''' </summary>
    Private Declare Function GetForegroundWindow Lib "user32.dll" () As IntPtr
    Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Integer
    Private Declare Function GetWindowThreadProcessId Lib "user32.dll" (ByVal hwnd As IntPtr, _
                                                                    ByRef lpdwProcessId As Integer) As Integer
    Private Declare Function AttachThreadInput Lib "user32.dll" (ByVal idAttach As Integer, _
                                                                 ByVal idAttachTo As Integer, _
                                                                 ByVal fAttach As Boolean) As Boolean
    Private Declare Function BringWindowToTop Lib "user32.dll" (ByVal hWind As IntPtr) As Integer

#Region " ホットキー列挙型 "
    ''' <summary>
    ''' Flag values combine with Or; for example Alt Or Control gives 3.
    ''' </summary>
    <FlagsAttribute()> _
    Private Enum KeyModifiers
        None = 0
        Alt = &H1
        Control = &H2
        Shift = &H4
    End Enum
#End Region

    Private Const MOD_ALT As Byte = 1 'ALTキー
    Private Const MOD_CONTROL As Byte = 2 'CTRLキー
    Private Const MOD_SHIFT As Byte = 4 'SHIFTキー
    ''' <summary>
    ''' The only message WndProc intercepts.
    ''' </summary>
    Private Const WM_HOTKEY As Integer = &H312 ' ホットキー押下メッセージ
    Private Const WM_USER As Integer = &H400 ''= 1024

#End Region

#Region " ホットキー用 変数 "
    Private mcurrentHotkey As Hotkey ' カレントホットキーオブジェクト
    ''' <summary>
    ''' Copied from the Hotkey object after a successful LoadRegister and passed back to Unregiter
    ''' when the form closes.
    ''' </summary>
    Private hotkeyID As Integer ' 登録ホットキーID
    ''' <summary>
    ''' Compared with the message LParam. For WM_HOTKEY this packs the modifiers and the virtual
    ''' key, so only the exact registered combination matches.
    ''' </summary>
    Private hotkeylParam As IntPtr ' 登録ホットキーlParam
    ''' <summary>
    ''' Stays zero until the hotkey fires at least once.
    ''' </summary>
    Private activeWindowHandle As IntPtr ' アクティブになっていたウィンドウのハンドル格納オブジェクト
    Private activeThread As IntPtr ' アクティブになっていたスレッドオブジェクト
#End Region

#Region " ウィンドウメッセージ処理 オーバーライド "
    ''' <summary>
    ''' Only a WM_HOTKEY whose LParam equals the registered value is consumed. All other messages go
    ''' to the base procedure.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        If m.Msg = WM_HOTKEY Then
            If m.LParam.Equals(hotkeylParam) Then
                ' 現在アクティブになっているウィンドウのハンドルを記録しておく
                activeWindowHandle = GetForegroundWindow()

                ' 前面に持ってくる
                BringToFront()
                Activate()

                ' コメント選択コンボにフォーカス
                cmboItems.Focus()

                ' Returning here keeps the handled hotkey message from reaching MyBase.WndProc.
                Exit Sub
            End If
        End If
        MyBase.WndProc(m)
    End Sub
#End Region

#Region " クローズボタンクリックイベントハンドラ "
    ''' <summary>
    ''' Shared by the button and the menu. Close raises Closing, which frees the hotkey, and then
    ''' Closed, which saves state.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click, mnuCommentClose.Click
        Close()
    End Sub
#End Region


#Region " 入力ボタンクリックイベント "
    ''' <summary>
    ''' Needs a comment chosen in the combo. After ShowInputDialog returns, focus goes back to the
    ''' window recorded when the hotkey last fired.
    ''' </summary>
    Private Sub cmdInput_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInput.Click, mnuCommentInput.Click
        ' 前回の内容を表示する
        If Not IsNothing(mcurrentComment) Then ' コメント選択されてなければ無視
            ' 入力入力を表示してから、前面から開放（次の処理を実行できるようにするため）
            ShowInputDialog(mcurrentComment)
            ' 呼び出し元ウィンドウに
            BringWindowToTop(activeWindowHandle)
        Else
            MsgBox("コメントの種類が選択されていません", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
    End Sub
#End Region

#Region " オプションメニュークリック "
    Private Sub mnuSettingOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSettingOptions.Click
        ' Using disposes the dialog before the refresh below. Any result other than OK leaves the
        ' group, menu and combo untouched.
        Using setting As New OptionDialog(mcurrentUnion)

            ' コメントオプションを表示
            If setting.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If
        End Using

        ' オプションダイアログでグループ削除された場合は、コメント選択コンボを更新する
        ' 例外エリアに含まれてるか、グループ名情報が削除されたとき
        ' 残っていれば、保存されたUnionの同名グループを対象とする
        Dim checkGroup As CommentGroup = mcurrentUnion.Item(mcurrentGroup.ToString)
        If IsNothing(checkGroup) Then
            mcurrentGroup = New CommentGroup
        Else
            mcurrentGroup = checkGroup
        End If

        ' Rebuilding makes deleted groups drop out of the menu and moves the check mark.
        BuildGroupMenu(mnuGroup)

        mcurrentGroup.SetItems(cmboItems)

    End Sub

    ''' <summary>
    ''' Unionの初期値を設定
    ''' </summary>
    ''' <param name="expressionUnion"></param>
    ''' <remarks></remarks>
    Friend Sub SetCurrentUnion(ByVal expressionUnion As Union)
        ' Rejecting Nothing keeps mcurrentUnion usable by the menu and combo code.
        If IsNothing(expressionUnion) Then
            Throw New ArgumentNullException()
        Else
            mcurrentUnion = expressionUnion
        End If
    End Sub
#End Region

#Region " ロードイベントハンドラ "
    Private Sub MainWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ホットキー登録
        If UseHotkey Then
            mcurrentHotkey = New Hotkey

            Dim result As Integer = mcurrentHotkey.LoadRegister(Me.Handle)
            ' A non-zero result counts as success. On zero the hotkey object is cleared, so
            ' Closing skips the unregister.
            If result Then
                hotkeyID = mcurrentHotkey.id
                hotkeylParam = mcurrentHotkey.lParam
            Else
                ' Win32エラー
                MsgBox("ホットキーの設定に失敗しました", MsgBoxStyle.Exclamation)
                ' ホットキーは使用しない。
                mcurrentHotkey = Nothing
                result = Hotkey.GetLastError
            End If

        End If

        'フォームを常にFormの最前面に表示する設定
        TopMost = _MainWindowTopMost

        'フォームのコマンドボタン有効設定
        ChangeCancelButton(MainWindowCancelButton)

        If _MainWindowSaveStartPosition = True Then
            SetWindowPosition(Me)
        End If

        ' 最後に使った情報で初期設定
        InitializeGroup(mcurrentUnion)

        mcurrentGroup.SetItems(cmboItems)

    End Sub
#End Region

#Region " グループメニュー クリックイベント "
    ''' <summary>
    ''' Works like a radio group: it clears every check in mnuGroup, then checks only the clicked
    ''' item.
    ''' </summary>
    Private Sub TargetMenue_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim eachMenu As MenuItem

        ' チェックを解除
        For Each eachMenu In mnuGroup.MenuItems
            eachMenu.Checked = False
        Next

        ' クリックされたグループをチェック状態にする
        eachMenu = CType(sender, MenuItem)
        eachMenu.Checked = True

        ' クリックされたグループを対象グループとする
        mcurrentGroup = mcurrentUnion.Item(eachMenu.Text)
        mcurrentGroup.SetItems(cmboItems)

        ' コメントコンボにアイテムがなければコメントは選択さてない
        If cmboItems.Items.Count = 0 Then
            mcurrentComment = Nothing
        End If
    End Sub
#End Region

#Region " クロースイベントハンドラ "
    Private Sub MainWindow_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The saved LastGroup name is what GetLastGroup reads on the next load.
        If _MainWindowSaveStartPosition = True Then SaveWindowPosition(Me)

        ' 最後に選択されていたグループを保存する
        LastGroup = mcurrentGroup.Name
    End Sub
#End Region

#Region " クロースイベントハンドラ "
    Private Sub MainWindow_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' ホットキー開放
        Try

            ' Skipped when the hotkey was never enabled or failed to register.
            If Not IsNothing(mcurrentHotkey) Then
                If Not mcurrentHotkey.Unregiter(Me.Handle, hotkeyID) Then
                    ' Win32エラー
                    MsgBox("ホットキーの解除に失敗しました", MsgBoxStyle.Exclamation)
                End If
            End If
        Catch ex As Exception
            ' Errors are only shown. The event's Cancel is not set, so closing continues.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation)
        End Try

    End Sub
#End Region

#Region " バージョンヘルプクリック "
    Private Sub mnuHelpVersion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpVersion.Click

        ShowVersionDialog()

    End Sub
#End Region

#Region " 最後に選択されていたグループで初期化 "

    ''' <summary>
    ''' 最後に選択されていたグループで初期化
    ''' </summary>
    ''' <param name="currentUnion"></param>
    ''' <remarks></remarks>
    Private Sub InitializeGroup(ByRef currentUnion As Union)
        If IsNothing(currentUnion) Then
            Throw New ArgumentNullException
        End If
        mcurrentGroup = GetLastGroup(currentUnion)
        BuildGroupMenu(mnuGroup)
    End Sub

    ''' <summary>
    ''' Examples: an empty LastGroup gives a new group; a name "X" missing from the union gives a
    ''' new group; otherwise the union's own instance is returned.
    ''' </summary>
    Private Function GetLastGroup(ByRef currentUnion As Union) As CommentGroup
        If IsNothing(currentUnion) Then
            Throw New ArgumentNullException
        End If

        Dim name As String = LastGroup

        If Len(name) = 0 Then Return New CommentGroup

        Dim foundGroup As CommentGroup = currentUnion.Item(name)
        If IsNothing(foundGroup) Then Return New CommentGroup
        Return foundGroup
    End Function

#End Region

    ''' <summary>
    ''' 現在の表示数を取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetCurrentCount() As Integer
        ' Val reads leading digits, so a stored "12abc" gives 12, and a missing or non-numeric
        ' value gives 0.
        Return Val(_Parameters.GetValue(GetType(MainWindow).Name, KEY_CURRENTCOUNT))
    End Function

#Region " グループメニュー作成  "
    ''' <summary>
    ''' 導入されているグループをメニューに展開する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BuildGroupMenu(ByRef parentMenu As MenuItem)

        If IsNothing(parentMenu) Then
            Throw New ArgumentNullException()
        End If

        ' Clearing first stops repeated calls from appending duplicate items.
        parentMenu.MenuItems.Clear()
        mcurrentUnion.BuildMenu(parentMenu)

        Dim eachMenu As MenuItem

        ' クリックイベント生成 か追加
        Dim clickEvent As New EventHandler(AddressOf TargetMenue_Click)

        For Each eachMenu In parentMenu.MenuItems
            ' Checks the item whose caption equals the current group's ToString, so a new empty
            ' group may leave none checked.
            If eachMenu.Text = mcurrentGroup.ToString Then eachMenu.Checked = True

            mtargetMenu = eachMenu
            AddHandler mtargetMenu.Click, clickEvent

        Next

    End Sub
#End Region

#Region " ウィンドウ位置記録フラグプロパティ "
    Private ReadOnly Property SaveStartPosition() As Boolean
        Get
            ' An empty value gives False. Otherwise the string, such as "True", is converted to
            ' Boolean on return.
            Dim value As String = _Parameters.GetValue(TypeName(Me), KEY_WINDOW_SAVESTARTPOSITION)
            If Len(value) = 0 Then Return False
            Return value
        End Get
    End Property
#End Region

#Region " コメントグループ選択コンボ  Handler "
    Private Sub cmboItems_SelectedIndexChanged(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) _
                                               Handles cmboItems.SelectedIndexChanged

        ' Takes the chosen combo entry as the current comment.
        mcurrentComment = cmboItems.SelectedItem

        ' グループの情報がなければユニオンの情報を流し込む
        With mcurrentGroup
            If Len(.CommentMarker) = 0 Then mcurrentComment.CommentMarker = mcurrentUnion.CommentMarker
            If Len(.ProjectName) = 0 Then mcurrentComment.ProjectName = mcurrentUnion.ProjectName
            If Len(.Author) = 0 Then mcurrentComment.Author = mcurrentUnion.Author
        End With

    End Sub
#End Region

#Region " ヘルプ表示  Handler "
    Private Sub mnuShowHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShowHelp.Click

        ' Passes the help file name with a leading backslash to Release.ShowHelp.
        Release.ShowHelp(Me, "\CodeComments.chm")

    End Sub
#End Region

#Region " 動作モード部分 "

#Region " 動作モードエニュメレーション "
    ''' <summary>
    ''' Values accepted by ChangeMode; any other value throws there.
    ''' </summary>
    Private Enum SelectionMode
        CommentMode = 1
        GroupMode = 2
    End Enum
#End Region

#Region " ISelectionModeインターフェイス "
    ''' <summary>
    ''' Strategy for filling the combo: Item is the IGroup source (a group or the union), and
    ''' GeneralGroup is the group tied to that source.
    ''' </summary>
    Private Interface ISelectionMode
        ReadOnly Property Item() As IGroup
        ReadOnly Property GeneralGroup() As CommentGroup

        Sub IntializeControl(ByVal parentWindow As MainWindow)
    End Interface
#End Region

#Region " コメント選択状態 "
    ''' <summary>
    ''' Wraps a single group, which serves as both Item and GeneralGroup.
    ''' </summary>
    Private Class CommentMode
        Implements ISelectionMode

        Private parentGroup As CommentGroup

        Public Sub IntializeControl(ByVal parentWindow As MainWindow) _
                Implements ISelectionMode.IntializeControl

            ' 必要なコントロールの状態遷移

            ' コンボボックスにCommentGroup設定

            If IsNothing(parentWindow) Then
                Throw New ArgumentNullException
            End If

            With parentWindow
                parentGroup.SetItems(.cmboItems)
            End With

        End Sub

        ''' <summary>
        ''' Rejects Nothing so IntializeControl can always call SetItems.
        ''' </summary>
        Public Sub New(ByRef currentGroup As CommentGroup)
            If IsNothing(currentGroup) Then
                Throw New ArgumentNullException()
            Else
                parentGroup = currentGroup
            End If
        End Sub

        Public ReadOnly Property GeneralGroup() As CommentGroup Implements MainWindow.ISelectionMode.GeneralGroup
            Get
                Return parentGroup
            End Get
        End Property

        Public ReadOnly Property Item() As IGroup Implements MainWindow.ISelectionMode.Item
            Get
                Return parentGroup
            End Get
        End Property

    End Class
#End Region

#Region " グループ選択状態 "
    ''' <summary>
    ''' Wraps the whole union. GeneralGroup is taken from the union.
    ''' </summary>
    Private Class GroupMode
        Implements ISelectionMode

        Private parentUnion As Union

        Public Sub IntializeControl(ByVal parentWindow As MainWindow) _
                Implements ISelectionMode.IntializeControl

            ' 必要なコントロールの状態遷移

            ' コンボボックスにUnion設定

            If IsNothing(parentWindow) Then
                Throw New ArgumentNullException
            End If

            With parentWindow
                parentUnion.SetItems(.cmboItems)
            End With

        End Sub

        Public Sub New(ByRef currentUnion As Union)
            If IsNothing(currentUnion) Then
                Throw New ArgumentNullException()
            Else
                parentUnion = currentUnion
            End If
        End Sub

        Public ReadOnly Property GeneralGroup() As CommentGroup Implements MainWindow.ISelectionMode.GeneralGroup
            Get
                Return parentUnion.GeneralGroup
            End Get
        End Property

        Public ReadOnly Property Item() As IGroup Implements MainWindow.ISelectionMode.Item
            Get
                Return parentUnion
            End Get
        End Property
    End Class
#End Region

#Region " モード変更処理 "
    ''' <summary>
    ''' A new mode object is built on every call, then IntializeControl refills cmboItems from it.
    ''' </summary>
    Private Sub ChangeMode(ByVal currentMode As SelectionMode)
        Select Case currentMode
            Case SelectionMode.CommentMode
                mcurrentMode = New CommentMode(mcurrentGroup)
            Case SelectionMode.GroupMode
                mcurrentMode = New GroupMode(mcurrentUnion)
            Case Else
                Throw New ArgumentOutOfRangeException()
        End Select

        mcurrentMode.IntializeControl(Me)
    End Sub
#End Region

#Region " Closeボタン状態切替 "
    ''' <summary>
    ''' 初期設定ダイアログに表示されていたCancelボタンを切り替える
    ''' </summary>
    ''' <param name="setValue">状態設定値</param>
    ''' <remarks></remarks>
    Friend Sub ChangeCancelButton(ByVal setValue As Boolean)

        If setValue = True Then
            CancelButton = cmdClose
        Else
            CancelButton = Nothing
        End If
    End Sub
#End Region

#Region " グループプロパティ変更ダイアログ展開 "
    ''' <summary>
    ''' Switches the combo to list the union's contents through GroupMode.
    ''' </summary>
    Private Sub mnuGroupSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ChangeMode(SelectionMode.GroupMode)
    End Sub
#End Region

#Region " 未使用ハンドラ "
    Private Sub MainWindow_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub
    Private Sub MainWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click

    End Sub
    Private Sub MainWindow_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate

    End Sub
    Private Sub MainWindow_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave

    End Sub
    Private Sub MainWindow_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter

    End Sub
#End Region
#End Region

End Class
#End Region
