Public Class frmPreview

    ' Zoom choices of cboZoom in percent; 0 is the control's automatic fit.
    Dim zoomList() As Integer = {0, 50, 75, 100, 150, 200}

    Private Sub frmPreview_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' PrintPage adds one per page after the first, so once the control has drawn the preview
        ' this is the page count.
        prnMaxPage = 1

        ' The prev* values are 0 until a preview has been closed once in this session.
        If prevWidth > 0 Then
            Me.StartPosition = FormStartPosition.Manual
            Me.Bounds = New Rectangle(prevLeft, prevTop, prevWidth, prevHeight)
            If prevStat = FormWindowState.Maximized Then Me.WindowState = FormWindowState.Maximized
        End If
        ' The control is laid out anew for these but its pages are not printed again; that would
        ' need prnPageCount = 1 first.
        cboZoom.SelectedIndex = Math.Max(Array.IndexOf(zoomList, prevZoom), 0)
        btnTwoPage.Checked = (prevStyle = 2)
        PrintPreviewControl1.Columns = If(btnTwoPage.Checked, 2, 1)

        If colorMode > 0 Then
            setDarkMode()
        End If
    End Sub

    Private Sub setDarkMode()
        Dim bgColor = Color.FromArgb(56, 56, 56)
        Dim txtColor = Color.White

        Me.BackColor = bgColor
        Me.ForeColor = txtColor
        ToolStrip1.BackColor = bgColor
        ToolStrip1.ForeColor = txtColor
        PrintPreviewControl1.BackColor = bgColor
    End Sub

    Private Sub frmPreview_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A maximized window keeps its normal bounds in RestoreBounds.
        prevStat = If(Me.WindowState = FormWindowState.Maximized, FormWindowState.Maximized, FormWindowState.Normal)
        Dim rc As Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        prevLeft = rc.Left
        prevTop = rc.Top
        prevWidth = rc.Width
        prevHeight = rc.Height
        prevZoom = zoomList(cboZoom.SelectedIndex)
        prevStyle = PrintPreviewControl1.Columns
        ' Mono's preview leaves its own controller on the document, so a later Print would draw
        ' into the preview again instead of reaching the printer.
        If PrintPreviewControl1.Document IsNot Nothing Then
            PrintPreviewControl1.Document.PrintController = New Printing.StandardPrintController
        End If
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' The caller prints when the dialog returns OK.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        If PrintPreviewControl1.StartPage > 0 Then PrintPreviewControl1.StartPage -= 1
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        If PrintPreviewControl1.StartPage < prnMaxPage - 1 Then PrintPreviewControl1.StartPage += 1
    End Sub

    Private Sub PrintPreviewControl1_StartPageChanged(sender As Object, e As EventArgs) Handles PrintPreviewControl1.StartPageChanged
        setPageLabel()
    End Sub

    ' The page count is known only after the control has drawn the pages.
    Private Sub PrintPreviewControl1_Paint(sender As Object, e As PaintEventArgs) Handles PrintPreviewControl1.Paint
        setPageLabel()
    End Sub

    Private Sub setPageLabel()
        Dim s As String = (PrintPreviewControl1.StartPage + 1) & " / " & prnMaxPage
        If lblPage.Text <> s Then lblPage.Text = s
    End Sub

    Private Sub cboZoom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboZoom.SelectedIndexChanged
        If cboZoom.SelectedIndex = 0 Then
            PrintPreviewControl1.AutoZoom = True
        Else
            PrintPreviewControl1.Zoom = zoomList(cboZoom.SelectedIndex) / 100
        End If
    End Sub

    Private Sub btnTwoPage_Click(sender As Object, e As EventArgs) Handles btnTwoPage.Click
        PrintPreviewControl1.Columns = If(btnTwoPage.Checked, 2, 1)
    End Sub

End Class
