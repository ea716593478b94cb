''' <summary>
''' The Evaluación del Desarrollo menu items the other frmMain files leave without a handler.
''' </summary>
Partial Public Class frmMain

    Private Sub opcEvDCapturaEvaluacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcEvDCapturaEvaluacion.Click
        Dim frmToLoad As New frmCapturaEvaluacion
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    Private Sub opcEvDEliminaEvaluacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcEvDEliminaEvaluacion.Click
        Dim frmToLoad As New frmEliminaEvaluacion
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

End Class
