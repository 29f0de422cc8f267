<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSlabSetList
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lvList = New System.Windows.Forms.ListView()
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMemo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMemo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboKind = New System.Windows.Forms.ComboBox()
        Me.lblSub1 = New System.Windows.Forms.Label()
        Me.cboSub1 = New System.Windows.Forms.ComboBox()
        Me.lblPos1 = New System.Windows.Forms.Label()
        Me.txtPos1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboSecond = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboSub2 = New System.Windows.Forms.ComboBox()
        Me.lblPos2 = New System.Windows.Forms.Label()
        Me.txtPos2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSlab1 = New System.Windows.Forms.Label()
        Me.cboSlab1 = New System.Windows.Forms.ComboBox()
        Me.lblSlab2 = New System.Windows.Forms.Label()
        Me.cboSlab2 = New System.Windows.Forms.ComboBox()
        Me.lblSlab3 = New System.Windows.Forms.Label()
        Me.cboSlab3 = New System.Windows.Forms.ComboBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvList
        '
        Me.lvList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colMemo})
        Me.lvList.FullRowSelect = True
        Me.lvList.GridLines = True
        Me.lvList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvList.HideSelection = False
        Me.lvList.Location = New System.Drawing.Point(12, 12)
        Me.lvList.MultiSelect = False
        Me.lvList.Name = "lvList"
        Me.lvList.Size = New System.Drawing.Size(200, 310)
        Me.lvList.TabIndex = 0
        Me.lvList.UseCompatibleStateImageBehavior = False
        Me.lvList.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "設定名称"
        Me.colName.Width = 80
        '
        'colMemo
        '
        Me.colMemo.Text = "メモ"
        Me.colMemo.Width = 110
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(12, 330)
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(64, 26)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "追加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(80, 330)
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(64, 26)
        Me.btnUpdate.TabIndex = 2
        Me.btnUpdate.Text = "変更"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(148, 330)
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(64, 26)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "削除"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(228, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 15)
        Me.Label1.TabIndex = 104
        Me.Label1.Text = "設定名称"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(352, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(120, 23)
        Me.txtName.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(228, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 15)
        Me.Label2.TabIndex = 106
        Me.Label2.Text = "メモ"
        '
        'txtMemo
        '
        Me.txtMemo.Location = New System.Drawing.Point(352, 42)
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(190, 23)
        Me.txtMemo.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(228, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 15)
        Me.Label3.TabIndex = 108
        Me.Label3.Text = "種類"
        '
        'cboKind
        '
        Me.cboKind.Location = New System.Drawing.Point(352, 72)
        Me.cboKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKind.FormattingEnabled = True
        Me.cboKind.ItemHeight = 20
        Me.cboKind.Items.AddRange(New Object() {"小梁なし", "X方向小梁 : 等分割", "X方向小梁 : 不等分割", "Y方向小梁 : 等分割", "Y方向小梁 : 不等分割", "片持床"})
        Me.cboKind.Name = "cboKind"
        Me.cboKind.Size = New System.Drawing.Size(190, 23)
        Me.cboKind.TabIndex = 9
        '
        'lblSub1
        '
        Me.lblSub1.AutoSize = True
        Me.lblSub1.Location = New System.Drawing.Point(228, 105)
        Me.lblSub1.Name = "lblSub1"
        Me.lblSub1.Size = New System.Drawing.Size(24, 15)
        Me.lblSub1.TabIndex = 110
        Me.lblSub1.Text = "小梁"
        '
        'cboSub1
        '
        Me.cboSub1.Location = New System.Drawing.Point(352, 102)
        Me.cboSub1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSub1.FormattingEnabled = True
        Me.cboSub1.ItemHeight = 20
        Me.cboSub1.Name = "cboSub1"
        Me.cboSub1.Size = New System.Drawing.Size(120, 23)
        Me.cboSub1.TabIndex = 11
        '
        'lblPos1
        '
        Me.lblPos1.AutoSize = True
        Me.lblPos1.Location = New System.Drawing.Point(228, 135)
        Me.lblPos1.Name = "lblPos1"
        Me.lblPos1.Size = New System.Drawing.Size(84, 15)
        Me.lblPos1.TabIndex = 112
        Me.lblPos1.Text = "大梁からの距離"
        '
        'txtPos1
        '
        Me.txtPos1.Location = New System.Drawing.Point(352, 132)
        Me.txtPos1.Name = "txtPos1"
        Me.txtPos1.Size = New System.Drawing.Size(56, 23)
        Me.txtPos1.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(412, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(14, 15)
        Me.Label4.TabIndex = 114
        Me.Label4.Text = "mm"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(228, 165)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 15)
        Me.Label5.TabIndex = 115
        Me.Label5.Text = "2次小梁の位置"
        '
        'cboSecond
        '
        Me.cboSecond.Location = New System.Drawing.Point(352, 162)
        Me.cboSecond.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecond.FormattingEnabled = True
        Me.cboSecond.ItemHeight = 20
        Me.cboSecond.Items.AddRange(New Object() {"なし", "下側 / 左側", "上側 / 右側"})
        Me.cboSecond.Name = "cboSecond"
        Me.cboSecond.Size = New System.Drawing.Size(120, 23)
        Me.cboSecond.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(228, 195)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 15)
        Me.Label6.TabIndex = 117
        Me.Label6.Text = "2次小梁"
        '
        'cboSub2
        '
        Me.cboSub2.Location = New System.Drawing.Point(352, 192)
        Me.cboSub2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSub2.FormattingEnabled = True
        Me.cboSub2.ItemHeight = 20
        Me.cboSub2.Name = "cboSub2"
        Me.cboSub2.Size = New System.Drawing.Size(120, 23)
        Me.cboSub2.TabIndex = 18
        '
        'lblPos2
        '
        Me.lblPos2.AutoSize = True
        Me.lblPos2.Location = New System.Drawing.Point(228, 225)
        Me.lblPos2.Name = "lblPos2"
        Me.lblPos2.Size = New System.Drawing.Size(84, 15)
        Me.lblPos2.TabIndex = 119
        Me.lblPos2.Text = "大梁からの距離"
        '
        'txtPos2
        '
        Me.txtPos2.Location = New System.Drawing.Point(352, 222)
        Me.txtPos2.Name = "txtPos2"
        Me.txtPos2.Size = New System.Drawing.Size(56, 23)
        Me.txtPos2.TabIndex = 20
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(412, 225)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 15)
        Me.Label7.TabIndex = 121
        Me.Label7.Text = "mm"
        '
        'lblSlab1
        '
        Me.lblSlab1.AutoSize = True
        Me.lblSlab1.Location = New System.Drawing.Point(228, 255)
        Me.lblSlab1.Name = "lblSlab1"
        Me.lblSlab1.Size = New System.Drawing.Size(36, 15)
        Me.lblSlab1.TabIndex = 122
        Me.lblSlab1.Text = "スラブ"
        '
        'cboSlab1
        '
        Me.cboSlab1.Location = New System.Drawing.Point(352, 252)
        Me.cboSlab1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSlab1.FormattingEnabled = True
        Me.cboSlab1.ItemHeight = 20
        Me.cboSlab1.Name = "cboSlab1"
        Me.cboSlab1.Size = New System.Drawing.Size(120, 23)
        Me.cboSlab1.TabIndex = 23
        '
        'lblSlab2
        '
        Me.lblSlab2.AutoSize = True
        Me.lblSlab2.Location = New System.Drawing.Point(228, 285)
        Me.lblSlab2.Name = "lblSlab2"
        Me.lblSlab2.Size = New System.Drawing.Size(36, 15)
        Me.lblSlab2.TabIndex = 124
        Me.lblSlab2.Text = "スラブ"
        '
        'cboSlab2
        '
        Me.cboSlab2.Location = New System.Drawing.Point(352, 282)
        Me.cboSlab2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSlab2.FormattingEnabled = True
        Me.cboSlab2.ItemHeight = 20
        Me.cboSlab2.Name = "cboSlab2"
        Me.cboSlab2.Size = New System.Drawing.Size(120, 23)
        Me.cboSlab2.TabIndex = 25
        '
        'lblSlab3
        '
        Me.lblSlab3.AutoSize = True
        Me.lblSlab3.Location = New System.Drawing.Point(228, 315)
        Me.lblSlab3.Name = "lblSlab3"
        Me.lblSlab3.Size = New System.Drawing.Size(36, 15)
        Me.lblSlab3.TabIndex = 126
        Me.lblSlab3.Text = "スラブ"
        '
        'cboSlab3
        '
        Me.cboSlab3.Location = New System.Drawing.Point(352, 312)
        Me.cboSlab3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSlab3.FormattingEnabled = True
        Me.cboSlab3.ItemHeight = 20
        Me.cboSlab3.Name = "cboSlab3"
        Me.cboSlab3.Size = New System.Drawing.Size(120, 23)
        Me.cboSlab3.TabIndex = 27
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(404, 364)
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(68, 26)
        Me.btnOk.TabIndex = 28
        Me.btnOk.Text = "完了"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(480, 364)
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(68, 26)
        Me.btnCancel.TabIndex = 29
        Me.btnCancel.Text = "中止"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmSlabSetList
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(560, 400)
        Me.Controls.Add(Me.lvList)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtMemo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboKind)
        Me.Controls.Add(Me.lblSub1)
        Me.Controls.Add(Me.cboSub1)
        Me.Controls.Add(Me.lblPos1)
        Me.Controls.Add(Me.txtPos1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboSecond)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cboSub2)
        Me.Controls.Add(Me.lblPos2)
        Me.Controls.Add(Me.txtPos2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblSlab1)
        Me.Controls.Add(Me.cboSlab1)
        Me.Controls.Add(Me.lblSlab2)
        Me.Controls.Add(Me.cboSlab2)
        Me.Controls.Add(Me.lblSlab3)
        Me.Controls.Add(Me.cboSlab3)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSlabSetList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "床組リスト"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvList As ListView
    Friend WithEvents colName As ColumnHeader
    Friend WithEvents colMemo As ColumnHeader
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnUpdate As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtMemo As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboKind As ComboBox
    Friend WithEvents lblSub1 As Label
    Friend WithEvents cboSub1 As ComboBox
    Friend WithEvents lblPos1 As Label
    Friend WithEvents txtPos1 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents cboSecond As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cboSub2 As ComboBox
    Friend WithEvents lblPos2 As Label
    Friend WithEvents txtPos2 As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents lblSlab1 As Label
    Friend WithEvents cboSlab1 As ComboBox
    Friend WithEvents lblSlab2 As Label
    Friend WithEvents cboSlab2 As ComboBox
    Friend WithEvents lblSlab3 As Label
    Friend WithEvents cboSlab3 As ComboBox
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
