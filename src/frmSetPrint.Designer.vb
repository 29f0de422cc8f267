<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSetPrint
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
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPageNum = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboScale = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkItem0 = New System.Windows.Forms.CheckBox()
        Me.chkItem1 = New System.Windows.Forms.CheckBox()
        Me.chkItem2 = New System.Windows.Forms.CheckBox()
        Me.chkItem3 = New System.Windows.Forms.CheckBox()
        Me.chkItem4 = New System.Windows.Forms.CheckBox()
        Me.chkItem5 = New System.Windows.Forms.CheckBox()
        Me.chkItem6 = New System.Windows.Forms.CheckBox()
        Me.chkItem7 = New System.Windows.Forms.CheckBox()
        Me.chkItem8 = New System.Windows.Forms.CheckBox()
        Me.chkItem9 = New System.Windows.Forms.CheckBox()
        Me.chkItem10 = New System.Windows.Forms.CheckBox()
        Me.chkItem11 = New System.Windows.Forms.CheckBox()
        Me.chkItem12 = New System.Windows.Forms.CheckBox()
        Me.chkItem13 = New System.Windows.Forms.CheckBox()
        Me.chkItem14 = New System.Windows.Forms.CheckBox()
        Me.chkItem15 = New System.Windows.Forms.CheckBox()
        Me.chkItem16 = New System.Windows.Forms.CheckBox()
        Me.chkItem17 = New System.Windows.Forms.CheckBox()
        Me.chkItem18 = New System.Windows.Forms.CheckBox()
        Me.chkItem19 = New System.Windows.Forms.CheckBox()
        Me.chkItem20 = New System.Windows.Forms.CheckBox()
        Me.chkItem21 = New System.Windows.Forms.CheckBox()
        Me.chkItem22 = New System.Windows.Forms.CheckBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 15)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "タイトル"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(96, 12)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(396, 23)
        Me.txtTitle.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 15)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "開始頁番号"
        '
        'txtPageNum
        '
        Me.txtPageNum.Location = New System.Drawing.Point(96, 41)
        Me.txtPageNum.Name = "txtPageNum"
        Me.txtPageNum.Size = New System.Drawing.Size(60, 23)
        Me.txtPageNum.TabIndex = 5
        Me.txtPageNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Gray
        Me.Label3.Location = New System.Drawing.Point(164, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(131, 15)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "0 : 頁番号を印刷しない"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 15)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "図の縮尺"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(96, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(19, 15)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "1 /"
        '
        'cboScale
        '
        Me.cboScale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScale.FormattingEnabled = True
        Me.cboScale.Items.AddRange(New Object() {"50", "100", "200", "300"})
        Me.cboScale.Location = New System.Drawing.Point(120, 70)
        Me.cboScale.Name = "cboScale"
        Me.cboScale.Size = New System.Drawing.Size(60, 23)
        Me.cboScale.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Gray
        Me.Label6.Location = New System.Drawing.Point(188, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(233, 15)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "図が用紙に入らないときは縮小して印刷します"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkItem0, Me.chkItem1, Me.chkItem2, Me.chkItem3, Me.chkItem4, Me.chkItem5, Me.chkItem6, Me.chkItem7, Me.chkItem8, Me.chkItem9, Me.chkItem10})
        Me.GroupBox1.Location = New System.Drawing.Point(12, 104)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(236, 298)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "入力データ"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkItem11, Me.chkItem12, Me.chkItem13, Me.chkItem14, Me.chkItem15, Me.chkItem16, Me.chkItem17, Me.chkItem18, Me.chkItem19, Me.chkItem20, Me.chkItem21, Me.chkItem22})
        Me.GroupBox2.Location = New System.Drawing.Point(256, 104)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(236, 322)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "計算結果"
        '
        'chkItem0
        '
        Me.chkItem0.AutoSize = True
        Me.chkItem0.Location = New System.Drawing.Point(12, 22)
        Me.chkItem0.Name = "chkItem0"
        Me.chkItem0.Size = New System.Drawing.Size(124, 19)
        Me.chkItem0.TabIndex = 0
        Me.chkItem0.Text = "建物と計算の概要"
        Me.chkItem0.UseVisualStyleBackColor = True
        '
        'chkItem1
        '
        Me.chkItem1.AutoSize = True
        Me.chkItem1.Location = New System.Drawing.Point(12, 46)
        Me.chkItem1.Name = "chkItem1"
        Me.chkItem1.Size = New System.Drawing.Size(59, 19)
        Me.chkItem1.TabIndex = 1
        Me.chkItem1.Text = "梁伏図"
        Me.chkItem1.UseVisualStyleBackColor = True
        '
        'chkItem2
        '
        Me.chkItem2.AutoSize = True
        Me.chkItem2.Location = New System.Drawing.Point(12, 70)
        Me.chkItem2.Name = "chkItem2"
        Me.chkItem2.Size = New System.Drawing.Size(59, 19)
        Me.chkItem2.TabIndex = 2
        Me.chkItem2.Text = "軸組図"
        Me.chkItem2.UseVisualStyleBackColor = True
        '
        'chkItem3
        '
        Me.chkItem3.AutoSize = True
        Me.chkItem3.Location = New System.Drawing.Point(12, 94)
        Me.chkItem3.Name = "chkItem3"
        Me.chkItem3.Size = New System.Drawing.Size(98, 19)
        Me.chkItem3.TabIndex = 3
        Me.chkItem3.Text = "床荷重リスト"
        Me.chkItem3.UseVisualStyleBackColor = True
        '
        'chkItem4
        '
        Me.chkItem4.AutoSize = True
        Me.chkItem4.Location = New System.Drawing.Point(12, 118)
        Me.chkItem4.Name = "chkItem4"
        Me.chkItem4.Size = New System.Drawing.Size(85, 19)
        Me.chkItem4.TabIndex = 4
        Me.chkItem4.Text = "大梁リスト"
        Me.chkItem4.UseVisualStyleBackColor = True
        '
        'chkItem5
        '
        Me.chkItem5.AutoSize = True
        Me.chkItem5.Location = New System.Drawing.Point(12, 142)
        Me.chkItem5.Name = "chkItem5"
        Me.chkItem5.Size = New System.Drawing.Size(72, 19)
        Me.chkItem5.TabIndex = 5
        Me.chkItem5.Text = "壁リスト"
        Me.chkItem5.UseVisualStyleBackColor = True
        '
        'chkItem6
        '
        Me.chkItem6.AutoSize = True
        Me.chkItem6.Location = New System.Drawing.Point(12, 166)
        Me.chkItem6.Name = "chkItem6"
        Me.chkItem6.Size = New System.Drawing.Size(98, 19)
        Me.chkItem6.TabIndex = 6
        Me.chkItem6.Text = "スラブリスト"
        Me.chkItem6.UseVisualStyleBackColor = True
        '
        'chkItem7
        '
        Me.chkItem7.AutoSize = True
        Me.chkItem7.Location = New System.Drawing.Point(12, 190)
        Me.chkItem7.Name = "chkItem7"
        Me.chkItem7.Size = New System.Drawing.Size(85, 19)
        Me.chkItem7.TabIndex = 7
        Me.chkItem7.Text = "小梁リスト"
        Me.chkItem7.UseVisualStyleBackColor = True
        '
        'chkItem8
        '
        Me.chkItem8.AutoSize = True
        Me.chkItem8.Location = New System.Drawing.Point(12, 214)
        Me.chkItem8.Name = "chkItem8"
        Me.chkItem8.Size = New System.Drawing.Size(85, 19)
        Me.chkItem8.TabIndex = 8
        Me.chkItem8.Text = "床組リスト"
        Me.chkItem8.UseVisualStyleBackColor = True
        '
        'chkItem9
        '
        Me.chkItem9.AutoSize = True
        Me.chkItem9.Location = New System.Drawing.Point(12, 238)
        Me.chkItem9.Name = "chkItem9"
        Me.chkItem9.Size = New System.Drawing.Size(111, 19)
        Me.chkItem9.TabIndex = 9
        Me.chkItem9.Text = "追加荷重リスト"
        Me.chkItem9.UseVisualStyleBackColor = True
        '
        'chkItem10
        '
        Me.chkItem10.AutoSize = True
        Me.chkItem10.Location = New System.Drawing.Point(12, 262)
        Me.chkItem10.Name = "chkItem10"
        Me.chkItem10.Size = New System.Drawing.Size(111, 19)
        Me.chkItem10.TabIndex = 10
        Me.chkItem10.Text = "追加荷重の配置"
        Me.chkItem10.UseVisualStyleBackColor = True
        '
        'chkItem11
        '
        Me.chkItem11.AutoSize = True
        Me.chkItem11.Location = New System.Drawing.Point(12, 22)
        Me.chkItem11.Name = "chkItem11"
        Me.chkItem11.Size = New System.Drawing.Size(111, 19)
        Me.chkItem11.TabIndex = 0
        Me.chkItem11.Text = "建物重量の内訳"
        Me.chkItem11.UseVisualStyleBackColor = True
        '
        'chkItem12
        '
        Me.chkItem12.AutoSize = True
        Me.chkItem12.Location = New System.Drawing.Point(12, 46)
        Me.chkItem12.Name = "chkItem12"
        Me.chkItem12.Size = New System.Drawing.Size(85, 19)
        Me.chkItem12.TabIndex = 1
        Me.chkItem12.Text = "設計地震力"
        Me.chkItem12.UseVisualStyleBackColor = True
        '
        'chkItem13
        '
        Me.chkItem13.AutoSize = True
        Me.chkItem13.Location = New System.Drawing.Point(12, 70)
        Me.chkItem13.Name = "chkItem13"
        Me.chkItem13.Size = New System.Drawing.Size(85, 19)
        Me.chkItem13.TabIndex = 2
        Me.chkItem13.Text = "壁量の集計"
        Me.chkItem13.UseVisualStyleBackColor = True
        '
        'chkItem14
        '
        Me.chkItem14.AutoSize = True
        Me.chkItem14.Location = New System.Drawing.Point(12, 94)
        Me.chkItem14.Name = "chkItem14"
        Me.chkItem14.Size = New System.Drawing.Size(85, 19)
        Me.chkItem14.TabIndex = 3
        Me.chkItem14.Text = "架構モデル"
        Me.chkItem14.UseVisualStyleBackColor = True
        '
        'chkItem15
        '
        Me.chkItem15.AutoSize = True
        Me.chkItem15.Location = New System.Drawing.Point(12, 118)
        Me.chkItem15.Name = "chkItem15"
        Me.chkItem15.Size = New System.Drawing.Size(85, 19)
        Me.chkItem15.TabIndex = 4
        Me.chkItem15.Text = "梁の荷重項"
        Me.chkItem15.UseVisualStyleBackColor = True
        '
        'chkItem16
        '
        Me.chkItem16.AutoSize = True
        Me.chkItem16.Location = New System.Drawing.Point(12, 142)
        Me.chkItem16.Name = "chkItem16"
        Me.chkItem16.Size = New System.Drawing.Size(85, 19)
        Me.chkItem16.TabIndex = 5
        Me.chkItem16.Text = "常時の応力"
        Me.chkItem16.UseVisualStyleBackColor = True
        '
        'chkItem17
        '
        Me.chkItem17.AutoSize = True
        Me.chkItem17.Location = New System.Drawing.Point(12, 166)
        Me.chkItem17.Name = "chkItem17"
        Me.chkItem17.Size = New System.Drawing.Size(98, 19)
        Me.chkItem17.TabIndex = 6
        Me.chkItem17.Text = "積雪時の応力"
        Me.chkItem17.UseVisualStyleBackColor = True
        '
        'chkItem18
        '
        Me.chkItem18.AutoSize = True
        Me.chkItem18.Location = New System.Drawing.Point(12, 190)
        Me.chkItem18.Name = "chkItem18"
        Me.chkItem18.Size = New System.Drawing.Size(98, 19)
        Me.chkItem18.TabIndex = 7
        Me.chkItem18.Text = "地震時の応力"
        Me.chkItem18.UseVisualStyleBackColor = True
        '
        'chkItem19
        '
        Me.chkItem19.AutoSize = True
        Me.chkItem19.Location = New System.Drawing.Point(12, 214)
        Me.chkItem19.Name = "chkItem19"
        Me.chkItem19.Size = New System.Drawing.Size(111, 19)
        Me.chkItem19.TabIndex = 8
        Me.chkItem19.Text = "地中梁の地反力"
        Me.chkItem19.UseVisualStyleBackColor = True
        '
        'chkItem20
        '
        Me.chkItem20.AutoSize = True
        Me.chkItem20.Location = New System.Drawing.Point(12, 238)
        Me.chkItem20.Name = "chkItem20"
        Me.chkItem20.Size = New System.Drawing.Size(228, 19)
        Me.chkItem20.TabIndex = 9
        Me.chkItem20.Text = "平均せん断応力度・ねじれ補正係数"
        Me.chkItem20.UseVisualStyleBackColor = True
        '
        'chkItem21
        '
        Me.chkItem21.AutoSize = True
        Me.chkItem21.Location = New System.Drawing.Point(12, 262)
        Me.chkItem21.Name = "chkItem21"
        Me.chkItem21.Size = New System.Drawing.Size(163, 19)
        Me.chkItem21.TabIndex = 10
        Me.chkItem21.Text = "偏心率 ( 参考値 )"
        Me.chkItem21.UseVisualStyleBackColor = True
        '
        'chkItem22
        '
        Me.chkItem22.AutoSize = True
        Me.chkItem22.Location = New System.Drawing.Point(12, 286)
        Me.chkItem22.Name = "chkItem22"
        Me.chkItem22.Size = New System.Drawing.Size(111, 19)
        Me.chkItem22.TabIndex = 11
        Me.chkItem22.Text = "終了メッセージ"
        Me.chkItem22.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPrint.Location = New System.Drawing.Point(12, 436)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(68, 26)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "印刷"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPreview.Location = New System.Drawing.Point(88, 436)
        Me.btnPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(84, 26)
        Me.btnPreview.TabIndex = 3
        Me.btnPreview.Text = "プレビュー"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(348, 436)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(68, 26)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "完了"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(424, 436)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(68, 26)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "中止"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmSetPrint
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(504, 472)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cboScale)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPageNum)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetPrint"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "印刷の設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents txtTitle As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtPageNum As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents cboScale As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkItem0 As CheckBox
    Friend WithEvents chkItem1 As CheckBox
    Friend WithEvents chkItem2 As CheckBox
    Friend WithEvents chkItem3 As CheckBox
    Friend WithEvents chkItem4 As CheckBox
    Friend WithEvents chkItem5 As CheckBox
    Friend WithEvents chkItem6 As CheckBox
    Friend WithEvents chkItem7 As CheckBox
    Friend WithEvents chkItem8 As CheckBox
    Friend WithEvents chkItem9 As CheckBox
    Friend WithEvents chkItem10 As CheckBox
    Friend WithEvents chkItem11 As CheckBox
    Friend WithEvents chkItem12 As CheckBox
    Friend WithEvents chkItem13 As CheckBox
    Friend WithEvents chkItem14 As CheckBox
    Friend WithEvents chkItem15 As CheckBox
    Friend WithEvents chkItem16 As CheckBox
    Friend WithEvents chkItem17 As CheckBox
    Friend WithEvents chkItem18 As CheckBox
    Friend WithEvents chkItem19 As CheckBox
    Friend WithEvents chkItem20 As CheckBox
    Friend WithEvents chkItem21 As CheckBox
    Friend WithEvents chkItem22 As CheckBox
    Friend WithEvents btnPrint As Button
    Friend WithEvents btnPreview As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
