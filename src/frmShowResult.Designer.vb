<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowResult
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowResult))
        Me.lvResult = New System.Windows.Forms.ListView()
        Me.imgListXY = New System.Windows.Forms.ImageList(Me.components)
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.radNothing = New System.Windows.Forms.RadioButton()
        Me.radSumWall1 = New System.Windows.Forms.RadioButton()
        Me.radEload = New System.Windows.Forms.RadioButton()
        Me.radTau = New System.Windows.Forms.RadioButton()
        Me.radRatio = New System.Windows.Forms.RadioButton()
        Me.lnkShowMat = New System.Windows.Forms.LinkLabel()
        Me.radSumWall2 = New System.Windows.Forms.RadioButton()
        Me.radRe = New System.Windows.Forms.RadioButton()
        Me.radWeight = New System.Windows.Forms.RadioButton()
        Me.lstMatItem = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'lvResult
        '
        Me.lvResult.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvResult.GridLines = True
        Me.lvResult.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvResult.HideSelection = False
        Me.lvResult.Location = New System.Drawing.Point(12, 36)
        Me.lvResult.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lvResult.Name = "lvResult"
        Me.lvResult.Size = New System.Drawing.Size(500, 344)
        Me.lvResult.SmallImageList = Me.imgListXY
        Me.lvResult.TabIndex = 13
        Me.lvResult.UseCompatibleStateImageBehavior = False
        Me.lvResult.View = System.Windows.Forms.View.Details
        '
        'imgListXY
        '
        Me.imgListXY.ImageStream = CType(resources.GetObject("imgListXY.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListXY.TransparentColor = System.Drawing.Color.Transparent
        ' The resx holds no image stream (Mono cannot write one), so three blank images take the keys;
        ' SetKeyName on an empty list throws.
        For i As Integer = 0 To 2
            Me.imgListXY.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        Me.imgListXY.Images.SetKeyName(0, "x20.png")
        Me.imgListXY.Images.SetKeyName(1, "y20.png")
        Me.imgListXY.Images.SetKeyName(2, "xy20.png")
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(16, 12)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(12, 15)
        Me.lblInfo.TabIndex = 1
        Me.lblInfo.Text = "-"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(580, 356)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(524, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "表示項目"
        '
        'radNothing
        '
        Me.radNothing.AutoSize = True
        Me.radNothing.Checked = True
        Me.radNothing.Location = New System.Drawing.Point(528, 60)
        Me.radNothing.Name = "radNothing"
        Me.radNothing.Size = New System.Drawing.Size(43, 19)
        Me.radNothing.TabIndex = 0
        Me.radNothing.TabStop = True
        Me.radNothing.Text = "なし"
        Me.radNothing.UseVisualStyleBackColor = True
        '
        'radSumWall1
        '
        Me.radSumWall1.AutoSize = True
        Me.radSumWall1.Location = New System.Drawing.Point(528, 84)
        Me.radSumWall1.Name = "radSumWall1"
        Me.radSumWall1.Size = New System.Drawing.Size(90, 19)
        Me.radSumWall1.TabIndex = 1
        Me.radSumWall1.Tag = "1"
        Me.radSumWall1.Text = "壁量 ( 壁長 )"
        Me.radSumWall1.UseVisualStyleBackColor = True
        '
        'radEload
        '
        Me.radEload.AutoSize = True
        Me.radEload.Location = New System.Drawing.Point(528, 156)
        Me.radEload.Name = "radEload"
        Me.radEload.Size = New System.Drawing.Size(85, 19)
        Me.radEload.TabIndex = 4
        Me.radEload.Tag = "4"
        Me.radEload.Text = "設計地震力"
        Me.radEload.UseVisualStyleBackColor = True
        '
        'radTau
        '
        Me.radTau.AutoSize = True
        Me.radTau.Location = New System.Drawing.Point(528, 180)
        Me.radTau.Name = "radTau"
        Me.radTau.Size = New System.Drawing.Size(117, 19)
        Me.radTau.TabIndex = 5
        Me.radTau.Tag = "5"
        Me.radTau.Text = "平均せん断応力度"
        Me.radTau.UseVisualStyleBackColor = True
        '
        'radRatio
        '
        Me.radRatio.AutoSize = True
        Me.radRatio.Location = New System.Drawing.Point(528, 204)
        Me.radRatio.Name = "radRatio"
        Me.radRatio.Size = New System.Drawing.Size(104, 19)
        Me.radRatio.TabIndex = 6
        Me.radRatio.Tag = "6"
        Me.radRatio.Text = "ねじれ補正係数"
        Me.radRatio.UseVisualStyleBackColor = True
        '
        'lnkShowMat
        '
        Me.lnkShowMat.AutoSize = True
        Me.lnkShowMat.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkShowMat.LinkColor = System.Drawing.Color.Navy
        Me.lnkShowMat.Location = New System.Drawing.Point(528, 260)
        Me.lnkShowMat.Name = "lnkShowMat"
        Me.lnkShowMat.Size = New System.Drawing.Size(89, 15)
        Me.lnkShowMat.TabIndex = 9
        Me.lnkShowMat.TabStop = True
        Me.lnkShowMat.Text = "断面検定の詳細"
        '
        'radSumWall2
        '
        Me.radSumWall2.AutoSize = True
        Me.radSumWall2.Location = New System.Drawing.Point(528, 108)
        Me.radSumWall2.Name = "radSumWall2"
        Me.radSumWall2.Size = New System.Drawing.Size(114, 19)
        Me.radSumWall2.TabIndex = 2
        Me.radSumWall2.Tag = "2"
        Me.radSumWall2.Text = "壁量 ( 壁断面積 )"
        Me.radSumWall2.UseVisualStyleBackColor = True
        '
        'radRe
        '
        Me.radRe.AutoSize = True
        Me.radRe.Location = New System.Drawing.Point(528, 228)
        Me.radRe.Name = "radRe"
        Me.radRe.Size = New System.Drawing.Size(114, 19)
        Me.radRe.TabIndex = 7
        Me.radRe.Tag = "7"
        Me.radRe.Text = "偏心率 ( 参考値 )"
        Me.radRe.UseVisualStyleBackColor = True
        '
        'radWeight
        '
        Me.radWeight.AutoSize = True
        Me.radWeight.Location = New System.Drawing.Point(528, 132)
        Me.radWeight.Name = "radWeight"
        Me.radWeight.Size = New System.Drawing.Size(107, 19)
        Me.radWeight.TabIndex = 3
        Me.radWeight.Tag = "3"
        Me.radWeight.Text = "建物重量の内訳"
        Me.radWeight.UseVisualStyleBackColor = True
        '
        'lstMatItem
        '
        Me.lstMatItem.FormattingEnabled = True
        Me.lstMatItem.ItemHeight = 15
        Me.lstMatItem.Items.AddRange(New Object() {"壁梁", "耐力壁", "片持梁"})
        Me.lstMatItem.Location = New System.Drawing.Point(528, 280)
        Me.lstMatItem.Name = "lstMatItem"
        Me.lstMatItem.Size = New System.Drawing.Size(92, 64)
        Me.lstMatItem.TabIndex = 17
        '
        'frmShowResult
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(662, 389)
        Me.Controls.Add(Me.lstMatItem)
        Me.Controls.Add(Me.lnkShowMat)
        Me.Controls.Add(Me.radRe)
        Me.Controls.Add(Me.radRatio)
        Me.Controls.Add(Me.radTau)
        Me.Controls.Add(Me.radWeight)
        Me.Controls.Add(Me.radEload)
        Me.Controls.Add(Me.radSumWall2)
        Me.Controls.Add(Me.radSumWall1)
        Me.Controls.Add(Me.radNothing)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lvResult)
        Me.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShowResult"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "計算結果"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvResult As System.Windows.Forms.ListView
    Friend WithEvents imgListXY As System.Windows.Forms.ImageList
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents radNothing As System.Windows.Forms.RadioButton
    Friend WithEvents radSumWall1 As System.Windows.Forms.RadioButton
    Friend WithEvents radEload As System.Windows.Forms.RadioButton
    Friend WithEvents radTau As System.Windows.Forms.RadioButton
    Friend WithEvents radRatio As System.Windows.Forms.RadioButton
    Friend WithEvents lnkShowMat As System.Windows.Forms.LinkLabel
    Friend WithEvents radSumWall2 As System.Windows.Forms.RadioButton
    Friend WithEvents radRe As System.Windows.Forms.RadioButton
    Friend WithEvents radWeight As System.Windows.Forms.RadioButton
    Friend WithEvents lstMatItem As System.Windows.Forms.ListBox
End Class
