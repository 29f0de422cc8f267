<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBldInfo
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboXnum = New System.Windows.Forms.ComboBox()
        Me.dgvX = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboYnum = New System.Windows.Forms.ComboBox()
        Me.dgvY = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboZnum = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dgvZ = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkBasement = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.colXname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colXlen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYlen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZlen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Text = "X軸の数"
        Me.Label1.Name = "Label1"
        '
        'cboXnum
        '
        Me.cboXnum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboXnum.Location = New System.Drawing.Point(72, 10)
        Me.cboXnum.Size = New System.Drawing.Size(56, 23)
        Me.cboXnum.TabIndex = 1
        Me.cboXnum.Name = "cboXnum"
        '
        'dgvX
        '
        Me.dgvX.AllowUserToAddRows = False
        Me.dgvX.AllowUserToDeleteRows = False
        Me.dgvX.AllowUserToResizeRows = False
        Me.dgvX.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvX.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colXname, Me.colXlen})
        Me.dgvX.Location = New System.Drawing.Point(12, 42)
        Me.dgvX.RowHeadersVisible = False
        Me.dgvX.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvX.Size = New System.Drawing.Size(184, 290)
        Me.dgvX.TabIndex = 2
        Me.dgvX.Name = "dgvX"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(208, 14)
        Me.Label2.Text = "Y軸の数"
        Me.Label2.Name = "Label2"
        '
        'cboYnum
        '
        Me.cboYnum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYnum.Location = New System.Drawing.Point(268, 10)
        Me.cboYnum.Size = New System.Drawing.Size(56, 23)
        Me.cboYnum.TabIndex = 3
        Me.cboYnum.Name = "cboYnum"
        '
        'dgvY
        '
        Me.dgvY.AllowUserToAddRows = False
        Me.dgvY.AllowUserToDeleteRows = False
        Me.dgvY.AllowUserToResizeRows = False
        Me.dgvY.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvY.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colYname, Me.colYlen})
        Me.dgvY.Location = New System.Drawing.Point(208, 42)
        Me.dgvY.RowHeadersVisible = False
        Me.dgvY.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvY.Size = New System.Drawing.Size(184, 290)
        Me.dgvY.TabIndex = 4
        Me.dgvY.Name = "dgvY"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(404, 14)
        Me.Label3.Text = "レベル数"
        Me.Label3.Name = "Label3"
        '
        'cboZnum
        '
        Me.cboZnum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZnum.Location = New System.Drawing.Point(464, 10)
        Me.cboZnum.Size = New System.Drawing.Size(56, 23)
        Me.cboZnum.TabIndex = 5
        Me.cboZnum.Name = "cboZnum"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Gray
        Me.Label4.Location = New System.Drawing.Point(528, 14)
        Me.Label4.Text = "(基礎を含む)"
        Me.Label4.Name = "Label4"
        '
        'dgvZ
        '
        Me.dgvZ.AllowUserToAddRows = False
        Me.dgvZ.AllowUserToDeleteRows = False
        Me.dgvZ.AllowUserToResizeRows = False
        Me.dgvZ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvZ.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colZname, Me.colZlen})
        Me.dgvZ.Location = New System.Drawing.Point(404, 42)
        Me.dgvZ.RowHeadersVisible = False
        Me.dgvZ.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvZ.Size = New System.Drawing.Size(184, 290)
        Me.dgvZ.TabIndex = 6
        Me.dgvZ.Name = "dgvZ"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Gray
        Me.Label5.Location = New System.Drawing.Point(12, 338)
        Me.Label5.Text = "スパン・階高は次の軸・レベルまでの長さ.  レベルは下から順に並び, 最初が基礎"
        Me.Label5.Name = "Label5"
        '
        'chkBasement
        '
        Me.chkBasement.AutoSize = True
        Me.chkBasement.Location = New System.Drawing.Point(12, 368)
        Me.chkBasement.TabIndex = 7
        Me.chkBasement.Text = "地下階あり"
        Me.chkBasement.UseVisualStyleBackColor = True
        Me.chkBasement.Name = "chkBasement"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(120, 370)
        Me.Label6.Text = "軒高"
        Me.Label6.Name = "Label6"
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(156, 366)
        Me.txtHeight.Size = New System.Drawing.Size(64, 23)
        Me.txtHeight.TabIndex = 8
        Me.txtHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHeight.Name = "txtHeight"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(224, 370)
        Me.Label7.Text = "m"
        Me.Label7.Name = "Label7"
        '
        'btnOk
        '
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(444, 402)
        Me.btnOk.Size = New System.Drawing.Size(68, 26)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "完了"
        Me.btnOk.UseVisualStyleBackColor = True
        Me.btnOk.Name = "btnOk"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(520, 402)
        Me.btnCancel.Size = New System.Drawing.Size(68, 26)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "中止"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Name = "btnCancel"
        '
        'colXname
        '
        Me.colXname.HeaderText = "X軸名"
        Me.colXname.Name = "colXname"
        Me.colXname.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colXname.Width = 89
        '
        'colXlen
        '
        Me.colXlen.HeaderText = "スパン mm"
        Me.colXlen.Name = "colXlen"
        Me.colXlen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colXlen.Width = 89
        '
        'colYname
        '
        Me.colYname.HeaderText = "Y軸名"
        Me.colYname.Name = "colYname"
        Me.colYname.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colYname.Width = 89
        '
        'colYlen
        '
        Me.colYlen.HeaderText = "スパン mm"
        Me.colYlen.Name = "colYlen"
        Me.colYlen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colYlen.Width = 89
        '
        'colZname
        '
        Me.colZname.HeaderText = "階名"
        Me.colZname.Name = "colZname"
        Me.colZname.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZname.Width = 89
        '
        'colZlen
        '
        Me.colZlen.HeaderText = "階高 mm"
        Me.colZlen.Name = "colZlen"
        Me.colZlen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZlen.Width = 89
        '
        'frmBldInfo
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(600, 438)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtHeight)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.chkBasement)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.dgvZ)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboZnum)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dgvY)
        Me.Controls.Add(Me.cboYnum)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dgvX)
        Me.Controls.Add(Me.cboXnum)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBldInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "建物の基本情報"
        CType(Me.dgvX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents cboXnum As ComboBox
    Friend WithEvents dgvX As DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents cboYnum As ComboBox
    Friend WithEvents dgvY As DataGridView
    Friend WithEvents Label3 As Label
    Friend WithEvents cboZnum As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents dgvZ As DataGridView
    Friend WithEvents Label5 As Label
    Friend WithEvents chkBasement As CheckBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtHeight As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents colXname As DataGridViewTextBoxColumn
    Friend WithEvents colXlen As DataGridViewTextBoxColumn
    Friend WithEvents colYname As DataGridViewTextBoxColumn
    Friend WithEvents colYlen As DataGridViewTextBoxColumn
    Friend WithEvents colZname As DataGridViewTextBoxColumn
    Friend WithEvents colZlen As DataGridViewTextBoxColumn
End Class
