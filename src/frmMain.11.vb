Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' 部材リストの編集. The list is written to pathList1 (a second list edited in the same dialog to
    ' pathList2) before the dialog opens, and read back when the dialog is cancelled.

    Private Sub lnkBeamList_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkBeamList.LinkClicked
        Dim n As Integer = tempBeamList(pathList1)
        Using fr As New frmBeamList
            If fr.ShowDialog() = DialogResult.OK Then
                initBeamLv()
                listEdited()
            Else
                tempBeamList(pathList1, n)
            End If
        End Using
        File.Delete(pathList1)
    End Sub

    Private Sub lnkWallList_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkWallList.LinkClicked
        Dim n As Integer = tempWallList(pathList1)
        Using fr As New frmWallList
            If fr.ShowDialog() = DialogResult.OK Then
                initWallLv()
                listEdited()
            Else
                tempWallList(pathList1, n)
            End If
        End Using
        File.Delete(pathList1)
    End Sub

    ' 床荷重とスラブ
    Private Sub lnkLoadList_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkLoadList.LinkClicked
        Dim n As Integer = tempLoadList(pathList1)
        Dim n2 As Integer = tempSlabList(pathList2)
        Using fr As New frmLoadList
            If fr.ShowDialog() = DialogResult.OK Then
                listEdited()
            Else
                tempLoadList(pathList1, n)
                tempSlabList(pathList2, n2)
            End If
        End Using
        File.Delete(pathList1)
        File.Delete(pathList2)
    End Sub

    Private Sub lnkSubBeam_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSubBeam.LinkClicked
        Dim n As Integer = tempSubBeamList(pathList1)
        Using fr As New frmSubBeamList
            If fr.ShowDialog() = DialogResult.OK Then
                listEdited()
            Else
                tempSubBeamList(pathList1, n)
            End If
        End Using
        File.Delete(pathList1)
    End Sub

    Private Sub lnkSlabSet_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSlabSet.LinkClicked
        Dim n As Integer = tempSlabSetList(pathList1)
        Using fr As New frmSlabSetList
            If fr.ShowDialog() = DialogResult.OK Then
                initSlabSetLv()
                listEdited()
            Else
                tempSlabSetList(pathList1, n)
            End If
        End Using
        File.Delete(pathList1)
    End Sub

    Private Sub lnkUserLoadList_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkUserLoadList.LinkClicked
        Dim n As Integer = tempUserLoadList(pathList1)
        Using fr As New frmUserLoadList
            If fr.ShowDialog() = DialogResult.OK Then
                initUserLoadLv()
                listEdited()
            Else
                tempUserLoadList(pathList1, n)
            End If
        End Using
        File.Delete(pathList1)
    End Sub

    ''' <summary>
    ''' After a list dialog's OK: names, depths and cantilever lengths are drawn, and in elevation
    ''' the level spacing depends on the beam depths.
    ''' </summary>
    Private Sub listEdited()
        If Not isPlanView Then setScale()
        picCanvas.Refresh()
        setChanged(1)
    End Sub

End Class
