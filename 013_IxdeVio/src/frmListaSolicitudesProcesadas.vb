Imports BELDETOR.Dto
Imports BELDETOR.Dto.Inscripcion


''' <summary>
''' Grid columns bind by DataPropertyName, so any bound source needs dcFolio, sCURPNino, icveEstatus
''' and sObservaciones members.
''' </summary>
Public Class frmListaSolicitudesProcesadas

    Dim dtoSolicitudExtended As New SolicitudExtendedDto
    Dim listSolicitudPendiente As New List(Of SolicitudPendienteDto)
    Dim listSolicitudesProcesadas As New List(Of SolicitudDto)

    Private Sub frmListaSolicitudesProcesadas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgvSolicitudes.Enabled = True

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Me.Close()
    End Sub
End Class
