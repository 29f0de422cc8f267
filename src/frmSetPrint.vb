Public Class frmSetPrint

    ''' <summary>
    ''' calcDone of the caller. While it is 0 there are no results, so the items 11 to 22 are
    ''' disabled (TPrint skips them anyway).
    ''' </summary>
    Public done As Integer

    ''' <summary>
    ''' What the caller does after OK: 0 nothing (完了), 1 print (印刷), 2 preview (プレビュー).
    ''' </summary>
    Public job As Integer

    ' prnItem index i is shown by chkItem(i); only 0 to 22 have a title in TPrint.
    Dim chkItem() As CheckBox

    Private Sub frmSetPrint_Load(sender As Object, e As EventArgs) Handles Me.Load
        chkItem = {chkItem0, chkItem1, chkItem2, chkItem3, chkItem4, chkItem5, chkItem6, chkItem7,
            chkItem8, chkItem9, chkItem10, chkItem11, chkItem12, chkItem13, chkItem14, chkItem15,
            chkItem16, chkItem17, chkItem18, chkItem19, chkItem20, chkItem21, chkItem22}

        txtTitle.Text = print.title
        txtPageNum.Text = print.pageNum
        cboScale.Text = print.scale
        For i As Integer = 0 To chkItem.Length - 1
            chkItem(i).Checked = print.prnItem(i)
            If done = 0 And i >= 11 Then chkItem(i).Enabled = False
        Next

        If colorMode > 0 Then
            setDarkMode()
        End If
    End Sub

    Private Sub setDarkMode()
        Dim bgColor = Color.FromArgb(56, 56, 56)
        Dim lbColor = Color.FromArgb(64, 64, 64)
        Dim txtColor = Color.White

        Me.BackColor = bgColor
        Me.ForeColor = txtColor
        GroupBox1.ForeColor = txtColor
        GroupBox2.ForeColor = txtColor
        For Each cntl As Control In MainModule.allTextBox(Me)
            cntl.BackColor = lbColor
            cntl.ForeColor = txtColor
        Next
        For Each cntl As Control In MainModule.allComboBox(Me)
            cntl.BackColor = lbColor
            cntl.ForeColor = txtColor
        Next
        MainModule.setDarkButton(btnPrint)
        MainModule.setDarkButton(btnPreview)
        MainModule.setDarkButton(btnOk)
        MainModule.setDarkButton(btnCancel)
    End Sub

    ' The three buttons store the settings the same way and differ only in job.
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click, btnPrint.Click, btnPreview.Click
        If sender Is btnPrint Then
            job = 1
        ElseIf sender Is btnPreview Then
            job = 2
        Else
            job = 0
        End If

        print.title = txtTitle.Text
        print.pageNum = strToInt(txtPageNum.Text)
        print.scale = CInt(cboScale.Text)
        ' Items 23 to 25 stay as they are: TPrint has no title for them.
        For i As Integer = 0 To chkItem.Length - 1
            print.prnItem(i) = chkItem(i).Checked
        Next

        Me.DialogResult = DialogResult.OK
    End Sub

End Class
