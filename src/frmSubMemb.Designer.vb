<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubMemb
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubMemb))
        Me.btnBeam = New System.Windows.Forms.Button()
        Me.btnSlab = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.radMethod0 = New System.Windows.Forms.RadioButton()
        Me.radMethod1 = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBeam
        '
        Me.btnBeam.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBeam.Location = New System.Drawing.Point(32, 212)
        Me.btnBeam.Name = "btnBeam"
        Me.btnBeam.Size = New System.Drawing.Size(68, 24)
        Me.btnBeam.TabIndex = 46
        Me.btnBeam.Text = "実行"
        Me.btnBeam.UseVisualStyleBackColor = True
        '
        'btnSlab
        '
        Me.btnSlab.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSlab.Location = New System.Drawing.Point(32, 104)
        Me.btnSlab.Name = "btnSlab"
        Me.btnSlab.Size = New System.Drawing.Size(68, 24)
        Me.btnSlab.TabIndex = 41
        Me.btnSlab.Text = "実行"
        Me.btnSlab.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Gray
        Me.Label5.Location = New System.Drawing.Point(12, 140)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(19, 15)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "■"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(356, 236)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(68, 24)
        Me.btnCancel.TabIndex = 38
        Me.btnCancel.Text = "閉じる"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 164)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(394, 15)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "「RCチャート8」の「小梁の設計」で読み込み可能なデータ ( *.r17.xml ) を作成します"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Gray
        Me.Label16.Location = New System.Drawing.Point(12, 36)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(19, 15)
        Me.Label16.TabIndex = 48
        Me.Label16.Text = "■"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 15)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "スラブの設計"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(28, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(384, 15)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "床組に配置されたスラブで床荷重リストの「スラブ厚」が入力されたものが対象です"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(396, 15)
        Me.Label2.TabIndex = 45
        Me.Label2.Text = "「RCチャート8」の「スラブの設計」で読み込み可能なデータ ( *.r01.xml ) を作成します"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 140)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 15)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "小梁の設計"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "s01.xml"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(28, 186)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 15)
        Me.Label7.TabIndex = 42
        Me.Label7.Text = "応力計算の方法"
        '
        'radMethod0
        '
        Me.radMethod0.AutoSize = True
        Me.radMethod0.Location = New System.Drawing.Point(124, 184)
        Me.radMethod0.Name = "radMethod0"
        Me.radMethod0.Size = New System.Drawing.Size(103, 19)
        Me.radMethod0.TabIndex = 49
        Me.radMethod0.TabStop = True
        Me.radMethod0.Text = "固定モーメント法"
        Me.radMethod0.UseVisualStyleBackColor = True
        '
        'radMethod1
        '
        Me.radMethod1.AutoSize = True
        Me.radMethod1.Location = New System.Drawing.Point(232, 184)
        Me.radMethod1.Name = "radMethod1"
        Me.radMethod1.Size = New System.Drawing.Size(125, 19)
        Me.radMethod1.TabIndex = 49
        Me.radMethod1.TabStop = True
        Me.radMethod1.Text = "RC規準に基づく略算"
        Me.radMethod1.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(32, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(168, 15)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "RCチャート 8.1.23 以上が必要です"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 50
        Me.PictureBox1.TabStop = False
        '
        'frmSubMemb
        '
        Me.AcceptButton = Me.btnCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 268)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.radMethod1)
        Me.Controls.Add(Me.radMethod0)
        Me.Controls.Add(Me.btnBeam)
        Me.Controls.Add(Me.btnSlab)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSubMemb"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "スラブと小梁の設計"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBeam As Button
    Friend WithEvents btnSlab As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents Label7 As Label
    Friend WithEvents radMethod0 As RadioButton
    Friend WithEvents radMethod1 As RadioButton
    Friend WithEvents Label9 As Label
    Friend WithEvents PictureBox1 As PictureBox
End Class
