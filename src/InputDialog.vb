' Builds a dialog around one Comment: the constructor requires it and titles the form with its
' name. Load hides two text boxes and their labels, then applies shared position, accept-button
' and IME settings before handing the form to the Comment. The send button copies the Comment's
' text to the clipboard and closes, and the position is saved on close when enabled.
Option Strict On
Option Explicit On

Public Class InputDialog
    Inherits System.Windows.Forms.Form
    Private Const DIALOG_HEIGHT_DEFAULT As Integer = 60

    Private UseCancel As Boolean
    Private mcurrentComment As Comment

    ''' <summary>
    ''' Nothing is rejected before InitializeComponent, so Load and the send button can rely on
    ''' mcurrentComment being set.
    ''' </summary>
    Sub New(ByVal expressComment As Comment)
        If IsNothing(expressComment) Then
            Throw New ArgumentNullException
        End If
        mcurrentComment = expressComment

        InitializeComponent()

        'ダイアログの高さを規定値に設定する
        Me.Height = DIALOG_HEIGHT_DEFAULT

        'ダイアログ名を指定
        Me.Text = expressComment.Name
    End Sub

    'コントロールのクリックイベント：発生したコントロールから作成したコメントの内容を流し込む
    Private Sub cmdClipSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClipSend.Click
        'コメント追加メソッド呼び出し
        Dim Content As String
        Content = mcurrentComment.GetCommentText()

        'クリップボードに出力
        Clipboard.SetDataObject(Content, True)

        'ダイアログを閉じる
        Me.Close()
    End Sub

    'コントロールのクリックイベント：ダイアログを閉じる
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub InputDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'テキストボックスを非表示
        With Me
            .TextBox1.Hide()
            .TextBox2.Hide()
            .Label1.Hide()
            .Label2.Hide()
        End With

        'ダイアログの起動座標を記録・設定する
        If _InputDialogSaveStartPosition Then
            Call SetWindowPosition(Me)
        End If
        'Acceptボタンの有効/無効を設定
        ChangeAcceptButton(InputDialogAcceptButton)

        Me.ImeMode = CType(_InputDialogImeMode, System.Windows.Forms.ImeMode)

        'ダイアログを初期化
        mcurrentComment.InitializeControl(Me)
    End Sub

    ''' <summary>
    ''' When true, pressing Enter clicks cmdClipSend, which copies the text and closes the dialog.
    ''' </summary>
    Private Sub ChangeAcceptButton(ByVal setValue As Boolean)
        If setValue Then
            Me.AcceptButton = cmdClipSend
        Else
            Me.AcceptButton = Nothing
        End If
    End Sub

    Private Sub InputDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If _InputDialogSaveStartPosition Then
            Call SaveWindowPosition(Me)
        End If

    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Dim eachControl As Control

        ' Me.Controls holds only the form's direct children, so text boxes inside containers are
        ' not cleared.
        For Each eachControl In Me.Controls
            If TypeOf eachControl Is TextBox Then
                eachControl.Text = String.Empty
            End If
        Next
    End Sub
End Class
