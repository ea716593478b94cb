Option Compare Text

Imports System.Globalization
Imports System.Threading
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Framework.Logger
Imports BELDETOR.Framework.Util

''' <summary>
''' Members frmDocEstadistico calls: the sheet fillers that ReporteEstadistico runs
''' on tasks, the OpenOffice version of the signature file, the Word version of the attendance
''' receipt and the attendance lists' button.
''' </summary>
Partial Public Class frmDocEstadistico

    ''' <summary>
    ''' Set by ReporteEstadistico before it starts the sheet fillers: the open workbook, the report
    ''' rows and the send's receipt and date.
    ''' </summary>
    Private libroEstadistico As Microsoft.Office.Interop.Excel.Workbook
    Private datosEstadistico As List(Of ReporteEstadisticoDto)
    Private reciboEstadisticoEnvio As String
    Private fechaEnvioEstadistico As String

    ''' <summary>
    ''' Picks the unit's private key file, as btnExaminarCertificado picks its certificate.
    ''' </summary>
    Private Sub btnExaminarLlavePrivada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExaminarLlavePrivada.Click
        OFDSUA.FileName = ""
        tbArchivoLlavePrivada.Text = ""
        OFDSUA.Filter = "Llave Privada (*.key) | *.key"
        OFDSUA.ShowDialog()
        tbArchivoLlavePrivada.Text = OFDSUA.FileName
        If tbArchivoLlavePrivada.Text = "" Then
            tbArchivoLlavePrivada.Text = "C:\"
        End If
    End Sub

    ''' <summary>
    ''' The general statistics (iClasificacionReporte 1) on sheet 2.
    ''' </summary>
    Private Sub FiltraModalidad1()
        LlenarReporteEstadisticoGeneral(datosEstadistico.Where(Function(e) e.iClasificacionReporte = 1).ToList, libroEstadistico.Worksheets(2), reciboEstadisticoEnvio, fechaEnvioEstadistico)
    End Sub

    ''' <summary>
    ''' The insured-only statistics (iClasificacionReporte 2) on sheet 3.
    ''' </summary>
    Private Sub FiltroTEC01()
        LlenarReporteEstadisticoAsegurados(datosEstadistico.Where(Function(e) e.iClasificacionReporte = 2).ToList, libroEstadistico.Worksheets(3), reciboEstadisticoEnvio, fechaEnvioEstadistico)
    End Sub

    ''' <summary>
    ''' The continuity-of-service statistics (iClasificacionReporte 3) on sheet 4.
    ''' </summary>
    Private Sub FiltroModalidad4()
        LlenarReporteEstadisticoContinuidad(datosEstadistico.Where(Function(e) e.iClasificacionReporte = 3).ToList, libroEstadistico.Worksheets(4), reciboEstadisticoEnvio, fechaEnvioEstadistico)
    End Sub

    ''' <summary>
    ''' The Word version of ImpresionReporteAsistencia_OO: the same template and bookmarks.
    ''' </summary>
    Public Sub ImpresionReporteAsistencia(ByVal sReciboAsistencia As String, Optional ByVal FechaEnvio As String = "")
        Cursor.Current = Cursors.WaitCursor
        Dim oWord As Microsoft.Office.Interop.Word.Application = Reports.GetWordApplication(Constants.gsAppPath & "ReciboAsistencia.doc")
        Dim oDocument As Microsoft.Office.Interop.Word.Document = oWord.Documents(1)
        If FechaEnvio = "" Then
            oDocument.Bookmarks("Mes").Range.Text = Format(Now(), "dd/MM/yyyy hh:mm tt")
        Else
            oDocument.Bookmarks("Mes").Range.Text = CDate(FechaEnvio).ToLongDateString()
        End If
        oDocument.Bookmarks("Guarderia").Range.Text = Trim(Constants.gsCveNumeroUnidad) & " " & Constants.gsDescUnidad.Trim
        oDocument.Bookmarks("Recibo").Range.Text = Trim(sReciboAsistencia)
        oWord.Visible = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The OpenOffice version of ArchivoFirmaExcel: the same file, one row per report row from row 2,
    ''' the same 50 columns.
    ''' </summary>
    Private Sub ArchivoFirmaOpenOfficce(ByVal path As String, ByRef parametros As Integer(), ByRef listReporteEstadistico As List(Of ReporteEstadisticoDto))
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim salvaFormatoMoneda As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
            Dim oDoc As Object = OOoTools.OpenDocumentOpenOffice(path)
            Dim oSheet As Object = oDoc.Sheets.getByIndex(0)
            Dim i As Integer = 1
            For Each renglon As ReporteEstadisticoDto In listReporteEstadistico
                Dim valores As Object() = {renglon.sCveNumeroUnidad, renglon.sCveEsquema, renglon.sCveLocalidad, renglon.sCveTipoMovimiento,
                    renglon.siAnio, renglon.iMes, renglon.iDiasLaborados, renglon.sCveDelegacion, renglon.iMadresAsegurados,
                    renglon.iPadresAsegurados, renglon.iMadresDRARONO, renglon.iPadresDRARONO, renglon.sCveNumeroSala,
                    renglon.iCapacidadInstalada, renglon.iPoblacionMesAnterior, renglon.iNinosEntran, renglon.iNinosSalen,
                    renglon.sMesAnterior, renglon.siAsegurados, renglon.siUsuariosAsegurados, renglon.siNinos, renglon.siTotalDRARONO,
                    renglon.iSolicitudesPendientesAsegurados, renglon.iSolicitudesPendientesDRARONO, renglon.iFaltasJustificadas,
                    renglon.sMesSiguiente, renglon.iPoblacionNinos, renglon.iPoblacionNinas, renglon.iPoblacionFinmes,
                    renglon.iAsistencias, parametros(i - 1), renglon.iAlinicioMes, renglon.iDuranteMes, renglon.iTotalInscripciones,
                    renglon.iRetirosLimiteEdad, renglon.iRetirosOtrasCausas, renglon.iTotalRetiros, renglon.iDiasPorSala,
                    renglon.iFaltasInjustificadas, renglon.iTotalFaltas, renglon.iNinosAseguradas, renglon.iNinosDRARONO,
                    renglon.fFactorNinoPorSala, renglon.iTotalSolicitudesPendientes, renglon.iSolicitudesTramite, renglon.iBecadosSEP,
                    renglon.iDispAutorizada, renglon.iDispSugerida, renglon.dFechaUltimoDiaServicio, renglon.iDiasHabiles}
                For c As Integer = 0 To valores.Length - 1
                    oSheet.getCellByPosition(c, i).String = If(valores(c) Is Nothing, "", CStr(valores(c)))
                Next
                i += 1
            Next
        Catch ex As Exception
            CommonLogger.EscribeLog("EnvioEstadisticoEnviarCmd - ArchivoFirmaOpenOfficce : Ha Ocurrido Un Error Al Generar el Archivo de Firma en OpenOffice | Error: " & ex.Message)
            Throw New Exception("ArchivoFirmaOpenOfficce: " & ex.Message)
        Finally
            OOoTools.DisconnectOpenOffice(False)
            Thread.CurrentThread.CurrentCulture = salvaFormatoMoneda
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Saves the chosen month's attendance lists (every shift and room of the unit, as the send
    ''' builds them) to the file the user picks, as XML.
    ''' </summary>
    Private Sub btnGenerarListasAsistencias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerarListasAsistencias.Click
        Dim envio As New BELDETOR.Dto.WebServices.EnvioDocumentoDto()
        envio.sMesInfo = dtMes.Value.Year.ToString + dtMes.Value.Month.ToString.PadLeft(2, "0")
        Dim cmdListas As New BELDETOR.Command.Interfases.IntGenerarListasAsistenciasCmd(envio)
        dc = cmdListas.Execute()
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Envio de Documentos", "- Generar Listas de Asistencias :", dc)
            Else
                RedirectToValidationForm("Envio de Documentos", "- Generar Listas de Asistencias :", dc)
            End If
            Exit Sub
        End If
        SFDSUA.FileName = "ListaAsistencia" & envio.sMesInfo & ".xml"
        SFDSUA.Filter = "Listas de Asistencias (*.xml) | *.xml"
        If SFDSUA.ShowDialog() <> DialogResult.OK Then Exit Sub
        Using archivo As New System.IO.StreamWriter(SFDSUA.FileName)
            Dim serializador As New System.Xml.Serialization.XmlSerializer(GetType(List(Of BELDETOR.Dto.WebServices.ListaAsistenciaDto)))
            serializador.Serialize(archivo, cmdListas.GetResultListaAsistencias())
        End Using
        lblMsgGenerarLA.Text = "Las listas de asistencias se generaron en " & SFDSUA.FileName
    End Sub

End Class
