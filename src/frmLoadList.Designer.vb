<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLoadList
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lvLoad = New System.Windows.Forms.ListView()
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTotal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtLoadName0 = New System.Windows.Forms.TextBox()
        Me.txtLoad0 = New System.Windows.Forms.TextBox()
        Me.txtLoadName1 = New System.Windows.Forms.TextBox()
        Me.txtLoad1 = New System.Windows.Forms.TextBox()
        Me.txtLoadName2 = New System.Windows.Forms.TextBox()
        Me.txtLoad2 = New System.Windows.Forms.TextBox()
        Me.txtLoadName3 = New System.Windows.Forms.TextBox()
        Me.txtLoad3 = New System.Windows.Forms.TextBox()
        Me.txtLoadName4 = New System.Windows.Forms.TextBox()
        Me.txtLoad4 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLive0 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLive1 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtLive2 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSlabT = New System.Windows.Forms.TextBox()
        Me.chkSnow = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lvSlab = New System.Windows.Forms.ListView()
        Me.colSlabName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSlabLoad = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnSlabAdd = New System.Windows.Forms.Button()
        Me.btnSlabUpdate = New System.Windows.Forms.Button()
        Me.btnSlabDelete = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSlabName = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboSlabLoad = New System.Windows.Forms.ComboBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 15)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "床荷重"
        '
        'lvLoad
        '
        Me.lvLoad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvLoad.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colTotal})
        Me.lvLoad.FullRowSelect = True
        Me.lvLoad.GridLines = True
        Me.lvLoad.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvLoad.HideSelection = False
        Me.lvLoad.Location = New System.Drawing.Point(12, 32)
        Me.lvLoad.MultiSelect = False
        Me.lvLoad.Name = "lvLoad"
        Me.lvLoad.Size = New System.Drawing.Size(200, 300)
        Me.lvLoad.TabIndex = 1
        Me.lvLoad.UseCompatibleStateImageBehavior = False
        Me.lvLoad.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "名称"
        Me.colName.Width = 90
        '
        'colTotal
        '
        Me.colTotal.Text = "固定荷重"
        Me.colTotal.Width = 90
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(12, 340)
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(64, 26)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "追加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(80, 340)
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(64, 26)
        Me.btnUpdate.TabIndex = 3
        Me.btnUpdate.Text = "変更"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(148, 340)
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(64, 26)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "削除"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(228, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 15)
        Me.Label2.TabIndex = 105
        Me.Label2.Text = "名称"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(330, 32)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(120, 23)
        Me.txtName.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(228, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 15)
        Me.Label3.TabIndex = 107
        Me.Label3.Text = "固定荷重"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(330, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 15)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "名称"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(456, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 15)
        Me.Label5.TabIndex = 109
        Me.Label5.Text = "N/m2"
        '
        'txtLoadName0
        '
        Me.txtLoadName0.Location = New System.Drawing.Point(330, 84)
        Me.txtLoadName0.Name = "txtLoadName0"
        Me.txtLoadName0.Size = New System.Drawing.Size(120, 23)
        Me.txtLoadName0.TabIndex = 10
        '
        'txtLoad0
        '
        Me.txtLoad0.Location = New System.Drawing.Point(456, 84)
        Me.txtLoad0.Name = "txtLoad0"
        Me.txtLoad0.Size = New System.Drawing.Size(64, 23)
        Me.txtLoad0.TabIndex = 11
        '
        'txtLoadName1
        '
        Me.txtLoadName1.Location = New System.Drawing.Point(330, 110)
        Me.txtLoadName1.Name = "txtLoadName1"
        Me.txtLoadName1.Size = New System.Drawing.Size(120, 23)
        Me.txtLoadName1.TabIndex = 12
        '
        'txtLoad1
        '
        Me.txtLoad1.Location = New System.Drawing.Point(456, 110)
        Me.txtLoad1.Name = "txtLoad1"
        Me.txtLoad1.Size = New System.Drawing.Size(64, 23)
        Me.txtLoad1.TabIndex = 13
        '
        'txtLoadName2
        '
        Me.txtLoadName2.Location = New System.Drawing.Point(330, 136)
        Me.txtLoadName2.Name = "txtLoadName2"
        Me.txtLoadName2.Size = New System.Drawing.Size(120, 23)
        Me.txtLoadName2.TabIndex = 14
        '
        'txtLoad2
        '
        Me.txtLoad2.Location = New System.Drawing.Point(456, 136)
        Me.txtLoad2.Name = "txtLoad2"
        Me.txtLoad2.Size = New System.Drawing.Size(64, 23)
        Me.txtLoad2.TabIndex = 15
        '
        'txtLoadName3
        '
        Me.txtLoadName3.Location = New System.Drawing.Point(330, 162)
        Me.txtLoadName3.Name = "txtLoadName3"
        Me.txtLoadName3.Size = New System.Drawing.Size(120, 23)
        Me.txtLoadName3.TabIndex = 16
        '
        'txtLoad3
        '
        Me.txtLoad3.Location = New System.Drawing.Point(456, 162)
        Me.txtLoad3.Name = "txtLoad3"
        Me.txtLoad3.Size = New System.Drawing.Size(64, 23)
        Me.txtLoad3.TabIndex = 17
        '
        'txtLoadName4
        '
        Me.txtLoadName4.Location = New System.Drawing.Point(330, 188)
        Me.txtLoadName4.Name = "txtLoadName4"
        Me.txtLoadName4.Size = New System.Drawing.Size(120, 23)
        Me.txtLoadName4.TabIndex = 18
        '
        'txtLoad4
        '
        Me.txtLoad4.Location = New System.Drawing.Point(456, 188)
        Me.txtLoad4.Name = "txtLoad4"
        Me.txtLoad4.Size = New System.Drawing.Size(64, 23)
        Me.txtLoad4.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(228, 223)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 15)
        Me.Label6.TabIndex = 120
        Me.Label6.Text = "積載荷重  大梁用"
        '
        'txtLive0
        '
        Me.txtLive0.Location = New System.Drawing.Point(456, 220)
        Me.txtLive0.Name = "txtLive0"
        Me.txtLive0.Size = New System.Drawing.Size(64, 23)
        Me.txtLive0.TabIndex = 21
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(228, 249)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 15)
        Me.Label7.TabIndex = 122
        Me.Label7.Text = "積載荷重  地震力用"
        '
        'txtLive1
        '
        Me.txtLive1.Location = New System.Drawing.Point(456, 246)
        Me.txtLive1.Name = "txtLive1"
        Me.txtLive1.Size = New System.Drawing.Size(64, 23)
        Me.txtLive1.TabIndex = 23
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(228, 275)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 15)
        Me.Label8.TabIndex = 124
        Me.Label8.Text = "積載荷重  床・小梁用"
        '
        'txtLive2
        '
        Me.txtLive2.Location = New System.Drawing.Point(456, 272)
        Me.txtLive2.Name = "txtLive2"
        Me.txtLive2.Size = New System.Drawing.Size(64, 23)
        Me.txtLive2.TabIndex = 25
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(228, 301)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(212, 15)
        Me.Label9.TabIndex = 126
        Me.Label9.Text = "スラブ厚 ( 標準スラブ厚計算用 ) mm"
        '
        'txtSlabT
        '
        Me.txtSlabT.Location = New System.Drawing.Point(456, 298)
        Me.txtSlabT.Name = "txtSlabT"
        Me.txtSlabT.Size = New System.Drawing.Size(64, 23)
        Me.txtSlabT.TabIndex = 27
        '
        'chkSnow
        '
        Me.chkSnow.Location = New System.Drawing.Point(228, 324)
        Me.chkSnow.AutoSize = True
        Me.chkSnow.Name = "chkSnow"
        Me.chkSnow.Size = New System.Drawing.Size(92, 19)
        Me.chkSnow.TabIndex = 28
        Me.chkSnow.Text = "積雪荷重あり"
        Me.chkSnow.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 384)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 15)
        Me.Label10.TabIndex = 129
        Me.Label10.Text = "スラブ"
        '
        'lvSlab
        '
        Me.lvSlab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvSlab.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSlabName, Me.colSlabLoad})
        Me.lvSlab.FullRowSelect = True
        Me.lvSlab.GridLines = True
        Me.lvSlab.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvSlab.HideSelection = False
        Me.lvSlab.Location = New System.Drawing.Point(12, 404)
        Me.lvSlab.MultiSelect = False
        Me.lvSlab.Name = "lvSlab"
        Me.lvSlab.Size = New System.Drawing.Size(200, 150)
        Me.lvSlab.TabIndex = 30
        Me.lvSlab.UseCompatibleStateImageBehavior = False
        Me.lvSlab.View = System.Windows.Forms.View.Details
        '
        'colSlabName
        '
        Me.colSlabName.Text = "スラブ名称"
        Me.colSlabName.Width = 90
        '
        'colSlabLoad
        '
        Me.colSlabLoad.Text = "床荷重名称"
        Me.colSlabLoad.Width = 90
        '
        'btnSlabAdd
        '
        Me.btnSlabAdd.Location = New System.Drawing.Point(12, 562)
        Me.btnSlabAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSlabAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSlabAdd.Name = "btnSlabAdd"
        Me.btnSlabAdd.Size = New System.Drawing.Size(64, 26)
        Me.btnSlabAdd.TabIndex = 31
        Me.btnSlabAdd.Text = "追加"
        Me.btnSlabAdd.UseVisualStyleBackColor = True
        '
        'btnSlabUpdate
        '
        Me.btnSlabUpdate.Location = New System.Drawing.Point(80, 562)
        Me.btnSlabUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSlabUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSlabUpdate.Name = "btnSlabUpdate"
        Me.btnSlabUpdate.Size = New System.Drawing.Size(64, 26)
        Me.btnSlabUpdate.TabIndex = 32
        Me.btnSlabUpdate.Text = "変更"
        Me.btnSlabUpdate.UseVisualStyleBackColor = True
        '
        'btnSlabDelete
        '
        Me.btnSlabDelete.Location = New System.Drawing.Point(148, 562)
        Me.btnSlabDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSlabDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSlabDelete.Name = "btnSlabDelete"
        Me.btnSlabDelete.Size = New System.Drawing.Size(64, 26)
        Me.btnSlabDelete.TabIndex = 33
        Me.btnSlabDelete.Text = "削除"
        Me.btnSlabDelete.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(228, 407)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 15)
        Me.Label11.TabIndex = 134
        Me.Label11.Text = "スラブ名称"
        '
        'txtSlabName
        '
        Me.txtSlabName.Location = New System.Drawing.Point(330, 404)
        Me.txtSlabName.Name = "txtSlabName"
        Me.txtSlabName.Size = New System.Drawing.Size(120, 23)
        Me.txtSlabName.TabIndex = 35
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(228, 437)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(36, 15)
        Me.Label12.TabIndex = 136
        Me.Label12.Text = "床荷重"
        '
        'cboSlabLoad
        '
        Me.cboSlabLoad.Location = New System.Drawing.Point(330, 434)
        Me.cboSlabLoad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSlabLoad.FormattingEnabled = True
        Me.cboSlabLoad.ItemHeight = 20
        Me.cboSlabLoad.Name = "cboSlabLoad"
        Me.cboSlabLoad.Size = New System.Drawing.Size(120, 23)
        Me.cboSlabLoad.TabIndex = 37
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(404, 564)
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(68, 26)
        Me.btnOk.TabIndex = 38
        Me.btnOk.Text = "完了"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(480, 564)
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(68, 26)
        Me.btnCancel.TabIndex = 39
        Me.btnCancel.Text = "中止"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmLoadList
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(560, 600)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lvLoad)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtLoadName0)
        Me.Controls.Add(Me.txtLoad0)
        Me.Controls.Add(Me.txtLoadName1)
        Me.Controls.Add(Me.txtLoad1)
        Me.Controls.Add(Me.txtLoadName2)
        Me.Controls.Add(Me.txtLoad2)
        Me.Controls.Add(Me.txtLoadName3)
        Me.Controls.Add(Me.txtLoad3)
        Me.Controls.Add(Me.txtLoadName4)
        Me.Controls.Add(Me.txtLoad4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtLive0)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtLive1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtLive2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtSlabT)
        Me.Controls.Add(Me.chkSnow)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lvSlab)
        Me.Controls.Add(Me.btnSlabAdd)
        Me.Controls.Add(Me.btnSlabUpdate)
        Me.Controls.Add(Me.btnSlabDelete)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtSlabName)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cboSlabLoad)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLoadList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "床荷重リスト"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents lvLoad As ListView
    Friend WithEvents colName As ColumnHeader
    Friend WithEvents colTotal As ColumnHeader
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnUpdate As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtLoadName0 As TextBox
    Friend WithEvents txtLoad0 As TextBox
    Friend WithEvents txtLoadName1 As TextBox
    Friend WithEvents txtLoad1 As TextBox
    Friend WithEvents txtLoadName2 As TextBox
    Friend WithEvents txtLoad2 As TextBox
    Friend WithEvents txtLoadName3 As TextBox
    Friend WithEvents txtLoad3 As TextBox
    Friend WithEvents txtLoadName4 As TextBox
    Friend WithEvents txtLoad4 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtLive0 As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtLive1 As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtLive2 As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtSlabT As TextBox
    Friend WithEvents chkSnow As CheckBox
    Friend WithEvents Label10 As Label
    Friend WithEvents lvSlab As ListView
    Friend WithEvents colSlabName As ColumnHeader
    Friend WithEvents colSlabLoad As ColumnHeader
    Friend WithEvents btnSlabAdd As Button
    Friend WithEvents btnSlabUpdate As Button
    Friend WithEvents btnSlabDelete As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents txtSlabName As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents cboSlabLoad As ComboBox
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
