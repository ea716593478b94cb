' Fills a general statistical worksheet from a list of per-room DTOs, one list entry per room.
' Header cells come from the first entry and from form-level values. A first pass writes each room
' to its own row starting at 18 and collects the attendance of rooms found in salasRegulares and
' salasEspeciales into two fixed arrays. Those arrays go through
' Main.Promedio_Diario_de_Asistencia with the first entry's worked days, and a second pass in the
' same room order writes each room's result to column Q. Totals go to row 39, and unused detail
' rows up to 37 are deleted last.
Imports BELDETOR.Biometria
Imports BELDETOR.Framework.Util
Imports BELDETOR.Command
Imports System.Linq

Partial Public Class frmReportes
    Inherits AbstractForm





    ''' <summary>
    ''' The list must not be empty, because header values and worked days are read from element 0
    ''' and an empty list throws before anything is written. Rows 18 to 37 hold up to 20 rooms, and
    ''' the totals, timestamp and staff cells sit at fixed rows below them.
    ''' </summary>
    Public Sub LlenarReporteEstadisticoGeneral(ByVal listaReporteEstadistico As List(Of BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto), ByVal hojaExcel As Microsoft.Office.Interop.Excel.Worksheet)

        ' Eleven slots (indices 0 to 10) hold attendance for rooms listed in salasRegulares,
        ' filled in list order by j. A twelfth matching room would index past the end.
        Dim valorNino(10) As Integer
        Dim j As Integer = 0
        ' Four slots (indices 0 to 3) hold attendance for rooms listed in salasEspeciales, filled
        ' in list order by k.
        Dim valorNinoBecados(3) As Integer
        Dim k As Integer = 0
        ' The scheme name, day counts and parent counts below are taken from this first entry
        ' only, and the other entries' values for these fields are not read.
        Dim reporte As BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto = listaReporteEstadistico(0)
        hojaExcel.Cells(7, "M") = Trim(reporte.sNombreEsquema.ToUpper())
        hojaExcel.Cells(10, "B") = "General"
        hojaExcel.Cells(10, "N") = yearC
        hojaExcel.Cells(10, "T") = mesC

        hojaExcel.Cells(9, "AB") = Trim(reporte.iDiasHabiles.ToString)
        hojaExcel.Cells(10, "AB") = Trim(reporte.iDiasLaborados.ToString)

        hojaExcel.Cells(11, "B") = Constants.gsCveDelegacion & "-" & Trim(deleg)
        hojaExcel.Cells(11, "N") = Constants.gsCveLocalidad & "-" & Constants.gsDescLocalidad
        hojaExcel.Cells(13, "B") = Constants.gsCveEsquema & "-" & Trim(Constants.gsCveNumeroUnidad) & " " & Trim(uni)

        'personal
        hojaExcel.Cells(44, "C") = "000001"

        hojaExcel.Cells(13, "Y") = reporte.iMadresAsegurados.ToString
        hojaExcel.Cells(14, "Y") = reporte.iPadresAsegurados.ToString

        hojaExcel.Cells(13, "AA") = reporte.iMadresDRARONO.ToString
        hojaExcel.Cells(14, "AA") = reporte.iPadresDRARONO.ToString

        hojaExcel.Cells(13, "AC") = reporte.iMadresBecariosDRARONO.ToString
        hojaExcel.Cells(14, "AC") = reporte.iPadresBecariosDRARONO.ToString

        hojaExcel.Cells(13, "AE") = reporte.iMadresContinuidad.ToString
        hojaExcel.Cells(14, "AE") = reporte.iPadresContinuidad.ToString

        ' This is the first detail row. Each list entry moves it down by one, so after the loop it
        ' points just below the last room written.
        Dim renglon As Integer = 18


        Dim i As Short = 0
        Dim max As Integer = listaReporteEstadistico.Count()
        Dim reporteAux As BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto = New BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto()


        While i < max
            reporteAux = listaReporteEstadistico(i)
            ' A room found in both collections adds its attendance to both arrays. A room found in
            ' neither feeds no average and later gets 0 in column Q.
            If salasRegulares.Any(Function(s) s = reporteAux.sCveNumeroSala) Then
                valorNino(j) = Val(reporteAux.iAsistencias)
                j = j + 1
            End If
            If salasEspeciales.Any(Function(s) s = reporteAux.sCveNumeroSala) Then
                valorNinoBecados(k) = Val(reporteAux.iAsistencias)
                k = k + 1
            End If

            hojaExcel.Cells(renglon, "A") = (reporteAux.sDescripcionSala)
            hojaExcel.Cells(renglon, "B") = (reporteAux.iCapacidadInstalada.ToString)
            hojaExcel.Cells(renglon, "C") = (reporteAux.iPoblacionMesAnterior.ToString)
            hojaExcel.Cells(renglon, "D") = (reporteAux.iNinosEntran.ToString)
            hojaExcel.Cells(renglon, "E") = (reporteAux.iNinosSalen.ToString)
            hojaExcel.Cells(renglon, "F") = (reporteAux.iAlinicioMes.ToString)
            hojaExcel.Cells(renglon, "G") = (reporteAux.iDuranteMes.ToString)
            hojaExcel.Cells(renglon, "H") = (reporteAux.iTotalInscripciones.ToString)
            hojaExcel.Cells(renglon, "I") = (reporteAux.iRetirosLimiteEdad.ToString)
            hojaExcel.Cells(renglon, "J") = (reporteAux.iRetirosOtrasCausas.ToString)
            hojaExcel.Cells(renglon, "K") = (reporteAux.iTotalRetiros.ToString)
            hojaExcel.Cells(renglon, "L") = (reporteAux.iPoblacionNinas.ToString)
            hojaExcel.Cells(renglon, "M") = (reporteAux.iPoblacionNinos.ToString)
            hojaExcel.Cells(renglon, "N") = (reporteAux.iPoblacionFinmes.ToString)
            hojaExcel.Cells(renglon, "O") = (reporteAux.fFactorNinoPorSala.ToString)
            hojaExcel.Cells(renglon, "P") = (reporteAux.iAsistencias.ToString)
            ' Column Q is left blank here because its value depends on the averages, which the
            ' second pass writes.
            hojaExcel.Cells(renglon, "Q") = ""
            hojaExcel.Cells(renglon, "R") = (reporteAux.iFaltasJustificadas.ToString)
            hojaExcel.Cells(renglon, "S") = (reporteAux.iFaltasInjustificadas.ToString)
            hojaExcel.Cells(renglon, "T") = (reporteAux.iNinosAseguradas.ToString)
            hojaExcel.Cells(renglon, "U") = (reporteAux.iNinosDRARONO.ToString)
            hojaExcel.Cells(renglon, "V") = (reporteAux.iNinosBecarios.ToString)
            hojaExcel.Cells(renglon, "W") = (reporteAux.iNinosContinuidad.ToString)
            hojaExcel.Cells(renglon, "X") = (reporteAux.iTotalNinos.ToString)
            hojaExcel.Cells(renglon, "Y") = (reporteAux.iSolicitudesPendientesAsegurados.ToString)
            hojaExcel.Cells(renglon, "Z") = (reporteAux.iSolicitudesPendientesDRARONO.ToString)
            hojaExcel.Cells(renglon, "AA") = (reporteAux.iSolicitudesPendientesBecariosDRARONO.ToString)
            hojaExcel.Cells(renglon, "AB") = (reporteAux.iTotalSolicitudesPendientes.ToString)
            hojaExcel.Cells(renglon, "AC") = (reporteAux.iSolicitudesTramite.ToString)
            hojaExcel.Cells(renglon, "AD") = (reporteAux.iBecadosSEP.ToString)
            hojaExcel.Cells(renglon, "AE") = (reporteAux.iDispSugerida.ToString)
            hojaExcel.Cells(renglon, "AF") = (reporteAux.iDispAutorizada.ToString)
            i += 1
            renglon += 1
        End While
        Dim valorNino2(10) As Integer
        ' The eleven slots are passed by position with the first entry's worked days, and unused
        ' slots are 0 because new arrays start zeroed. The returned array replaces the one
        ' declared above and is read by index in the same order the values went in.
        valorNino2 = Main.Promedio_Diario_de_Asistencia(valorNino(0), valorNino(1), valorNino(2), valorNino(3), valorNino(4), valorNino(5), valorNino(6), valorNino(7), valorNino(8), valorNino(9), valorNino(10), listaReporteEstadistico(0).iDiasLaborados)

        Dim valorNino2Becado(3) As Integer
        ' Only four slots exist for these rooms, so the remaining seven arguments are passed as 0.
        ' Indices 0 to 3 of the result are read back in the second pass.
        valorNino2Becado = Main.Promedio_Diario_de_Asistencia(valorNinoBecados(0), valorNinoBecados(1), valorNinoBecados(2), valorNinoBecados(3), 0, 0, 0, 0, 0, 0, 0, listaReporteEstadistico(0).iDiasLaborados)


        ' Row, index and both counters are reset so the second pass visits rooms in exactly the
        ' first pass's order, which lines each returned value up with the room that produced it.
        ' For example, if rooms 1 and 3 are regular, j is 0 for room 1 and 1 for room 3 in both
        ' passes.
        renglon = 18
        ' total starts at 0 by default and adds up the column Q values, not raw attendance.
        Dim total As Integer
        i = 0
        max = listaReporteEstadistico.Count()
        j = 0
        k = 0
        While i < max

            reporteAux = listaReporteEstadistico(i)
            ' valorSala is reset for each room, so a room in neither collection writes 0. For a
            ' room in both collections, the special-room result overwrites the regular one.
            Dim valorSala As Integer = 0
            If salasRegulares.Any(Function(s) s = reporteAux.sCveNumeroSala) Then
                valorSala = valorNino2(j)
                j = j + 1
            End If
            If salasEspeciales.Any(Function(s) s = reporteAux.sCveNumeroSala) Then
                valorSala = valorNino2Becado(k)
                k = k + 1
            End If


            hojaExcel.Cells(renglon, "Q") = Trim(valorSala)
            total += Val(valorSala)
            i += 1
            renglon += 1
        End While
        ' Each column of row 39 sums its DTO field over every list entry. Column Q is the
        ' exception and uses the accumulated total.
        hojaExcel.Cells(39, "B") = listaReporteEstadistico.Sum(Function(s) s.iCapacidadInstalada).ToString
        hojaExcel.Cells(39, "C") = listaReporteEstadistico.Sum(Function(s) s.iPoblacionMesAnterior).ToString
        hojaExcel.Cells(39, "D") = listaReporteEstadistico.Sum(Function(s) s.iNinosEntran).ToString
        hojaExcel.Cells(39, "E") = listaReporteEstadistico.Sum(Function(s) s.iNinosSalen).ToString
        hojaExcel.Cells(39, "F") = listaReporteEstadistico.Sum(Function(s) s.iAlinicioMes).ToString
        hojaExcel.Cells(39, "G") = listaReporteEstadistico.Sum(Function(s) s.iDuranteMes).ToString
        hojaExcel.Cells(39, "H") = listaReporteEstadistico.Sum(Function(s) s.iTotalInscripciones).ToString
        hojaExcel.Cells(39, "I") = listaReporteEstadistico.Sum(Function(s) s.iRetirosLimiteEdad).ToString
        hojaExcel.Cells(39, "J") = listaReporteEstadistico.Sum(Function(s) s.iRetirosOtrasCausas).ToString
        hojaExcel.Cells(39, "K") = listaReporteEstadistico.Sum(Function(s) s.iTotalRetiros).ToString
        hojaExcel.Cells(39, "L") = listaReporteEstadistico.Sum(Function(s) s.iPoblacionNinas).ToString
        hojaExcel.Cells(39, "M") = listaReporteEstadistico.Sum(Function(s) s.iPoblacionNinos).ToString
        hojaExcel.Cells(39, "N") = listaReporteEstadistico.Sum(Function(s) s.iPoblacionFinmes).ToString
        hojaExcel.Cells(39, "O") = listaReporteEstadistico.Sum(Function(s) s.fFactorNinoPorSala).ToString
        hojaExcel.Cells(39, "P") = listaReporteEstadistico.Sum(Function(s) s.iAsistencias).ToString
        hojaExcel.Cells(39, "Q") = total.ToString
        hojaExcel.Cells(39, "R") = listaReporteEstadistico.Sum(Function(s) s.iFaltasJustificadas).ToString
        hojaExcel.Cells(39, "S") = listaReporteEstadistico.Sum(Function(s) s.iFaltasInjustificadas).ToString
        hojaExcel.Cells(39, "T") = listaReporteEstadistico.Sum(Function(s) s.iNinosAseguradas).ToString
        hojaExcel.Cells(39, "U") = listaReporteEstadistico.Sum(Function(s) s.iNinosDRARONO).ToString
        hojaExcel.Cells(39, "V") = listaReporteEstadistico.Sum(Function(s) s.iNinosBecarios).ToString
        hojaExcel.Cells(39, "W") = listaReporteEstadistico.Sum(Function(s) s.iNinosContinuidad).ToString
        hojaExcel.Cells(39, "X") = listaReporteEstadistico.Sum(Function(s) s.iTotalNinos).ToString
        hojaExcel.Cells(39, "Y") = listaReporteEstadistico.Sum(Function(s) s.iSolicitudesPendientesAsegurados).ToString
        hojaExcel.Cells(39, "Z") = listaReporteEstadistico.Sum(Function(s) s.iSolicitudesPendientesDRARONO).ToString
        hojaExcel.Cells(39, "AA") = listaReporteEstadistico.Sum(Function(s) s.iSolicitudesPendientesBecariosDRARONO).ToString
        hojaExcel.Cells(39, "AB") = listaReporteEstadistico.Sum(Function(s) s.iTotalSolicitudesPendientes).ToString
        hojaExcel.Cells(39, "AC") = listaReporteEstadistico.Sum(Function(s) s.iSolicitudesTramite).ToString
        hojaExcel.Cells(39, "AD") = listaReporteEstadistico.Sum(Function(s) s.iBecadosSEP).ToString
        hojaExcel.Cells(39, "AE") = listaReporteEstadistico.Sum(Function(s) s.iDispSugerida).ToString
        hojaExcel.Cells(39, "AF") = listaReporteEstadistico.Sum(Function(s) s.iDispAutorizada).ToString

        ' The timestamp uses the current culture's long date and short time formats.
        hojaExcel.Cells(42, "D") = DateTime.Now.ToLongDateString + " " + DateTime.Now.ToShortTimeString
        ' This runs after every fixed-address write because deleting rows shifts the rows below
        ' them up. For example, with 5 rooms renglon ends at 23, so rows 23:37 (15 blank rows) are
        ' removed and the totals row moves up from 39 to 24. With 20 rooms renglon is 38, so
        ' nothing is deleted.
        If renglon <= 37 Then hojaExcel.Rows(renglon.ToString & ":37").Delete()


    End Sub

End Class
