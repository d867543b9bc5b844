' Double-clicking a tree node opens a modal frmPower dialog for the type string that
' DataPowerType.getDataPowerType returns from the node's text.
Imports Model.Constant
Partial Class frmMenu

    Private Sub TV_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TV.AfterSelect

    End Sub

    Private Sub TV_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TV.NodeMouseDoubleClick
        Dim strType As String = DataPowerType.getDataPowerType(e.Node.Text)
        ' Using disposes the dialog once ShowDialog returns, because a form shown modally is not
        ' disposed when it closes.
        Using frmDataPower As New frmPower(strType)
            frmDataPower.ShowDialog()
        End Using
    End Sub

    Private Sub frmMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
