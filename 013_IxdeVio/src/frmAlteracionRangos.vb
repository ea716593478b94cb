''' <summary>
''' Asks for the date range of the weight-change report; the caller reads dtInicial and dtFinal
''' after the dialog closes.
''' </summary>
Public Class frmAlteracionRangos

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Close()
    End Sub

End Class
