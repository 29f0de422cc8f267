Imports System.Drawing.Printing

' The report dialogs on their own; the jobs through frmMain's menus are tested with frmMain.
Public Class FormsTests
    Inherits WindowTest

    ''' <summary>
    ''' With done = 0, prnItem(12), set before the dialog opens, is still true afterwards, although
    ''' only item 0 was checked in the dialog.
    ''' </summary>
    <Fact>
    Sub SetPrintWithoutResultsKeepsResultItems()
        initPrint()
        print.prnItem(12) = True
        Dim fr As New frmSetPrint With {.done = 0}
        Dim t = answerModal(Function(f)
                                Dim d = Assert.IsType(Of frmSetPrint)(f)
                                ' done = 0 leaves both result checkboxes, 11 and 22, disabled.
                                Assert.False(d.chkItem11.Enabled Or d.chkItem22.Enabled)
                                d.txtTitle.Text = "試験"
                                d.txtPageNum.Text = "3"
                                d.cboScale.Text = "200"
                                d.chkItem0.Checked = True
                                ' Preview closes the dialog with OK and sets job to 2, which is
                                ' checked after ShowDialog returns.
                                d.btnPreview.PerformClick()
                                Return True
                            End Function)
        Assert.Equal(DialogResult.OK, fr.ShowDialog())
        t.Stop()
        Assert.Equal(2, fr.job)
        Assert.Equal({"試験", "3", "200"}, {print.title, print.pageNum.ToString(), print.scale.ToString()})
        Assert.True(print.prnItem(0) And print.prnItem(12) And Not print.prnItem(1))
    End Sub

    <Fact>
    Sub SetPrintCancelChangesNothing()
        initPrint()
        ' With done = 2, result item 22 is enabled, and after initPrint the scale starts at 100.
        Dim fr As New frmSetPrint With {.done = 2}
        Dim t = answerModal(Function(f)
                                Dim d = Assert.IsType(Of frmSetPrint)(f)
                                Assert.True(d.chkItem22.Enabled)
                                Assert.Equal("100", d.cboScale.Text)
                                d.txtPageNum.Text = "9"
                                d.chkItem22.Checked = True
                                d.btnCancel.PerformClick()
                                Return True
                            End Function)
        ' Cancel keeps the page number at its initial 1 and item 22 off, despite the edits made in
        ' the dialog.
        Assert.Equal(DialogResult.Cancel, fr.ShowDialog())
        t.Stop()
        Assert.Equal(1, print.pageNum)
        Assert.False(print.prnItem(22))
    End Sub

    <Fact>
    Sub PreviewShowsEveryPageAndKeepsItsWindow()
        ' Pages as frmMain's PrintPage makes them: prnPageCount runs from 1 and is 0 when done.
        Dim doc As New PrintDocument
        ' Traced: on page 1, HasMorePages is true, the count becomes 2 and prnMaxPage rises by
        ' one; on page 2 the count becomes 3 and prnMaxPage rises again; on page 3, HasMorePages
        ' is false and the count returns to 0. Any render after that draws nothing.
        AddHandler doc.PrintPage, Sub(s, e)
                                      If prnPageCount = 0 Then Exit Sub
                                      e.Graphics.DrawString("頁 " & prnPageCount, SystemFonts.DefaultFont, Brushes.Black, 100, 100)
                                      e.HasMorePages = prnPageCount < 3
                                      prnPageCount = If(e.HasMorePages, prnPageCount + 1, 0)
                                      If e.HasMorePages Then prnMaxPage += 1
                                  End Sub
        prnPageCount = 1
        ' prevWidth is zeroed so the final check shows that the preview set it to its own width.
        prevWidth = 0
        Dim fr As New frmPreview
        fr.PrintPreviewControl1.Document = doc
        Dim t = answerModal(Function(f)
                                Dim p = Assert.IsType(Of frmPreview)(f)
                                ' Waits until all three pages have been laid out before pressing
                                ' anything.
                                If prnMaxPage < 3 Then Return False
                                p.btnNext.PerformClick()
                                p.btnNext.PerformClick()
                                p.btnNext.PerformClick()
                                ' Three Next clicks from page 0 stop at StartPage 2, the last of
                                ' the three pages.
                                Assert.Equal(2, p.PrintPreviewControl1.StartPage)
                                p.btnPrint.PerformClick()
                                Return True
                            End Function)
        ' Print closes the preview with OK.
        Assert.Equal(DialogResult.OK, fr.ShowDialog())
        t.Stop()
        Assert.Equal(3, prnMaxPage)
        Assert.Equal(fr.Width, prevWidth)
    End Sub

End Class
