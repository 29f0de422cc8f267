''' <summary>
''' Drives printing and previewing of the results and lists, and checks their output. Printed output
''' is checked in the PDF files that CUPS writes under $HOME/PDF, read back with poppler's pdfinfo
''' and pdftotext. Some tests instead record which content item the PrintDocument is on at each
''' QueryPageSettings. Each dialog chain (print settings, preview, printer dialog) is answered by a
''' single modal-answering timer that tells the forms apart by type. Every test takes a snapshot of
''' the PDF folder before printing, so that only a file created afterwards counts.
''' </summary>
Public Class ReportTests
    Inherits WindowTest

    ''' <summary>What a poppler tool (pdfinfo, pdftotext) writes for file.</summary>
    Private Function pdfTool(tool As String, file As String, Optional args As String = "") As String
        ' The file name is wrapped in quotes so paths with spaces reach the tool as one argument;
        ' args, when given, must start with its own space.
        Dim p = Process.Start(New ProcessStartInfo(tool, """" & file & """" & args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' All output is read before WaitForExit, so a tool filling its output pipe cannot block
        ' while the test waits for it to exit.
        Dim output = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output
    End Function

    Private Function pdfPages(file As String) As Integer
        ' Returns 0 when no "Pages:" line is found, so a file that is still being written reads as
        ' having no pages.
        Dim m = Text.RegularExpressions.Regex.Match(pdfTool("pdfinfo", file), "Pages:\s+(\d+)")
        Return If(m.Success, CInt(m.Groups(1).Value), 0)
    End Function

    Private ReadOnly pdfDir As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")

    Private Function pdfFiles() As List(Of String)
        Return If(Directory.Exists(pdfDir), Directory.GetFiles(pdfDir, "*.pdf").ToList(), New List(Of String))
    End Function

    ''' <summary>The PDF that CUPS writes after before was taken, once it has pages; Nothing if none.</summary>
    Private Function newPdf(before As List(Of String)) As String
        ' Polls up to 100 times at 200 ms; a new file is accepted only once pdfinfo reports pages,
        ' as CUPS creates the file before it finishes writing it.
        For n As Integer = 1 To 100
            Dim pdf = pdfFiles().Find(Function(file) Not before.Contains(file))
            If pdf IsNot Nothing AndAlso pdfPages(pdf) > 0 Then Return pdf
            Threading.Thread.Sleep(200)
        Next
        Return Nothing
    End Function

    <Fact>
    Sub EveryItemIsPreviewedAndPrinted()
        Dim f = ResultTests.calcModel()
        Dim before = pdfFiles()
        Dim pages As Integer = 0
        ' One timer serves three forms in turn: frmSetPrint gets every item ticked and goes to
        ' preview, frmPreview prints once drawing ends, and any other form is taken as the printer
        ' dialog.
        Dim t = answerModal(Function(m)
                                If TypeOf m Is frmSetPrint Then
                                    For Each c In allControls(m)
                                        If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = True
                                    Next
                                    Return pressButton(m, "プレビュー")
                                ElseIf TypeOf m Is frmPreview Then
                                    If prnPageCount <> 0 Then Return False  ' pages still being drawn
                                    ' prnMaxPage is read only once prnPageCount has dropped back
                                    ' to 0, so it holds the preview's full page count.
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
        Dim pdf = newPdf(before)
        Assert.NotNull(pdf)
        ' The printed PDF must have exactly as many pages as the preview showed.
        Assert.Equal(pages, pdfPages(pdf))
        closeMain(f)
    End Sub

    <Fact>
    Sub ListsPrintEveryEntry()
        ' 印刷 of 床荷重リスト with 14 loads, over a page, and 大梁リスト with every beam deleted.
        Dim f = newModel()
        ' Fourteen loads, 荷重01 to 荷重14, fill more than one page, so a load dropped at a page break
        ' would be missed by the Contains checks below.
        For k = 1 To 14
            initLoadList(k) : listLoad(k).name = "荷重" & k.ToString("00")
        Next
        ' A used value of -1 marks a beam as deleted; the beam list must still print when every
        ' entry is marked this way.
        listBeam(1).used = -1 : listBeam(2).used = -1
        initPrint() : print.prnItem(3) = True : print.prnItem(4) = True
        f.PrintDocument1.DefaultPageSettings.PaperSize = New Printing.PaperSize("Custom", 827, 880)   ' short: Mono's PDF cuts off the foot of an A4 page
        Dim before = pdfFiles()
        Dim t = answerModal(Function(m) pressButton(m, "OK"))    ' the printer dialog
        f.btnPrint.PerformClick()
        t.Stop()
        ' The " -" argument makes pdftotext write to stdout, which pdfTool returns as a string.
        Dim text = pdfTool("pdftotext", newPdf(before), " -")
        For k = 1 To 14
            Assert.Contains("荷重" & k.ToString("00"), text)
        Next
        closeMain(f)
    End Sub

    <Fact>
    Sub WallSumAndSeismicStressPrintWithoutSoilReaction()
        ' 地反力の計算 is off: items 13 and 18 print, item 19 (地中梁の地反力) does not.
        Dim f = ResultTests.calcModel()
        Dim items As New List(Of Integer)
        ' QueryPageSettings fires once per page, so items records, through the private printing
        ' object, the content item behind each page.
        AddHandler f.PrintDocument1.QueryPageSettings, Sub() items.Add(CInt(getPrivate(getPrivate(f, "printing"), "curContents")))
        initPrint() : print.prnItem(13) = True : print.prnItem(18) = True : print.prnItem(19) = True
        Dim t = answerModal(Function(m)
                                If prnPageCount <> 0 Then Return False  ' pages still being drawn
                                m.Close()
                                Return True
                            End Function)
        f.btnPreview.PerformClick()
        t.Stop()
        ' Distinct collapses the per-page entries to the items that printed anything.
        Assert.Equal({13, 18}, items.Distinct().ToArray())
        closeMain(f)
    End Sub

    <Fact>
    Sub TickedItemsWithNothingToPrintAreSkipped()
        ' No sub-beams: 7 (小梁リスト) and 8 (床組リスト) preview the pages of 8 alone. 19 alone,
        ' with 地反力の計算 off, has nothing to print.
        Dim f = ResultTests.calcModel(Sub()
                                          ' Slab set 1 is stripped of its sub-beam, and ReDim
                                          ' Preserve leaves only entry 0 of listSubBeam, so item 7
                                          ' has nothing to list.
                                          listSlabSet(1).dati(0) = 0 : listSlabSet(1).dati(7) = 0 : listSlabSet(1).dati(9) = 1
                                          ReDim Preserve listSubBeam(0)
                                      End Sub)
        Dim items As New List(Of Integer)
        AddHandler f.PrintDocument1.QueryPageSettings, Sub() items.Add(CInt(getPrivate(getPrivate(f, "printing"), "curContents")))
        ' ticked is assigned before each click and read by the timer when frmSetPrint appears;
        ' errors counts any form that is neither the settings dialog nor a preview.
        Dim ticked() As String = Nothing, errors = 0
        Dim t = answerModal(Function(m)
                                If TypeOf m Is frmSetPrint Then
                                    For Each c In allControls(m)
                                        If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = ticked.Contains(c.Name)
                                    Next
                                    Return pressButton(m, "プレビュー")
                                End If
                                ' A preview is waited for only while no error box has shown; once
                                ' one has, even a preview is closed at once.
                                If TypeOf m Is frmPreview AndAlso prnPageCount <> 0 AndAlso errors = 0 Then Return False
                                If Not TypeOf m Is frmPreview Then errors += 1
                                m.Close()
                                Return True
                            End Function)
        ticked = {"chkItem7", "chkItem8"}
        f.btnPrnStyle.PerformClick()
        Assert.Equal({8}, items.Distinct().ToArray())
        Assert.Equal(0, errors)
        items.Clear()
        ticked = {"chkItem19"}
        f.btnPrnStyle.PerformClick()
        t.Stop()
        Assert.Empty(items)
        Assert.Equal(1, errors)         ' 印刷する項目がありません
        closeMain(f)
    End Sub

    <Fact>
    Sub PreviewAfterPrintDrawsIntoThePreview()
        ' プレビュー, 印刷 and OK, then プレビュー again: the second preview must not go to the printer.
        Dim f = newModel()
        Dim previews As New List(Of Boolean)
        ' BeginPrint fires once per run, so previews records whether each run was a preview or
        ' went to the printer.
        AddHandler f.PrintDocument1.BeginPrint, Sub() previews.Add(f.PrintDocument1.PrintController.IsPreview)
        initPrint() : print.prnItem(0) = True
        Dim t = answerModal(Function(m)
                                If Not TypeOf m Is frmPreview Then Return pressButton(m, "OK")  ' the printer dialog
                                If prnPageCount <> 0 Then Return False
                                ' The first preview presses print (a non-preview run); on the
                                ' second preview, previews already holds two entries, so it is
                                ' closed instead.
                                If previews.Count = 1 Then CType(m, frmPreview).btnPrint.PerformClick() Else m.Close()
                                Return True
                            End Function)
        f.btnPreview.PerformClick()
        f.btnPreview.PerformClick()
        t.Stop()
        ' Expected runs: first preview, the print from it, then the second preview.
        Assert.Equal({True, False, True}, previews.ToArray())
        closeMain(f)
    End Sub

    <Fact>
    Sub PageSetupSetsTheOrientation()
        Dim f = startMain()
        Dim t = answerModal(Function(m)
                                ' The match on "andscape" finds the landscape radio button whether
                                ' its text starts with a capital or not.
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
