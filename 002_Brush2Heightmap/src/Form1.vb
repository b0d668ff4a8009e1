''' <summary>
''' Main window that loads a T3D from a file or the clipboard. It lists the names of actors that
''' have a Model and opens the heightmap window for the one brush the user selects. curT3D holds the
''' last loaded data and is shared by the list refresh and the button handler.
''' </summary>
Public Class Form1
    Private curT3D As GlobalStuff.T3D
    Private Sub OpenFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenFileToolStripMenuItem.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            curT3D = GlobalStuff.T3D.FromFile(OpenFileDialog1.FileName)
            RefreshActorList()
        End If
    End Sub
    Private Sub OpenClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenClipboardToolStripMenuItem.Click
        curT3D = GlobalStuff.T3D.FromString(My.Computer.Clipboard.GetText())
        RefreshActorList()
    End Sub
    ''' <summary>
    ''' curT3D must already be loaded, because reading ActorList on Nothing throws. Actors without a
    ''' Model are left out, and the names are sorted alphabetically.
    ''' </summary>
    Public Sub RefreshActorList()
        lbBrushes.BeginUpdate()
        lbBrushes.Items.Clear()
        Dim brushNames As New List(Of String)
        For x As Integer = 0 To curT3D.ActorList.Count - 1
            If curT3D.ActorList(x).Model IsNot Nothing Then
                brushNames.Add(curT3D.ActorList(x).Name)
            End If
        Next
        brushNames.Sort()
        For x As Integer = 0 To brushNames.Count - 1
            lbBrushes.Items.Add(brushNames(x))
        Next
        lbBrushes.EndUpdate()
    End Sub

    Private Sub btnCreateHeightmap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateHeightmap.Click
        If lbBrushes.SelectedItems.Count = 1 Then
            ' Find returns the first actor with the selected name, so if several actors share a
            ' name, the first one in the list is used.
            BrushToHeightmap.ShowForBrush(curT3D.ActorList.Find(Function(x) x.Name = lbBrushes.SelectedItem))
        End If
    End Sub


End Class
