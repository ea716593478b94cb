''' <summary>
''' The Registro items of Solicitudes Pendientes and Solicitudes en Trámite: frmAcciones on the
''' requests of the status each works on (1 pending, 2 in process); the change-of-status
''' button's caption picks the requests the form lists (CargarSolicitudes).
''' </summary>
Partial Public Class frmMain

    Private Sub opcSolPenRegistro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcSolPenRegistro.Click
        Dim frmToLoad As New frmAcciones
        frmToLoad.setEstado("1")
        frmToLoad.setNomPersona(BELDETOR.Framework.Util.Constants.NombreCompleto)
        frmToLoad.btnCambioEstado.Text = "&Tramitar"
        frmToLoad.MdiParent = Me
        frmToLoad.Text = "Registro de Solicitudes Pendientes"
        frmToLoad.Show()
    End Sub

    Private Sub opcSolTramRegistro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcSolTramRegistro.Click
        Dim frmToLoad As New frmAcciones
        frmToLoad.setEstado("2")
        frmToLoad.setNomPersona(BELDETOR.Framework.Util.Constants.NombreCompleto)
        frmToLoad.btnCambioEstado.Text = "&Inscribir"
        frmToLoad.MdiParent = Me
        frmToLoad.Text = "Registro de Solicitudes en Trámite"
        frmToLoad.Show()
    End Sub

End Class
