' Sets up the main form when it loads. It builds the per-user folder and the temp-folder paths for
' working files, and reads saved preferences from the current-user registry. It then sizes the
' window, resets the model data and controls, and loads the current floor's plan and the
' recent-file list. getRegistry must run after pathRecent is assigned, because it may delete that
' file. setColor repaints the form in a light or dark palette, putRegistry saves the preferences
' back, and putPlanData writes the working plan into the current floor.
Imports System.IO
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim appPath As String
        '初期設定
        appPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        ' Adds a trailing backslash when missing, so the folder name is joined into a valid path.
        If Strings.Right(appPath, 1) <> "\"c Then appPath = appPath & "\"c
        appPath = appPath & "Structure\ezWall"
        If Directory.Exists(appPath) = False Then Directory.CreateDirectory(appPath)
        ' appPath has no trailing separator at this point, so the backslash before the file name
        ' is written explicitly.
        pathRecent = appPath & "\files.bin"

        Dim tmp As String = Path.GetTempPath
        If Strings.Right(tmp, 1) <> "\"c Then tmp = tmp & "\"

        curDir = Application.ExecutablePath
        curDir = Path.GetDirectoryName(curDir)
        If Strings.Right(curDir, 1) <> "\"c Then curDir = curDir & "\"

        pathBeam = tmp & "ezwall.wr1"
        pathWall = tmp & "ezwall.wr2"
        pathCantiBeam = tmp & "ezwall.wr3"
        pathList1 = tmp & "ezwList1.bin"
        pathList2 = tmp & "ezwList2.bin"
        pathWork = tmp
        ' This needs pathRecent, assigned above, because a Files value of 0 deletes the
        ' recent-file list.
        getRegistry()

        'Windowを決定
        If winStat = 0 Then
            ' With winStat 0 the window takes 90% of the working area, with a 5% margin on each
            ' side. For example, a 1000-pixel-high area gives Height 900 and Top 50.
            Height = Screen.GetWorkingArea(Me).Height * 0.9
            Width = Screen.GetWorkingArea(Me).Width * 0.9
            Top = Screen.GetWorkingArea(Me).Height * 0.05
            Left = Screen.GetWorkingArea(Me).Width * 0.05
        Else
            ' Any nonzero winStat maximizes the window; putRegistry stores 1 when the form was
            ' maximized.
            WindowState = FormWindowState.Maximized
        End If
        cboColor.SelectedIndex = colorMode

        '各種初期設定
        initShape()
        initShape2()
        initData()

        'スケール他設定
        hFont = stdFont.Height
        ' Integer division, so a font height of 15 gives wFont 7.
        wFont = hFont \ 2

        'デザイン初期設定
        Call initControl()

        Call setStatus()
        ' initControl has just reset curFloor to 0, so the plan loaded at startup is that of floor
        ' 0.
        plan = getPlanData(CInt(curFloor))
        setScale()
        Call initStatusBar()
        Call setTitleBar()

        OpenFileDialog1.Filter = defFilter
        SaveFileDialog1.Filter = defFilter
        Call readRecentFile()
    End Sub

    ''' <summary>
    ''' Mode 0 uses system colors, and any other mode uses the dark palette. The mode is stored in
    ''' colorMode only after every control is painted.
    ''' </summary>
    Private Sub setColor(ByVal mode As Integer)
        ' These element colors are the same in both modes.
        colorBeam = Color.FromArgb(0, &H94, &HFF)
        colorWall = Color.FromArgb(&HFF, &H45, 0)
        colorNode = Color.FromArgb(&H7A, &HC3, &HFF)
        colorBorder = Color.FromArgb(&HFF, &HDA, &HAF)
        colorBeamLoad = Color.FromArgb(91, 170, 255)


        Dim cBack As Color
        Dim cCntrl As Color
        Dim cText As Color
        Dim cLink As Color

        If mode = 0 Then
            cBack = SystemColors.Control
            cCntrl = SystemColors.Window
            cText = SystemColors.ControlText
            colorText = Color.Black
            colorCanvas = Color.White
            cLink = Color.FromArgb(&H0, &H0, &H80)
            colorArea = Color.FromArgb(&HFF, &HF0, &HD6)
            colorSubBeam = Color.FromArgb(&H80, &H80, &H80)
        Else
            cBack = Color.FromArgb(&H38, &H38, &H38)
            cCntrl = Color.FromArgb(&H40, &H40, &H40)
            cText = Color.White
            colorText = cText
            colorCanvas = cCntrl
            cLink = Color.FromArgb(&H66, &H9E, &HFF)
            colorArea = Color.FromArgb(&H7C, &H6D, &H72)
            colorSubBeam = Color.FromArgb(&HD3, &HD3, &HD3)
        End If

        Me.BackColor = cBack
        Me.ForeColor = cText

        TabPage1.BackColor = cBack
        TabPage2.BackColor = cBack
        TabPage3.BackColor = cBack
        TabPage4.BackColor = cBack
        TabPage5.BackColor = cBack

        picCanvas.BackColor = colorCanvas
        '外部キャンバス
        pnlScroll.BackColor = colorCanvas

        ToolStrip1.Renderer = New CustomRenderer
        ToolStrip1.BackColor = cBack
        ToolStrip1.ForeColor = cText
        MenuStrip1.BackColor = cBack
        MenuStrip1.ForeColor = cText
        StatusStrip1.BackColor = cBack
        StatusStrip1.ForeColor = cText

        Dim cmb As Control, itm As ToolStripMenuItem
        ' Every top-level menu item is cast to ToolStripMenuItem, so any other item type would
        ' throw InvalidCastException. Only one level of dropdown items is recolored here.
        For i As Integer = 0 To MenuStrip1.Items.Count - 1
            itm = CType(MenuStrip1.Items(i), ToolStripMenuItem)
            For k As Integer = 0 To itm.DropDownItems.Count - 1
                itm.DropDownItems(k).BackColor = cBack
                itm.DropDownItems(k).ForeColor = cText
            Next
        Next

        mnuRecent0.BackColor = cBack
        mnuRecent0.ForeColor = cText
        mnuRecent1.BackColor = cBack
        mnuRecent1.ForeColor = cText
        mnuRecent2.BackColor = cBack
        mnuRecent2.ForeColor = cText
        mnuRecent3.BackColor = cBack
        mnuRecent3.ForeColor = cText
        mnuRecent4.BackColor = cBack
        mnuRecent4.ForeColor = cText

        For Each cmb In allComboBox(Me)
            ' The flat style is used in dark mode so the custom BackColor shows on the combo
            ' boxes.
            CType(cmb, ComboBox).FlatStyle = If(mode = 0, FlatStyle.Standard, FlatStyle.Flat)
            CType(cmb, ComboBox).BackColor = cCntrl
            CType(cmb, ComboBox).ForeColor = cText
        Next
        For Each lst As Control In allListView(Me)
            CType(lst, ListView).BackColor = cCntrl
            CType(lst, ListView).ForeColor = cText
        Next
        For Each lnk As Control In allLinkLabel(Me)
            CType(lnk, LinkLabel).LinkColor = cLink
        Next

        lstMatItem.BackColor = cCntrl
        lstMatItem.ForeColor = cText

        colorMode = mode
    End Sub

    ''' <summary>
    ''' If the key is missing, it is created and the defaults are used. Any registry exception also
    ''' falls back to defaults.
    ''' </summary>
    Private Sub getRegistry()

        Dim recent As Integer = 0
        Try
            Dim key As RegistryKey
            key = Registry.CurrentUser.OpenSubKey(keyStart, True)

            If IsNothing(key) Then
                Registry.CurrentUser.CreateSubKey(keyStart).Close()
                colorMode = 0
                winStat = 0
            Else
                colorMode = CInt(key.GetValue("ColorMode", 0))
                winStat = CInt(key.GetValue("Window", 0))
                ' Files is 1 only after putRegistry has run, so a recent-file list left without
                ' that record is discarded below.
                recent = key.GetValue("Files", 0)
                key.Close()
            End If
        Catch ex As Exception
            colorMode = 0
            winStat = 0
        End Try

        If recent = 0 AndAlso File.Exists(pathRecent) = True Then
            listRecent = Nothing
            File.Delete(pathRecent)
        End If
    End Sub

    ''' <summary>
    ''' The key is expected to exist already, because getRegistry creates it. Any failure, including
    ''' a missing key, is swallowed so that saving never stops the program.
    ''' </summary>
    Private Sub putRegistry()
        Try
            Dim key As RegistryKey
            key = Registry.CurrentUser.OpenSubKey(keyStart, True)

            key.SetValue("ColorMode", colorMode)

            Dim winMax As Integer = 0
            If Me.WindowState = FormWindowState.Maximized Then winMax = 1
            key.SetValue("Window", winMax)
            key.SetValue("Files", 1)
            key.SetValue("PageNum2", prnPageNum2)
            key.Close()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Every list is reset to a single empty entry. Clearing curName makes setTitleBar show the
    ''' untitled title.
    ''' </summary>
    Private Sub initData()
        initShape2()
        initBeamList(0)
        initWallList(0)
        initLoadList(0)
        ReDim listSlab(0)
        listSlab(0).name = ""
        initSubBeamList(0)
        initSlabSetList(0)
        initUserLoadList(0)
        For i As Integer = 0 To 3
            ' Floor data is reset for indexes 0 to 3.
            initFloorList(i)
        Next
        initPrint()

        curPath = ""
        curName = ""
    End Sub
    Private Sub initControl()
        curFloor = 0
        curFrame = 0
        tabContents.SelectedIndex = 0
        radResult0.Checked = True
        initBeamLv()
        initWallLv()
        initSlabSetLv()
        initUserLoadLv()

        ' Selects the first material item, so lstMatItem must already contain at least one entry.
        lstMatItem.SelectedIndex = 0
        initTarget()
    End Sub

    Private Sub setTitleBar()
        ' An empty curName means no file has been opened or saved, so the untitled caption is
        ' shown.
        If curName = "" Then
            Me.Text = "無題 - かんたん壁式構造"
        Else
            Me.Text = curName & " - かんたん壁式構造"
        End If
    End Sub

    Private Sub putPlanData()
        ' Copies the working plan back into the current floor, over the same bounds as
        ' getPlanData.
        For i As Integer = 0 To maxSpan
            For k As Integer = 0 To maxSpan
                For m As Integer = 0 To numPlanData
                    ' All bounds are inclusive. For example, with maxSpan 2 and numPlanData 1, the
                    ' loops copy 3 × 3 × 2 = 18 values.
                    listFloor(CInt(curFloor)).dati(i, k, m) = plan(i, k, m)
                Next
            Next
        Next
    End Sub

End Class
