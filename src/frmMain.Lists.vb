Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' 部材リストの編集. The list is written to pathList1 (a second list edited in the same dialog to
    ' pathList2) before the dialog opens, and read back when the dialog is cancelled.

    Private Sub lnkBeamList_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkBeamList.LinkClicked
        editList(New frmBeamList, AddressOf tempBeamList, AddressOf initBeamLv)
    End Sub

    Private Sub lnkWallList_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkWallList.LinkClicked
        editList(New frmWallList, AddressOf tempWallList, AddressOf initWallLv)
    End Sub

    ' 床荷重とスラブ
    Private Sub lnkLoadList_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkLoadList.LinkClicked
        editList(New frmLoadList, AddressOf tempLoadList, Nothing, AddressOf tempSlabList)
    End Sub

    Private Sub lnkSubBeam_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSubBeam.LinkClicked
        editList(New frmSubBeamList, AddressOf tempSubBeamList)
    End Sub

    Private Sub lnkSlabSet_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSlabSet.LinkClicked
        editList(New frmSlabSetList, AddressOf tempSlabSetList, AddressOf initSlabSetLv)
    End Sub

    Private Sub lnkUserLoadList_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkUserLoadList.LinkClicked
        editList(New frmUserLoadList, AddressOf tempUserLoadList, AddressOf initUserLoadLv)
    End Sub

    ''' <summary>
    ''' Opens a list dialog. keep is the list's temp*List routine (keep2 that of a second list),
    ''' lvInit the refresh of the tab's list view, where the list has one. After OK: names, depths
    ''' and cantilever lengths are drawn, and in elevation the level spacing depends on the beam
    ''' depths.
    ''' </summary>
    Private Sub editList(ByVal fr As Form, ByVal keep As Func(Of String, Integer, Integer),
                         Optional ByVal lvInit As Action = Nothing,
                         Optional ByVal keep2 As Func(Of String, Integer, Integer) = Nothing)
        ' The plan being edited is stored first so the delete checks see the current placements.
        If isPlanView Then putPlanData()
        Dim n As Integer = keep(pathList1, 0)
        Dim n2 As Integer = If(keep2 Is Nothing, 0, keep2(pathList2, 0))
        Using fr
            If fr.ShowDialog() = DialogResult.OK Then
                If lvInit IsNot Nothing Then lvInit()
                If Not isPlanView Then setScale()
                picCanvas.Refresh()
                setChanged(1)
            Else
                keep(pathList1, n)
                If keep2 IsNot Nothing Then keep2(pathList2, n2)
            End If
        End Using
        File.Delete(pathList1)
        If keep2 IsNot Nothing Then File.Delete(pathList2)
    End Sub

End Class
