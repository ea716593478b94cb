Partial Public Class frmAutorizadosParentesco

    ''' <summary>
    ''' A person not yet in the list is registered first (data, photo, fingerprints); the list is
    ''' then loaded again so the new person can be chosen.
    ''' </summary>
    Private Sub btnBuscaFolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscaFolio.Click
        Dim frmDetalle As New frmDetalleAutorizado
        frmDetalle.ShowDialog()
        CargarAutorizados()
    End Sub

End Class
