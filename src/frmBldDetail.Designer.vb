<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBldDetail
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
        Me.cboArea = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboBeam = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboSlab = New System.Windows.Forms.ComboBox()
        Me.dgvLevel = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRc = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtWallFin = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBeamFin = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboSnow = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtSnowDepth = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtSnowWeight = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtZ = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtFc = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cboBar = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cboTorsion = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cboBaseStress = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cboMomentPos = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtGl = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colArea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBeam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSlab = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Text = "・各階の床面積 m2 ( 壁量判定用 )"
        Me.Label1.Name = "Label1"
        '
        'cboArea
        '
        Me.cboArea.Items.AddRange(New Object() {"自動計算", "直接入力"})
        Me.cboArea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArea.ItemHeight = 20
        Me.cboArea.Location = New System.Drawing.Point(270, 12)
        Me.cboArea.Size = New System.Drawing.Size(180, 23)
        Me.cboArea.TabIndex = 1
        Me.cboArea.Name = "cboArea"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 46)
        Me.Label2.Text = "・各階の標準梁せい mm ( 構造階高設定用 )"
        Me.Label2.Name = "Label2"
        '
        'cboBeam
        '
        Me.cboBeam.Items.AddRange(New Object() {"各通りごとに自動計算", "直接入力"})
        Me.cboBeam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBeam.ItemHeight = 20
        Me.cboBeam.Location = New System.Drawing.Point(270, 42)
        Me.cboBeam.Size = New System.Drawing.Size(180, 23)
        Me.cboBeam.TabIndex = 2
        Me.cboBeam.Name = "cboBeam"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 76)
        Me.Label3.Text = "・各階の標準スラブ厚 mm ( 梁自重算定用 )"
        Me.Label3.Name = "Label3"
        '
        'cboSlab
        '
        Me.cboSlab.Items.AddRange(New Object() {"自動計算", "直接入力"})
        Me.cboSlab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSlab.ItemHeight = 20
        Me.cboSlab.Location = New System.Drawing.Point(270, 72)
        Me.cboSlab.Size = New System.Drawing.Size(180, 23)
        Me.cboSlab.TabIndex = 3
        Me.cboSlab.Name = "cboSlab"
        '
        'dgvLevel
        '
        Me.dgvLevel.AllowUserToAddRows = False
        Me.dgvLevel.AllowUserToDeleteRows = False
        Me.dgvLevel.AllowUserToResizeRows = False
        Me.dgvLevel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLevel.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colArea, Me.colBeam, Me.colSlab})
        Me.dgvLevel.Location = New System.Drawing.Point(12, 104)
        Me.dgvLevel.RowHeadersVisible = False
        Me.dgvLevel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvLevel.Size = New System.Drawing.Size(438, 128)
        Me.dgvLevel.TabIndex = 4
        Me.dgvLevel.Name = "dgvLevel"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 246)
        Me.Label4.Text = "・固定荷重"
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(120, 246)
        Me.Label5.Text = "RCの単位体積重量"
        Me.Label5.Name = "Label5"
        '
        'txtRc
        '
        Me.txtRc.Location = New System.Drawing.Point(300, 242)
        Me.txtRc.Size = New System.Drawing.Size(64, 23)
        Me.txtRc.TabIndex = 5
        Me.txtRc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRc.Name = "txtRc"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(368, 246)
        Me.Label6.Text = "kN/m3"
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(120, 274)
        Me.Label7.Text = "壁の仕上げ重量"
        Me.Label7.Name = "Label7"
        '
        'txtWallFin
        '
        Me.txtWallFin.Location = New System.Drawing.Point(300, 270)
        Me.txtWallFin.Size = New System.Drawing.Size(64, 23)
        Me.txtWallFin.TabIndex = 6
        Me.txtWallFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWallFin.Name = "txtWallFin"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(368, 274)
        Me.Label8.Text = "N/m2"
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(120, 302)
        Me.Label9.Text = "梁の仕上げ重量"
        Me.Label9.Name = "Label9"
        '
        'txtBeamFin
        '
        Me.txtBeamFin.Location = New System.Drawing.Point(300, 298)
        Me.txtBeamFin.Size = New System.Drawing.Size(64, 23)
        Me.txtBeamFin.TabIndex = 7
        Me.txtBeamFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBeamFin.Name = "txtBeamFin"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(368, 302)
        Me.Label10.Text = "N/m2"
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 334)
        Me.Label11.Text = "・積雪荷重"
        Me.Label11.Name = "Label11"
        '
        'cboSnow
        '
        Me.cboSnow.Items.AddRange(New Object() {"なし", "一般区域", "多雪区域"})
        Me.cboSnow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSnow.ItemHeight = 20
        Me.cboSnow.Location = New System.Drawing.Point(120, 330)
        Me.cboSnow.Size = New System.Drawing.Size(110, 23)
        Me.cboSnow.TabIndex = 8
        Me.cboSnow.Name = "cboSnow"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(120, 362)
        Me.Label12.Text = "最深積雪量"
        Me.Label12.Name = "Label12"
        '
        'txtSnowDepth
        '
        Me.txtSnowDepth.Location = New System.Drawing.Point(300, 358)
        Me.txtSnowDepth.Size = New System.Drawing.Size(64, 23)
        Me.txtSnowDepth.TabIndex = 9
        Me.txtSnowDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSnowDepth.Name = "txtSnowDepth"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(368, 362)
        Me.Label13.Text = "cm"
        Me.Label13.Name = "Label13"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(120, 390)
        Me.Label14.Text = "雪の単位重量 : 積雪1cmにつき"
        Me.Label14.Name = "Label14"
        '
        'txtSnowWeight
        '
        Me.txtSnowWeight.Location = New System.Drawing.Point(300, 386)
        Me.txtSnowWeight.Size = New System.Drawing.Size(64, 23)
        Me.txtSnowWeight.TabIndex = 10
        Me.txtSnowWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSnowWeight.Name = "txtSnowWeight"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(368, 390)
        Me.Label15.Text = "N/m2"
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 422)
        Me.Label16.Text = "・地震荷重"
        Me.Label16.Name = "Label16"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(120, 422)
        Me.Label17.Text = "地域係数"
        Me.Label17.Name = "Label17"
        '
        'txtZ
        '
        Me.txtZ.Location = New System.Drawing.Point(300, 418)
        Me.txtZ.Size = New System.Drawing.Size(64, 23)
        Me.txtZ.TabIndex = 11
        Me.txtZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtZ.Name = "txtZ"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 454)
        Me.Label18.Text = "・使用材料"
        Me.Label18.Name = "Label18"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(120, 454)
        Me.Label19.Text = "コンクリート Fc"
        Me.Label19.Name = "Label19"
        '
        'txtFc
        '
        Me.txtFc.Location = New System.Drawing.Point(300, 450)
        Me.txtFc.Size = New System.Drawing.Size(64, 23)
        Me.txtFc.TabIndex = 12
        Me.txtFc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFc.Name = "txtFc"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(368, 454)
        Me.Label20.Text = "N/mm2"
        Me.Label20.Name = "Label20"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(120, 482)
        Me.Label21.Text = "鉄筋"
        Me.Label21.Name = "Label21"
        '
        'cboBar
        '
        Me.cboBar.Items.AddRange(New Object() {"D13以下 : SD295  D16以上 : SD345", "D16以下 : SD295  D19以上 : SD345"})
        Me.cboBar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBar.ItemHeight = 20
        Me.cboBar.Location = New System.Drawing.Point(160, 478)
        Me.cboBar.Size = New System.Drawing.Size(290, 23)
        Me.cboBar.TabIndex = 13
        Me.cboBar.Name = "cboBar"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(12, 514)
        Me.Label22.Text = "・応力計算"
        Me.Label22.Name = "Label22"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(120, 514)
        Me.Label23.Text = "地震時応力のねじれ補正"
        Me.Label23.Name = "Label23"
        '
        'cboTorsion
        '
        Me.cboTorsion.Items.AddRange(New Object() {"行わない", "行う"})
        Me.cboTorsion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTorsion.ItemHeight = 20
        Me.cboTorsion.Location = New System.Drawing.Point(330, 510)
        Me.cboTorsion.Size = New System.Drawing.Size(120, 23)
        Me.cboTorsion.TabIndex = 14
        Me.cboTorsion.Name = "cboTorsion"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(120, 542)
        Me.Label24.Text = "連続基礎の地反力の計算"
        Me.Label24.Name = "Label24"
        '
        'cboBaseStress
        '
        Me.cboBaseStress.Items.AddRange(New Object() {"行わない", "行う"})
        Me.cboBaseStress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseStress.ItemHeight = 20
        Me.cboBaseStress.Location = New System.Drawing.Point(330, 538)
        Me.cboBaseStress.Size = New System.Drawing.Size(120, 23)
        Me.cboBaseStress.TabIndex = 15
        Me.cboBaseStress.Name = "cboBaseStress"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(12, 574)
        Me.Label25.Text = "・断面計算"
        Me.Label25.Name = "Label25"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(120, 574)
        Me.Label26.Text = "耐力壁の設計曲げの採用位置"
        Me.Label26.Name = "Label26"
        '
        'cboMomentPos
        '
        Me.cboMomentPos.Items.AddRange(New Object() {"構造階高芯", "梁面"})
        Me.cboMomentPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMomentPos.ItemHeight = 20
        Me.cboMomentPos.Location = New System.Drawing.Point(330, 570)
        Me.cboMomentPos.Size = New System.Drawing.Size(120, 23)
        Me.cboMomentPos.TabIndex = 16
        Me.cboMomentPos.Name = "cboMomentPos"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(12, 606)
        Me.Label27.Text = "・建物の規模"
        Me.Label27.Name = "Label27"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(120, 606)
        Me.Label28.Text = "GLから1階床までの距離"
        Me.Label28.Name = "Label28"
        '
        'txtGl
        '
        Me.txtGl.Location = New System.Drawing.Point(300, 602)
        Me.txtGl.Size = New System.Drawing.Size(64, 23)
        Me.txtGl.TabIndex = 17
        Me.txtGl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtGl.Name = "txtGl"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(368, 606)
        Me.Label29.Text = "mm"
        Me.Label29.Name = "Label29"
        '
        'btnOk
        '
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(306, 642)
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
        Me.btnCancel.Location = New System.Drawing.Point(382, 642)
        Me.btnCancel.Size = New System.Drawing.Size(68, 26)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.Text = "中止"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Name = "btnCancel"
        '
        'colName
        '
        Me.colName.HeaderText = "階名"
        Me.colName.Name = "colName"
        Me.colName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colName.Width = 92
        Me.colName.ReadOnly = True
        '
        'colArea
        '
        Me.colArea.HeaderText = "床面積 m2"
        Me.colArea.Name = "colArea"
        Me.colArea.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colArea.Width = 112
        '
        'colBeam
        '
        Me.colBeam.HeaderText = "標準梁せい mm"
        Me.colBeam.Name = "colBeam"
        Me.colBeam.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBeam.Width = 112
        '
        'colSlab
        '
        Me.colSlab.HeaderText = "標準スラブ厚 mm"
        Me.colSlab.Name = "colSlab"
        Me.colSlab.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSlab.Width = 118
        '
        'frmBldDetail
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(462, 678)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.txtGl)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.cboMomentPos)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.cboBaseStress)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.cboTorsion)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.cboBar)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtFc)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtZ)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtSnowWeight)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtSnowDepth)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cboSnow)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtBeamFin)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtWallFin)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtRc)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dgvLevel)
        Me.Controls.Add(Me.cboSlab)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboBeam)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboArea)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBldDetail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "建物の詳細 (計算条件)"
        CType(Me.dgvLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents cboArea As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboBeam As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboSlab As ComboBox
    Friend WithEvents dgvLevel As DataGridView
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtRc As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtWallFin As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtBeamFin As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents cboSnow As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtSnowDepth As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents txtSnowWeight As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents txtZ As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents txtFc As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents cboBar As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents cboTorsion As ComboBox
    Friend WithEvents Label24 As Label
    Friend WithEvents cboBaseStress As ComboBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents cboMomentPos As ComboBox
    Friend WithEvents Label27 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents txtGl As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents colName As DataGridViewTextBoxColumn
    Friend WithEvents colArea As DataGridViewTextBoxColumn
    Friend WithEvents colBeam As DataGridViewTextBoxColumn
    Friend WithEvents colSlab As DataGridViewTextBoxColumn
End Class
