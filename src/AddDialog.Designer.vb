Partial Class AddDialog
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents lstItems As System.Windows.Forms.ListBox
    Friend WithEvents openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdCopy As System.Windows.Forms.Button
    Friend WithEvents cmdReference As System.Windows.Forms.Button
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdChangeName As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents tbxItemName As System.Windows.Forms.TextBox
    Friend WithEvents tbxTemplatePathName As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.lstItems = New System.Windows.Forms.ListBox
        Me.tbxItemName = New System.Windows.Forms.TextBox
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdUp = New System.Windows.Forms.Button
        Me.cmdDown = New System.Windows.Forms.Button
        Me.lblCaption = New System.Windows.Forms.Label
        Me.cmdChangeName = New System.Windows.Forms.Button
        Me.tbxTemplatePathName = New System.Windows.Forms.TextBox
        Me.cmdReference = New System.Windows.Forms.Button
        Me.openFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.cmdCopy = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(245, 175)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(85, 30)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "キャンセル"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSave.Location = New System.Drawing.Point(155, 175)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(85, 30)
        Me.cmdSave.TabIndex = 8
        Me.cmdSave.Text = "OK"
        '
        'lstItems
        '
        Me.lstItems.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstItems.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstItems.Location = New System.Drawing.Point(5, 50)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(235, 121)
        Me.lstItems.TabIndex = 4
        '
        'tbxItemName
        '
        Me.tbxItemName.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbxItemName.Location = New System.Drawing.Point(5, 25)
        Me.tbxItemName.Name = "tbxItemName"
        Me.tbxItemName.Size = New System.Drawing.Size(235, 20)
        Me.tbxItemName.TabIndex = 1
        Me.tbxItemName.Text = ""
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdAdd.Location = New System.Drawing.Point(245, 25)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(85, 25)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = "<< 追加(&A)"
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdDelete.Location = New System.Drawing.Point(245, 85)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(85, 25)
        Me.cmdDelete.TabIndex = 5
        Me.cmdDelete.Text = ">> 削除(&R)"
        '
        'cmdUp
        '
        Me.cmdUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUp.Enabled = False
        Me.cmdUp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdUp.Location = New System.Drawing.Point(245, 115)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(85, 25)
        Me.cmdUp.TabIndex = 6
        Me.cmdUp.Text = "上へ(&U)"
        '
        'cmdDown
        '
        Me.cmdDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDown.Enabled = False
        Me.cmdDown.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdDown.Location = New System.Drawing.Point(245, 145)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(85, 25)
        Me.cmdDown.TabIndex = 7
        Me.cmdDown.Text = "下へ(&D)"
        '
        'lblCaption
        '
        Me.lblCaption.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCaption.Location = New System.Drawing.Point(5, 5)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(320, 15)
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.Text = "アイテムの種類"
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdChangeName
        '
        Me.cmdChangeName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdChangeName.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdChangeName.Location = New System.Drawing.Point(80, 180)
        Me.cmdChangeName.Name = "cmdChangeName"
        Me.cmdChangeName.Size = New System.Drawing.Size(75, 25)
        Me.cmdChangeName.TabIndex = 11
        Me.cmdChangeName.Text = "変更(&A)"
        Me.cmdChangeName.Visible = False
        '
        'tbxTemplatePathName
        '
        Me.tbxTemplatePathName.Enabled = False
        Me.tbxTemplatePathName.Location = New System.Drawing.Point(5, 55)
        Me.tbxTemplatePathName.Name = "tbxTemplatePathName"
        Me.tbxTemplatePathName.Size = New System.Drawing.Size(235, 20)
        Me.tbxTemplatePathName.TabIndex = 12
        Me.tbxTemplatePathName.Text = ""
        Me.tbxTemplatePathName.Visible = False
        Me.tbxTemplatePathName.WordWrap = False
        '
        'cmdReference
        '
        Me.cmdReference.Enabled = False
        Me.cmdReference.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdReference.Location = New System.Drawing.Point(10, 180)
        Me.cmdReference.Name = "cmdReference"
        Me.cmdReference.Size = New System.Drawing.Size(65, 20)
        Me.cmdReference.TabIndex = 10
        Me.cmdReference.Text = "参照...(&F)"
        Me.cmdReference.Visible = False
        '
        'cmdCopy
        '
        Me.cmdCopy.Enabled = False
        Me.cmdCopy.Location = New System.Drawing.Point(245, 55)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(85, 25)
        Me.cmdCopy.TabIndex = 3
        Me.cmdCopy.Text = "<< コピー(&C)"
        '
        'AddDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(334, 210)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdChangeName, Me.lblCaption, Me.cmdDown, Me.cmdUp, Me.cmdDelete, Me.cmdCancel, Me.cmdSave, Me.cmdReference, Me.cmdCopy, Me.cmdAdd, Me.tbxItemName, Me.lstItems, Me.tbxTemplatePathName})
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "追加変更"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
