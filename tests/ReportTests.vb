Public Class ReportTests

    Private Function pdfPages(file As String) As Integer
        Dim p = Process.Start(New ProcessStartInfo("pdfinfo", """" & file & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim m = Text.RegularExpressions.Regex.Match(p.StandardOutput.ReadToEnd(), "Pages:\s+(\d+)")
        p.WaitForExit()
        Return If(m.Success, CInt(m.Groups(1).Value), 0)
    End Function

    <Fact>
    Sub EveryItemIsPreviewedAndPrinted()
        Dim f = ResultTests.calcModel()
        Dim pdfDir As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim before As New List(Of String)
        If Directory.Exists(pdfDir) Then before.AddRange(Directory.GetFiles(pdfDir))
        Dim pages As Integer = 0
        Dim t = answerModal(Function(m)
                                If TypeOf m Is frmSetPrint Then
                                    For Each c In allControls(m)
                                        If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = True
                                    Next
                                    Return pressButton(m, "プレビュー")
                                ElseIf TypeOf m Is frmPreview Then
                                    If prnPageCount <> 0 Then Return False  ' pages still being drawn
                                    pages = prnMaxPage
                                    CType(m, frmPreview).btnPrint.PerformClick()
                                    Return True
                                End If
                                ' The printer dialog
                                Return pressButton(m, "OK")
                            End Function)
        f.btnPrnStyle.PerformClick()
        t.Stop()
        Assert.True(pages > 20)
        Dim pdf As String = Nothing
        For n As Integer = 1 To 100
            If Directory.Exists(pdfDir) Then
                For Each file In Directory.GetFiles(pdfDir, "*.pdf")
                    If Not before.Contains(file) Then pdf = file
                Next
            End If
            If pdf IsNot Nothing AndAlso pdfPages(pdf) > 0 Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Assert.NotNull(pdf)
        Assert.Equal(pages, pdfPages(pdf))
        closeMain(f)
    End Sub

    <Fact>
    Sub PageSetupSetsTheOrientation()
        Dim f = startMain()
        Dim t = answerModal(Function(m)
                                Dim land = allControls(m).Find(Function(c) TypeOf c Is RadioButton AndAlso c.Text.Contains("andscape"))
                                If land Is Nothing Then Return False
                                CType(land, RadioButton).Checked = True
                                Return pressButton(m, "OK")
                            End Function)
        f.mnuPageSetup.PerformClick()
        t.Stop()
        Assert.True(f.PrintDocument1.DefaultPageSettings.Landscape)
        closeMain(f)
    End Sub

End Class
