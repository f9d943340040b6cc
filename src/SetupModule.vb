' Writes default settings at setup time. SetupPreset turns the stored user version and the running
' version into numbers by deleting their dots. On a first install it records the install date and
' saves a shared comment group of three sample comment files. On each call it tries to add a user
' group with two sample files. It rewrites the hotkey setting when the user version is below a
' fixed number. It saves version info when the running version is higher. Each preset step has an
' empty Catch, so one failure does not stop the later steps.
Imports System.Reflection
'==============================================================================
'　機能：セットアップ時の初期処理
'　備考：
'
'　作成： 2009/03/27
'　改訂：
'==============================================================================
Friend Module SetupModule
  Private Const PRESET_AUTHOR As String = "ゲストユーザ"
  Private Const PRESET_PROJECT As String = "サンプルプロジェクト"
  Private Const PRESET_USER_PROJECT As String = "サンプル"
  Private Const PRESET_COMMENTMARKER As String = "'"
  Private Const SAMPLEFOLDER As String = "\Sample"
  Private PresetUserGroupName() As String = {"ユーザ設定"}
  Private PresetUserCommentName() As String = {"プロパティ", "クラス"}
  Private PresetUserCommentFile() As String = {"\PropertyComments.txt", "\ClassComments.txt"}
  Private PresetCommentName() As String = {"メソッド", "イベント", "ファイル"}
  Private PresetCommentFile() As String = {"\MethodComment.txt", "\EventComments.txt", "\FileComments.txt"}

  Private Function GetVersionValue(ByVal versionInfo As String) As Long
    Try
      ' Example: "1.2.3" becomes 123; text CLng cannot convert yields 0.
      GetVersionValue = CLng(Replace(versionInfo, ".", ""))
    Catch
      GetVersionValue = 0
    End Try
  End Function
  '
  '  内部関数
  '
  Friend Sub SetupPreset()
    Dim userVersion As Long = GetVersionValue(Release.GetUserVersion)
    Dim newVersion As Long = GetVersionValue(Release.GetVersion)

    ' The common group is written only before the install is recorded as done.
    If Shareware.UserInstalled = False Then
      Shareware.SaveInstallDate()

      ' 共通プリセット
      ' 
      ' [プロジェクトのタイプ]
      ' 　Visual Basic/Smart Device/上級者以外例題としてそのまま使える
      '
      ' 【設定ファイル】
      ' 1.　Method, Event, File

      Try
        PresetCommonGroup()
      Catch
      End Try
    End If

    ' ユーザ設定プリセット

    Try
      PresetUserGroup()
    Catch
    End Try

    'ホットキーのデフォルト設定は 121（F10） だが競合してしまう場合があるので、
    'F11に設定しなおします
    If userVersion < 12020090327 Then
      Try
        PresetHotkey()
      Catch
      End Try
    End If

    If newVersion > userVersion Then
      Release.SeveVersionInfo()
    End If
  End Sub
  Private Sub PresetCommonGroup()
    Dim comonGroup As New CommentGroup
    With comonGroup
      .CommentMarker = PRESET_COMMENTMARKER
      .Author = PRESET_AUTHOR
      .ProjectName = PRESET_PROJECT
    End With

    ' Names and files are paired by index, so PresetCommentName and PresetCommentFile must stay
    ' the same length.
    For index As Integer = 0 To PresetCommentName.Length - 1
      Dim comments As Comment = comonGroup.Add(PresetCommentName(index))
      ' Builds the calling path plus \Sample plus the file name, for example ending in
      ' \Sample\MethodComment.txt.
      comments.PathName = Release.GetCallingPath() & SAMPLEFOLDER & PresetCommentFile(index)
    Next index
    comonGroup.SaveSetting()
  End Sub
  Private Sub PresetUserGroup()
    Dim userGroup As CommentGroup
    Dim currentUnion As New Union
    ' Only the first entry of PresetUserGroupName is used as the group name.
    userGroup = currentUnion.Add(PresetUserGroupName(0))
    With userGroup
      .ProjectName = PRESET_USER_PROJECT
    End With

    For index As Integer = 0 To PresetUserCommentName.Length - 1
      Dim comments As Comment = userGroup.Add(PresetUserCommentName(index))
      comments.PathName = Release.GetCallingPath() & SAMPLEFOLDER & PresetUserCommentFile(index)
    Next index
    currentUnion.SaveSetting()
  End Sub
  Private Sub PresetHotkey()
    Const KEY As Keys = Keys.F11
    Const [MOD] As Hotkey.KeyModifiers = Hotkey.KeyModifiers.None
    Dim keyValue As String = KEY.ToString
    Const enabled As Boolean = False
    Dim hotkeyIndex As Integer = 0
    ' Stored as key code, modifier, key name and enabled flag separated by semicolons; Keys.F11 is
    ' 122, so the text starts with "122;" and ends with ";F11;False".
    Dim registerdValue As String = CStr(KEY) & ";" & CStr([MOD]) & ";" & keyValue & ";" & CStr(enabled)
    ' Saved under the type name of Hotkey at index 0.
    _Parameters.Save(GetType(Hotkey).Name, hotkeyIndex, registerdValue)
  End Sub

End Module
