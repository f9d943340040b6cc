' Starts the application and holds the shared helpers its forms use. Main stops when another
' process with the same name is running. If the /Setup switch is on the command line, it runs
' SetupPreset and exits; otherwise it shows MainWindow modally. Window and dialog settings are
' read and written as strings through ParametersRegistry, with a form's type name as the section
' and the KEY_ constants as value names. A new ParametersRegistry is built on every access, so
' this module keeps no settings state between calls. Boolean settings are written with CStr and
' read back with CBool, and an empty value counts as False.
Option Explicit On

Friend Module Common
    Public Const DELIMITER_PATH As String = "\"
    Public Const DELIMITER_VALUE As String = ";"
    Friend ApplicationGUID As System.Guid

    ''' <summary>
    ''' Parsed by New Guid in ShowVersionDialog, so it must stay in a valid GUID format or that
    ''' constructor throws FormatException.
    ''' </summary>
    Private Const sGUID_01 As String = "{8351CDEE-B674-45fc-A147-ABB8AC46219A}"
    Friend Const LIMIT_GROUP_LENGTH As Integer = 2
    Friend Const LIMIT_COMMENT_LENGTH As Integer = 3
    Friend Const LIMIT_KEYWORD_LENGTH As Integer = 10
    Private Const PASS_WORD As String = "YOUR_PASSWORD_HERE"
    ''' <summary>
    ''' Value names used inside a section named after a form type; the section name comes from
    ''' GetType(...).Name or TypeName at each call.
    ''' </summary>
    Public Const KEY_WINDOW_HOTKEY As String = "Hotkey"
    Public Const KEY_WINDOW_TOPMOST As String = "TopMost"
    Public Const KEY_WINDOW_SAVESTARTPOSITION As String = "SaveStartPosition"
    Public Const KEY_WINDOW_TOP As String = "Top"
    Public Const KEY_WINDOW_LEFT As String = "Left"
    Public Const KEY_WINDOW_LASTGROUP As String = "LastGroup"
    Public Const KEY_WINDOW_CANCELBUTTON As String = "Cancel"
    Public Const KEY_COMMON_CURRENTCOUNT As String = "CurrentCount"
    Public Const KEY_INPUTDIALOG_IMEMODE As String = "ImeMode"
    ''' <summary>
    ''' Holds the same text as KEY_WINDOW_SAVESTARTPOSITION, so under the InputDialog section both
    ''' constants address the same stored value.
    ''' </summary>
    Public Const KEY_INPUTDIALOG_SAVESTARTPOSITION As String = "SaveStartPosition"
    Public Const KEY_INPUTDIALOG_ACCEPTBUTTON As String = "Accept"
    Public Const KEY_INSTALLEDDATE As String = "InstalledDate"
    ''' <summary>
    ''' Compared case-insensitively with each space-separated argument, so /setup and /SETUP also
    ''' match.
    ''' </summary>
    Private Const COMMAND_SETUP As String = "/Setup"

    ''' <summary>メイン ルーチン</summary>
    ''' <remarks></remarks>
    Sub Main()
        ' The single-instance check runs before anything else, so a second copy exits without
        ' touching settings.
        If ExistsPrevInstance() = True Then
            MsgBox("このアプリケーションの複数起動はできません。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Try
            ' The Catch only reports the error and does not exit, so a failure while checking or
            ' running setup still leads to the main window below.
            If CheckCommandArgs(COMMAND_SETUP) = True Then
                SetupPreset()
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation)
        End Try

        Try
            Dim iWindow As New MainWindow

            ' ShowDialog blocks until the main window closes, and Main returns after that.
            iWindow.ShowDialog()

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>起動時のコマンドを調べる</summary>
    ''' <param name="commandName">起動時のコマンド(スイッチ)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckCommandArgs(ByVal commandName As String) As Boolean
        ' A blank or whitespace-only name throws ArgumentNullException, even though the argument
        ' is not Nothing.
        commandName = Trim(commandName)
        If Len(commandName) = 0 Then
            Throw New ArgumentNullException
        Else
            ' For a command line of "/SETUP x", the array is {"/SETUP", "x"}, and "/setup" matches
            ' the first entry after ToLower.
            Dim splitArray() As String = GetCommandArgs()
            For Each key As String In splitArray
                ' When nothing matches, the loop ends without a Return, so the function yields the
                ' Boolean default, False.
                If commandName.ToLower = key.ToLower Then Return True
            Next
        End If
    End Function

    Private Function GetCommandArgs() As String()
        Dim arguments As String = Command()
        ' Repeated spaces produce empty entries; they never equal the trimmed, non-empty name.
        Return arguments.Split(New Char() {" "c})
    End Function

    Private Function ExistsPrevInstance() As Boolean
        Dim processAry As Diagnostics.Process() = Nothing

        ExistsPrevInstance = False

        Try
            Dim processName As String
            processName = Diagnostics.Process.GetCurrentProcess.ProcessName

            ' The result includes the current process, so a count above one means another process
            ' shares the name.
            processAry = Diagnostics.Process.GetProcessesByName(processName)

            ExistsPrevInstance = processAry.Length > 1
        Catch ex As InvalidOperationException
            ' When the process list cannot be read, the app behaves as if no other instance
            ' exists.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' アプリケーションフォルダからの相対パスを返します
    ''' </summary>
    ''' <returns>アプリケーションフォルダからの相対パス</returns>
    ''' <remarks></remarks>
    Public Function GetDefaultApplicationDataPath() As String
        Dim path As String

        path = Windows.Forms.Application.UserAppDataPath
        With path
            Dim startPos As Integer

            startPos = InStrRev(path, "\", -1, CompareMethod.Text)
            path = Left(path, startPos - 1)
        End With

        Return path
    End Function

    ''' <summary>入力処理</summary>
    ''' <param name="expressComment"></param>
    ''' <remarks></remarks>
    Public Function ShowInputDialog(ByVal expressComment As Comment) As Boolean
        ' Returns True only when the dialog closes with OK; a missing template path or file shows
        ' a message and returns False without opening it.
        If IsNothing(expressComment) = True Then
            Throw New ArgumentNullException
        Else
            If Len(expressComment.PathName) = 0 Then
                MsgBox("コメントのテンプレートファイルが未設定です" & vbCrLf & "コメント名：" & expressComment.Name, MsgBoxStyle.Exclamation)
                Return False
            Else
                If (IO.File.Exists(expressComment.PathName)) = True Then
                    ' Using disposes the dialog on every return path below.
                    Using inputDialog As New InputDialog(expressComment)

                        If inputDialog.ShowDialog = DialogResult.OK Then
                            Return True
                        Else
                            Return False
                        End If
                    End Using
                Else
                    MsgBox("コメントのテンプレートファイルが見つかりません" & vbCrLf & "ファイル名：" & expressComment.PathName, MsgBoxStyle.Exclamation)
                    Return False
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' The Union is passed ByRef to the dialog, and the DialogResult is returned so the caller
    ''' decides what to do with the edited groups.
    ''' </summary>
    Public Function ShowOptionDialog(ByRef currentUnion As Union) As DialogResult
        If IsNothing(currentUnion) = True Then
            Throw New ArgumentNullException
        Else
            Using optionDialog As New OptionDialog(currentUnion)

                Return optionDialog.ShowDialog()
            End Using
        End If
    End Function

    Public Sub ShowVersionDialog()
        Const CREATE_DEFAULT As Boolean = True
        Dim versionDialog As Release = Nothing
        Dim objectGuid As New Guid(sGUID_01)

        ' versionDialog is always Nothing at this point, so each call builds a new Release from
        ' PASS_WORD and the parsed GUID.
        If IsNothing(versionDialog) = CREATE_DEFAULT Then
            versionDialog = New Release(PASS_WORD, objectGuid)
        End If

        versionDialog.ShowDialog()
    End Sub

    ''' <summary>Sharewareクラス(シェアウェア実装クラス)の定数</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property _Shareware() As Shareware
        Get
            Const INITIALIZE_DEFAULT As Boolean = True
            Dim responseObject As Shareware = Nothing

            ' responseObject is always Nothing here, so each read returns a new Shareware.
            If IsNothing(responseObject) = INITIALIZE_DEFAULT Then
                responseObject = New Shareware
            End If

            Return responseObject
        End Get
    End Property

    ''' <summary>ParametersRegistryExクラスの定数化</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property _ParametersEx() As ParametersRegistryEX
        Get
            ' Builds a new instance on each access; nothing is cached.
            Return New ParametersRegistryEX
        End Get
    End Property

    ''' <summary>ParametersRegistryクラスの定数化</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property _Parameters() As ParametersRegistry
        Get
            ' Every setting property below builds its own ParametersRegistry through this getter,
            ' once per read or write.
            Return New ParametersRegistry
        End Get
    End Property

    ''' <summary>
    ''' メインウィンドウの位置を固定するかどうかの設定を保存/取得
    ''' </summary>
    ''' <value>しない:False する:True</value>
    ''' <returns>しない:False する:True</returns>
    ''' <remarks>設定されていない場合は[しない]と判断する</remarks>
    Friend Property _MainWindowSaveStartPosition() As Boolean
        Get
            Dim valueString As String
            ' Len of Nothing is 0, so both a missing value and an empty one give False.
            valueString = _Parameters.GetValue(GetType(MainWindow).Name, KEY_WINDOW_SAVESTARTPOSITION)

            If Len(valueString) = 0 Then
                Return False
            Else
                ' CBool reads back the "True" or "False" text that the setter writes; any other
                ' text throws InvalidCastException.
                Return CBool(valueString)
            End If
        End Get
        Set(ByVal Value As Boolean)
            _Parameters.Save(GetType(MainWindow).Name, KEY_WINDOW_SAVESTARTPOSITION, CStr(Value))
        End Set
    End Property

    ''' <summary>
    ''' メインウインドウの最前面固定を設定/取得します
    ''' </summary>
    ''' <value>Not TopMost:False TopMost:True</value>
    ''' <returns>Not TopMost:False TopMost:True</returns>
    ''' <remarks></remarks>
    Friend Property _MainWindowTopMost() As Boolean
        Get
            Dim valueString As String
            valueString = _Parameters.GetValue(GetType(MainWindow).Name, KEY_WINDOW_TOPMOST)

            If Len(valueString) = 0 Then
                Return False
            Else
                Return CBool(valueString)
            End If
        End Get
        Set(ByVal Value As Boolean)
            _Parameters.Save(GetType(MainWindow).Name, KEY_WINDOW_TOPMOST, CStr(Value))
        End Set
    End Property

    Friend Property UseHotkey() As Boolean
        Get
            ' Goes through ChangeBool, which throws ArgumentNullException when GetValue returns
            ' Nothing, while the Len checks above treat Nothing as False.
            Return ChangeBool(_Parameters.GetValue(GetType(MainWindow).Name, KEY_WINDOW_HOTKEY))
        End Get
        Set(ByVal Value As Boolean)
            _Parameters.Save(GetType(MainWindow).Name, KEY_WINDOW_HOTKEY, CStr(Value))
        End Set
    End Property

    Friend Property MainWindowCancelButton() As Boolean
        Get
            Return ChangeBool(_Parameters.GetValue(GetType(MainWindow).Name, KEY_WINDOW_CANCELBUTTON))
        End Get
        Set(ByVal Value As Boolean)
            _Parameters.Save(GetType(MainWindow).Name, KEY_WINDOW_CANCELBUTTON, CStr(Value))
        End Set
    End Property

    Friend Property InputDialogAcceptButton() As Boolean
        Get
            Return ChangeBool(_Parameters.GetValue(GetType(InputDialog).Name, KEY_INPUTDIALOG_ACCEPTBUTTON))
        End Get
        Set(ByVal Value As Boolean)
            _Parameters.Save(GetType(InputDialog).Name, KEY_INPUTDIALOG_ACCEPTBUTTON, CStr(Value))
        End Set
    End Property

    ''' <summary>
    ''' インプットダイアログの位置を固定するかどうかの設定を保存/取得
    ''' </summary>
    ''' <value>しない:False する:True</value>
    ''' <returns>しない:False する:True</returns>
    ''' <remarks>設定されていない場合は[しない]と判断する</remarks>
    Friend Property _InputDialogSaveStartPosition() As Boolean
        Get
            ' Uses KEY_WINDOW_SAVESTARTPOSITION, whose text equals
            ' KEY_INPUTDIALOG_SAVESTARTPOSITION, so the stored key is "SaveStartPosition" either
            ' way.
            Return ChangeBool(_Parameters.GetValue(GetType(InputDialog).Name, KEY_WINDOW_SAVESTARTPOSITION))
        End Get
        Set(ByVal Value As Boolean)
            _Parameters.Save(GetType(InputDialog).Name, KEY_WINDOW_SAVESTARTPOSITION, CStr(Value))
        End Set
    End Property

    ''' <summary>入力テキストボックスのIME状態</summary>
    ''' <value>入力テキストボックスのIME状態</value>
    ''' <returns>入力テキストボックスのIME状態</returns>
    ''' <remarks></remarks>
    Friend Property _InputDialogImeMode() As Integer
        Get
            ' Val returns 0 for an empty or non-numeric value, so an unset mode reads as 0; "1"
            ' reads as 1.
            Return CInt(Val(_Parameters.GetValue(GetType(InputDialog).Name, KEY_INPUTDIALOG_IMEMODE)))
        End Get
        Set(ByVal Value As Integer)
            _Parameters.Save(GetType(InputDialog).Name, KEY_INPUTDIALOG_IMEMODE, CStr(Value))
        End Set
    End Property
    ''' <summary>最後に表示されていたコメントグループ</summary>
    Friend Property LastGroup() As String
        Get
            ' Returned unconverted, exactly as stored.
            Return _Parameters.GetValue(GetType(MainWindow).Name, KEY_WINDOW_LASTGROUP)
        End Get
        Set(ByVal Value As String)
            _Parameters.Save(GetType(MainWindow).Name, KEY_WINDOW_LASTGROUP, Value)
        End Set
    End Property

    ''' <summary>文字列をブーリアンに変換します</summary>
    ''' <param name="expressionString">数値に変換する文字列</param>
    ''' <returns>変換されたブーリアン</returns>
    ''' <remarks>空の場合はFalseを返す</remarks>
    Private Function ChangeBool(ByVal expressionString As String) As Boolean
        ' Only Nothing throws; an empty string gives False, and other text is passed to CBool.
        If IsNothing(expressionString) = True Then
            Throw New ArgumentNullException
        Else
            If Len(expressionString) = 0 Then
                Return False
            Else
                Return CBool(expressionString)
            End If
        End If
    End Function

    ''' <summary>ウィンドウの位置を戻す</summary>
    ''' <param name="targetForm"></param>
    ''' <remarks></remarks>
    Friend Sub SetWindowPosition(ByVal targetForm As Form)
        Const NOT_IS_NULL As Boolean = True

        If IsNothing(targetForm) = NOT_IS_NULL Then
            Throw New ArgumentNullException
        Else
            With targetForm
                ' The section is the form's type name, matching SaveWindowPosition. A non-numeric
                ' stored value places the form at 0. Manual keeps Mono from centring the form after Load.
                .StartPosition = FormStartPosition.Manual
                .Top = CInt(Val(_Parameters.GetValue(TypeName(targetForm), KEY_WINDOW_TOP)))
                .Left = CInt(Val(_Parameters.GetValue(TypeName(targetForm), KEY_WINDOW_LEFT)))
            End With
        End If
    End Sub

    ''' <summary>ウィンドウの位置を保存する</summary>
    ''' <param name="targetForm"></param>
    ''' <remarks></remarks>
    Friend Sub SaveWindowPosition(ByVal targetForm As Form)
        Const NOT_IS_NULL As Boolean = True

        If IsNothing(targetForm) = NOT_IS_NULL Then
            Throw New ArgumentNullException
        Else
            With targetForm
                ' Written under the form's runtime type name, the same section SetWindowPosition
                ' reads, as decimal text that Val parses back.
                _Parameters.Save(TypeName(targetForm), KEY_WINDOW_TOP, CStr(.Top))
                _Parameters.Save(TypeName(targetForm), KEY_WINDOW_LEFT, CStr(.Left))
            End With
        End If
    End Sub

    ''' <summary>コメントグループを返す</summary>
    ''' <param name="groupName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetCommentGroup(ByVal groupName As String) As CommentGroup
        ' An empty name uses the parameterless constructor, the same one Union uses for its
        ' settings group; any other name builds a named group.
        If Len(groupName) = 0 Then
            Return New CommentGroup
        Else
            Return New CommentGroup(groupName)
        End If
    End Function

    ''' <summary>Unionを返す</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetUnion() As Union
        ' Each call builds a new Union, whose constructor reloads all groups from the settings
        ' store.
        Return New Union()
    End Function
End Module
