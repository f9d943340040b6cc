Partial Class OptionDialog
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblChildItem = New System.Windows.Forms.Label
        Me.cmboParentItems = New System.Windows.Forms.ComboBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdParentAdd = New System.Windows.Forms.Button
        Me.tbxTemplatePathName = New System.Windows.Forms.TextBox
        Me.cmdReference = New System.Windows.Forms.Button
        Me.lblTemplatePathName = New System.Windows.Forms.Label
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.pageComment = New System.Windows.Forms.TabPage
        Me.lblParentItem = New System.Windows.Forms.Label
        Me.cmboChildItems = New System.Windows.Forms.ComboBox
        Me.cmdChildAdd = New System.Windows.Forms.Button
        Me.grupDefault = New System.Windows.Forms.GroupBox
        Me.tbxProjectName = New System.Windows.Forms.TextBox
        Me.lblProjectName = New System.Windows.Forms.Label
        Me.tbxAuthor = New System.Windows.Forms.TextBox
        Me.lblAuthor = New System.Windows.Forms.Label
        Me.tbxCommentMarker = New System.Windows.Forms.TextBox
        Me.lblCommentMarker = New System.Windows.Forms.Label
        Me.pageGeneral = New System.Windows.Forms.TabPage
        Me.grupMainWindow = New System.Windows.Forms.GroupBox
        Me.groupMainWindowEsc = New System.Windows.Forms.GroupBox
        Me.radMainWindowEscClose = New System.Windows.Forms.RadioButton
        Me.radMainWindwEscDeny = New System.Windows.Forms.RadioButton
        Me.lblHotkeyString = New System.Windows.Forms.Label
        Me.lblHotkeySetting = New System.Windows.Forms.Label
        Me.tbxHotkeySetting = New System.Windows.Forms.TextBox
        Me.chkHotkeySetting = New System.Windows.Forms.CheckBox
        Me.chkMainWindowPasition = New System.Windows.Forms.CheckBox
        Me.chkTopMost = New System.Windows.Forms.CheckBox
        Me.cmdHotkeyAssign = New System.Windows.Forms.Button
        Me.pageInput = New System.Windows.Forms.TabPage
        Me.grupInputDialog = New System.Windows.Forms.GroupBox
        Me.gruopInputEnter = New System.Windows.Forms.GroupBox
        Me.chkInputEnterSend = New System.Windows.Forms.CheckBox
        Me.chkDialogPosition = New System.Windows.Forms.CheckBox
        Me.cmboImeMode = New System.Windows.Forms.ComboBox
        Me.lblInputDialogImeMode = New System.Windows.Forms.Label
        Me.openFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabMain.SuspendLayout()
        Me.pageComment.SuspendLayout()
        Me.grupDefault.SuspendLayout()
        Me.pageGeneral.SuspendLayout()
        Me.grupMainWindow.SuspendLayout()
        Me.groupMainWindowEsc.SuspendLayout()
        Me.pageInput.SuspendLayout()
        Me.grupInputDialog.SuspendLayout()
        Me.gruopInputEnter.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblChildItem
        '
        Me.lblChildItem.Location = New System.Drawing.Point(10, &H23)
        Me.lblChildItem.Name = "lblChildItem"
        Me.lblChildItem.Size = New System.Drawing.Size(120, &H14)
        Me.lblChildItem.TabIndex = 3
        Me.lblChildItem.Text = "コメントの種類(&K)"
        Me.lblChildItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmboParentItems
        '
        Me.cmboParentItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboParentItems.Location = New System.Drawing.Point(&H87, 10)
        Me.cmboParentItems.Name = "cmboParentItems"
        Me.cmboParentItems.Size = New System.Drawing.Size(&HEB, &H15)
        Me.cmboParentItems.TabIndex = 1
        '
        'cmdSave
        '
        Me.cmdSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdSave.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSave.Location = New System.Drawing.Point(&H131, &HD7)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(&H55, &H1E)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "設定"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(400, &HD7)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, &H1E)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "キャンセル"
        '
        'cmdParentAdd
        '
        Me.cmdParentAdd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdParentAdd.Location = New System.Drawing.Point(&H177, 10)
        Me.cmdParentAdd.Name = "cmdParentAdd"
        Me.cmdParentAdd.Size = New System.Drawing.Size(90, 20)
        Me.cmdParentAdd.TabIndex = 2
        Me.cmdParentAdd.Text = "追加変更(&D)"
        '
        'tbxTemplatePathName
        '
        Me.tbxTemplatePathName.Location = New System.Drawing.Point(&H87, &H3C)
        Me.tbxTemplatePathName.Name = "tbxTemplatePathName"
        Me.tbxTemplatePathName.Size = New System.Drawing.Size(&HEB, &H14)
        Me.tbxTemplatePathName.TabIndex = 7
        Me.tbxTemplatePathName.Text = ""
        '
        'cmdReference
        '
        Me.cmdReference.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdReference.Location = New System.Drawing.Point(&H177, &H3C)
        Me.cmdReference.Name = "cmdReference"
        Me.cmdReference.Size = New System.Drawing.Size(90, 20)
        Me.cmdReference.TabIndex = 8
        Me.cmdReference.Text = "参照(&R)"
        '
        'lblTemplatePathName
        '
        Me.lblTemplatePathName.Location = New System.Drawing.Point(10, &H3C)
        Me.lblTemplatePathName.Name = "lblTemplatePathName"
        Me.lblTemplatePathName.Size = New System.Drawing.Size(120, &H14)
        Me.lblTemplatePathName.TabIndex = 6
        Me.lblTemplatePathName.Text = "テンプレートファイル(&T)"
        Me.lblTemplatePathName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabMain
        '
        Me.tabMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.pageComment, Me.pageGeneral, Me.pageInput})
        Me.tabMain.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabMain.Location = New System.Drawing.Point(5, 5)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(&H1DB, &HCD)
        Me.tabMain.TabIndex = 0
        '
        'pageComment
        '
        Me.pageComment.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblParentItem, Me.cmboChildItems, Me.cmdChildAdd, Me.lblTemplatePathName, Me.tbxTemplatePathName, Me.cmdParentAdd, Me.cmdReference, Me.lblChildItem, Me.cmboParentItems, Me.grupDefault})
        Me.pageComment.Location = New System.Drawing.Point(4, &H16)
        Me.pageComment.Name = "pageComment"
        Me.pageComment.Size = New System.Drawing.Size(&H1D3, &HB3)
        Me.pageComment.TabIndex = 0
        Me.pageComment.Text = "コメント"
        '
        'lblParentItem
        '
        Me.lblParentItem.Location = New System.Drawing.Point(10, 10)
        Me.lblParentItem.Name = "lblParentItem"
        Me.lblParentItem.Size = New System.Drawing.Size(120, &H14)
        Me.lblParentItem.TabIndex = 0
        Me.lblParentItem.Text = "グループの種類(&G)"
        Me.lblParentItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmboChildItems
        '
        Me.cmboChildItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboChildItems.Location = New System.Drawing.Point(&H87, &H23)
        Me.cmboChildItems.Name = "cmboChildItems"
        Me.cmboChildItems.Size = New System.Drawing.Size(&HEB, &H15)
        Me.cmboChildItems.TabIndex = 4
        '
        'cmdChildAdd
        '
        Me.cmdChildAdd.Location = New System.Drawing.Point(&H177, &H23)
        Me.cmdChildAdd.Name = "cmdChildAdd"
        Me.cmdChildAdd.Size = New System.Drawing.Size(90, 20)
        Me.cmdChildAdd.TabIndex = 5
        Me.cmdChildAdd.Text = "追加変更(&E)"
        '
        'grupDefault
        '
        Me.grupDefault.Controls.AddRange(New System.Windows.Forms.Control() {Me.tbxProjectName, Me.lblProjectName, Me.tbxAuthor, Me.lblAuthor, Me.tbxCommentMarker, Me.lblCommentMarker})
        Me.grupDefault.Location = New System.Drawing.Point(0, &H55)
        Me.grupDefault.Name = "grupDefault"
        Me.grupDefault.Size = New System.Drawing.Size(&H1D1, &H5A)
        Me.grupDefault.TabIndex = 9
        Me.grupDefault.TabStop = False
        '
        'tbxProjectName
        '
        Me.tbxProjectName.Location = New System.Drawing.Point(&H87, &H28)
        Me.tbxProjectName.Name = "tbxProjectName"
        Me.tbxProjectName.Size = New System.Drawing.Size(&HEB, &H14)
        Me.tbxProjectName.TabIndex = 3
        Me.tbxProjectName.Text = ""
        '
        'lblProjectName
        '
        Me.lblProjectName.Location = New System.Drawing.Point(10, &H28)
        Me.lblProjectName.Name = "lblProjectName"
        Me.lblProjectName.Size = New System.Drawing.Size(120, &H13)
        Me.lblProjectName.TabIndex = 2
        Me.lblProjectName.Text = "プロジェクト名(&P)"
        Me.lblProjectName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbxAuthor
        '
        Me.tbxAuthor.Location = New System.Drawing.Point(&H87, &H41)
        Me.tbxAuthor.Name = "tbxAuthor"
        Me.tbxAuthor.Size = New System.Drawing.Size(&HEB, &H14)
        Me.tbxAuthor.TabIndex = 5
        Me.tbxAuthor.Text = ""
        '
        'lblAuthor
        '
        Me.lblAuthor.Location = New System.Drawing.Point(10, &H41)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(120, &H13)
        Me.lblAuthor.TabIndex = 4
        Me.lblAuthor.Text = "作者(&A)"
        Me.lblAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbxCommentMarker
        '
        Me.tbxCommentMarker.Location = New System.Drawing.Point(&H87, &HF)
        Me.tbxCommentMarker.Name = "tbxCommentMarker"
        Me.tbxCommentMarker.Size = New System.Drawing.Size(&HEB, &H14)
        Me.tbxCommentMarker.TabIndex = 1
        Me.tbxCommentMarker.Text = ""
        '
        'lblCommentMarker
        '
        Me.lblCommentMarker.Location = New System.Drawing.Point(10, &HF)
        Me.lblCommentMarker.Name = "lblCommentMarker"
        Me.lblCommentMarker.Size = New System.Drawing.Size(120, &H13)
        Me.lblCommentMarker.TabIndex = 0
        Me.lblCommentMarker.Text = "コメント指定文字(&M)"
        Me.lblCommentMarker.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pageGeneral
        '
        Me.pageGeneral.Controls.AddRange(New System.Windows.Forms.Control() {Me.grupMainWindow})
        Me.pageGeneral.Location = New System.Drawing.Point(4, &H16)
        Me.pageGeneral.Name = "pageGeneral"
        Me.pageGeneral.Size = New System.Drawing.Size(&H1D3, &HB3)
        Me.pageGeneral.TabIndex = 1
        Me.pageGeneral.Text = "メインウィンドウ"
        '
        'grupMainWindow
        '
        Me.grupMainWindow.Controls.AddRange(New System.Windows.Forms.Control() {Me.groupMainWindowEsc, Me.lblHotkeyString, Me.lblHotkeySetting, Me.tbxHotkeySetting, Me.chkHotkeySetting, Me.chkMainWindowPasition, Me.chkTopMost, Me.cmdHotkeyAssign})
        Me.grupMainWindow.Location = New System.Drawing.Point(0, 5)
        Me.grupMainWindow.Name = "grupMainWindow"
        Me.grupMainWindow.Size = New System.Drawing.Size(&H1D1, &HAA)
        Me.grupMainWindow.TabIndex = 0
        Me.grupMainWindow.TabStop = False
        '
        'groupMainWindowEsc
        '
        Me.groupMainWindowEsc.Controls.AddRange(New System.Windows.Forms.Control() {Me.radMainWindowEscClose, Me.radMainWindwEscDeny})
        Me.groupMainWindowEsc.Location = New System.Drawing.Point(10, 70)
        Me.groupMainWindowEsc.Name = "groupMainWindowEsc"
        Me.groupMainWindowEsc.Size = New System.Drawing.Size(220, &H2D)
        Me.groupMainWindowEsc.TabIndex = 7
        Me.groupMainWindowEsc.TabStop = False
        Me.groupMainWindowEsc.Text = "ESCキーの動作"
        '
        'radMainWindowEscClose
        '
        Me.radMainWindowEscClose.Location = New System.Drawing.Point(15, &H14)
        Me.radMainWindowEscClose.Name = "radMainWindowEscClose"
        Me.radMainWindowEscClose.Size = New System.Drawing.Size(&H55, &H14)
        Me.radMainWindowEscClose.TabIndex = 4
        Me.radMainWindowEscClose.Text = "閉じる(&Q)"
        '
        'radMainWindwEscDeny
        '
        Me.radMainWindwEscDeny.Checked = True
        Me.radMainWindwEscDeny.Location = New System.Drawing.Point(&H73, &H14)
        Me.radMainWindwEscDeny.Name = "radMainWindwEscDeny"
        Me.radMainWindwEscDeny.Size = New System.Drawing.Size(&H55, &H14)
        Me.radMainWindwEscDeny.TabIndex = 5
        Me.radMainWindwEscDeny.TabStop = True
        Me.radMainWindwEscDeny.Text = "そのまま(&C)"
        '
        'lblHotkeyString
        '
        Me.lblHotkeyString.BackColor = System.Drawing.SystemColors.Window
        Me.lblHotkeyString.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHotkeyString.Enabled = False
        Me.lblHotkeyString.Location = New System.Drawing.Point(310, 45)
        Me.lblHotkeyString.Name = "lblHotkeyString"
        Me.lblHotkeyString.Size = New System.Drawing.Size(150, &H14)
        Me.lblHotkeyString.TabIndex = 6
        Me.lblHotkeyString.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHotkeySetting
        '
        Me.lblHotkeySetting.Enabled = False
        Me.lblHotkeySetting.Location = New System.Drawing.Point(180, 45)
        Me.lblHotkeySetting.Name = "lblHotkeySetting"
        Me.lblHotkeySetting.Size = New System.Drawing.Size(80, &H14)
        Me.lblHotkeySetting.TabIndex = 3
        Me.lblHotkeySetting.Text = "キー設定(&K)"
        Me.lblHotkeySetting.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbxHotkeySetting
        '
        Me.tbxHotkeySetting.Enabled = False
        Me.tbxHotkeySetting.Location = New System.Drawing.Point(265, 45)
        Me.tbxHotkeySetting.Name = "tbxHotkeySetting"
        Me.tbxHotkeySetting.Size = New System.Drawing.Size(40, &H14)
        Me.tbxHotkeySetting.TabIndex = 4
        Me.tbxHotkeySetting.Text = ""
        '
        'chkHotkeySetting
        '
        Me.chkHotkeySetting.Location = New System.Drawing.Point(175, 20)
        Me.chkHotkeySetting.Name = "chkHotkeySetting"
        Me.chkHotkeySetting.Size = New System.Drawing.Size(130, &H14)
        Me.chkHotkeySetting.TabIndex = 2
        Me.chkHotkeySetting.Text = "ホットキーを使う(&H)"
        '
        'chkMainWindowPasition
        '
        Me.chkMainWindowPasition.Location = New System.Drawing.Point(10, 20)
        Me.chkMainWindowPasition.Name = "chkMainWindowPasition"
        Me.chkMainWindowPasition.Size = New System.Drawing.Size(160, &H14)
        Me.chkMainWindowPasition.TabIndex = 0
        Me.chkMainWindowPasition.Text = "表示位置を保存する(&P)"
        '
        'chkTopMost
        '
        Me.chkTopMost.Location = New System.Drawing.Point(10, 45)
        Me.chkTopMost.Name = "chkTopMost"
        Me.chkTopMost.Size = New System.Drawing.Size(160, &H14)
        Me.chkTopMost.TabIndex = 1
        Me.chkTopMost.Text = "常に手前へ表示する(&T)"
        '
        'cmdHotkeyAssign
        '
        Me.cmdHotkeyAssign.Enabled = False
        Me.cmdHotkeyAssign.Location = New System.Drawing.Point(310, 15)
        Me.cmdHotkeyAssign.Name = "cmdHotkeyAssign"
        Me.cmdHotkeyAssign.Size = New System.Drawing.Size(90, &H19)
        Me.cmdHotkeyAssign.TabIndex = 5
        Me.cmdHotkeyAssign.Text = "割り当て(&A)"
        '
        'pageInput
        '
        Me.pageInput.Controls.AddRange(New System.Windows.Forms.Control() {Me.grupInputDialog})
        Me.pageInput.Location = New System.Drawing.Point(4, &H16)
        Me.pageInput.Name = "pageInput"
        Me.pageInput.Size = New System.Drawing.Size(&H1D3, &HB3)
        Me.pageInput.TabIndex = 2
        Me.pageInput.Text = "入力ダイアログボックス"
        '
        'grupInputDialog
        '
        Me.grupInputDialog.Controls.AddRange(New System.Windows.Forms.Control() {Me.gruopInputEnter, Me.chkDialogPosition, Me.cmboImeMode, Me.lblInputDialogImeMode})
        Me.grupInputDialog.Location = New System.Drawing.Point(0, 5)
        Me.grupInputDialog.Name = "grupInputDialog"
        Me.grupInputDialog.Size = New System.Drawing.Size(&H1D1, &HAA)
        Me.grupInputDialog.TabIndex = 0
        Me.grupInputDialog.TabStop = False
        '
        'gruopInputEnter
        '
        Me.gruopInputEnter.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkInputEnterSend})
        Me.gruopInputEnter.Location = New System.Drawing.Point(10, 70)
        Me.gruopInputEnter.Name = "gruopInputEnter"
        Me.gruopInputEnter.Size = New System.Drawing.Size(220, &H2D)
        Me.gruopInputEnter.TabIndex = 10
        Me.gruopInputEnter.TabStop = False
        Me.gruopInputEnter.Text = "Enterキーの動作"
        '
        'chkInputEnterSend
        '
        Me.chkInputEnterSend.Location = New System.Drawing.Point(15, 20)
        Me.chkInputEnterSend.Name = "chkInputEnterSend"
        Me.chkInputEnterSend.Size = New System.Drawing.Size(&HC3, &H14)
        Me.chkInputEnterSend.TabIndex = 11
        Me.chkInputEnterSend.Text = "転送する(&W)"
        '
        'chkDialogPosition
        '
        Me.chkDialogPosition.Location = New System.Drawing.Point(10, 20)
        Me.chkDialogPosition.Name = "chkDialogPosition"
        Me.chkDialogPosition.Size = New System.Drawing.Size(&HA5, &H14)
        Me.chkDialogPosition.TabIndex = 0
        Me.chkDialogPosition.Text = "表示位置を保存する(&P)"
        '
        'cmboImeMode
        '
        Me.cmboImeMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboImeMode.Items.AddRange(New Object() {"なし", "On", "Off"})
        Me.cmboImeMode.Location = New System.Drawing.Point(&H55, &H2D)
        Me.cmboImeMode.MaxDropDownItems = 3
        Me.cmboImeMode.Name = "cmboImeMode"
        Me.cmboImeMode.Size = New System.Drawing.Size(80, &H15)
        Me.cmboImeMode.TabIndex = 2
        '
        'lblInputDialogImeMode
        '
        Me.lblInputDialogImeMode.Location = New System.Drawing.Point(10, 45)
        Me.lblInputDialogImeMode.Name = "lblInputDialogImeMode"
        Me.lblInputDialogImeMode.Size = New System.Drawing.Size(70, &H14)
        Me.lblInputDialogImeMode.TabIndex = 1
        Me.lblInputDialogImeMode.Text = "IMEモード(&I)"
        Me.lblInputDialogImeMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(240, &HDC)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(5, &H19)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'OptionDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, &HF)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(&H1E4, &HFA)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.tabMain, Me.cmdCancel, Me.cmdSave})
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "共通の設定"
        Me.tabMain.ResumeLayout(False)
        Me.pageComment.ResumeLayout(False)
        Me.grupDefault.ResumeLayout(False)
        Me.pageGeneral.ResumeLayout(False)
        Me.grupMainWindow.ResumeLayout(False)
        Me.groupMainWindowEsc.ResumeLayout(False)
        Me.pageInput.ResumeLayout(False)
        Me.grupInputDialog.ResumeLayout(False)
        Me.gruopInputEnter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTemplatePathName As System.Windows.Forms.Label
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents pageComment As System.Windows.Forms.TabPage
    Friend WithEvents grupDefault As System.Windows.Forms.GroupBox
    Friend WithEvents tbxProjectName As System.Windows.Forms.TextBox
    Friend WithEvents lblProjectName As System.Windows.Forms.Label
    Friend WithEvents tbxAuthor As System.Windows.Forms.TextBox
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents tbxCommentMarker As System.Windows.Forms.TextBox
    Friend WithEvents lblCommentMarker As System.Windows.Forms.Label
    Friend WithEvents pageGeneral As System.Windows.Forms.TabPage
    Friend WithEvents chkMainWindowPasition As System.Windows.Forms.CheckBox
    Friend WithEvents chkTopMost As System.Windows.Forms.CheckBox
    Friend WithEvents openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents grupMainWindow As System.Windows.Forms.GroupBox
    Friend WithEvents cmdParentAdd As System.Windows.Forms.Button
    Friend WithEvents cmdChildAdd As System.Windows.Forms.Button
    Friend WithEvents cmdReference As System.Windows.Forms.Button
    Friend WithEvents lblChildItem As System.Windows.Forms.Label
    Friend WithEvents lblParentItem As System.Windows.Forms.Label
    Friend WithEvents cmboParentItems As System.Windows.Forms.ComboBox
    Friend WithEvents tbxTemplatePathName As System.Windows.Forms.TextBox
    Friend WithEvents cmboChildItems As System.Windows.Forms.ComboBox
    Friend WithEvents chkHotkeySetting As System.Windows.Forms.CheckBox
    Friend WithEvents tbxHotkeySetting As System.Windows.Forms.TextBox
    Friend WithEvents lblHotkeySetting As System.Windows.Forms.Label
    Friend WithEvents cmdHotkeyAssign As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents lblHotkeyString As System.Windows.Forms.Label
    Friend WithEvents pageInput As System.Windows.Forms.TabPage
    Friend WithEvents grupInputDialog As System.Windows.Forms.GroupBox
    Friend WithEvents chkDialogPosition As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmboImeMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblInputDialogImeMode As System.Windows.Forms.Label
    Friend WithEvents chkInputEnterSend As System.Windows.Forms.CheckBox
    Friend WithEvents groupMainWindowEsc As System.Windows.Forms.GroupBox
    Friend WithEvents radMainWindowEscClose As System.Windows.Forms.RadioButton
    Friend WithEvents radMainWindwEscDeny As System.Windows.Forms.RadioButton
    Friend WithEvents gruopInputEnter As System.Windows.Forms.GroupBox

End Class
