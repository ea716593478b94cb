''' <summary>
''' Interfaces › Documentos Estadísticos: the monthly statistics sent to central and their receipts.
''' </summary>
Partial Public Class frmMain

    Private Sub opcIntDocEstadisticos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles opcIntDocEstadisticos.Click
        Dim frmToLoad As New frmDocEstadistico
        frmToLoad.MdiParent = Me
        frmToLoad.Show()
    End Sub

    ''' <summary>
    ''' Interfaces › SINDO: checks with central the rights validity of the tutors of the enrolled
    ''' children (requests in status 3) for the current half-month period, then of the tutors of the
    ''' pending requests (status 1).
    ''' </summary>
    Private Sub opcIntSINDO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles opcIntSINDO.Click
        Cursor = Cursors.WaitCursor
        Dim inscritos As New BELDETOR.Command.WebServices.WebServicesBuscarAseguradosEstatusSolicitudCmd(3)
        dc = inscritos.Execute()
        ' The two checks report a failure when they are given nobody to check, so an empty list is skipped.
        If dc.Count = 0 AndAlso inscritos.GetResult().Count > 0 Then
            Dim vigencia As New BELDETOR.Dto.WebServices.VigenciaDto
            vigencia.iPeriodo = If(Date.Today.Day <= 15, 1, 2)
            vigencia.iMes = Date.Today.Month
            vigencia.iAnio = Date.Today.Year
            vigencia.sSala = ""
            dc = New IxdeVio.Web.Service.Proxy.Vigencia.WebServicesVerificarInscritosCmd(inscritos.GetResult(), vigencia).Execute()
        End If
        If dc.Count = 0 Then
            Dim pendientes As New BELDETOR.Command.WebServices.WebServicesBuscarAseguradosEstatusSolicitudCmd(1)
            dc = pendientes.Execute()
            If dc.Count = 0 AndAlso pendientes.GetResult().Count > 0 Then dc = New IxdeVio.Web.Service.Proxy.Vigencia.WebServicesVerificarSolicitudesCmd(pendientes.GetResult()).Execute()
        End If
        Cursor = Cursors.Default
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("S I A G", "- Verificación de Vigencia SINDO :", dc)
            Else
                RedirectToValidationForm("S I A G", "- Verificación de Vigencia SINDO :", dc)
            End If
        Else
            MsgBox("La verificación de vigencia de derechos terminó correctamente.", MsgBoxStyle.Information, "SINDO")
        End If
    End Sub

End Class
