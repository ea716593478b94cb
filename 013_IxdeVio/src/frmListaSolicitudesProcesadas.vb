' Shows the requests received from the web service in a grid, along with how many there are. The
' constructor copies each incoming item into a local SolicitudDto, the Load handler binds that
' list to the grid, and the accept button closes the form.
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Inscripcion


Public Class frmListaSolicitudesProcesadas

    Dim dtoSolicitudExtended As New SolicitudExtendedDto
    Dim listSolicitudPendiente As New List(Of SolicitudPendienteDto)
    ''' <summary>
    ''' Filled only by the constructor and bound to the grid on Load.
    ''' </summary>
    Dim listSolicitudesProcesadas As New List(Of SolicitudDto)

    ''' <summary>
    ''' The online requests a download (frmAcciones.DescargaSolicitudes) saved or found saved
    ''' already: DescargaSolicitudesCmd.GetListaCorrectas, with their folio, child, status and
    ''' central's observations.
    ''' </summary>
    Public Sub New(ByVal procesadas As List(Of IxdeVio.Web.Service.wsInscripcion.SolicitudDto))
        InitializeComponent()
        For Each s As IxdeVio.Web.Service.wsInscripcion.SolicitudDto In procesadas
            ' Keeps only the folio, the child's CURP, the status and the observations; each item's
            ' Menor must be set, because its CURP is read directly.
            listSolicitudesProcesadas.Add(New SolicitudDto With {.dcFolio = s.dcFolio, .sCURPNino = s.Menor.sCURPNino, .iCveEstatus = s.iCveEstatus, .sObservaciones = s.sObservaciones})
        Next
    End Sub

    Private Sub frmListaSolicitudesProcesadas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgvSolicitudes.Enabled = True
        ' With automatic columns off, the grid shows only the columns already defined on it, not
        ' one per DTO property.
        dgvSolicitudes.AutoGenerateColumns = False
        dgvSolicitudes.DataSource = listSolicitudesProcesadas
        ' Counts the copied list, so three incoming requests show "3".
        TxtSolProcesadas.Text = listSolicitudesProcesadas.Count.ToString()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Me.Close()
    End Sub
End Class
