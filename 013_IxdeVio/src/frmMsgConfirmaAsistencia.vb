' Confirmation dialog: each button stores the choice in the shared
' Constants.gnMsgConfirmaAsistencia flag, then closes the form.
Imports BELDETOR.Framework.Util

Public Class frmMsgConfirmaAsistencia

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' 1 marks acceptance.
        Constants.gnMsgConfirmaAsistencia = 1
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' 0 marks cancellation; closing the form any other way leaves the flag unchanged.
        Constants.gnMsgConfirmaAsistencia = 0
        Me.Close()
    End Sub

End Class
