Partial Class Release
    Inherits System.Windows.Forms.Form

    'フォームは Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblAppName As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblDisplayVersion As System.Windows.Forms.Label
    Friend WithEvents lblDisplayAppName As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents cmdRegist As System.Windows.Forms.Button
    Friend WithEvents lblRegisted As System.Windows.Forms.Label
    Friend WithEvents lblBetaAtention As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblAppName = New System.Windows.Forms.Label
        Me.lblDisplayAppName = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblDisplayVersion = New System.Windows.Forms.Label
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lblBetaAtention = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblRegisted = New System.Windows.Forms.Label
        Me.cmdRegist = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'lblAppName
        '
        Me.lblAppName.Location = New System.Drawing.Point(50, 10)
        Me.lblAppName.Name = "lblAppName"
        Me.lblAppName.Size = New System.Drawing.Size(80, 20)
        Me.lblAppName.TabIndex = 1
        Me.lblAppName.Text = "製品名"
        Me.lblAppName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDisplayAppName
        '
        Me.lblDisplayAppName.Location = New System.Drawing.Point(130, 10)
        Me.lblDisplayAppName.Name = "lblDisplayAppName"
        Me.lblDisplayAppName.Size = New System.Drawing.Size(180, 20)
        Me.lblDisplayAppName.TabIndex = 2
        Me.lblDisplayAppName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(50, 35)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(80, 20)
        Me.lblVersion.TabIndex = 3
        Me.lblVersion.Text = "バージョン"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDisplayVersion
        '
        Me.lblDisplayVersion.Location = New System.Drawing.Point(130, 35)
        Me.lblDisplayVersion.Name = "lblDisplayVersion"
        Me.lblDisplayVersion.Size = New System.Drawing.Size(180, 20)
        Me.lblDisplayVersion.TabIndex = 4
        Me.lblDisplayVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCopyright
        '
        Me.lblCopyright.Location = New System.Drawing.Point(50, 60)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(260, 20)
        Me.lblCopyright.TabIndex = 5
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBetaAtention
        '
        Me.lblBetaAtention.ForeColor = System.Drawing.Color.Red
        Me.lblBetaAtention.Location = New System.Drawing.Point(50, 85)
        Me.lblBetaAtention.Name = "lblBetaAtention"
        Me.lblBetaAtention.Size = New System.Drawing.Size(260, 20)
        Me.lblBetaAtention.TabIndex = 6
        Me.lblBetaAtention.Text = "ベータ版のため登録できません"
        Me.lblBetaAtention.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdRegist, Me.lblRegisted})
        Me.GroupBox1.Location = New System.Drawing.Point(10, 110)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(300, 55)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ライセンスキー"
        '
        'lblRegisted
        '
        Me.lblRegisted.Location = New System.Drawing.Point(10, 20)
        Me.lblRegisted.Name = "lblRegisted"
        Me.lblRegisted.Size = New System.Drawing.Size(150, 25)
        Me.lblRegisted.TabIndex = 0
        Me.lblRegisted.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdRegist
        '
        Me.cmdRegist.Location = New System.Drawing.Point(205, 20)
        Me.cmdRegist.Name = "cmdRegist"
        Me.cmdRegist.Size = New System.Drawing.Size(85, 25)
        Me.cmdRegist.TabIndex = 1
        Me.cmdRegist.Text = "登録(&R)"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(225, 175)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(85, 25)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "OK"
        '
        'Release
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(320, 210)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureBox1, Me.lblAppName, Me.lblDisplayAppName, Me.lblVersion, Me.lblDisplayVersion, Me.lblCopyright, Me.lblBetaAtention, Me.GroupBox1, Me.cmdOK})
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Release"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "バージョン情報"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
