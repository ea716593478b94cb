''' <summary>
''' The menu items of Solicitudes Pendientes and Solicitudes en Trámite that list the requests:
''' frmListaSolicitud with the status it lists (1 pending, 2 in process).
''' </summary>
Partial Public Class frmMain

    Private Sub opcSolPenListadoSolPendientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcSolPenListadoSolPendientes.Click
        Dim frmToLoad As New frmListaSolicitud
        frmToLoad.tipo = 1
        frmToLoad.MdiParent = Me
        frmToLoad.Text = "Listado de Solicitudes Pendientes"
        frmToLoad.Show()
    End Sub

    Private Sub opcSolTramListadoSolTramite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcSolTramListadoSolTramite.Click
        Dim frmToLoad As New frmListaSolicitud
        frmToLoad.tipo = 2
        frmToLoad.MdiParent = Me
        frmToLoad.Text = "Listado de Solicitudes en Trámite"
        frmToLoad.Show()
    End Sub

End Class
