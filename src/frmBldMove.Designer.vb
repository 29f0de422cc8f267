<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBldMove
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.radMove0 = New System.Windows.Forms.RadioButton()
        Me.radMove1 = New System.Windows.Forms.RadioButton()
        Me.radMove2 = New System.Windows.Forms.RadioButton()
        Me.lvMove = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lnkUpdate = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 15)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "軸の交点の移動方向と移動量"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 15)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "移動方向"
        '
        'radMove0
        '
        Me.radMove0.AutoSize = True
        Me.radMove0.Location = New System.Drawing.Point(72, 36)
        Me.radMove0.Name = "radMove0"
        Me.radMove0.Size = New System.Drawing.Size(77, 19)
        Me.radMove0.TabIndex = 2
        Me.radMove0.TabStop = True
        Me.radMove0.Text = "移動しない"
        Me.radMove0.UseVisualStyleBackColor = True
        '
        'radMove1
        '
        Me.radMove1.AutoSize = True
        Me.radMove1.Location = New System.Drawing.Point(160, 36)
        Me.radMove1.Name = "radMove1"
        Me.radMove1.Size = New System.Drawing.Size(56, 19)
        Me.radMove1.TabIndex = 3
        Me.radMove1.TabStop = True
        Me.radMove1.Text = "X方向"
        Me.radMove1.UseVisualStyleBackColor = True
        '
        'radMove2
        '
        Me.radMove2.AutoSize = True
        Me.radMove2.Location = New System.Drawing.Point(224, 36)
        Me.radMove2.Name = "radMove2"
        Me.radMove2.Size = New System.Drawing.Size(56, 19)
        Me.radMove2.TabIndex = 4
        Me.radMove2.TabStop = True
        Me.radMove2.Text = "Y方向"
        Me.radMove2.UseVisualStyleBackColor = True
        '
        'lvMove
        '
        Me.lvMove.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvMove.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvMove.FullRowSelect = True
        Me.lvMove.GridLines = True
        Me.lvMove.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvMove.HideSelection = False
        Me.lvMove.Location = New System.Drawing.Point(12, 108)
        Me.lvMove.MultiSelect = False
        Me.lvMove.Name = "lvMove"
        Me.lvMove.Size = New System.Drawing.Size(272, 220)
        Me.lvMove.TabIndex = 5
        Me.lvMove.UseCompatibleStateImageBehavior = False
        Me.lvMove.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "X軸名称"
        Me.ColumnHeader1.Width = 80
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Y軸名称"
        Me.ColumnHeader2.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "移動量 mm"
        Me.ColumnHeader3.Width = 80
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(216, 356)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(68, 26)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "中止"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(140, 356)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(68, 26)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "完了"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Gray
        Me.Label3.Location = New System.Drawing.Point(44, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(141, 15)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "X方向の移動量と移動方向"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Gray
        Me.Label4.Location = New System.Drawing.Point(196, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 15)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "正 : 右 . 負 : 左"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Gray
        Me.Label5.Location = New System.Drawing.Point(44, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(141, 15)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Y方向の移動量と移動方向"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Gray
        Me.Label6.Location = New System.Drawing.Point(196, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 15)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "正 : 上 . 負 : 下"
        '
        'lnkUpdate
        '
        Me.lnkUpdate.Image = My.Resources.Resources.update2_20
        Me.lnkUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnkUpdate.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkUpdate.LinkColor = System.Drawing.Color.DarkBlue
        Me.lnkUpdate.Location = New System.Drawing.Point(12, 336)
        Me.lnkUpdate.Name = "lnkUpdate"
        Me.lnkUpdate.Size = New System.Drawing.Size(56, 20)
        Me.lnkUpdate.TabIndex = 6
        Me.lnkUpdate.TabStop = True
        Me.lnkUpdate.Text = "更新"
        Me.lnkUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmBldMove
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(296, 390)
        Me.Controls.Add(Me.lnkUpdate)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lvMove)
        Me.Controls.Add(Me.radMove2)
        Me.Controls.Add(Me.radMove1)
        Me.Controls.Add(Me.radMove0)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBldMove"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "斜め軸の指定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents radMove0 As RadioButton
    Friend WithEvents radMove1 As RadioButton
    Friend WithEvents radMove2 As RadioButton
    Friend WithEvents lvMove As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lnkUpdate As LinkLabel
End Class
