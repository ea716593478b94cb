''' <summary>
''' Interfaces › Documentos Estadísticos: the monthly statistics sent to central and their receipts.
''' </summary>
Partial Public Class frmMain

    Private Sub opcIntDocEstadisticos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles opcIntDocEstadisticos.Click
        Dim frmToLoad As New frmDocEstadistico
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

End Class
