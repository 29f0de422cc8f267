Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuName = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrnStyle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRecentFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDelBeam = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelWall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelSlab = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelUserLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuListClean = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomIn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDraw = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBld = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBldInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBldDetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRun = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCalc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResult = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTutrial = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnOpen = New System.Windows.Forms.ToolStripButton()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.btnPrnStyle = New System.Windows.Forms.ToolStripButton()
        Me.btnPrint = New System.Windows.Forms.ToolStripButton()
        Me.btnPreview = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.btnZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnCalc = New System.Windows.Forms.ToolStripButton()
        Me.btnResult = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cboColor = New System.Windows.Forms.ToolStripComboBox()
        Me.btnHelp = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.pnlScroll = New System.Windows.Forms.Panel()
        Me.picCanvas = New System.Windows.Forms.PictureBox()
        Me.lvInfo = New System.Windows.Forms.ListView()
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblTarget = New System.Windows.Forms.Label()
        Me.cboTarget = New System.Windows.Forms.ComboBox()
        Me.lnkBefore = New System.Windows.Forms.LinkLabel()
        Me.lnkNext = New System.Windows.Forms.LinkLabel()
        Me.tabContents = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblContents0 = New System.Windows.Forms.Label()
        Me.lvBeam = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lnkUndoNode = New System.Windows.Forms.LinkLabel()
        Me.lnkBeamList = New System.Windows.Forms.LinkLabel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblContents1 = New System.Windows.Forms.Label()
        Me.lvWall = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lnkWallList = New System.Windows.Forms.LinkLabel()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lblContents2 = New System.Windows.Forms.Label()
        Me.lvSlabSet = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lnkSlabSet = New System.Windows.Forms.LinkLabel()
        Me.lnkSubBeam = New System.Windows.Forms.LinkLabel()
        Me.lnkLoadList = New System.Windows.Forms.LinkLabel()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.lblContents3 = New System.Windows.Forms.Label()
        Me.lvUserLoad = New System.Windows.Forms.ListView()
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lnkUserLoadList = New System.Windows.Forms.LinkLabel()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.radResult0 = New System.Windows.Forms.RadioButton()
        Me.radResult1 = New System.Windows.Forms.RadioButton()
        Me.radResult2 = New System.Windows.Forms.RadioButton()
        Me.radResult3 = New System.Windows.Forms.RadioButton()
        Me.radResult4 = New System.Windows.Forms.RadioButton()
        Me.radResult5 = New System.Windows.Forms.RadioButton()
        Me.radResult6 = New System.Windows.Forms.RadioButton()
        Me.radResult7 = New System.Windows.Forms.RadioButton()
        Me.radResult8 = New System.Windows.Forms.RadioButton()
        Me.radResult9 = New System.Windows.Forms.RadioButton()
        Me.chkMoment = New System.Windows.Forms.CheckBox()
        Me.lnkShowMat = New System.Windows.Forms.LinkLabel()
        Me.lstMatItem = New System.Windows.Forms.ListBox()
        Me.lnkPrintMat = New System.Windows.Forms.LinkLabel()
        Me.lnkSubMemb = New System.Windows.Forms.LinkLabel()
        Me.imgListInfo = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListWall = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListSlab = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListBeamLoad = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListBeam = New System.Windows.Forms.ImageList(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.SuspendLayout()
        Me.pnlScroll.SuspendLayout()
        CType(Me.picCanvas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabContents.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuBld, Me.mnuRun, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuName, Me.ToolStripMenuItem1, Me.mnuPrnStyle, Me.mnuPageSetup, Me.mnuPreview, Me.mnuPrint, Me.ToolStripMenuItem2, Me.mnuRecentFile, Me.mnuEnd})
        Me.mnuFile.Text = "ファイル(&F)"
        Me.mnuFile.Name = "mnuFile"
        '
        'mnuNew
        '
        Me.mnuNew.Text = "新規作成(&N)"
        Me.mnuNew.Name = "mnuNew"
        '
        'mnuOpen
        '
        Me.mnuOpen.Text = "開く(&O)..."
        Me.mnuOpen.Name = "mnuOpen"
        '
        'mnuSave
        '
        Me.mnuSave.Text = "上書き保存(&S)"
        Me.mnuSave.Name = "mnuSave"
        '
        'mnuName
        '
        Me.mnuName.Text = "名前を付けて保存(&A)..."
        Me.mnuName.Name = "mnuName"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        'mnuPrnStyle
        '
        Me.mnuPrnStyle.Text = "印刷項目の設定..."
        Me.mnuPrnStyle.Name = "mnuPrnStyle"
        '
        'mnuPageSetup
        '
        Me.mnuPageSetup.Text = "ページ設定..."
        Me.mnuPageSetup.Name = "mnuPageSetup"
        '
        'mnuPreview
        '
        Me.mnuPreview.Text = "印刷プレビュー(&V)"
        Me.mnuPreview.Name = "mnuPreview"
        '
        'mnuPrint
        '
        Me.mnuPrint.Text = "印刷(&P)..."
        Me.mnuPrint.Name = "mnuPrint"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        '
        'mnuRecentFile
        '
        Me.mnuRecentFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRecent0, Me.mnuRecent1, Me.mnuRecent2, Me.mnuRecent3, Me.mnuRecent4})
        Me.mnuRecentFile.Text = "最近使ったファイル"
        Me.mnuRecentFile.Name = "mnuRecentFile"
        '
        'mnuRecent0
        '
        Me.mnuRecent0.Text = "1"
        Me.mnuRecent0.Visible = False
        Me.mnuRecent0.Name = "mnuRecent0"
        '
        'mnuRecent1
        '
        Me.mnuRecent1.Text = "2"
        Me.mnuRecent1.Visible = False
        Me.mnuRecent1.Name = "mnuRecent1"
        '
        'mnuRecent2
        '
        Me.mnuRecent2.Text = "3"
        Me.mnuRecent2.Visible = False
        Me.mnuRecent2.Name = "mnuRecent2"
        '
        'mnuRecent3
        '
        Me.mnuRecent3.Text = "4"
        Me.mnuRecent3.Visible = False
        Me.mnuRecent3.Name = "mnuRecent3"
        '
        'mnuRecent4
        '
        Me.mnuRecent4.Text = "5"
        Me.mnuRecent4.Visible = False
        Me.mnuRecent4.Name = "mnuRecent4"
        '
        'mnuEnd
        '
        Me.mnuEnd.Text = "終了(&X)"
        Me.mnuEnd.Name = "mnuEnd"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDelAll, Me.ToolStripSeparator3, Me.mnuDelBeam, Me.mnuDelWall, Me.mnuDelSlab, Me.mnuDelUserLoad, Me.ToolStripMenuItem4, Me.mnuListClean})
        Me.mnuEdit.Text = "編集(&E)"
        Me.mnuEdit.Name = "mnuEdit"
        '
        'mnuDelAll
        '
        Me.mnuDelAll.Text = "すべての配置を削除"
        Me.mnuDelAll.Name = "mnuDelAll"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'mnuDelBeam
        '
        Me.mnuDelBeam.Text = "大梁の配置を削除"
        Me.mnuDelBeam.Name = "mnuDelBeam"
        '
        'mnuDelWall
        '
        Me.mnuDelWall.Text = "壁の配置を削除"
        Me.mnuDelWall.Name = "mnuDelWall"
        '
        'mnuDelSlab
        '
        Me.mnuDelSlab.Text = "床組の配置を削除"
        Me.mnuDelSlab.Name = "mnuDelSlab"
        '
        'mnuDelUserLoad
        '
        Me.mnuDelUserLoad.Text = "追加荷重の配置を削除"
        Me.mnuDelUserLoad.Name = "mnuDelUserLoad"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        '
        'mnuListClean
        '
        Me.mnuListClean.Text = "未使用の部材リストを削除"
        Me.mnuListClean.Name = "mnuListClean"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuZoomIn, Me.mnuZoomOut, Me.ToolStripMenuItem3, Me.mnuDraw})
        Me.mnuView.Text = "表示(&V)"
        Me.mnuView.Name = "mnuView"
        '
        'mnuZoomIn
        '
        Me.mnuZoomIn.Text = "拡大"
        Me.mnuZoomIn.Name = "mnuZoomIn"
        '
        'mnuZoomOut
        '
        Me.mnuZoomOut.Text = "縮小"
        Me.mnuZoomOut.Name = "mnuZoomOut"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        '
        'mnuDraw
        '
        Me.mnuDraw.Text = "再描画"
        Me.mnuDraw.Name = "mnuDraw"
        '
        'mnuBld
        '
        Me.mnuBld.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBldInfo, Me.mnuBldDetail, Me.mnuMove})
        Me.mnuBld.Text = "建物(&B)"
        Me.mnuBld.Name = "mnuBld"
        '
        'mnuBldInfo
        '
        Me.mnuBldInfo.Text = "建物の基本情報..."
        Me.mnuBldInfo.Name = "mnuBldInfo"
        '
        'mnuBldDetail
        '
        Me.mnuBldDetail.Text = "建物の詳細 (計算条件)..."
        Me.mnuBldDetail.Name = "mnuBldDetail"
        '
        'mnuMove
        '
        Me.mnuMove.Text = "斜め軸の指定..."
        Me.mnuMove.Name = "mnuMove"
        '
        'mnuRun
        '
        Me.mnuRun.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCalc, Me.mnuResult})
        Me.mnuRun.Text = "計算(&C)"
        Me.mnuRun.Name = "mnuRun"
        '
        'mnuCalc
        '
        Me.mnuCalc.Text = "計算の実行"
        Me.mnuCalc.Name = "mnuCalc"
        '
        'mnuResult
        '
        Me.mnuResult.Text = "計算結果..."
        Me.mnuResult.Name = "mnuResult"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuManual, Me.mnuShowHelp, Me.ToolStripMenuItem5, Me.mnuTutrial, Me.ToolStripMenuItem6, Me.mnuHistory, Me.mnuUpdate, Me.ToolStripMenuItem7, Me.mnuAbout})
        Me.mnuHelp.Text = "ヘルプ(&H)"
        Me.mnuHelp.Name = "mnuHelp"
        '
        'mnuManual
        '
        Me.mnuManual.Text = "マニュアル"
        Me.mnuManual.Name = "mnuManual"
        '
        'mnuShowHelp
        '
        Me.mnuShowHelp.Text = "ヘルプ"
        Me.mnuShowHelp.Name = "mnuShowHelp"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        '
        'mnuTutrial
        '
        Me.mnuTutrial.Text = "チュートリアル"
        Me.mnuTutrial.Name = "mnuTutrial"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        '
        'mnuHistory
        '
        Me.mnuHistory.Text = "更新履歴"
        Me.mnuHistory.Name = "mnuHistory"
        '
        'mnuUpdate
        '
        Me.mnuUpdate.Text = "アップデート"
        Me.mnuUpdate.Name = "mnuUpdate"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "バージョン情報..."
        Me.mnuAbout.Name = "mnuAbout"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnOpen, Me.btnSave, Me.btnPrnStyle, Me.btnPrint, Me.btnPreview, Me.ToolStripSeparator1, Me.btnZoomIn, Me.btnZoomOut, Me.ToolStripSeparator2, Me.btnCalc, Me.btnResult, Me.ToolStripLabel1, Me.cboColor, Me.btnHelp})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Size = New System.Drawing.Size(1000, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'btnOpen
        '
        Me.btnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnOpen.Text = "開く"
        Me.btnOpen.Name = "btnOpen"
        '
        'btnSave
        '
        Me.btnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnSave.Text = "保存"
        Me.btnSave.Name = "btnSave"
        '
        'btnPrnStyle
        '
        Me.btnPrnStyle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnPrnStyle.Text = "印刷設定"
        Me.btnPrnStyle.Name = "btnPrnStyle"
        '
        'btnPrint
        '
        Me.btnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnPrint.Text = "印刷"
        Me.btnPrint.Name = "btnPrint"
        '
        'btnPreview
        '
        Me.btnPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnPreview.Text = "プレビュー"
        Me.btnPreview.Name = "btnPreview"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'btnZoomIn
        '
        Me.btnZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnZoomIn.Text = "拡大"
        Me.btnZoomIn.Name = "btnZoomIn"
        '
        'btnZoomOut
        '
        Me.btnZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnZoomOut.Text = "縮小"
        Me.btnZoomOut.Name = "btnZoomOut"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'btnCalc
        '
        Me.btnCalc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCalc.Text = "計算"
        Me.btnCalc.Name = "btnCalc"
        '
        'btnResult
        '
        Me.btnResult.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnResult.Text = "結果"
        Me.btnResult.Name = "btnResult"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Text = "配色"
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        '
        'cboColor
        '
        Me.cboColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColor.Items.AddRange(New Object() {"ライト", "ダーク"})
        Me.cboColor.Size = New System.Drawing.Size(80, 25)
        Me.cboColor.Name = "cboColor"
        '
        'btnHelp
        '
        Me.btnHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnHelp.Text = "ヘルプ"
        Me.btnHelp.Name = "btnHelp"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 678)
        Me.StatusStrip1.Size = New System.Drawing.Size(1000, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStatus.Name = "lblStatus"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 49)
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tabContents)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lnkNext)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lnkBefore)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cboTarget)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblTarget)
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 629)
        Me.SplitContainer1.SplitterDistance = 700
        Me.SplitContainer1.TabIndex = 2
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer2.Panel1.Controls.Add(Me.pnlScroll)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lvInfo)
        Me.SplitContainer2.Size = New System.Drawing.Size(700, 629)
        Me.SplitContainer2.SplitterDistance = 500
        Me.SplitContainer2.TabIndex = 0
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'pnlScroll
        '
        Me.pnlScroll.AutoScroll = True
        Me.pnlScroll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlScroll.Controls.Add(Me.picCanvas)
        Me.pnlScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlScroll.TabIndex = 0
        Me.pnlScroll.Name = "pnlScroll"
        '
        'picCanvas
        '
        Me.picCanvas.Location = New System.Drawing.Point(0, 0)
        Me.picCanvas.Size = New System.Drawing.Size(600, 400)
        Me.picCanvas.TabIndex = 0
        Me.picCanvas.TabStop = False
        Me.picCanvas.Name = "picCanvas"
        '
        'lvInfo
        '
        Me.lvInfo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7})
        Me.lvInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvInfo.FullRowSelect = True
        Me.lvInfo.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvInfo.SmallImageList = Me.imgListInfo
        Me.lvInfo.TabIndex = 0
        Me.lvInfo.UseCompatibleStateImageBehavior = False
        Me.lvInfo.View = System.Windows.Forms.View.Details
        Me.lvInfo.Name = "lvInfo"
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "メッセージ"
        Me.ColumnHeader7.Width = 900
        '
        'lblTarget
        '
        Me.lblTarget.AutoSize = True
        Me.lblTarget.Location = New System.Drawing.Point(8, 10)
        Me.lblTarget.Text = "階名"
        Me.lblTarget.Name = "lblTarget"
        '
        'cboTarget
        '
        Me.cboTarget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTarget.Location = New System.Drawing.Point(48, 6)
        Me.cboTarget.Size = New System.Drawing.Size(110, 23)
        Me.cboTarget.TabIndex = 0
        Me.cboTarget.Name = "cboTarget"
        '
        'lnkBefore
        '
        Me.lnkBefore.AutoSize = True
        Me.lnkBefore.Location = New System.Drawing.Point(166, 10)
        Me.lnkBefore.TabIndex = 1
        Me.lnkBefore.TabStop = True
        Me.lnkBefore.Text = "< 前"
        Me.lnkBefore.Name = "lnkBefore"
        '
        'lnkNext
        '
        Me.lnkNext.AutoSize = True
        Me.lnkNext.Location = New System.Drawing.Point(212, 10)
        Me.lnkNext.TabIndex = 2
        Me.lnkNext.TabStop = True
        Me.lnkNext.Text = "次 >"
        Me.lnkNext.Name = "lnkNext"
        '
        'tabContents
        '
        Me.tabContents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabContents.Controls.Add(Me.TabPage1)
        Me.tabContents.Controls.Add(Me.TabPage2)
        Me.tabContents.Controls.Add(Me.TabPage3)
        Me.tabContents.Controls.Add(Me.TabPage4)
        Me.tabContents.Controls.Add(Me.TabPage5)
        Me.tabContents.Location = New System.Drawing.Point(4, 36)
        Me.tabContents.Size = New System.Drawing.Size(288, 590)
        Me.tabContents.TabIndex = 3
        Me.tabContents.Name = "tabContents"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lvBeam)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.lnkUndoNode)
        Me.TabPage1.Controls.Add(Me.lnkBeamList)
        Me.TabPage1.Controls.Add(Me.lblContents0)
        Me.TabPage1.Text = "大梁"
        Me.TabPage1.UseVisualStyleBackColor = False
        Me.TabPage1.Name = "TabPage1"
        '
        'lblContents0
        '
        Me.lblContents0.AutoSize = True
        Me.lblContents0.Location = New System.Drawing.Point(6, 6)
        Me.lblContents0.Text = "大梁と片持梁の配置"
        Me.lblContents0.Name = "lblContents0"
        '
        'lvBeam
        '
        Me.lvBeam.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvBeam.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvBeam.FullRowSelect = True
        Me.lvBeam.HideSelection = False
        Me.lvBeam.Location = New System.Drawing.Point(6, 28)
        Me.lvBeam.MultiSelect = False
        Me.lvBeam.Size = New System.Drawing.Size(268, 300)
        Me.lvBeam.SmallImageList = Me.imgListBeam
        Me.lvBeam.UseCompatibleStateImageBehavior = False
        Me.lvBeam.View = System.Windows.Forms.View.Details
        Me.lvBeam.Name = "lvBeam"
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "符号"
        Me.ColumnHeader1.Width = 120
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "断面"
        Me.ColumnHeader2.Width = 120
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 334)
        Me.Label3.Text = "始点と終点の節点をクリックします"
        Me.Label3.Name = "Label3"
        '
        'lnkUndoNode
        '
        Me.lnkUndoNode.AutoSize = True
        Me.lnkUndoNode.Location = New System.Drawing.Point(6, 356)
        Me.lnkUndoNode.TabStop = True
        Me.lnkUndoNode.Text = "選択解除"
        Me.lnkUndoNode.Name = "lnkUndoNode"
        '
        'lnkBeamList
        '
        Me.lnkBeamList.AutoSize = True
        Me.lnkBeamList.Location = New System.Drawing.Point(6, 380)
        Me.lnkBeamList.TabStop = True
        Me.lnkBeamList.Text = "大梁リスト"
        Me.lnkBeamList.Name = "lnkBeamList"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lvWall)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.lblContents1)
        Me.TabPage2.Controls.Add(Me.lnkWallList)
        Me.TabPage2.Text = "壁"
        Me.TabPage2.UseVisualStyleBackColor = False
        Me.TabPage2.Name = "TabPage2"
        '
        'lblContents1
        '
        Me.lblContents1.AutoSize = True
        Me.lblContents1.Location = New System.Drawing.Point(6, 6)
        Me.lblContents1.Text = "壁の配置"
        Me.lblContents1.Name = "lblContents1"
        '
        'lvWall
        '
        Me.lvWall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvWall.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvWall.FullRowSelect = True
        Me.lvWall.HideSelection = False
        Me.lvWall.Location = New System.Drawing.Point(6, 28)
        Me.lvWall.MultiSelect = False
        Me.lvWall.Size = New System.Drawing.Size(268, 300)
        Me.lvWall.SmallImageList = Me.imgListWall
        Me.lvWall.UseCompatibleStateImageBehavior = False
        Me.lvWall.View = System.Windows.Forms.View.Details
        Me.lvWall.Name = "lvWall"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "壁名称"
        Me.ColumnHeader3.Width = 120
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "入力情報"
        Me.ColumnHeader4.Width = 120
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 334)
        Me.Label4.Text = "大梁をクリックして壁を配置します"
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 356)
        Me.Label5.Text = "壁なしで配置を削除します"
        Me.Label5.Name = "Label5"
        '
        'lnkWallList
        '
        Me.lnkWallList.AutoSize = True
        Me.lnkWallList.Location = New System.Drawing.Point(6, 380)
        Me.lnkWallList.TabStop = True
        Me.lnkWallList.Text = "壁リスト"
        Me.lnkWallList.Name = "lnkWallList"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.lvSlabSet)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.lblContents2)
        Me.TabPage3.Controls.Add(Me.lnkSlabSet)
        Me.TabPage3.Controls.Add(Me.lnkSubBeam)
        Me.TabPage3.Controls.Add(Me.lnkLoadList)
        Me.TabPage3.Text = "床組"
        Me.TabPage3.UseVisualStyleBackColor = False
        Me.TabPage3.Name = "TabPage3"
        '
        'lblContents2
        '
        Me.lblContents2.AutoSize = True
        Me.lblContents2.Location = New System.Drawing.Point(6, 6)
        Me.lblContents2.Text = "床組の配置"
        Me.lblContents2.Name = "lblContents2"
        '
        'lvSlabSet
        '
        Me.lvSlabSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvSlabSet.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvSlabSet.FullRowSelect = True
        Me.lvSlabSet.HideSelection = False
        Me.lvSlabSet.Location = New System.Drawing.Point(6, 28)
        Me.lvSlabSet.MultiSelect = False
        Me.lvSlabSet.Size = New System.Drawing.Size(268, 300)
        Me.lvSlabSet.SmallImageList = Me.imgListSlab
        Me.lvSlabSet.UseCompatibleStateImageBehavior = False
        Me.lvSlabSet.View = System.Windows.Forms.View.Details
        Me.lvSlabSet.Name = "lvSlabSet"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "設定名称"
        Me.ColumnHeader5.Width = 120
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "メモ"
        Me.ColumnHeader6.Width = 120
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 334)
        Me.Label9.Text = "大梁で囲まれた区画をクリックします"
        Me.Label9.Name = "Label9"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 356)
        Me.Label7.Text = "外周の外側で片持床を配置します"
        Me.Label7.Name = "Label7"
        '
        'lnkSlabSet
        '
        Me.lnkSlabSet.AutoSize = True
        Me.lnkSlabSet.Location = New System.Drawing.Point(6, 380)
        Me.lnkSlabSet.TabStop = True
        Me.lnkSlabSet.Text = "床組リスト"
        Me.lnkSlabSet.Name = "lnkSlabSet"
        '
        'lnkSubBeam
        '
        Me.lnkSubBeam.AutoSize = True
        Me.lnkSubBeam.Location = New System.Drawing.Point(6, 404)
        Me.lnkSubBeam.TabStop = True
        Me.lnkSubBeam.Text = "小梁リスト"
        Me.lnkSubBeam.Name = "lnkSubBeam"
        '
        'lnkLoadList
        '
        Me.lnkLoadList.AutoSize = True
        Me.lnkLoadList.Location = New System.Drawing.Point(6, 428)
        Me.lnkLoadList.TabStop = True
        Me.lnkLoadList.Text = "床荷重リスト"
        Me.lnkLoadList.Name = "lnkLoadList"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.lblContents3)
        Me.TabPage4.Controls.Add(Me.lnkUserLoadList)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.lvUserLoad)
        Me.TabPage4.Text = "追加荷重"
        Me.TabPage4.UseVisualStyleBackColor = False
        Me.TabPage4.Name = "TabPage4"
        '
        'lblContents3
        '
        Me.lblContents3.AutoSize = True
        Me.lblContents3.Location = New System.Drawing.Point(6, 6)
        Me.lblContents3.Text = "追加荷重の配置"
        Me.lblContents3.Name = "lblContents3"
        '
        'lvUserLoad
        '
        Me.lvUserLoad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvUserLoad.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader8, Me.ColumnHeader9})
        Me.lvUserLoad.FullRowSelect = True
        Me.lvUserLoad.HideSelection = False
        Me.lvUserLoad.Location = New System.Drawing.Point(6, 28)
        Me.lvUserLoad.MultiSelect = False
        Me.lvUserLoad.Size = New System.Drawing.Size(268, 300)
        Me.lvUserLoad.SmallImageList = Me.imgListBeamLoad
        Me.lvUserLoad.UseCompatibleStateImageBehavior = False
        Me.lvUserLoad.View = System.Windows.Forms.View.Details
        Me.lvUserLoad.Name = "lvUserLoad"
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "入力名称"
        Me.ColumnHeader8.Width = 120
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "メモ"
        Me.ColumnHeader9.Width = 120
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 334)
        Me.Label12.Text = "大梁をクリックして荷重を配置します"
        Me.Label12.Name = "Label12"
        '
        'lnkUserLoadList
        '
        Me.lnkUserLoadList.AutoSize = True
        Me.lnkUserLoadList.Location = New System.Drawing.Point(6, 356)
        Me.lnkUserLoadList.TabStop = True
        Me.lnkUserLoadList.Text = "追加荷重リスト"
        Me.lnkUserLoadList.Name = "lnkUserLoadList"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.radResult0)
        Me.TabPage5.Controls.Add(Me.radResult1)
        Me.TabPage5.Controls.Add(Me.radResult2)
        Me.TabPage5.Controls.Add(Me.radResult3)
        Me.TabPage5.Controls.Add(Me.radResult4)
        Me.TabPage5.Controls.Add(Me.radResult5)
        Me.TabPage5.Controls.Add(Me.radResult6)
        Me.TabPage5.Controls.Add(Me.radResult7)
        Me.TabPage5.Controls.Add(Me.radResult8)
        Me.TabPage5.Controls.Add(Me.radResult9)
        Me.TabPage5.Controls.Add(Me.chkMoment)
        Me.TabPage5.Controls.Add(Me.lnkShowMat)
        Me.TabPage5.Controls.Add(Me.lstMatItem)
        Me.TabPage5.Controls.Add(Me.lnkPrintMat)
        Me.TabPage5.Controls.Add(Me.lnkSubMemb)
        Me.TabPage5.Text = "軸組・計算結果"
        Me.TabPage5.UseVisualStyleBackColor = False
        Me.TabPage5.Name = "TabPage5"
        '
        'radResult0
        '
        Me.radResult0.AutoSize = True
        Me.radResult0.Location = New System.Drawing.Point(8, 8)
        Me.radResult0.Tag = "0"
        Me.radResult0.Text = "軸組図"
        Me.radResult0.Name = "radResult0"
        '
        'radResult1
        '
        Me.radResult1.AutoSize = True
        Me.radResult1.Location = New System.Drawing.Point(8, 32)
        Me.radResult1.Tag = "1"
        Me.radResult1.Text = "架構モデル"
        Me.radResult1.Name = "radResult1"
        '
        'radResult2
        '
        Me.radResult2.AutoSize = True
        Me.radResult2.Location = New System.Drawing.Point(8, 56)
        Me.radResult2.Tag = "2"
        Me.radResult2.Text = "梁の荷重項"
        Me.radResult2.Name = "radResult2"
        '
        'radResult3
        '
        Me.radResult3.AutoSize = True
        Me.radResult3.Location = New System.Drawing.Point(8, 80)
        Me.radResult3.Tag = "3"
        Me.radResult3.Text = "常時の応力"
        Me.radResult3.Name = "radResult3"
        '
        'radResult4
        '
        Me.radResult4.AutoSize = True
        Me.radResult4.Location = New System.Drawing.Point(8, 104)
        Me.radResult4.Tag = "4"
        Me.radResult4.Text = "積雪時の応力"
        Me.radResult4.Name = "radResult4"
        '
        'radResult5
        '
        Me.radResult5.AutoSize = True
        Me.radResult5.Location = New System.Drawing.Point(8, 128)
        Me.radResult5.Tag = "5"
        Me.radResult5.Text = "地震時の応力"
        Me.radResult5.Name = "radResult5"
        '
        'radResult6
        '
        Me.radResult6.AutoSize = True
        Me.radResult6.Location = New System.Drawing.Point(8, 152)
        Me.radResult6.Tag = "6"
        Me.radResult6.Text = "地震時のモーメント図"
        Me.radResult6.Name = "radResult6"
        '
        'radResult7
        '
        Me.radResult7.AutoSize = True
        Me.radResult7.Location = New System.Drawing.Point(8, 200)
        Me.radResult7.Tag = "7"
        Me.radResult7.Text = "壁梁の検定比"
        Me.radResult7.Name = "radResult7"
        '
        'radResult8
        '
        Me.radResult8.AutoSize = True
        Me.radResult8.Location = New System.Drawing.Point(8, 224)
        Me.radResult8.Tag = "8"
        Me.radResult8.Text = "耐力壁の検定比"
        Me.radResult8.Name = "radResult8"
        '
        'radResult9
        '
        Me.radResult9.AutoSize = True
        Me.radResult9.Location = New System.Drawing.Point(8, 248)
        Me.radResult9.Tag = "9"
        Me.radResult9.Text = "片持梁の検定比"
        Me.radResult9.Name = "radResult9"
        '
        'chkMoment
        '
        Me.chkMoment.AutoSize = True
        Me.chkMoment.Location = New System.Drawing.Point(28, 176)
        Me.chkMoment.Text = "負方向の地震力"
        Me.chkMoment.Name = "chkMoment"
        '
        'lnkShowMat
        '
        Me.lnkShowMat.AutoSize = True
        Me.lnkShowMat.Location = New System.Drawing.Point(8, 280)
        Me.lnkShowMat.TabStop = True
        Me.lnkShowMat.Text = "断面検定の詳細"
        Me.lnkShowMat.Name = "lnkShowMat"
        '
        'lstMatItem
        '
        Me.lstMatItem.ItemHeight = 15
        Me.lstMatItem.Items.AddRange(New Object() {"壁梁", "耐力壁", "片持梁"})
        Me.lstMatItem.Location = New System.Drawing.Point(8, 302)
        Me.lstMatItem.Size = New System.Drawing.Size(120, 49)
        Me.lstMatItem.Name = "lstMatItem"
        '
        'lnkPrintMat
        '
        Me.lnkPrintMat.AutoSize = True
        Me.lnkPrintMat.Location = New System.Drawing.Point(8, 360)
        Me.lnkPrintMat.TabStop = True
        Me.lnkPrintMat.Text = "断面検定結果の印刷"
        Me.lnkPrintMat.Name = "lnkPrintMat"
        '
        'lnkSubMemb
        '
        Me.lnkSubMemb.AutoSize = True
        Me.lnkSubMemb.Location = New System.Drawing.Point(8, 384)
        Me.lnkSubMemb.TabStop = True
        Me.lnkSubMemb.Text = "スラブと小梁の設計"
        Me.lnkSubMemb.Name = "lnkSubMemb"
        '
        'imgListInfo (blank placeholder images)
        '
        Me.imgListInfo.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgListInfo.ImageSize = New System.Drawing.Size(16, 16)
        For i As Integer = 0 To 3
            Me.imgListInfo.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        '
        'imgListWall (blank placeholder images)
        '
        Me.imgListWall.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgListWall.ImageSize = New System.Drawing.Size(16, 16)
        For i As Integer = 0 To 1
            Me.imgListWall.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        '
        'imgListSlab (blank placeholder images)
        '
        Me.imgListSlab.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgListSlab.ImageSize = New System.Drawing.Size(16, 16)
        For i As Integer = 0 To 1
            Me.imgListSlab.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        '
        'imgListBeamLoad (blank placeholder images)
        '
        Me.imgListBeamLoad.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgListBeamLoad.ImageSize = New System.Drawing.Size(16, 16)
        For i As Integer = 0 To 6
            Me.imgListBeamLoad.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        '
        'imgListBeam (blank placeholder images)
        '
        Me.imgListBeam.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgListBeam.ImageSize = New System.Drawing.Size(16, 16)
        For i As Integer = 0 To 2
            Me.imgListBeam.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        '
        'PrintDocument1
        '
        Me.PrintDocument1.DocumentName = "かんたん壁式構造"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PageSetupDialog1
        '
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "ezw"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "ezw"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "無題 - かんたん壁式構造"
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.tabContents.ResumeLayout(False)
        CType(Me.picCanvas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlScroll.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents imgListInfo As ImageList
    Friend WithEvents imgListWall As ImageList
    Friend WithEvents imgListSlab As ImageList
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents pnlScroll As Panel
    Friend WithEvents picCanvas As PictureBox
    Friend WithEvents lvInfo As ListView
    Friend WithEvents cboTarget As ComboBox
    Friend WithEvents lblTarget As Label
    Friend WithEvents tabContents As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents lvBeam As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents Label3 As Label
    Friend WithEvents lnkUndoNode As LinkLabel
    Friend WithEvents lnkBeamList As LinkLabel
    Friend WithEvents lblContents0 As Label
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents lvWall As ListView
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblContents1 As Label
    Friend WithEvents lnkWallList As LinkLabel
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents Label9 As Label
    Friend WithEvents lvSlabSet As ListView
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents Label7 As Label
    Friend WithEvents lblContents2 As Label
    Friend WithEvents lnkSlabSet As LinkLabel
    Friend WithEvents lnkSubBeam As LinkLabel
    Friend WithEvents lnkLoadList As LinkLabel
    Friend WithEvents lnkNext As LinkLabel
    Friend WithEvents lnkBefore As LinkLabel
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents mnuFile As ToolStripMenuItem
    Friend WithEvents mnuNew As ToolStripMenuItem
    Friend WithEvents btnOpen As ToolStripButton
    Friend WithEvents btnSave As ToolStripButton
    Friend WithEvents btnPrnStyle As ToolStripButton
    Friend WithEvents btnPrint As ToolStripButton
    Friend WithEvents btnPreview As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnZoomIn As ToolStripButton
    Friend WithEvents btnZoomOut As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btnCalc As ToolStripButton
    Friend WithEvents btnResult As ToolStripButton
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
End Class
