Partial Class EncryptionDialog
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナーで生成されたコード "

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdEncode As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdDecode As System.Windows.Forms.Button
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents tbxNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblNumber As System.Windows.Forms.Label
    Friend WithEvents tbxCode As System.Windows.Forms.TextBox
    ' メモ : 以下のプロシージャは Windows フォーム デザイナーで必要です。
    ' Windows フォーム デザイナーを使用して変更できます。  
    ' コード エディタを使って変更しないで下さい。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdEncode = New System.Windows.Forms.Button
        Me.tbxNumber = New System.Windows.Forms.TextBox
        Me.tbxCode = New System.Windows.Forms.TextBox
        Me.lblNumber = New System.Windows.Forms.Label
        Me.lblCode = New System.Windows.Forms.Label
        Me.cmdDecode = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdClear = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdEncode
        '
        Me.cmdEncode.Location = New System.Drawing.Point(265, 5)
        Me.cmdEncode.Name = "cmdEncode"
        Me.cmdEncode.Size = New System.Drawing.Size(80, 20)
        Me.cmdEncode.TabIndex = 2
        Me.cmdEncode.Text = "暗号化"
        '
        'tbxNumber
        '
        Me.tbxNumber.Location = New System.Drawing.Point(70, 5)
        Me.tbxNumber.Name = "tbxNumber"
        Me.tbxNumber.Size = New System.Drawing.Size(190, 20)
        Me.tbxNumber.TabIndex = 1
        Me.tbxNumber.Text = ""
        '
        'tbxCode
        '
        Me.tbxCode.Location = New System.Drawing.Point(70, 30)
        Me.tbxCode.Name = "tbxCode"
        Me.tbxCode.Size = New System.Drawing.Size(190, 20)
        Me.tbxCode.TabIndex = 7
        Me.tbxCode.Text = ""
        '
        'lblNumber
        '
        Me.lblNumber.Location = New System.Drawing.Point(5, 5)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(60, 20)
        Me.lblNumber.TabIndex = 0
        Me.lblNumber.Text = "入力値"
        Me.lblNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(5, 30)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(60, 20)
        Me.lblCode.TabIndex = 6
        Me.lblCode.Text = "出力"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdDecode
        '
        Me.cmdDecode.Location = New System.Drawing.Point(265, 30)
        Me.cmdDecode.Name = "cmdDecode"
        Me.cmdDecode.Size = New System.Drawing.Size(80, 20)
        Me.cmdDecode.TabIndex = 3
        Me.cmdDecode.Text = "復号化"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(255, 60)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(90, 30)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "閉じる"
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(170, 60)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(75, 30)
        Me.cmdClear.TabIndex = 4
        Me.cmdClear.Text = "クリア"
        '
        'DialogEncryption
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(347, 93)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdClear, Me.cmdCancel, Me.cmdDecode, Me.lblCode, Me.lblNumber, Me.tbxCode, Me.tbxNumber, Me.cmdEncode})
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "DialogEncryption"
        Me.Text = "暗号化テスト"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
