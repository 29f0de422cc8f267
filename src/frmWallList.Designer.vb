<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmWallList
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
        Me.txtT = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboOpen = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblO1 = New System.Windows.Forms.Label()
        Me.txtO1 = New System.Windows.Forms.TextBox()
        Me.lblO2 = New System.Windows.Forms.Label()
        Me.txtO2 = New System.Windows.Forms.TextBox()
        Me.lblO3 = New System.Windows.Forms.Label()
        Me.txtO3 = New System.Windows.Forms.TextBox()
        Me.lblO4 = New System.Windows.Forms.Label()
        Me.txtO4 = New System.Windows.Forms.TextBox()
        Me.lblO5 = New System.Windows.Forms.Label()
        Me.txtO5 = New System.Windows.Forms.TextBox()
        Me.lblO6 = New System.Windows.Forms.Label()
        Me.txtO6 = New System.Windows.Forms.TextBox()
        Me.lblO7 = New System.Windows.Forms.Label()
        Me.txtO7 = New System.Windows.Forms.TextBox()
        Me.lblO8 = New System.Windows.Forms.Label()
        Me.txtO8 = New System.Windows.Forms.TextBox()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboLayer = New System.Windows.Forms.ComboBox()
        Me.cboWBar = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPitch = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBendN = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboBendBar = New System.Windows.Forms.ComboBox()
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
        Me.colName.Text = "壁名称"
        Me.colName.Width = 80
        '
        'colMemo
        '
        Me.colMemo.Text = "入力情報"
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
        Me.Label1.Size = New System.Drawing.Size(36, 15)
        Me.Label1.TabIndex = 104
        Me.Label1.Text = "壁名称"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(310, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(120, 23)
        Me.txtName.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(228, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 15)
        Me.Label2.TabIndex = 106
        Me.Label2.Text = "入力情報"
        '
        'txtMemo
        '
        Me.txtMemo.Location = New System.Drawing.Point(310, 42)
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(230, 23)
        Me.txtMemo.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(228, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 15)
        Me.Label3.TabIndex = 108
        Me.Label3.Text = "壁厚"
        '
        'txtT
        '
        Me.txtT.Location = New System.Drawing.Point(310, 72)
        Me.txtT.Name = "txtT"
        Me.txtT.Size = New System.Drawing.Size(56, 23)
        Me.txtT.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(370, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(14, 15)
        Me.Label4.TabIndex = 110
        Me.Label4.Text = "mm"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(228, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 15)
        Me.Label5.TabIndex = 111
        Me.Label5.Text = "開口"
        '
        'cboOpen
        '
        Me.cboOpen.Location = New System.Drawing.Point(310, 102)
        Me.cboOpen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOpen.FormattingEnabled = True
        Me.cboOpen.ItemHeight = 20
        Me.cboOpen.Items.AddRange(New Object() {"開口なし", "1開口", "2開口", "その他"})
        Me.cboOpen.Name = "cboOpen"
        Me.cboOpen.Size = New System.Drawing.Size(120, 23)
        Me.cboOpen.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(228, 150)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 15)
        Me.Label6.TabIndex = 113
        Me.Label6.Text = "開口寸法 mm"
        '
        'lblO1
        '
        Me.lblO1.AutoSize = True
        Me.lblO1.Location = New System.Drawing.Point(310, 130)
        Me.lblO1.Name = "lblO1"
        Me.lblO1.Size = New System.Drawing.Size(12, 15)
        Me.lblO1.TabIndex = 114
        Me.lblO1.Text = "X"
        '
        'txtO1
        '
        Me.txtO1.Location = New System.Drawing.Point(310, 148)
        Me.txtO1.Name = "txtO1"
        Me.txtO1.Size = New System.Drawing.Size(54, 23)
        Me.txtO1.TabIndex = 15
        '
        'lblO2
        '
        Me.lblO2.AutoSize = True
        Me.lblO2.Location = New System.Drawing.Point(368, 130)
        Me.lblO2.Name = "lblO2"
        Me.lblO2.Size = New System.Drawing.Size(12, 15)
        Me.lblO2.TabIndex = 116
        Me.lblO2.Text = "X"
        '
        'txtO2
        '
        Me.txtO2.Location = New System.Drawing.Point(368, 148)
        Me.txtO2.Name = "txtO2"
        Me.txtO2.Size = New System.Drawing.Size(54, 23)
        Me.txtO2.TabIndex = 17
        '
        'lblO3
        '
        Me.lblO3.AutoSize = True
        Me.lblO3.Location = New System.Drawing.Point(426, 130)
        Me.lblO3.Name = "lblO3"
        Me.lblO3.Size = New System.Drawing.Size(12, 15)
        Me.lblO3.TabIndex = 118
        Me.lblO3.Text = "X"
        '
        'txtO3
        '
        Me.txtO3.Location = New System.Drawing.Point(426, 148)
        Me.txtO3.Name = "txtO3"
        Me.txtO3.Size = New System.Drawing.Size(54, 23)
        Me.txtO3.TabIndex = 19
        '
        'lblO4
        '
        Me.lblO4.AutoSize = True
        Me.lblO4.Location = New System.Drawing.Point(484, 130)
        Me.lblO4.Name = "lblO4"
        Me.lblO4.Size = New System.Drawing.Size(12, 15)
        Me.lblO4.TabIndex = 120
        Me.lblO4.Text = "X"
        '
        'txtO4
        '
        Me.txtO4.Location = New System.Drawing.Point(484, 148)
        Me.txtO4.Name = "txtO4"
        Me.txtO4.Size = New System.Drawing.Size(54, 23)
        Me.txtO4.TabIndex = 21
        '
        'lblO5
        '
        Me.lblO5.AutoSize = True
        Me.lblO5.Location = New System.Drawing.Point(310, 176)
        Me.lblO5.Name = "lblO5"
        Me.lblO5.Size = New System.Drawing.Size(12, 15)
        Me.lblO5.TabIndex = 122
        Me.lblO5.Text = "X"
        '
        'txtO5
        '
        Me.txtO5.Location = New System.Drawing.Point(310, 194)
        Me.txtO5.Name = "txtO5"
        Me.txtO5.Size = New System.Drawing.Size(54, 23)
        Me.txtO5.TabIndex = 23
        '
        'lblO6
        '
        Me.lblO6.AutoSize = True
        Me.lblO6.Location = New System.Drawing.Point(368, 176)
        Me.lblO6.Name = "lblO6"
        Me.lblO6.Size = New System.Drawing.Size(12, 15)
        Me.lblO6.TabIndex = 124
        Me.lblO6.Text = "X"
        '
        'txtO6
        '
        Me.txtO6.Location = New System.Drawing.Point(368, 194)
        Me.txtO6.Name = "txtO6"
        Me.txtO6.Size = New System.Drawing.Size(54, 23)
        Me.txtO6.TabIndex = 25
        '
        'lblO7
        '
        Me.lblO7.AutoSize = True
        Me.lblO7.Location = New System.Drawing.Point(426, 176)
        Me.lblO7.Name = "lblO7"
        Me.lblO7.Size = New System.Drawing.Size(12, 15)
        Me.lblO7.TabIndex = 126
        Me.lblO7.Text = "X"
        '
        'txtO7
        '
        Me.txtO7.Location = New System.Drawing.Point(426, 194)
        Me.txtO7.Name = "txtO7"
        Me.txtO7.Size = New System.Drawing.Size(54, 23)
        Me.txtO7.TabIndex = 27
        '
        'lblO8
        '
        Me.lblO8.AutoSize = True
        Me.lblO8.Location = New System.Drawing.Point(484, 176)
        Me.lblO8.Name = "lblO8"
        Me.lblO8.Size = New System.Drawing.Size(12, 15)
        Me.lblO8.TabIndex = 128
        Me.lblO8.Text = "X"
        '
        'txtO8
        '
        Me.txtO8.Location = New System.Drawing.Point(484, 194)
        Me.txtO8.Name = "txtO8"
        Me.txtO8.Size = New System.Drawing.Size(54, 23)
        Me.txtO8.TabIndex = 29
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.ForeColor = System.Drawing.Color.Gray
        Me.lblNote.Location = New System.Drawing.Point(310, 222)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(12, 15)
        Me.lblNote.TabIndex = 130
        Me.lblNote.Text = ""
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(228, 255)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 15)
        Me.Label7.TabIndex = 131
        Me.Label7.Text = "壁筋"
        '
        'cboLayer
        '
        Me.cboLayer.Location = New System.Drawing.Point(310, 252)
        Me.cboLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLayer.FormattingEnabled = True
        Me.cboLayer.ItemHeight = 20
        Me.cboLayer.Items.AddRange(New Object() {"シングル", "ダブル"})
        Me.cboLayer.Name = "cboLayer"
        Me.cboLayer.Size = New System.Drawing.Size(80, 23)
        Me.cboLayer.TabIndex = 32
        '
        'cboWBar
        '
        Me.cboWBar.Location = New System.Drawing.Point(396, 252)
        Me.cboWBar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWBar.FormattingEnabled = True
        Me.cboWBar.ItemHeight = 20
        Me.cboWBar.Items.AddRange(New Object() {"D10", "D13", "D16", "D19", "D22", "D25"})
        Me.cboWBar.Name = "cboWBar"
        Me.cboWBar.Size = New System.Drawing.Size(60, 23)
        Me.cboWBar.TabIndex = 33
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(460, 255)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(12, 15)
        Me.Label8.TabIndex = 134
        Me.Label8.Text = "@"
        '
        'txtPitch
        '
        Me.txtPitch.Location = New System.Drawing.Point(476, 252)
        Me.txtPitch.Name = "txtPitch"
        Me.txtPitch.Size = New System.Drawing.Size(56, 23)
        Me.txtPitch.TabIndex = 35
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(228, 285)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 15)
        Me.Label9.TabIndex = 136
        Me.Label9.Text = "曲げ補強筋"
        '
        'txtBendN
        '
        Me.txtBendN.Location = New System.Drawing.Point(310, 282)
        Me.txtBendN.Name = "txtBendN"
        Me.txtBendN.Size = New System.Drawing.Size(40, 23)
        Me.txtBendN.TabIndex = 37
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(354, 285)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(12, 15)
        Me.Label10.TabIndex = 138
        Me.Label10.Text = "-"
        '
        'cboBendBar
        '
        Me.cboBendBar.Location = New System.Drawing.Point(368, 282)
        Me.cboBendBar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBendBar.FormattingEnabled = True
        Me.cboBendBar.ItemHeight = 20
        Me.cboBendBar.Items.AddRange(New Object() {"D13", "D16", "D19", "D22", "D25"})
        Me.cboBendBar.Name = "cboBendBar"
        Me.cboBendBar.Size = New System.Drawing.Size(60, 23)
        Me.cboBendBar.TabIndex = 39
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(404, 364)
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(68, 26)
        Me.btnOk.TabIndex = 40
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
        Me.btnCancel.TabIndex = 41
        Me.btnCancel.Text = "中止"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmWallList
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
        Me.Controls.Add(Me.txtT)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboOpen)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblO1)
        Me.Controls.Add(Me.txtO1)
        Me.Controls.Add(Me.lblO2)
        Me.Controls.Add(Me.txtO2)
        Me.Controls.Add(Me.lblO3)
        Me.Controls.Add(Me.txtO3)
        Me.Controls.Add(Me.lblO4)
        Me.Controls.Add(Me.txtO4)
        Me.Controls.Add(Me.lblO5)
        Me.Controls.Add(Me.txtO5)
        Me.Controls.Add(Me.lblO6)
        Me.Controls.Add(Me.txtO6)
        Me.Controls.Add(Me.lblO7)
        Me.Controls.Add(Me.txtO7)
        Me.Controls.Add(Me.lblO8)
        Me.Controls.Add(Me.txtO8)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboLayer)
        Me.Controls.Add(Me.cboWBar)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtPitch)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtBendN)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cboBendBar)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWallList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "壁リスト"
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
    Friend WithEvents txtT As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents cboOpen As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents lblO1 As Label
    Friend WithEvents txtO1 As TextBox
    Friend WithEvents lblO2 As Label
    Friend WithEvents txtO2 As TextBox
    Friend WithEvents lblO3 As Label
    Friend WithEvents txtO3 As TextBox
    Friend WithEvents lblO4 As Label
    Friend WithEvents txtO4 As TextBox
    Friend WithEvents lblO5 As Label
    Friend WithEvents txtO5 As TextBox
    Friend WithEvents lblO6 As Label
    Friend WithEvents txtO6 As TextBox
    Friend WithEvents lblO7 As Label
    Friend WithEvents txtO7 As TextBox
    Friend WithEvents lblO8 As Label
    Friend WithEvents txtO8 As TextBox
    Friend WithEvents lblNote As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cboLayer As ComboBox
    Friend WithEvents cboWBar As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtPitch As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtBendN As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents cboBendBar As ComboBox
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
