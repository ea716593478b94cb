' Fills an Excel worksheet with the monthly "Continuidad en el Servicio" statistics for one unit,
' using a list of per-room records. Header cells come from the first record and from form-level
' values. A first pass writes one row per record from row 18 and collects attendances, kept apart
' for regular and special rooms. A second pass writes daily attendance averages from
' Main.Promedio_Diario_de_Asistencia into column Q. Totals then go to row 39, followed by the send
' date and receipt, and unused template rows are deleted. Option Compare Text makes the room-name
' comparisons against salasRegulares and salasEspeciales case-insensitive.
Option Compare Text
Imports BELDETOR.Framework.Util.Constants

Partial Public Class frmDocEstadistico
    Inherits AbstractForm

    ''' <summary>
    ''' The list must hold at least one record, because Item(0) is read before any loop. An empty
    ''' fechaEnvio means the current date and time are stamped.
    ''' </summary>
    Public Sub LlenarReporteEstadisticoContinuidad(ByVal listaReporteEstadistico As List(Of BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto), ByVal hojaExcel As Microsoft.Office.Interop.Excel.Worksheet, ByVal reciboEstadistico As String, Optional ByVal fechaEnvio As String = "")

        Dim reg As BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto
        ' asist has slots 0 to 10 for regular rooms and asistE has slots 0 to 3 for special rooms.
        ' contr and contrE hold the next free slot in each array.
        Dim asist(10), contr, asistE(3), contrE As Integer
        Dim i, regsE As Short
        Dim prom_asist_sala(), prom_asist_salaE() As Integer
        Dim prom_asist_salaT As Integer
        Dim prom_asist_total As Integer

        ' The first record supplies values shared by the whole report: scheme name, working days,
        ' days worked and parent counts. Its iDiasLaborados is also the divisor source for both
        ' average calls.
        reg = listaReporteEstadistico.Item(0)

        hojaExcel.Cells(7, "M") = Trim(reg.sNombreEsquema.ToUpper())

        hojaExcel.Cells(10, "B") = "Continuidad en el Servicio"
        hojaExcel.Cells(10, "J") = Me.dtMes.Value.Year
        hojaExcel.Cells(10, "N") = Me.dtMes.Value.Month

        hojaExcel.Cells(9, "S") = Trim(reg.iDiasHabiles.ToString())
        hojaExcel.Cells(10, "S") = Trim(reg.iDiasLaborados.ToString())
        hojaExcel.Cells(11, "B") = gsCveDelegacion & "-" & Trim(deleg)
        hojaExcel.Cells(11, "K") = gsCveLocalidad & "-" & gsDescLocalidad
        hojaExcel.Cells(13, "B") = gsCveEsquema & "-" & Trim(gsCveNumeroUnidad) & " " & Trim(uni)
        hojaExcel.Cells(44, "C") = "000001"

        hojaExcel.Cells(13, "S") = reg.iMadresContinuidad.ToString()
        hojaExcel.Cells(14, "S") = reg.iPadresContinuidad.ToString()

        Dim renglon As Integer = 18
        Dim noReg As Integer
        i = 0
        noReg = listaReporteEstadistico.Count

        reg = New BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto

        ' This first pass writes rows in list order and fills the attendance arrays in the order
        ' matching rooms appear. Column Q is blanked here and filled by the second pass.
        While i < noReg
            reg = listaReporteEstadistico.Item(i)

            ' A name found in both lists is collected into both arrays.
            If salasRegulares.Any(Function(s) s = reg.sDescripcionSala) Then
                asist(contr) = Val(reg.iAsistencias)
                contr += 1
            End If

            If salasEspeciales.Any(Function(s) s = reg.sDescripcionSala) Then
                asistE(contrE) = Val(reg.iAsistencias)
                contrE += 1
            End If

            hojaExcel.Cells(renglon, "A") = reg.sDescripcionSala
            hojaExcel.Cells(renglon, "B") = reg.iCapacidadInstalada.ToString()
            hojaExcel.Cells(renglon, "C") = reg.iPoblacionMesAnterior.ToString()

            hojaExcel.Cells(renglon, "D") = reg.iNinosEntran.ToString()
            hojaExcel.Cells(renglon, "E") = reg.iNinosSalen.ToString()
            hojaExcel.Cells(renglon, "F") = reg.iAlinicioMes.ToString()
            hojaExcel.Cells(renglon, "G") = reg.iDuranteMes.ToString()
            hojaExcel.Cells(renglon, "H") = reg.iTotalInscripciones.ToString()

            hojaExcel.Cells(renglon, "I") = reg.iRetirosLimiteEdad.ToString()
            hojaExcel.Cells(renglon, "J") = reg.iRetirosOtrasCausas.ToString()
            hojaExcel.Cells(renglon, "K") = reg.iTotalRetiros.ToString()

            hojaExcel.Cells(renglon, "L") = reg.iPoblacionNinas.ToString()
            hojaExcel.Cells(renglon, "M") = reg.iPoblacionNinos.ToString()
            hojaExcel.Cells(renglon, "N") = reg.iPoblacionFinmes.ToString()
            hojaExcel.Cells(renglon, "O") = reg.fFactorNinoPorSala.ToString()

            hojaExcel.Cells(renglon, "P") = reg.iAsistencias.ToString()
            hojaExcel.Cells(renglon, "Q") = ""
            hojaExcel.Cells(renglon, "R") = reg.iFaltasJustificadas.ToString()
            hojaExcel.Cells(renglon, "S") = reg.iFaltasInjustificadas.ToString()
            hojaExcel.Cells(renglon, "T") = reg.iBecadosSEP.ToString()
            i += 1
            renglon += 1
        End While

        'Calculo del Pomedio de Asistencia
        ReDim prom_asist_sala(11)
        ' The ReDim sizes are replaced by the arrays the call returns. The special call pads its
        ' seven unused arguments with zeros. Index n of each result belongs to the nth room
        ' collected for that category.
        prom_asist_sala = Main.Promedio_Diario_de_Asistencia(asist(0), asist(1), asist(2), asist(3), asist(4), asist(5), asist(6), asist(7), asist(8), asist(9), asist(10), listaReporteEstadistico.Item(0).iDiasLaborados)

        ReDim prom_asist_salaE(3)
        prom_asist_salaE = Main.Promedio_Diario_de_Asistencia(asistE(0), asistE(1), asistE(2), asistE(3), 0, 0, 0, 0, 0, 0, 0, listaReporteEstadistico.Item(0).iDiasLaborados)

        renglon = 18
        noReg = 0
        i = 0
        noReg = listaReporteEstadistico.Count()
        contr = 0
        contrE = 0

        ' The counters restart at zero so this pass pairs averages with rooms in the same order as
        ' the first pass. For example, with rooms [regular A, special X, regular B], row 18 gets
        ' prom_asist_sala(0), row 19 gets prom_asist_salaE(0) and row 20 gets prom_asist_sala(1).
        ' A room in neither list gets 0.
        While i < noReg
            reg = listaReporteEstadistico.Item(i)
            prom_asist_salaT = 0

            If salasRegulares.Any(Function(s) s = reg.sDescripcionSala) Then
                prom_asist_salaT = prom_asist_sala(contr)
                contr += 1
            End If

            ' This check runs second, so a room in both lists ends up with the special average.
            If salasEspeciales.Any(Function(s) s = reg.sDescripcionSala) Then
                prom_asist_salaT = prom_asist_salaE(contrE)
                contrE += 1
            End If
            hojaExcel.Cells(renglon, "Q") = Trim(CType(prom_asist_salaT, String))
            ' The sum of the per-room averages, starting from the Integer default of 0, becomes
            ' the Q39 total.
            prom_asist_total = prom_asist_total + Val(prom_asist_salaT)
            i += 1
            renglon += 1
        End While

        ' Row 39 sums each column over every record with LINQ. Column Q is the exception and uses
        ' the accumulated average total.
        hojaExcel.Cells(39, "B") = (From s In listaReporteEstadistico Select s.iCapacidadInstalada).Sum().ToString()
        hojaExcel.Cells(39, "C") = (From s In listaReporteEstadistico Select s.iPoblacionMesAnterior).Sum().ToString()
        hojaExcel.Cells(39, "D") = (From s In listaReporteEstadistico Select s.iNinosEntran).Sum().ToString()
        hojaExcel.Cells(39, "E") = (From s In listaReporteEstadistico Select s.iNinosSalen).Sum().ToString()
        hojaExcel.Cells(39, "F") = (From s In listaReporteEstadistico Select s.iAlinicioMes).Sum().ToString()
        hojaExcel.Cells(39, "G") = (From s In listaReporteEstadistico Select s.iDuranteMes).Sum().ToString()
        hojaExcel.Cells(39, "H") = (From s In listaReporteEstadistico Select s.iTotalInscripciones).Sum().ToString()
        hojaExcel.Cells(39, "I") = (From s In listaReporteEstadistico Select s.iRetirosLimiteEdad).Sum().ToString()

        hojaExcel.Cells(39, "J") = (From s In listaReporteEstadistico Select s.iRetirosOtrasCausas).Sum().ToString()
        hojaExcel.Cells(39, "K") = (From s In listaReporteEstadistico Select s.iTotalRetiros).Sum().ToString()

        hojaExcel.Cells(39, "L") = (From s In listaReporteEstadistico Select s.iPoblacionNinas).Sum().ToString()
        hojaExcel.Cells(39, "M") = (From s In listaReporteEstadistico Select s.iPoblacionNinos).Sum().ToString()
        hojaExcel.Cells(39, "N") = (From s In listaReporteEstadistico Select s.iPoblacionFinmes).Sum().ToString()
        hojaExcel.Cells(39, "O") = (From s In listaReporteEstadistico Select s.fFactorNinoPorSala).Sum().ToString()

        hojaExcel.Cells(39, "P") = (From s In listaReporteEstadistico Select s.iAsistencias).Sum().ToString()
        hojaExcel.Cells(39, "Q") = prom_asist_total.ToString()
        hojaExcel.Cells(39, "R") = (From s In listaReporteEstadistico Select s.iFaltasJustificadas).Sum().ToString()
        hojaExcel.Cells(39, "S") = (From s In listaReporteEstadistico Select s.iFaltasInjustificadas).Sum().ToString()
        hojaExcel.Cells(39, "T") = (From s In listaReporteEstadistico Select s.iBecadosSEP).Sum().ToString()

        If fechaEnvio = "" Then
            hojaExcel.Cells(42, "D") = Now.ToLongDateString() & " " & Now.ToShortTimeString()
        Else
            ' CDate parses the text with the current culture, and only the date part is written.
            hojaExcel.Cells(42, "D") = CDate(fechaEnvio).ToLongDateString()
        End If
        hojaExcel.Cells(43, "C") = Trim(reciboEstadistico)

        ' After the loop, renglon is 18 plus the record count. With 5 records it is 23, so rows 23
        ' to 37 are deleted and the totals block moves up beneath the data. With 20 or more
        ' records nothing is deleted.
        If renglon <= 37 Then hojaExcel.Rows(renglon.ToString() & ":" & "37", Type.Missing).Delete()

    End Sub

End Class
