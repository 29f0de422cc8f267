Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declares the main form's controls and settings: WithEvents menu items, separators, a toolbar
    ''' button, link labels, radio buttons and a list box, plus constant captions, prompts and a
    ''' file dialog filter, with color, size and path fields. WithEvents lets Handles clauses
    ''' elsewhere in the partial class bind to these controls, and assigning a new instance to one
    ''' of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents mnuDraw As ToolStripMenuItem
    Friend WithEvents mnuHelp As ToolStripMenuItem
    Friend WithEvents btnHelp As ToolStripButton
    Friend WithEvents mnuManual As ToolStripMenuItem
    Friend WithEvents mnuShowHelp As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator
    Friend WithEvents mnuTutrial As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As ToolStripSeparator
    Friend WithEvents mnuHistory As ToolStripMenuItem
    Friend WithEvents mnuUpdate As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As ToolStripSeparator
    Friend WithEvents mnuAbout As ToolStripMenuItem
    Friend WithEvents lnkShowMat As LinkLabel
    Friend WithEvents radResult9 As RadioButton
    Friend WithEvents radResult5 As RadioButton
    Friend WithEvents radResult3 As RadioButton
    Friend WithEvents mnuEdit As ToolStripMenuItem
    Friend WithEvents mnuDelAll As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents mnuDelBeam As ToolStripMenuItem
    Friend WithEvents mnuDelWall As ToolStripMenuItem
    Friend WithEvents mnuDelSlab As ToolStripMenuItem
    Friend WithEvents mnuDelUserLoad As ToolStripMenuItem
    Friend WithEvents lstMatItem As ListBox
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents mnuListClean As ToolStripMenuItem
    Friend WithEvents lnkSubMemb As LinkLabel
    Friend WithEvents lnkPrintMat As LinkLabel
    Friend WithEvents mnuMove As ToolStripMenuItem

    Private Const appName As String = "かんたん壁式構造"
    ''' <summary>
    ''' Entries are label and pattern pairs split by "|", so the number of "|" characters must stay
    ''' odd. The .ezw pair comes first, which is the one a dialog's default FilterIndex of 1
    ''' selects.
    ''' </summary>
    Private Const defFilter As String = "かんたん壁式構造 (*.ezw)|*.ezw|すべてのファイル(*.*)|*.*"
    Private Const titleNone As String = "無題"
    Private Const msgSave As String = "データが変更されています. 保存しますか?"
    Private Const msgEmpty As String = "建物の基本情報 (新規作成) を入力してください"
    Private Const maxZoom As Integer = 10
    Private lenPix As Double
    ''' <summary>
    ''' Color is a structure, so each of these fields holds Color.Empty, not Nothing, until code
    ''' assigns it.
    ''' </summary>
    Private colorCanvas As Color
    Private colorBeam As Color
    Private colorWall As Color
    Private colorArea As Color
    Private colorSubBeam As Color
    Private colorNode As Color
    Private colorBorder As Color
    Private colorBeamLoad As Color
    Private hFont As Integer
    Private wFont As Integer
    Private Const viewFrame As Integer = 4
    ''' <summary>
    ''' The path has no hive prefix, so it names only a subkey relative to whatever root key is used
    ''' to open it.
    ''' </summary>
    Private Const keyStart As String = "Software\Structure\ezWall\Startup"
    ''' <summary>
    ''' The value ends with a slash, so a relative page name can be appended directly without adding
    ''' a separator.
    ''' </summary>
    Private Const urlRoot As String = "https://www.wallcalc.example/ezwall/"
    ''' <summary>
    ''' These strings are not initialized here, so each is Nothing until some code assigns it.
    ''' </summary>
    Private pathRecent As String
    Private pathList1 As String
    Private pathList2 As String
End Class
