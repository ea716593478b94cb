Partial Public Class frmAutorizadosParentesco

    ''' <summary>
    ''' A person not yet in the list is registered first (data, photo, fingerprints); the list is
    ''' then loaded again so the new person can be chosen. When modifying, the detail of the person
    ''' being modified opens instead, and stays chosen after the reload.
    ''' </summary>
    Private Sub btnBuscaFolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscaFolio.Click
        Dim frmDetalle As New frmDetalleAutorizado
        If Not String.IsNullOrEmpty(sCveAutorizado) Then frmDetalle.sCvePersonaAutorizada = cbAutorizados.SelectedValue
        frmDetalle.ShowDialog()
        CargarAutorizados()
        If Not String.IsNullOrEmpty(sCveAutorizado) Then cbAutorizados.SelectedValue = sCveAutorizado
    End Sub

End Class
