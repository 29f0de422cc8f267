Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub initStatusBar()
        ' Until a building exists the status bar asks for one.
        lblStatus.Text = If(isEmpty(), msgEmpty, "")
    End Sub

    ''' <summary>
    ''' flag > 0 marks the model as unsaved and the results as stale; 0 changes nothing.
    ''' </summary>
    Private Sub setChanged(ByVal flag As Integer)
        If flag > 0 Then
            saveChanged = 1
            calcChanged = 1
        End If
    End Sub

#Region "Recent File"

    '== 最近使ったファイルの読み込み (件数 + OneFile の配列)
    Private Sub readRecentFile()
        listRecent = Nothing
        If File.Exists(pathRecent) Then
            Dim n As Integer = 0
            Try
                FileOpen(1, pathRecent, OpenMode.Binary, OpenAccess.Read)
                FileGet(1, n)
                If n > 0 Then
                    ReDim listRecent(n - 1)
                    FileGet(1, listRecent)
                End If
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                listRecent = Nothing
                File.Delete(pathRecent)
            End Try
        End If
        showRecentFile()
    End Sub

    '== 最近使ったファイルに追加 (新しい順, 最大5件)
    Private Sub setRecentFile(ByVal filePath As String)
        Dim list As New List(Of OneFile)
        Dim one As OneFile
        one.filePath = filePath
        one.fileName = Path.GetFileName(filePath)
        one.fileTime = Format(Now, "yyyy/MM/dd HH:mm")
        list.Add(one)
        If listRecent IsNot Nothing Then
            For Each f As OneFile In listRecent
                If list.Count < 5 AndAlso String.Compare(f.filePath, filePath, True) <> 0 Then list.Add(f)
            Next
        End If
        listRecent = list.ToArray()
        showRecentFile()
    End Sub

    '== 最近使ったファイルの保存
    Private Sub saveRecentFile()
        Try
            If File.Exists(pathRecent) Then File.Delete(pathRecent)
            If listRecent Is Nothing OrElse listRecent.Count = 0 Then Exit Sub
            FileOpen(1, pathRecent, OpenMode.Binary, OpenAccess.Write)
            FilePut(1, listRecent.Count)
            FilePut(1, listRecent)
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
        End Try
    End Sub

    '== メニューの表示 "k (path)" (mnuRecent0_Click が括弧の中をパスとして読む)
    Private Sub showRecentFile()
        Dim items() As ToolStripMenuItem = {mnuRecent0, mnuRecent1, mnuRecent2, mnuRecent3, mnuRecent4}
        Dim n As Integer = If(listRecent Is Nothing, 0, listRecent.Count)
        For k As Integer = 0 To 4
            If k < n Then
                items(k).Text = CStr(k + 1) & " (" & listRecent(k).filePath & ")"
                items(k).ToolTipText = listRecent(k).fileName & "  " & listRecent(k).fileTime
                items(k).Visible = True
            Else
                items(k).Text = CStr(k + 1)
                items(k).Visible = False
            End If
        Next
        mnuRecentFile.Enabled = n > 0
    End Sub

#End Region

End Class
