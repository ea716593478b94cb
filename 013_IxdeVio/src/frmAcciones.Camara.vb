''' <summary>
''' The photo buttons of the child and of the tutor: frmCamara takes the photo and assigns it to
''' picNino or picAsegurado (FuncionAdicional picks which); the record's save stores it.
''' </summary>
Partial Public Class frmAcciones

    Private Sub btnNFotoNino_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNFotoNino.Click
        Dim frm As New frmCamara
        frm.FuncionAdicional = "Nino"
        frm.Owner = Me
        frm.ShowDialog()
    End Sub

    Private Sub btnAFotoAsegurado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAFotoAsegurado.Click
        Dim frm As New frmCamara
        frm.FuncionAdicional = "Asegurado"
        frm.Owner = Me
        frm.ShowDialog()
    End Sub

End Class
