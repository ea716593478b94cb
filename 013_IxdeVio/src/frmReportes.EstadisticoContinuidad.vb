' Writes a monthly continuity-of-service statistics report into an Excel worksheet laid out as a
' fixed template, using one DTO per room. Header cells come from the first DTO and from non-local
' fields. Each room then fills one row, starting at row 18. Attendance figures are gathered
' separately for rooms listed in salasRegulares and salasEspeciales, passed with the days worked
' to Main's Promedio_Diario_de_Asistencia, and the returned values are written to column Q in a
' second pass over the same list. Column totals go to row 39, and unused template rows are removed
' at the end.
#Region "Option and Imports"

Option Explicit On

Imports BELDETOR.Framework.Util.TKMessageBox
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Util.Constants
Imports BELDETOR.Framework.Errores

Imports Microsoft.VisualBasic
Imports System
Imports System.IO.Directory
Imports System.Collections.Generic
Imports BELDETOR.Framework


Imports CrystalDecisions
Imports System.Drawing.Printing
Imports pd = System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel


Imports BELDETOR.Dto.ControlPoblacion

#End Region

Partial Public Class frmReportes
    Inherits AbstractForm


#Region "Atributos"

#End Region


#Region "Metodos"
    ''' <summary>
    ''' The list must hold at least one element, because header values and the days worked are read
    ''' from its first entry; an empty list makes that index fail before anything is written. The
    ''' template reserves rows 18 through 37 for rooms, which is 20 in all.
    ''' </summary>
    Public Sub LlenarReporteEstadisticoContinuidad(ByVal listaReporteEstadistico As List(Of ReporteEstadisticoDto), ByVal hojaExcel As Microsoft.Office.Interop.Excel.Worksheet)

        ' Eleven slots, indexes 0 to 10, one for each of the eleven attendance arguments that
        ' Promedio_Diario_de_Asistencia takes; attendances are stored in list order, so a twelfth
        ' regular room would index past the end and throw.
        Dim totalAsistenciasSalasRegulares(10) As Integer
        Dim totalAsistenciasSalasRegulares_i As Integer = 0

        ' Four slots for special rooms, filled the same way; a fifth special room would throw.
        Dim totalAsistenciasSalasEspeciales(3) As Integer
        Dim totalAsistenciasSalasEspeciales_i As Integer = 0

        ' Only the first DTO's schema name, business days, days worked and mother and father
        ' counts reach the header; the same fields on later entries are ignored.
        Dim reporteEstadistico As ReporteEstadisticoDto = listaReporteEstadistico(0)
        hojaExcel.Cells(7, "M") = Trim(reporteEstadistico.sNombreEsquema.ToUpper)
        hojaExcel.Cells(10, "B") = "Continuidad en el Servicio"

        ' yearC, mesC, deleg, uni and the gs-prefixed values are not local, so the header shows
        ' whatever they hold when this method runs.
        hojaExcel.Cells(10, "J") = yearC
        hojaExcel.Cells(10, "N") = mesC
        hojaExcel.Cells(9, "S") = Trim(reporteEstadistico.iDiasHabiles.ToString)
        hojaExcel.Cells(10, "S") = Trim(reporteEstadistico.iDiasLaborados.ToString)
        hojaExcel.Cells(11, "B") = gsCveDelegacion & "-" & Trim(deleg)
        hojaExcel.Cells(11, "K") = gsCveLocalidad & "-" & gsDescLocalidad
        hojaExcel.Cells(13, "B") = gsCveEsquema & "-" & Trim(gsCveNumeroUnidad) & " " & Trim(uni)
        hojaExcel.Cells(44, "C") = "000001"

        hojaExcel.Cells(13, "S") = reporteEstadistico.iMadresContinuidad.ToString
        hojaExcel.Cells(14, "S") = reporteEstadistico.iPadresContinuidad.ToString


        ' row tracks the worksheet row and item the list index; both advance together, so after
        ' the loop row equals 18 plus the number of rooms.
        Dim row As Integer = 18
        Dim item As Short = 0
        Dim totalItems As Integer = 0

        totalItems = listaReporteEstadistico.Count
        Dim reporteEstadisticoContinuidad As New ReporteEstadisticoDto

        While item < totalItems
            reporteEstadisticoContinuidad = listaReporteEstadistico(item)
            ' A room counts as regular when its description exactly equals an entry in
            ' salasRegulares; its attendance goes into the next free regular slot, so slot order
            ' follows list order. Example: rooms R1, E1, R2 put R1 and R2 in regular slots 0 and 1
            ' and E1 in special slot 0.
            If salasRegulares.Any(Function(s) s = reporteEstadisticoContinuidad.sDescripcionSala) Then
                totalAsistenciasSalasRegulares(totalAsistenciasSalasRegulares_i) = CType(Val(reporteEstadisticoContinuidad.iAsistencias), Integer)
                totalAsistenciasSalasRegulares_i += 1
            End If

            ' This is not an Else: a description found in both collections fills a slot in each
            ' array, and one found in neither fills no slot.
            If salasEspeciales.Any(Function(s) s = reporteEstadisticoContinuidad.sDescripcionSala) Then
                totalAsistenciasSalasEspeciales(totalAsistenciasSalasEspeciales_i) = CType(Val(reporteEstadisticoContinuidad.iAsistencias), Integer)
                totalAsistenciasSalasEspeciales_i += 1
            End If

            hojaExcel.Cells(row, "A") = reporteEstadisticoContinuidad.sDescripcionSala
            hojaExcel.Cells(row, "B") = reporteEstadisticoContinuidad.iCapacidadInstalada.ToString
            hojaExcel.Cells(row, "C") = reporteEstadisticoContinuidad.iPoblacionMesAnterior.ToString
            hojaExcel.Cells(row, "D") = reporteEstadisticoContinuidad.iNinosEntran.ToString
            hojaExcel.Cells(row, "E") = reporteEstadisticoContinuidad.iNinosSalen.ToString
            hojaExcel.Cells(row, "F") = reporteEstadisticoContinuidad.iAlinicioMes.ToString
            hojaExcel.Cells(row, "G") = reporteEstadisticoContinuidad.iDuranteMes.ToString
            hojaExcel.Cells(row, "H") = reporteEstadisticoContinuidad.iTotalInscripciones.ToString
            hojaExcel.Cells(row, "I") = reporteEstadisticoContinuidad.iRetirosLimiteEdad.ToString
            hojaExcel.Cells(row, "J") = reporteEstadisticoContinuidad.iRetirosOtrasCausas.ToString
            hojaExcel.Cells(row, "K") = reporteEstadisticoContinuidad.iTotalRetiros.ToString
            hojaExcel.Cells(row, "L") = reporteEstadisticoContinuidad.iPoblacionNinas.ToString
            hojaExcel.Cells(row, "M") = reporteEstadisticoContinuidad.iPoblacionNinos.ToString
            hojaExcel.Cells(row, "N") = reporteEstadisticoContinuidad.iPoblacionFinmes.ToString
            hojaExcel.Cells(row, "O") = reporteEstadisticoContinuidad.fFactorNinoPorSala.ToString
            hojaExcel.Cells(row, "P") = reporteEstadisticoContinuidad.iAsistencias.ToString
            ' Column Q is blanked here because its values come from Promedio_Diario_de_Asistencia,
            ' which needs every attendance collected first.
            hojaExcel.Cells(row, "Q") = ""
            hojaExcel.Cells(row, "R") = reporteEstadisticoContinuidad.iFaltasJustificadas.ToString
            hojaExcel.Cells(row, "S") = reporteEstadisticoContinuidad.iFaltasInjustificadas.ToString
            hojaExcel.Cells(row, "T") = reporteEstadisticoContinuidad.iBecadosSEP.ToString


            item += 1
            row += 1
        End While

        Dim sumatoriaAsistenciasRegulares As Integer()
        ReDim sumatoriaAsistenciasRegulares(11)
        ' All eleven regular slots are passed even when there are fewer regular rooms, and unused
        ' slots stay 0. The returned array is read back by position in the second loop.
        sumatoriaAsistenciasRegulares = My.Forms.Main.Promedio_Diario_de_Asistencia(totalAsistenciasSalasRegulares(0), totalAsistenciasSalasRegulares(1), totalAsistenciasSalasRegulares(2), totalAsistenciasSalasRegulares(3), totalAsistenciasSalasRegulares(4), totalAsistenciasSalasRegulares(5), totalAsistenciasSalasRegulares(6), totalAsistenciasSalasRegulares(7), totalAsistenciasSalasRegulares(8), totalAsistenciasSalasRegulares(9), totalAsistenciasSalasRegulares(10), listaReporteEstadistico(0).iDiasLaborados)

        Dim sumatoriaAsistenciasEspeciales As Integer()
        ReDim sumatoriaAsistenciasEspeciales(3)


        ' Only four special values exist, so the remaining seven attendance arguments are padded
        ' with zeros to fit the same eleven-value call.
        sumatoriaAsistenciasEspeciales = My.Forms.Main.Promedio_Diario_de_Asistencia(totalAsistenciasSalasEspeciales(0), totalAsistenciasSalasEspeciales(1), totalAsistenciasSalasEspeciales(2), totalAsistenciasSalasEspeciales(3), 0L, 0L, 0L, 0L, 0L, 0L, 0L, listaReporteEstadistico(0).iDiasLaborados)

        ' The second pass resets row, item and both slot counters, so it walks the list in the
        ' same order as the first and pairs each room with the position where its attendance was
        ' stored.
        row = 18
        Dim numeroItems As Integer = 0
        totalItems = 0
        item = 0
        totalItems = listaReporteEstadistico.Count
        totalAsistenciasSalasRegulares_i = 0
        totalAsistenciasSalasEspeciales_i = 0
        While item < totalItems
            reporteEstadisticoContinuidad = listaReporteEstadistico(item)
            Dim totalAsistencias As Integer = 0
            ' This test mirrors the first loop's test, so the nth regular room reads the nth
            ' returned regular value.
            If salasRegulares.Any(Function(s) s = reporteEstadisticoContinuidad.sDescripcionSala) Then
                totalAsistencias = sumatoriaAsistenciasRegulares(totalAsistenciasSalasRegulares_i)
                totalAsistenciasSalasRegulares_i += 1
            End If

            ' This test runs after the regular test, so a room in both collections ends with the
            ' special value; a room in neither writes 0.
            If salasEspeciales.Any(Function(s) s = reporteEstadisticoContinuidad.sDescripcionSala) Then
                totalAsistencias = sumatoriaAsistenciasEspeciales(totalAsistenciasSalasEspeciales_i)
                totalAsistenciasSalasEspeciales_i += 1
            End If

            hojaExcel.Cells(row, "Q") = Trim(CType(totalAsistencias, String))
            ' numeroItems accumulates the column Q values, and the totals row takes column Q's
            ' total from this sum because those values are not on the DTOs.
            numeroItems += Val(totalAsistencias)
            item += 1
            row += 1
        End While

        ' Row 39 holds column totals computed with LINQ Sum over the whole list; column O sums
        ' each room's fFactorNinoPorSala the same way as the counts.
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
        hojaExcel.Cells(39, "Q") = numeroItems.ToString
        hojaExcel.Cells(39, "R") = listaReporteEstadistico.Sum(Function(s) s.iFaltasJustificadas).ToString
        hojaExcel.Cells(39, "S") = listaReporteEstadistico.Sum(Function(s) s.iFaltasInjustificadas).ToString
        hojaExcel.Cells(39, "T") = listaReporteEstadistico.Sum(Function(s) s.iBecadosSEP).ToString

        ' The timestamp and totals are written before the unused rows from row through 37 are
        ' deleted, so they shift up with the rest of the template. Example: with 5 rooms, row ends
        ' at 23, rows 23:37 are removed, and the totals row moves from 39 to 24. With 20 or more
        ' rooms, row exceeds 37 and nothing is deleted.
        hojaExcel.Cells(42, "D") = DateTime.Now.ToLongDateString & " " & DateTime.Now.ToShortTimeString

        '' Estabekce l rango del numero de ninosycendo en base a los niveles existentes
        If row <= 37 Then hojaExcel.Rows(row.ToString & ":37").Delete()
    End Sub


#End Region
End Class
