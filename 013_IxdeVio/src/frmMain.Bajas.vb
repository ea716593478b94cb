''' <summary>
''' The menu items of Bajas: the withdrawal register (frmBajaRegistro).
''' </summary>
Partial Public Class frmMain

    Private Sub opcBajasRegistro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcBajasRegistro.Click
        Dim frmToLoad As New frmBajaRegistro
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

End Class
