Partial Class MainWindow
    Inherits System.Windows.Forms.Form

#Region " コンポーネント　デザイナーで生成されたコード "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    '【コンポーネント デザイナー】
    Friend WithEvents cmboItems As System.Windows.Forms.ComboBox    ' コメントテキストリスト

    ' メニュー
    Friend WithEvents mnuGroup As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpVersion As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShowHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCommentInput As System.Windows.Forms.MenuItem
    Friend WithEvents helpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents mnuSettingOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCommentClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuComment As System.Windows.Forms.MenuItem
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents mnuSetting As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMaim As System.Windows.Forms.MainMenu
    Friend WithEvents cmdInput As System.Windows.Forms.Button

    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainWindow))
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdInput = New System.Windows.Forms.Button
        Me.mnuMaim = New System.Windows.Forms.MainMenu
        Me.mnuComment = New System.Windows.Forms.MenuItem
        Me.mnuCommentInput = New System.Windows.Forms.MenuItem
        Me.mnuCommentClose = New System.Windows.Forms.MenuItem
        Me.mnuGroup = New System.Windows.Forms.MenuItem
        Me.mnuSetting = New System.Windows.Forms.MenuItem
        Me.mnuSettingOptions = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuShowHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpVersion = New System.Windows.Forms.MenuItem
        Me.cmboItems = New System.Windows.Forms.ComboBox
        Me.helpProvider = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(205, 2)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 25)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.TabStop = False
        Me.cmdClose.Text = "閉じる(&C)"
        '
        'cmdInput
        '
        Me.cmdInput.Location = New System.Drawing.Point(205, 2)
        Me.cmdInput.Name = "cmdInput"
        Me.cmdInput.Size = New System.Drawing.Size(80, 25)
        Me.cmdInput.TabIndex = 2
        Me.cmdInput.Text = "入力(&N)"
        '
        'mnuMaim
        '
        Me.mnuMaim.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuComment, Me.mnuGroup, Me.mnuSetting, Me.mnuHelp})
        '
        'mnuComment
        '
        Me.mnuComment.Index = 0
        Me.mnuComment.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCommentInput, Me.mnuCommentClose})
        Me.mnuComment.Text = "コメント(&F)"
        '
        'mnuCommentInput
        '
        Me.mnuCommentInput.Index = 0
        Me.mnuCommentInput.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnuCommentInput.Text = "入力(&N)"
        '
        'mnuCommentClose
        '
        Me.mnuCommentClose.Index = 1
        Me.mnuCommentClose.Shortcut = System.Windows.Forms.Shortcut.AltF4
        Me.mnuCommentClose.Text = "終了(&X)"
        '
        'mnuGroup
        '
        Me.mnuGroup.Index = 1
        Me.mnuGroup.Text = "グループ(&G)"
        '
        'mnuSetting
        '
        Me.mnuSetting.Index = 2
        Me.mnuSetting.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSettingOptions})
        Me.mnuSetting.Text = "設定(&O)"
        '
        'mnuSettingOptions
        '
        Me.mnuSettingOptions.Index = 0
        Me.mnuSettingOptions.Text = "オプション(&O)..."
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 3
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuShowHelp, Me.mnuHelpVersion})
        Me.mnuHelp.Text = "ヘルプ(&H)"
        '
        'mnuShowHelp
        '
        Me.mnuShowHelp.Index = 0
        Me.mnuShowHelp.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuShowHelp.Text = "ヘルプ表示(&H)"
        '
        'mnuHelpVersion
        '
        Me.mnuHelpVersion.Index = 1
        Me.mnuHelpVersion.Text = "バージョン情報(V)"
        '
        'cmboItems
        '
        Me.cmboItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboItems.Items.AddRange(New Object() {"サンプル"})
        Me.cmboItems.Location = New System.Drawing.Point(5, 5)
        Me.cmboItems.MaxDropDownItems = 5
        Me.cmboItems.Name = "cmboItems"
        Me.cmboItems.Size = New System.Drawing.Size(195, 21)
        Me.cmboItems.TabIndex = 3
        '
        'helpProvider
        '
        Me.helpProvider.HelpNamespace = "N:\My Documents\Develope\CodeComments\CodeComments.chm"
        '
        'MainWindow
        '
        Me.AcceptButton = Me.cmdInput
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.ClientSize = New System.Drawing.Size(289, 30)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmboItems, Me.cmdInput, Me.cmdClose})
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuMaim
        Me.MinimizeBox = False
        Me.Name = "MainWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "コードコメント"

        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
