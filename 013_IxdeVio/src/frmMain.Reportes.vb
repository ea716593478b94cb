''' <summary>
''' Expediente › Reportes and Control de Población › Reportes: both open the reports window.
''' </summary>
Partial Public Class frmMain

    Private Sub opcExpReportes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles opcExpReportes.Click, opcCtrlPobReportes.Click
        Dim frmToLoad As New frmReportes
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

End Class
