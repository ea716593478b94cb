' Fills a preformatted Excel statistics sheet for one period. It writes a header block from the
' first DTO and from form values, one row per room starting at row 18, a totals row at 39, and the
' send-date and receipt lines. The room list is walked twice in the same order. The first pass
' writes every column except Q and collects attendance into separate regular and special buffers;
' the second reads back daily averages computed from those buffers into column Q. Because both
' passes advance their own counters identically, position k of each averages array lines up with
' the k-th regular or special room.
Option Compare Text
Option Explicit On
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Framework.Util

Partial Public Class frmDocEstadistico
    Inherits AbstractForm
#Region "Meétodos"


    ''' <summary>
    ''' Expects a non-empty list, since header values and the worked-days count are read from item
    ''' 0; an empty list fails at the first index. An empty fechaEnvio means the current moment is
    ''' stamped as the send date.
    ''' </summary>
    Public Sub LlenarReporteEstadisticoGeneral(listaReporteEstadistico As List(Of ReporteEstadisticoDto), _
                                               ByVal hojaExcel As Microsoft.Office.Interop.Excel.Worksheet, _
                                               ByVal reciboEstadistico As String, _
                                               Optional fechaEnvio As String = "")

        ' Buffers hold 11 regular-room and 4 special-room attendance figures (indices 0-10 and
        ' 0-3), matching the fixed argument slots of Promedio_Diario_de_Asistencia below; slots no
        ' room fills stay 0.
        Dim asiste_reg(10) As Integer
        Dim sala_reg As Integer = 0
        Dim asiste_esp(3) As Integer
        Dim sala_esp As Integer = 0

        Dim datosReporte As ReporteEstadisticoDto = listaReporteEstadistico(0)

        hojaExcel.Cells(7, "M") = Trim(datosReporte.sNombreEsquema.ToUpper())
        hojaExcel.Cells(10, "B") = "General"

        ' Year and month come from the form's dtMes control, not from the DTO data.
        hojaExcel.Cells(10, "N") = dtMes.Value.Year
        hojaExcel.Cells(10, "T") = dtMes.Value.Month

        hojaExcel.Cells(9, "AB") = Trim(datosReporte.iDiasHabiles.ToString())
        hojaExcel.Cells(10, "AB") = Trim(datosReporte.iDiasLaborados.ToString())

        hojaExcel.Cells(11, "B") = Constants.gsCveDelegacion & "-" + Trim(deleg)

        hojaExcel.Cells(11, "N") = Constants.gsCveLocalidad + "-" + Constants.gsDescLocalidad
        hojaExcel.Cells(13, "B") = Constants.gsCveEsquema + "-" + Trim(Constants.gsCveNumeroUnidad) + " " + Trim(uni)

        hojaExcel.Cells(44, "C") = "000001"

        ' Row 13 takes the mothers' counts and row 14 the fathers' counts, in the column pairs Y,
        ' AA, AC and AE.
        hojaExcel.Cells(13, "Y") = datosReporte.iMadresAsegurados.ToString() 'Padres asegurados
        hojaExcel.Cells(14, "Y") = datosReporte.iPadresAsegurados.ToString()

        hojaExcel.Cells(13, "AA") = datosReporte.iMadresDRARONO.ToString() 'Padres DRARONO
        hojaExcel.Cells(14, "AA") = datosReporte.iPadresDRARONO.ToString()

        hojaExcel.Cells(13, "AC") = datosReporte.iMadresBecariosDRARONO.ToString() 'Padres becarios
        hojaExcel.Cells(14, "AC") = datosReporte.iPadresBecariosDRARONO.ToString()

        hojaExcel.Cells(13, "AE") = datosReporte.iMadresContinuidad.ToString() 'Padres continuida
        hojaExcel.Cells(14, "AE") = datosReporte.iPadresContinuidad.ToString()


        ' y is the sheet row, starting at the first room row 18, while x indexes the list.
        Dim y As Integer = 18
        Dim x As Short
        Dim i As Integer

        x = 0
        i = listaReporteEstadistico.Count

        Dim reporteEstadistico As ReporteEstadisticoDto = New ReporteEstadisticoDto()
        While (x < i)
            reporteEstadistico = listaReporteEstadistico(x)

            ' A room is classified by comparing its built level key against salasRegulares and
            ' salasEspeciales; Option Compare Text makes these string tests case-insensitive. A
            ' room matching neither still gets its row but buffers no attendance, and one matching
            ' both lands in both buffers.
            If salasRegulares.Any(Function(f) f = ReporteEstadisticoDto.ConstruyeTipoNivelEstadistico(reporteEstadistico.sCveNumeroSala)) Then
                asiste_reg(sala_reg) = Val(reporteEstadistico.iAsistencias)
                sala_reg += 1
            End If

            If salasEspeciales.Any(Function(f) f = ReporteEstadisticoDto.ConstruyeTipoNivelEstadistico(reporteEstadistico.sCveNumeroSala)) Then
                asiste_esp(sala_esp) = Val(reporteEstadistico.iAsistencias)
                sala_esp += 1
            End If


            hojaExcel.Cells(y, "A") = reporteEstadistico.sDescripcionSala
            hojaExcel.Cells(y, "B") = reporteEstadistico.iCapacidadInstalada.ToString()

            hojaExcel.Cells(y, "C") = reporteEstadistico.iPoblacionMesAnterior.ToString()
            hojaExcel.Cells(y, "D") = reporteEstadistico.iNinosEntran.ToString()
            hojaExcel.Cells(y, "E") = reporteEstadistico.iNinosSalen.ToString()
            hojaExcel.Cells(y, "F") = reporteEstadistico.iAlinicioMes.ToString()
            hojaExcel.Cells(y, "G") = reporteEstadistico.iDuranteMes.ToString()
            hojaExcel.Cells(y, "H") = reporteEstadistico.iTotalInscripciones.ToString()
            hojaExcel.Cells(y, "I") = reporteEstadistico.iRetirosLimiteEdad.ToString()
            hojaExcel.Cells(y, "J") = reporteEstadistico.iRetirosOtrasCausas.ToString()
            hojaExcel.Cells(y, "K") = reporteEstadistico.iTotalRetiros.ToString()
            hojaExcel.Cells(y, "L") = reporteEstadistico.iPoblacionNinas.ToString()
            hojaExcel.Cells(y, "M") = reporteEstadistico.iPoblacionNinos.ToString()
            hojaExcel.Cells(y, "N") = reporteEstadistico.iPoblacionFinmes.ToString()

            hojaExcel.Cells(y, "O") = reporteEstadistico.fFactorNinoPorSala.ToString()
            hojaExcel.Cells(y, "P") = reporteEstadistico.iAsistencias.ToString()
            ' Column Q is cleared here and filled by the second pass once the averages exist.
            hojaExcel.Cells(y, "Q") = ""

            hojaExcel.Cells(y, "R") = reporteEstadistico.iFaltasJustificadas.ToString()
            hojaExcel.Cells(y, "S") = reporteEstadistico.iFaltasInjustificadas.ToString()
            hojaExcel.Cells(y, "T") = reporteEstadistico.iNinosAseguradas.ToString()
            hojaExcel.Cells(y, "U") = reporteEstadistico.iNinosDRARONO.ToString()
            hojaExcel.Cells(y, "V") = reporteEstadistico.iNinosBecarios.ToString()
            hojaExcel.Cells(y, "W") = reporteEstadistico.iNinosContinuidad.ToString()
            hojaExcel.Cells(y, "X") = reporteEstadistico.iTotalNinos.ToString()

            hojaExcel.Cells(y, "Y") = reporteEstadistico.iSolicitudesPendientesAsegurados.ToString()
            hojaExcel.Cells(y, "Z") = reporteEstadistico.iSolicitudesPendientesDRARONO.ToString()
            hojaExcel.Cells(y, "AA") = reporteEstadistico.iSolicitudesPendientesBecariosDRARONO.ToString()

            hojaExcel.Cells(y, "AB") = reporteEstadistico.iTotalSolicitudesPendientes.ToString()
            hojaExcel.Cells(y, "AC") = reporteEstadistico.iSolicitudesTramite.ToString()
            hojaExcel.Cells(y, "AD") = reporteEstadistico.iBecadosSEP.ToString()

            hojaExcel.Cells(y, "AE") = reporteEstadistico.iDispSugerida.ToString()
            hojaExcel.Cells(y, "AF") = reporteEstadistico.iDispAutorizada.ToString()

            x = x + 1
            y = y + 1
        End While

        'Promedio diario de asistencia 

        Dim ArrProm_diario(10) As Integer
        ' The returned array replaces the one declared above; its positions follow the order in
        ' which regular rooms were buffered, which the second pass relies on.
        ArrProm_diario = Main.Promedio_Diario_de_Asistencia(asiste_reg(0), asiste_reg(1), asiste_reg(2), asiste_reg(3), asiste_reg(4), asiste_reg(5), asiste_reg(6), asiste_reg(7), asiste_reg(8), asiste_reg(9), asiste_reg(10), listaReporteEstadistico(0).iDiasLaborados)

        Dim promedio_laborables(3) As Integer
        ' Special rooms use the same routine, with the seven unused slots padded with 0.
        promedio_laborables = Main.Promedio_Diario_de_Asistencia(asiste_esp(0), asiste_esp(1), asiste_esp(2), asiste_esp(3), 0, 0, 0, 0, 0, 0, 0, listaReporteEstadistico(0).iDiasLaborados)
        ' Resetting y and both counters lets the second pass replay the first pass's order
        ' exactly, so when sala_reg is 2 it picks the average for the third regular room buffered
        ' earlier.
        y = 18

        Dim promedio_diario As Integer

        i = 0
        x = 0
        i = listaReporteEstadistico.Count
        sala_reg = 0
        sala_esp = 0

        While (x < i)

            reporteEstadistico = listaReporteEstadistico(x)

            ' Rooms in neither group get 0; if a room is in both groups, the special average
            ' overwrites the regular one because it is assigned second.
            Dim rellena As Integer = 0

            If salasRegulares.Any(Function(f) f = ReporteEstadisticoDto.ConstruyeTipoNivelEstadistico(reporteEstadistico.sCveNumeroSala)) Then

                rellena = ArrProm_diario(sala_reg)
                sala_reg = sala_reg + 1

            End If

            If salasEspeciales.Any(Function(f) f = ReporteEstadisticoDto.ConstruyeTipoNivelEstadistico(reporteEstadistico.sCveNumeroSala)) Then

                rellena = promedio_laborables(sala_esp)
                sala_esp = sala_esp + 1
            End If

            hojaExcel.Cells(y, "Q") = Trim(rellena)
            ' promedio_diario starts at the language default 0 and sums the per-row values written
            ' to Q, so the totals row shows the sum of averages rather than a LINQ Sum like the
            ' other columns.
            promedio_diario = promedio_diario + Val(rellena)

            x = x + 1
            y = y + 1

        End While




        ' Totals row 39 sums each field across all list items, whatever their room group.
        hojaExcel.Cells(39, "B") = listaReporteEstadistico.Sum(Function(s) s.iCapacidadInstalada).ToString()
        hojaExcel.Cells(39, "C") = listaReporteEstadistico.Sum(Function(s) s.iPoblacionMesAnterior).ToString()
        hojaExcel.Cells(39, "D") = listaReporteEstadistico.Sum(Function(s) s.iNinosEntran).ToString()
        hojaExcel.Cells(39, "E") = listaReporteEstadistico.Sum(Function(s) s.iNinosSalen).ToString()
        hojaExcel.Cells(39, "F") = listaReporteEstadistico.Sum(Function(s) s.iAlinicioMes).ToString()
        hojaExcel.Cells(39, "G") = listaReporteEstadistico.Sum(Function(s) s.iDuranteMes).ToString()
        hojaExcel.Cells(39, "H") = listaReporteEstadistico.Sum(Function(s) s.iTotalInscripciones).ToString()
        hojaExcel.Cells(39, "I") = listaReporteEstadistico.Sum(Function(s) s.iRetirosLimiteEdad).ToString()
        hojaExcel.Cells(39, "J") = listaReporteEstadistico.Sum(Function(s) s.iRetirosOtrasCausas).ToString()
        hojaExcel.Cells(39, "K") = listaReporteEstadistico.Sum(Function(s) s.iTotalRetiros).ToString()
        hojaExcel.Cells(39, "L") = listaReporteEstadistico.Sum(Function(s) s.iPoblacionNinas).ToString()
        hojaExcel.Cells(39, "M") = listaReporteEstadistico.Sum(Function(s) s.iPoblacionNinos).ToString()
        hojaExcel.Cells(39, "N") = listaReporteEstadistico.Sum(Function(s) s.iPoblacionFinmes).ToString()
        hojaExcel.Cells(39, "O") = listaReporteEstadistico.Sum(Function(s) s.fFactorNinoPorSala).ToString()
        hojaExcel.Cells(39, "P") = listaReporteEstadistico.Sum(Function(s) s.iAsistencias).ToString()
        hojaExcel.Cells(39, "Q") = promedio_diario.ToString()
        hojaExcel.Cells(39, "R") = listaReporteEstadistico.Sum(Function(s) s.iFaltasJustificadas).ToString()
        hojaExcel.Cells(39, "S") = listaReporteEstadistico.Sum(Function(s) s.iFaltasInjustificadas).ToString()
        hojaExcel.Cells(39, "T") = listaReporteEstadistico.Sum(Function(s) s.iNinosAseguradas).ToString()
        hojaExcel.Cells(39, "U") = listaReporteEstadistico.Sum(Function(s) s.iNinosDRARONO).ToString()
        hojaExcel.Cells(39, "V") = listaReporteEstadistico.Sum(Function(s) s.iNinosBecarios).ToString()
        hojaExcel.Cells(39, "W") = listaReporteEstadistico.Sum(Function(s) s.iNinosContinuidad).ToString()
        hojaExcel.Cells(39, "X") = listaReporteEstadistico.Sum(Function(s) s.iTotalNinos).ToString()
        hojaExcel.Cells(39, "Y") = listaReporteEstadistico.Sum(Function(s) s.iSolicitudesPendientesAsegurados).ToString()
        hojaExcel.Cells(39, "Z") = listaReporteEstadistico.Sum(Function(s) s.iSolicitudesPendientesDRARONO).ToString()
        hojaExcel.Cells(39, "AA") = listaReporteEstadistico.Sum(Function(s) s.iSolicitudesPendientesBecariosDRARONO).ToString()
        hojaExcel.Cells(39, "AB") = listaReporteEstadistico.Sum(Function(s) s.iTotalSolicitudesPendientes).ToString()
        hojaExcel.Cells(39, "AC") = listaReporteEstadistico.Sum(Function(s) s.iSolicitudesTramite).ToString()
        hojaExcel.Cells(39, "AD") = listaReporteEstadistico.Sum(Function(s) s.iBecadosSEP).ToString()
        hojaExcel.Cells(39, "AE") = listaReporteEstadistico.Sum(Function(s) s.iDispSugerida).ToString()
        hojaExcel.Cells(39, "AF") = listaReporteEstadistico.Sum(Function(s) s.iDispAutorizada).ToString()


        ' With no date supplied, the current long date plus short time is written; with a supplied
        ' date only its long date is written. CDate raises an error if fechaEnvio cannot be parsed
        ' as a date.
        If fechaEnvio = "" Then
            hojaExcel.Cells(42, "D") = Now.ToLongDateString() + " " + Now.ToShortTimeString()
        Else
            hojaExcel.Cells(42, "D") = CDate(fechaEnvio).ToLongDateString()
        End If

        hojaExcel.Cells(43, "C") = Trim(reciboEstadistico)

        ' After both loops y is 18 plus the item count, so template rows left empty up to 37 are
        ' removed. For example, 3 rooms leave y = 21, rows 21:37 are deleted, and the totals and
        ' footer shift up by 17 rows. Because the deletion comes last, the cells already written
        ' at rows 39-44 move with it. With 20 or more rooms nothing is deleted.
        If y <= 37 Then hojaExcel.Rows(y.ToString + ":37").Delete()

    End Sub

#End Region


End Class
