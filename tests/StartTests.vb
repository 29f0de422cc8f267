Public Class StartTests

    <Fact>
    Sub MainWindowStartsAndCloses()
        Dim f = startMain()
        Assert.Equal("無題 - かんたん壁式構造", f.Text)
        Assert.Equal(colorMode, f.cboColor.SelectedIndex)
        Assert.Equal("建物の基本情報 (新規作成) を入力してください", f.lblStatus.Text)
        Assert.False(f.mnuRecent0.Visible AndAlso f.mnuRecent0.Text.IndexOf("(") < 0)
        closeMain(f)
        Assert.True(f.IsDisposed)
    End Sub

End Class
