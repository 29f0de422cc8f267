<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUserLoadList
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
        Me.cboType = New System.Windows.Forms.ComboBox()
        Me.lblP0 = New System.Windows.Forms.Label()
        Me.txtP0 = New System.Windows.Forms.TextBox()
        Me.lblU0 = New System.Windows.Forms.Label()
        Me.lblP1 = New System.Windows.Forms.Label()
        Me.txtP1 = New System.Windows.Forms.TextBox()
        Me.lblU1 = New System.Windows.Forms.Label()
        Me.lblP2 = New System.Windows.Forms.Label()
        Me.txtP2 = New System.Windows.Forms.TextBox()
        Me.lblU2 = New System.Windows.Forms.Label()
        Me.lblP3 = New System.Windows.Forms.Label()
        Me.txtP3 = New System.Windows.Forms.TextBox()
        Me.lblU3 = New System.Windows.Forms.Label()
        Me.lblP4 = New System.Windows.Forms.Label()
        Me.txtP4 = New System.Windows.Forms.TextBox()
        Me.lblU4 = New System.Windows.Forms.Label()
        Me.lblHint = New System.Windows.Forms.Label()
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
        Me.lvList.Size = New System.Drawing.Size(200, 240)
        Me.lvList.TabIndex = 0
        Me.lvList.UseCompatibleStateImageBehavior = False
        Me.lvList.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "入力名称"
        Me.colName.Width = 80
        '
        'colMemo
        '
        Me.colMemo.Text = "メモ"
        Me.colMemo.Width = 110
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(12, 260)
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
        Me.btnUpdate.Location = New System.Drawing.Point(80, 260)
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
        Me.btnDelete.Location = New System.Drawing.Point(148, 260)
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
        Me.Label1.Size = New System.Drawing.Size(24, 15)
        Me.Label1.TabIndex = 104
        Me.Label1.Text = "名称"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(300, 12)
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
        Me.txtMemo.Location = New System.Drawing.Point(300, 42)
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(240, 23)
        Me.txtMemo.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(228, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 15)
        Me.Label3.TabIndex = 108
        Me.Label3.Text = "形状"
        '
        'cboType
        '
        Me.cboType.Location = New System.Drawing.Point(300, 72)
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.FormattingEnabled = True
        Me.cboType.ItemHeight = 20
        Me.cboType.Items.AddRange(New Object() {"1 集中荷重", "2 矩形", "3 左右の高さが異なる台形", "4 台形", "5 三角形", "6 部分台形"})
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(240, 23)
        Me.cboType.TabIndex = 9
        '
        'lblP0
        '
        Me.lblP0.AutoSize = True
        Me.lblP0.Location = New System.Drawing.Point(228, 105)
        Me.lblP0.Name = "lblP0"
        Me.lblP0.Size = New System.Drawing.Size(12, 15)
        Me.lblP0.TabIndex = 110
        Me.lblP0.Text = "A"
        '
        'txtP0
        '
        Me.txtP0.Location = New System.Drawing.Point(300, 102)
        Me.txtP0.Name = "txtP0"
        Me.txtP0.Size = New System.Drawing.Size(64, 23)
        Me.txtP0.TabIndex = 11
        '
        'lblU0
        '
        Me.lblU0.AutoSize = True
        Me.lblU0.Location = New System.Drawing.Point(368, 105)
        Me.lblU0.Name = "lblU0"
        Me.lblU0.Size = New System.Drawing.Size(12, 15)
        Me.lblU0.TabIndex = 112
        Me.lblU0.Text = "m"
        '
        'lblP1
        '
        Me.lblP1.AutoSize = True
        Me.lblP1.Location = New System.Drawing.Point(228, 131)
        Me.lblP1.Name = "lblP1"
        Me.lblP1.Size = New System.Drawing.Size(12, 15)
        Me.lblP1.TabIndex = 113
        Me.lblP1.Text = "A"
        '
        'txtP1
        '
        Me.txtP1.Location = New System.Drawing.Point(300, 128)
        Me.txtP1.Name = "txtP1"
        Me.txtP1.Size = New System.Drawing.Size(64, 23)
        Me.txtP1.TabIndex = 14
        '
        'lblU1
        '
        Me.lblU1.AutoSize = True
        Me.lblU1.Location = New System.Drawing.Point(368, 131)
        Me.lblU1.Name = "lblU1"
        Me.lblU1.Size = New System.Drawing.Size(12, 15)
        Me.lblU1.TabIndex = 115
        Me.lblU1.Text = "m"
        '
        'lblP2
        '
        Me.lblP2.AutoSize = True
        Me.lblP2.Location = New System.Drawing.Point(228, 157)
        Me.lblP2.Name = "lblP2"
        Me.lblP2.Size = New System.Drawing.Size(12, 15)
        Me.lblP2.TabIndex = 116
        Me.lblP2.Text = "A"
        '
        'txtP2
        '
        Me.txtP2.Location = New System.Drawing.Point(300, 154)
        Me.txtP2.Name = "txtP2"
        Me.txtP2.Size = New System.Drawing.Size(64, 23)
        Me.txtP2.TabIndex = 17
        '
        'lblU2
        '
        Me.lblU2.AutoSize = True
        Me.lblU2.Location = New System.Drawing.Point(368, 157)
        Me.lblU2.Name = "lblU2"
        Me.lblU2.Size = New System.Drawing.Size(12, 15)
        Me.lblU2.TabIndex = 118
        Me.lblU2.Text = "m"
        '
        'lblP3
        '
        Me.lblP3.AutoSize = True
        Me.lblP3.Location = New System.Drawing.Point(228, 183)
        Me.lblP3.Name = "lblP3"
        Me.lblP3.Size = New System.Drawing.Size(12, 15)
        Me.lblP3.TabIndex = 119
        Me.lblP3.Text = "A"
        '
        'txtP3
        '
        Me.txtP3.Location = New System.Drawing.Point(300, 180)
        Me.txtP3.Name = "txtP3"
        Me.txtP3.Size = New System.Drawing.Size(64, 23)
        Me.txtP3.TabIndex = 20
        '
        'lblU3
        '
        Me.lblU3.AutoSize = True
        Me.lblU3.Location = New System.Drawing.Point(368, 183)
        Me.lblU3.Name = "lblU3"
        Me.lblU3.Size = New System.Drawing.Size(12, 15)
        Me.lblU3.TabIndex = 121
        Me.lblU3.Text = "m"
        '
        'lblP4
        '
        Me.lblP4.AutoSize = True
        Me.lblP4.Location = New System.Drawing.Point(228, 209)
        Me.lblP4.Name = "lblP4"
        Me.lblP4.Size = New System.Drawing.Size(12, 15)
        Me.lblP4.TabIndex = 122
        Me.lblP4.Text = "A"
        '
        'txtP4
        '
        Me.txtP4.Location = New System.Drawing.Point(300, 206)
        Me.txtP4.Name = "txtP4"
        Me.txtP4.Size = New System.Drawing.Size(64, 23)
        Me.txtP4.TabIndex = 23
        '
        'lblU4
        '
        Me.lblU4.AutoSize = True
        Me.lblU4.Location = New System.Drawing.Point(368, 209)
        Me.lblU4.Name = "lblU4"
        Me.lblU4.Size = New System.Drawing.Size(12, 15)
        Me.lblU4.TabIndex = 124
        Me.lblU4.Text = "m"
        '
        'lblHint
        '
        Me.lblHint.AutoSize = True
        Me.lblHint.ForeColor = System.Drawing.Color.Gray
        Me.lblHint.Location = New System.Drawing.Point(228, 236)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(12, 15)
        Me.lblHint.TabIndex = 125
        Me.lblHint.Text = ""
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(404, 294)
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(68, 26)
        Me.btnOk.TabIndex = 26
        Me.btnOk.Text = "完了"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(480, 294)
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(68, 26)
        Me.btnCancel.TabIndex = 27
        Me.btnCancel.Text = "中止"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmUserLoadList
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(560, 330)
        Me.Controls.Add(Me.lvList)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtMemo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.lblP0)
        Me.Controls.Add(Me.txtP0)
        Me.Controls.Add(Me.lblU0)
        Me.Controls.Add(Me.lblP1)
        Me.Controls.Add(Me.txtP1)
        Me.Controls.Add(Me.lblU1)
        Me.Controls.Add(Me.lblP2)
        Me.Controls.Add(Me.txtP2)
        Me.Controls.Add(Me.lblU2)
        Me.Controls.Add(Me.lblP3)
        Me.Controls.Add(Me.txtP3)
        Me.Controls.Add(Me.lblU3)
        Me.Controls.Add(Me.lblP4)
        Me.Controls.Add(Me.txtP4)
        Me.Controls.Add(Me.lblU4)
        Me.Controls.Add(Me.lblHint)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserLoadList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "追加荷重リスト"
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
    Friend WithEvents cboType As ComboBox
    Friend WithEvents lblP0 As Label
    Friend WithEvents txtP0 As TextBox
    Friend WithEvents lblU0 As Label
    Friend WithEvents lblP1 As Label
    Friend WithEvents txtP1 As TextBox
    Friend WithEvents lblU1 As Label
    Friend WithEvents lblP2 As Label
    Friend WithEvents txtP2 As TextBox
    Friend WithEvents lblU2 As Label
    Friend WithEvents lblP3 As Label
    Friend WithEvents txtP3 As TextBox
    Friend WithEvents lblU3 As Label
    Friend WithEvents lblP4 As Label
    Friend WithEvents txtP4 As TextBox
    Friend WithEvents lblU4 As Label
    Friend WithEvents lblHint As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
