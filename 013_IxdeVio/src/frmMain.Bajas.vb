''' <summary>
''' The menu items of Bajas: the withdrawal register (frmBajaRegistro) and the withdrawals report
''' (frmBajaReporte).
''' </summary>
Partial Public Class frmMain

    Private Sub opcBajasRegistro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcBajasRegistro.Click
        Dim frmToLoad As New frmBajaRegistro
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcBajasReportes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcBajasReportes.Click
        Dim frmToLoad As New frmBajaReporte
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

End Class
