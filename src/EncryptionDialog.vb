Public Class EncryptionDialog

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub cmdEncode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEncode.Click
        Dim encryption As New Encryption
        Try
            ' CInt throws on empty or non-numeric text, which is shown in a message box.
            tbxCode.Text = encryption.Encode(CInt(tbxNumber.Text))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdDecode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDecode.Click
        Dim encryption As New Encryption
        Try
            ' Decode throws when the code is shorter than three characters, which is shown in a
            ' message box.
            tbxNumber.Text = CStr(encryption.Decode(tbxCode.Text))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        With Me
            .tbxNumber.Text = String.Empty
            .tbxCode.Text = String.Empty
            ' Focus returns to the input box after clearing.
            .tbxNumber.Focus()
        End With
    End Sub
End Class
