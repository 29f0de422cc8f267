' Stand-in for wiseupdt.exe, the third-party updater that ezWall's mnuUpdate runs from its own
' folder. The real one asks the maker's server, which cannot be reached here; this one records
' that it was started (one line, its own path, appended to $EZWALL_OPENED or ~/.ezwall-opened,
' the opener stand-in's log) and answers that no update is available.
Imports System.IO
Imports System.Windows.Forms

Module wiseupdt

    Sub Main()
        Dim log As String = Environment.GetEnvironmentVariable("EZWALL_OPENED")
        If log = "" Then log = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".ezwall-opened")
        File.AppendAllText(log, Application.ExecutablePath & vbLf)
        MessageBox.Show("最新のバージョンです。アップデートはありません。", "アップデート", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Module
