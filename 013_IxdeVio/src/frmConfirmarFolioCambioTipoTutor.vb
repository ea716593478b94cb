Option Compare Text

Public Class frmConfirmarFolioCambioTipoTutor
    Public folioParam As String

    ' The user types the application's folio again; only a match confirms the change on the owner.
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If txtFolio.Text.Trim() = "" Then
            MsgBox("Se requiere el Folio", MsgBoxStyle.Exclamation, "Confirmar Folio")
            Return
        End If

        ' Option Compare Text makes this match case-insensitive. Only the typed folio is trimmed;
        ' folioParam is compared as it stands.
        If txtFolio.Text.Trim() <> folioParam Then
            MsgBox("El Folio no coincide con el de la solicitud.", MsgBoxStyle.Exclamation, "Confirmar Folio")
            Return
        End If

        ' The owner must be a frmRealizarCambioTipoTutor, or this assignment throws
        ' InvalidCastException.
        Dim parent As frmRealizarCambioTipoTutor = Owner
        parent.folioConfirmado = True
        Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Closes without setting folioConfirmado, so the owner's flag keeps its previous value.
        Close()
    End Sub
End Class
