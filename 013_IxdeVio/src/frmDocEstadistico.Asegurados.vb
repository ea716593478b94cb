' Fills an Excel statistical report for insured families from a list of per-room records. The
' first record supplies the header values, and each record then fills one row starting at row 18.
' A first pass writes the room rows and collects the attendance of regular and special rooms into
' fixed slots in list order. A second pass walks the list again in the same order and writes the
' daily-average column from `Main.Promedio_Diario_de_Asistencia`. It then writes the totals on row
' 39, the sending date and the receipt, and deletes the unused room rows. `Option Compare Text`
' makes the `s = sDescripcionSala` tests against `salasRegulares` and `salasEspeciales` ignore
' case.
Option Compare Text
Imports IxdeVio.wsCoordinador
Imports BELDETOR.Dto.DocumentoDigitalizado
Imports BELDETOR.Dto.CatalogoSalud
Imports BELDETOR.Framework.Util
Imports BELDETOR.Dto
Imports BELDETOR.Command.BusinessLogic
Imports BELDETOR.Framework.Reportes.ArchivoPDF
Imports BELDETOR.Dto.ControlPoblacion
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports Microsoft.Office.Interop
Imports IxdeVio.wsSeguridad
Partial Public Class frmDocEstadistico
    Inherits AbstractForm
    ''' <summary>
    ''' `listaReporteEstadistico` must have at least one item, because `Item(0)` is read for the
    ''' header and for `iDiasLaborados`. When `fechaEnvio` is empty, the current date and time are
    ''' printed instead.
    ''' </summary>
    Public Sub LlenarReporteEstadisticoAsegurados(ByVal listaReporteEstadistico As List(Of ReporteEstadisticoDto), ByVal hojaExcel As Excel.Worksheet, ByVal reciboEstadistico As String, Optional ByVal fechaEnvio As String = "")
        ' Slots 0 to 10 take the attendance of the regular rooms in list order, so at most eleven
        ' regular rooms fit. Slots that are never filled stay 0.
        Dim NumAsistenciasDeSalasRegulares(10) As Integer
        Dim ctrSalasRegulares As Integer = 0
        ' Same as the regular slots, but only slots 0 to 3 exist for special rooms.
        Dim NumAsistenciasDeSalasEspeciales(3) As Integer
        Dim ctrSalasEspeciales As Integer = 0

        Dim reporteEstadistico As BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto = listaReporteEstadistico.Item(0)

        ' `ToUpper` runs before `Trim`, so the unit name is capitalised and then trimmed.
        hojaExcel.Cells(7, "M") = Trim(reporteEstadistico.sNombreEsquema.ToUpper)

        hojaExcel.Cells(10, "B") = "Asegurados"
        ' Year and month come from the form's `dtMes` picker, not from the records.
        hojaExcel.Cells(10, "K") = dtMes.Value.Year
        hojaExcel.Cells(10, "P") = dtMes.Value.Month

        ' Business days and days worked are taken from the first record only. The same
        ' `iDiasLaborados` is later the divisor input for the averages.
        hojaExcel.Cells(9, "Y") = Trim(reporteEstadistico.iDiasHabiles.ToString)
        hojaExcel.Cells(10, "Y") = Trim(reporteEstadistico.iDiasLaborados.ToString)

        hojaExcel.Cells(11, "B") = Constants.gsCveDelegacion & "-" & Trim(deleg)
        hojaExcel.Cells(11, "L") = Constants.gsCveLocalidad & "-" & Constants.gsDescLocalidad
        hojaExcel.Cells(13, "B") = Constants.gsCveEsquema & "-" & Trim(Constants.gsCveNumeroUnidad) & " " & Trim(uni)


        hojaExcel.Cells(44, "C") = "000001"

        'LLENADO DE PADRES ADSCRITOS Y PADRES ASEGURADADOS
        hojaExcel.Cells(13, "W") = reporteEstadistico.iMadresAsegurados.ToString
        hojaExcel.Cells(14, "W") = reporteEstadistico.iPadresAsegurados.ToString
        'Aseguras DRARONO
        hojaExcel.Cells(13, "Y") = reporteEstadistico.iMadresDRARONO.ToString
        hojaExcel.Cells(14, "Y") = reporteEstadistico.iPadresDRARONO.ToString
        'Becarios DRARONO
        hojaExcel.Cells(13, "AA") = reporteEstadistico.iMadresBecariosDRARONO.ToString
        hojaExcel.Cells(14, "AA") = reporteEstadistico.iPadresBecariosDRARONO.ToString

        Dim inicioEscritura As Integer = 18
        Dim cantidad As Integer
        Dim contador As Short = 0
        cantidad = listaReporteEstadistico.Count
        Dim reporteSala As New BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto
        ' `contador` is a `Short`, which still covers any realistic room count.
        While contador < cantidad
            reporteSala = listaReporteEstadistico.Item(contador)

            ' A room matches by its description. `Val` turns the attendance into a number for the
            ' slot. A room in neither list adds no slot and later gets a 0 average.
            If salasRegulares.Any(Function(s) s = reporteSala.sDescripcionSala) Then
                NumAsistenciasDeSalasRegulares(ctrSalasRegulares) = Val(reporteSala.iAsistencias)
                ctrSalasRegulares = ctrSalasRegulares + 1
            End If

            If salasEspeciales.Any(Function(s) s = reporteSala.sDescripcionSala) Then
                NumAsistenciasDeSalasEspeciales(ctrSalasEspeciales) = Val(reporteSala.iAsistencias)
                ctrSalasEspeciales = ctrSalasEspeciales + 1
            End If

            hojaExcel.Cells(inicioEscritura, "A") = reporteSala.sDescripcionSala
            hojaExcel.Cells(inicioEscritura, "B") = reporteSala.iCapacidadInstalada.ToString
            hojaExcel.Cells(inicioEscritura, "C") = reporteSala.iPoblacionMesAnterior.ToString

            hojaExcel.Cells(inicioEscritura, "D") = reporteSala.iNinosEntran.ToString
            hojaExcel.Cells(inicioEscritura, "E") = reporteSala.iNinosSalen.ToString

            hojaExcel.Cells(inicioEscritura, "F") = reporteSala.iAlinicioMes.ToString
            hojaExcel.Cells(inicioEscritura, "G") = reporteSala.iDuranteMes.ToString

            hojaExcel.Cells(inicioEscritura, "H") = reporteSala.iTotalInscripciones.ToString


            hojaExcel.Cells(inicioEscritura, "I") = reporteSala.iRetirosLimiteEdad.ToString
            hojaExcel.Cells(inicioEscritura, "J") = reporteSala.iRetirosOtrasCausas.ToString
            hojaExcel.Cells(inicioEscritura, "K") = reporteSala.iTotalRetiros.ToString

            hojaExcel.Cells(inicioEscritura, "L") = reporteSala.iPoblacionNinas.ToString
            hojaExcel.Cells(inicioEscritura, "M") = reporteSala.iPoblacionNinos.ToString
            hojaExcel.Cells(inicioEscritura, "N") = reporteSala.iPoblacionFinmes.ToString
            hojaExcel.Cells(inicioEscritura, "O") = reporteSala.fFactorNinoPorSala.ToString
            hojaExcel.Cells(inicioEscritura, "P") = reporteSala.iAsistencias.ToString


            ' Column Q is blanked here and filled by the second pass once the averages exist.
            hojaExcel.Cells(inicioEscritura, "Q") = ""

            hojaExcel.Cells(inicioEscritura, "R") = reporteSala.iFaltasJustificadas.ToString
            hojaExcel.Cells(inicioEscritura, "S") = reporteSala.iFaltasInjustificadas.ToString

            hojaExcel.Cells(inicioEscritura, "T") = reporteSala.iNinosAseguradas.ToString

            hojaExcel.Cells(inicioEscritura, "U") = reporteSala.iNinosDRARONO.ToString
            hojaExcel.Cells(inicioEscritura, "V") = reporteSala.iNinosBecarios.ToString

            hojaExcel.Cells(inicioEscritura, "W") = reporteSala.iTotalNinos.ToString

            hojaExcel.Cells(inicioEscritura, "X") = reporteSala.iSolicitudesPendientesAsegurados.ToString

            hojaExcel.Cells(inicioEscritura, "Y") = reporteSala.iSolicitudesPendientesDRARONO.ToString
            hojaExcel.Cells(inicioEscritura, "Z") = reporteSala.iSolicitudesPendientesBecariosDRARONO.ToString
            hojaExcel.Cells(inicioEscritura, "AA") = reporteSala.iTotalSolicitudesPendientes.ToString
            hojaExcel.Cells(inicioEscritura, "AB") = reporteSala.iSolicitudesTramite.ToString
            contador = contador + 1
            inicioEscritura = inicioEscritura + 1
        End While
        'EMPIEZA A CALCULAR EL PROMEDIO DIARIO DE ASISTENCIAS
        Dim PromDiaSalasRegulares(10) As Integer
        ' The eleven regular slots and the days worked are passed in. The returned array replaces
        ' the one declared above, and the second pass reads it by the same slot index.
        PromDiaSalasRegulares = Main.Promedio_Diario_de_Asistencia(NumAsistenciasDeSalasRegulares(0), NumAsistenciasDeSalasRegulares(1), NumAsistenciasDeSalasRegulares(2), NumAsistenciasDeSalasRegulares(3), NumAsistenciasDeSalasRegulares(4), NumAsistenciasDeSalasRegulares(5), NumAsistenciasDeSalasRegulares(6), NumAsistenciasDeSalasRegulares(7), NumAsistenciasDeSalasRegulares(8), NumAsistenciasDeSalasRegulares(9), NumAsistenciasDeSalasRegulares(10), (listaReporteEstadistico.Item(0).iDiasLaborados))

        Dim PromDiaSalasEspeciales(3) As Integer
        ' Only four special slots exist, so the remaining seven arguments are padded with zero.
        PromDiaSalasEspeciales = Main.Promedio_Diario_de_Asistencia(NumAsistenciasDeSalasEspeciales(0), NumAsistenciasDeSalasEspeciales(1), NumAsistenciasDeSalasEspeciales(2), NumAsistenciasDeSalasEspeciales(3), 0, 0, 0, 0, 0, 0, 0, (listaReporteEstadistico.Item(0).iDiasLaborados))


        ' The row, list position and both slot counters are reset. This makes the second pass
        ' visit the rooms in the same order as the first, so a room's average index matches its
        ' attendance index. For example, the third regular room found reads
        ' `PromDiaSalasRegulares(2)`.
        inicioEscritura = 18
        cantidad = 0
        contador = 0
        cantidad = listaReporteEstadistico.Count
        ctrSalasRegulares = 0
        ctrSalasEspeciales = 0
        ' `SumaPromDia` starts at the Integer default of 0 and accumulates the column Q values for
        ' the totals row.
        Dim SumaPromDia As Integer

        While contador < cantidad
            reporteSala = listaReporteEstadistico.Item(contador)
            Dim iPromedioDiario As Integer = 0
            If salasRegulares.Any(Function(s) s = reporteSala.sDescripcionSala) Then
                iPromedioDiario = PromDiaSalasRegulares(ctrSalasRegulares)
                ctrSalasRegulares = ctrSalasRegulares + 1
            End If

            ' If a description appears in both lists, this assignment runs last, so the special
            ' average wins.
            If salasEspeciales.Any(Function(s) s = reporteSala.sDescripcionSala) Then
                iPromedioDiario = PromDiaSalasEspeciales(ctrSalasEspeciales)
                ctrSalasEspeciales = ctrSalasEspeciales + 1
            End If

            hojaExcel.Cells(inicioEscritura, "Q") = Trim(iPromedioDiario)

            SumaPromDia = SumaPromDia + Val(iPromedioDiario)
            contador = contador + 1
            inicioEscritura = inicioEscritura + 1
        End While
        ' Row 39 holds column totals computed directly from the records, not read back from the
        ' sheet.
        hojaExcel.Cells(39, "B") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iCapacidadInstalada).ToString
        hojaExcel.Cells(39, "C") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iPoblacionMesAnterior).ToString
        hojaExcel.Cells(39, "D") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iNinosEntran).ToString
        hojaExcel.Cells(39, "E") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iNinosSalen).ToString
        hojaExcel.Cells(39, "F") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iAlinicioMes).ToString
        hojaExcel.Cells(39, "G") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iDuranteMes).ToString
        hojaExcel.Cells(39, "H") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iTotalInscripciones).ToString
        hojaExcel.Cells(39, "I") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iRetirosLimiteEdad).ToString
        hojaExcel.Cells(39, "J") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iRetirosOtrasCausas).ToString
        hojaExcel.Cells(39, "K") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iTotalRetiros).ToString
        hojaExcel.Cells(39, "L") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iPoblacionNinas).ToString
        hojaExcel.Cells(39, "M") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iPoblacionNinos).ToString
        hojaExcel.Cells(39, "N") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iPoblacionFinmes).ToString
        ' The factor column is a summed fractional value, so its total may print with decimals.
        hojaExcel.Cells(39, "O") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.fFactorNinoPorSala).ToString
        hojaExcel.Cells(39, "P") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iAsistencias).ToString
        ' Column Q's total is the sum of the averages written above, not an average of the totals.
        hojaExcel.Cells(39, "Q") = SumaPromDia.ToString
        hojaExcel.Cells(39, "R") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iFaltasJustificadas).ToString
        hojaExcel.Cells(39, "S") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iFaltasInjustificadas).ToString
        hojaExcel.Cells(39, "T") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iNinosAseguradas).ToString
        hojaExcel.Cells(39, "U") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iNinosDRARONO).ToString
        hojaExcel.Cells(39, "V") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iNinosBecarios).ToString
        hojaExcel.Cells(39, "W") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iTotalNinos).ToString
        hojaExcel.Cells(39, "X") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iSolicitudesPendientesAsegurados).ToString
        hojaExcel.Cells(39, "Y") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iSolicitudesPendientesDRARONO).ToString
        hojaExcel.Cells(39, "Z") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iSolicitudesPendientesBecariosDRARONO).ToString
        hojaExcel.Cells(39, "AA") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iTotalSolicitudesPendientes).ToString
        hojaExcel.Cells(39, "AB") = listaReporteEstadistico.Sum(Function(s As ReporteEstadisticoDto) s.iSolicitudesTramite).ToString


        ' An empty `fechaEnvio` prints the current date and time. Otherwise the string is parsed
        ' with `CDate` under the current culture and only the long date is printed.
        If fechaEnvio = "" Then
            hojaExcel.Cells(42, "D") = Now.ToLongDateString & " " & Now.ToShortTimeString
        Else
            hojaExcel.Cells(42, "D") = CDate(fechaEnvio).ToLongDateString
        End If

        hojaExcel.Cells(43, "C") = Trim(reciboEstadistico)
        ' Rows left between the last room row and row 37 are deleted. Because this runs after the
        ' totals are written, row 39 moves up with them. For example, five rooms fill rows 18 to
        ' 22, `inicioEscritura` is 23, and rows 23 to 37 (fifteen rows) are deleted, leaving the
        ' totals on row 24. With twenty or more rooms, `inicioEscritura` passes 37 and nothing is
        ' deleted.
        If inicioEscritura <= 37 Then hojaExcel.Rows((inicioEscritura).ToString + ":" + "37").Delete

    End Sub

End Class
