''' <summary>
''' Asks the user to confirm a database job before it runs. frmMain fills the four labels and the
''' picture; the title names the job that Aceptar starts in frmBackUpBD.
''' </summary>
Public Class frmAviso

    ''' <summary>
    ''' frmBackUpBD's iAccion for the notice's title: 1 restores, 2 backs up, 3 shrinks the log.
    ''' </summary>
    Public Function AccionRespaldo() As Integer
        Select Case lblTituloAviso.Text
            Case "Recuperar Respaldo"
                Return 1
            Case "Generar Respaldo"
                Return 2
            Case "Mantenimiento a Base de Datos"
                Return 3
        End Select
        Return 0
    End Function

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim frmToLoad As New frmBackUpBD
        frmToLoad.iAccion = AccionRespaldo()
        frmToLoad.lblBackup.Text = lblTituloAviso.Text
        Me.Hide()
        frmToLoad.ShowDialog()
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
End Class
