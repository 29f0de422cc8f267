<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBeamList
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
        Me.colSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtB = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtD = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtL = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboBar = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtBar0 = New System.Windows.Forms.TextBox()
        Me.txtBar1 = New System.Windows.Forms.TextBox()
        Me.txtBar2 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtBar3 = New System.Windows.Forms.TextBox()
        Me.txtBar4 = New System.Windows.Forms.TextBox()
        Me.txtBar5 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkSame = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtStN = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cboSt = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtStP = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvList
        '
        Me.lvList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colSize})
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
        Me.colName.Text = "符号"
        Me.colName.Width = 70
        '
        'colSize
        '
        Me.colSize.Text = "断面"
        Me.colSize.Width = 110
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
        Me.Label1.Size = New System.Drawing.Size(24, 15)
        Me.Label1.TabIndex = 104
        Me.Label1.Text = "符号"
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
        Me.Label2.Text = "種類"
        '
        'cboType
        '
        Me.cboType.Location = New System.Drawing.Point(300, 42)
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.FormattingEnabled = True
        Me.cboType.ItemHeight = 20
        Me.cboType.Items.AddRange(New Object() {"大梁", "片持梁"})
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(120, 23)
        Me.cboType.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(228, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 15)
        Me.Label3.TabIndex = 108
        Me.Label3.Text = "断面 B x D"
        '
        'txtB
        '
        Me.txtB.Location = New System.Drawing.Point(300, 72)
        Me.txtB.Name = "txtB"
        Me.txtB.Size = New System.Drawing.Size(56, 23)
        Me.txtB.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(360, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 15)
        Me.Label4.TabIndex = 110
        Me.Label4.Text = "x"
        '
        'txtD
        '
        Me.txtD.Location = New System.Drawing.Point(374, 72)
        Me.txtD.Name = "txtD"
        Me.txtD.Size = New System.Drawing.Size(56, 23)
        Me.txtD.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(434, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 15)
        Me.Label5.TabIndex = 112
        Me.Label5.Text = "mm"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(228, 105)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 15)
        Me.Label6.TabIndex = 113
        Me.Label6.Text = "片持梁  L"
        '
        'txtL
        '
        Me.txtL.Location = New System.Drawing.Point(300, 102)
        Me.txtL.Name = "txtL"
        Me.txtL.Size = New System.Drawing.Size(56, 23)
        Me.txtL.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(360, 105)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 15)
        Me.Label7.TabIndex = 115
        Me.Label7.Text = "mm"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(228, 135)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(24, 15)
        Me.Label8.TabIndex = 116
        Me.Label8.Text = "主筋"
        '
        'cboBar
        '
        Me.cboBar.Location = New System.Drawing.Point(300, 132)
        Me.cboBar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBar.FormattingEnabled = True
        Me.cboBar.ItemHeight = 20
        Me.cboBar.Items.AddRange(New Object() {"D13", "D16", "D19", "D22", "D25"})
        Me.cboBar.Name = "cboBar"
        Me.cboBar.Size = New System.Drawing.Size(70, 23)
        Me.cboBar.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(300, 163)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 15)
        Me.Label9.TabIndex = 118
        Me.Label9.Text = "左端"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(370, 163)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 15)
        Me.Label10.TabIndex = 119
        Me.Label10.Text = "中央"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(440, 163)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 15)
        Me.Label11.TabIndex = 120
        Me.Label11.Text = "右端"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(228, 185)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 15)
        Me.Label12.TabIndex = 121
        Me.Label12.Text = "上端"
        '
        'txtBar0
        '
        Me.txtBar0.Location = New System.Drawing.Point(300, 182)
        Me.txtBar0.Name = "txtBar0"
        Me.txtBar0.Size = New System.Drawing.Size(64, 23)
        Me.txtBar0.TabIndex = 22
        '
        'txtBar1
        '
        Me.txtBar1.Location = New System.Drawing.Point(370, 182)
        Me.txtBar1.Name = "txtBar1"
        Me.txtBar1.Size = New System.Drawing.Size(64, 23)
        Me.txtBar1.TabIndex = 23
        '
        'txtBar2
        '
        Me.txtBar2.Location = New System.Drawing.Point(440, 182)
        Me.txtBar2.Name = "txtBar2"
        Me.txtBar2.Size = New System.Drawing.Size(64, 23)
        Me.txtBar2.TabIndex = 24
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(228, 215)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 15)
        Me.Label13.TabIndex = 125
        Me.Label13.Text = "下端"
        '
        'txtBar3
        '
        Me.txtBar3.Location = New System.Drawing.Point(300, 212)
        Me.txtBar3.Name = "txtBar3"
        Me.txtBar3.Size = New System.Drawing.Size(64, 23)
        Me.txtBar3.TabIndex = 26
        '
        'txtBar4
        '
        Me.txtBar4.Location = New System.Drawing.Point(370, 212)
        Me.txtBar4.Name = "txtBar4"
        Me.txtBar4.Size = New System.Drawing.Size(64, 23)
        Me.txtBar4.TabIndex = 27
        '
        'txtBar5
        '
        Me.txtBar5.Location = New System.Drawing.Point(440, 212)
        Me.txtBar5.Name = "txtBar5"
        Me.txtBar5.Size = New System.Drawing.Size(64, 23)
        Me.txtBar5.TabIndex = 28
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Gray
        Me.Label14.Location = New System.Drawing.Point(300, 240)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(173, 15)
        Me.Label14.TabIndex = 129
        Me.Label14.Text = "本数は 1段目/2段目 (例 3/2)"
        '
        'chkSame
        '
        Me.chkSame.Location = New System.Drawing.Point(300, 262)
        Me.chkSame.AutoSize = True
        Me.chkSame.Name = "chkSame"
        Me.chkSame.Size = New System.Drawing.Size(152, 19)
        Me.chkSame.TabIndex = 30
        Me.chkSame.Text = "中央・右端は左端と同じ"
        Me.chkSame.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(228, 295)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(21, 15)
        Me.Label15.TabIndex = 131
        Me.Label15.Text = "ST."
        '
        'txtStN
        '
        Me.txtStN.Location = New System.Drawing.Point(300, 292)
        Me.txtStN.Name = "txtStN"
        Me.txtStN.Size = New System.Drawing.Size(40, 23)
        Me.txtStN.TabIndex = 32
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(344, 295)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(12, 15)
        Me.Label16.TabIndex = 133
        Me.Label16.Text = "-"
        '
        'cboSt
        '
        Me.cboSt.Location = New System.Drawing.Point(356, 292)
        Me.cboSt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSt.FormattingEnabled = True
        Me.cboSt.ItemHeight = 20
        Me.cboSt.Items.AddRange(New Object() {"D10", "D13", "D16", "D19", "D22", "D25"})
        Me.cboSt.Name = "cboSt"
        Me.cboSt.Size = New System.Drawing.Size(64, 23)
        Me.cboSt.TabIndex = 34
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(424, 295)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(12, 15)
        Me.Label17.TabIndex = 135
        Me.Label17.Text = "@"
        '
        'txtStP
        '
        Me.txtStP.Location = New System.Drawing.Point(440, 292)
        Me.txtStP.Name = "txtStP"
        Me.txtStP.Size = New System.Drawing.Size(56, 23)
        Me.txtStP.TabIndex = 36
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(404, 364)
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(68, 26)
        Me.btnOk.TabIndex = 37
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
        Me.btnCancel.TabIndex = 38
        Me.btnCancel.Text = "中止"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmBeamList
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
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtB)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtD)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtL)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cboBar)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtBar0)
        Me.Controls.Add(Me.txtBar1)
        Me.Controls.Add(Me.txtBar2)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtBar3)
        Me.Controls.Add(Me.txtBar4)
        Me.Controls.Add(Me.txtBar5)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.chkSame)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtStN)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cboSt)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtStP)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBeamList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "大梁リスト"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvList As ListView
    Friend WithEvents colName As ColumnHeader
    Friend WithEvents colSize As ColumnHeader
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnUpdate As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboType As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtB As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtD As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtL As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents cboBar As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtBar0 As TextBox
    Friend WithEvents txtBar1 As TextBox
    Friend WithEvents txtBar2 As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtBar3 As TextBox
    Friend WithEvents txtBar4 As TextBox
    Friend WithEvents txtBar5 As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents chkSame As CheckBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtStN As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents cboSt As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtStP As TextBox
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
