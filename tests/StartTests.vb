Imports Microsoft.Win32

''' <summary>
''' Checks start-up, the colour mode kept in the registry, and the save prompt shown on exit.
''' </summary>
Public Class StartTests
    Inherits WindowTest

    <Fact>
    Sub MainWindowStartsAndCloses()
        Dim f = startMain()
        Assert.Equal("無題 - かんたん壁式構造", f.Text)
        ' A new window selects the colour index given by colorMode.
        Assert.Equal(colorMode, f.cboColor.SelectedIndex)
        Assert.Equal("建物の基本情報 (新規作成) を入力してください", f.lblStatus.Text)
        closeMain(f)
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Sub ColourModeComesFromTheRegistry()
        ' ColorMode is set to 1 in the current user's key before startMain, so the window must
        ' read it while loading.
        Dim key = Registry.CurrentUser.CreateSubKey("Software\Structure\ezWall\Startup")
        key.SetValue("ColorMode", 1)
        Dim f = startMain()
        Assert.Equal(1, f.cboColor.SelectedIndex)
        Assert.Equal(Color.FromArgb(&H40, &H40, &H40), f.picCanvas.BackColor)
        f.cboColor.SelectedIndex = 0
        Assert.Equal(Color.White, f.picCanvas.BackColor)
        key.Close()
        closeMain(f)
        ' Reads the key after closeMain: it holds 0, so closing writes the current colour
        ' selection back.
        key = Registry.CurrentUser.OpenSubKey("Software\Structure\ezWall\Startup")
        Assert.Equal(0, key.GetValue("ColorMode"))
        key.Close()
    End Sub

    <Fact>
    Sub ExitWithChangesAsksToSave()
        Dim f = newModel()
        pick(f.lvBeam, "G1")
        clickNode(f, 0, 0) : clickNode(f, 1, 0)          ' an unsaved change
        File.Delete(modelPath)                           ' the file the model came from
        ' A directory at the model path makes saving fail.
        Directory.CreateDirectory(modelPath)             ' which cannot be written for now
        Dim answer As String = "Cancel"
        ' The handler reads answer as each 確認 prompt appears and presses OK on any other dialog,
        ' such as the save error.
        Dim t = answerModal(Function(m) If(m.Text = "確認", pressButton(m, answer), pressButton(m, "OK")))
        f.Close()
        Dim keptOpen As Boolean = Not f.IsDisposed      ' キャンセル keeps the window
        answer = "Yes"
        If keptOpen Then f.mnuEnd.PerformClick()        ' はい, the save fails (OK to its error): the window stays
        Dim keptUnsaved As Boolean = Not f.IsDisposed
        Directory.Delete(modelPath)
        If keptUnsaved Then f.mnuEnd.PerformClick()     ' はい saves, then the window closes
        t.Stop()
        ' The results are kept in flags and asserted only here, so t.Stop and Directory.Delete
        ' still run when a check fails.
        Assert.True(keptOpen)
        Assert.True(keptUnsaved)
        Assert.True(f.IsDisposed)
        Assert.True(File.Exists(modelPath))
    End Sub

End Class
