' Builds the monthly operating-indicators report for the current delegation and unit. It asks a
' command object for one row per room, fills a spreadsheet template through the OpenOffice helper,
' and returns whether the sheet was written. Each room gets a detail row from row 13 with its
' capacity, population, average attendance and three percentages. Running sums over the rooms feed
' the totals at row 34 and the attendance rows at 42 and 43. The command must run and its error
' list must be checked before its rows are read, and the document must be open before any cell is
' written.
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util
Imports BELDETOR.Command
Imports System.Deployment.Application
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Dotacion
Imports IxdeVio.OOo.OOoLib

Partial Public Class frmReportes
    Inherits AbstractForm


    ''' <summary>
    ''' Returns False when the command reports errors or returns no rows, after sending the user to
    ''' the error or validation form or showing a message. Returns True only after every cell is
    ''' written, the unused rows are removed and the connection is closed.
    ''' </summary>
    Private Function ReporteIndicadores_OO() As Boolean

        Dim arrEstados As New System.Collections.ArrayList
        Dim errors As BELDETOR.Framework.Exceptions.ExceptionList
        Dim sArchPath As String

        Dim oDoc As Object


        Dim j As Int16
        Dim i As Integer

        Dim SumaPobNinosUni As Integer

        Dim promedioasistencia As Double
        Dim capinst As Double
        Dim asistcapinst As Double
        Dim utilcapinst As Double
        Dim iMadresDRARONO As Int32
        Dim iPadresDRARONO As Int32
        Dim r As Int32

        Dim sumcapinst As Integer
        Dim sumnumninas As Integer
        Dim sumnumninos As Integer

        Dim aditcapinst As Double
        Dim TotalPobAtendTotal_Cap As Double
        Dim Total_asist_cap As Double
        Dim Total_asist_Cupo As Double

        Dim sumsolpendasegint As Integer
        Dim sumsolpendimss As Integer

        Dim iDiasLabProg As Integer
        Dim iDiasLabReales As Integer
        Dim asistenciasrealesacum As Integer
        Dim asistenciasprogacum As Integer

        Dim Total_VariacAsist As Integer
        Dim Total_PorcVariacAsist As Integer

        Dim diasprogacum As Integer
        Dim diasrealesacum As Integer
        Dim TotalAsisRealAcum As Integer
        Dim TotalAsisProgAcum As Integer

        Dim Total_adi_asist As Integer
        Dim Total_adi_asist_prom As Integer


        Dim dv As DataView = New DataView


        iDiasLabProg = 0
        iDiasLabReales = 0
        asistenciasrealesacum = 0
        asistenciasprogacum = 0
        Total_adi_asist = 0
        Total_adi_asist_prom = 0

        ReporteIndicadores_OO = False

        Dim Place As Integer

        ' The query key is the delegation and unit held in Constants plus the month picked in
        ' dtMes, turned into year-month text with any apostrophes stripped.
        Dim oReporteIndDtoLista As New BELDETOR.Dto.ControlPoblacion.ReporteIndicadoresDto
        oReporteIndDtoLista.sCveDelegacion = Constants.gsCveDelegacion
        oReporteIndDtoLista.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        oReporteIndDtoLista.sMesConsulta = BELDETOR.Framework.Util.CommonUtils.toYearMonth(Me.dtMes.Value.Date).Replace("'", "")

        Dim oCmd As New BELDETOR.Command.ControlPoblacion.CtrlPobGeneraReporteIndicadoresCmd(oReporteIndDtoLista)
        errors = oCmd.Execute()
        If errors.Count > 0 Then
            ' Fatal errors are sorted by severity and shown on the error form, and any other
            ' errors go to the validation form. In both cases the template is never opened.
            If Exceptions.ErrorHandler.HasFatalErrors(errors) Then
                errors.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte :", errors)
                Exit Function
            End If
            RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte :", errors)
            Exit Function
        End If

        Dim ocDetallado As New List(Of BELDETOR.Dto.ControlPoblacion.ReporteIndicadoresDto)
        ocDetallado = oCmd.GetReporteIndicadores()

        ' Stopping here when the month has no rows guarantees that ocDetallado(0) and the Max
        ' calls after the loop always have at least one element.
        If ocDetallado.Count = 0 Then
            MsgBox("No hay información de Indicadores de Operacion ", MsgBoxStyle.Information)
            Exit Function
        End If

        ' The wait cursor is set only after validation, since no exit lies between here and its
        ' reset before the function returns True.
        Cursor.Current = Cursors.WaitCursor

        sArchPath = Constants.gsAppPath & "rptIndicadoresBasicos_OO.xls"


        oDoc = OOoTools.OpenDocumentOpenOffice(sArchPath)

        Dim objWorkSheet = oDoc.Sheets.getByIndex(0)


        objWorkSheet.getCellByPosition(2, 6).String = Trim(Constants.gsCveDelegacion) & " " & Trim(deleg)
        objWorkSheet.getCellByPosition(2, 7).String = Constants.gsCveEsquema & "-" & Trim(Constants.gsCveNumeroUnidad) & " " & Trim(uni)


        ' getCellByPosition takes (column, row) with zero-based indexes, so detail rows begin at
        ' sheet row index 13 and Place advances one row per room.
        Place = 13

        i = 0

        j = 0


        i = ocDetallado.Count

        While j < i

            ' The room's population is girls plus boys. It is written to column 5 and is also the
            ' denominator of the cupo percentage.
            SumaPobNinosUni = ocDetallado(j).iPoblacionNinas + ocDetallado(j).iPoblacionNinos


            ' Overwritten on each pass: the programmed days are the unit's, and the real days
            ' are this room's, for its average below.
            iDiasLabProg = ocDetallado(j).iDiasLaboradosProg

            iDiasLabReales = ocDetallado(j).iDiasLaboradosReales

            ' The month's programmed and real attendances are summed over all rooms for row 42 and
            ' the variance percentage.
            asistenciasprogacum = asistenciasprogacum + ocDetallado(j).iAsistenciAsProg
            asistenciasrealesacum = asistenciasrealesacum + ocDetallado(j).iAsistenciasReales


            If (iDiasLabReales > 0) Then
                ' Divides this room's actual attendance by its actual days. With zero days the
                ' average is 0.
                promedioasistencia = ocDetallado(j).iAsistenciasReales / iDiasLabReales
            Else
                promedioasistencia = 0
            End If

            ' Adding each room's daily average gives the unit's average daily attendance, which
            ' the totals divide by summed capacity and population.
            aditcapinst = aditcapinst + promedioasistencia

            If (ocDetallado(j).iCapacidadInstalada > 0) Then
                capinst = (SumaPobNinosUni / ocDetallado(j).iCapacidadInstalada) * 100
            Else
                capinst = 0 'Capacidad Instalada
            End If


            If (ocDetallado(j).iCapacidadInstalada > 0) Then
                asistcapinst = (promedioasistencia / ocDetallado(j).iCapacidadInstalada) * 100
            Else
                asistcapinst = 0 'Utilizacion de Capacidad Instalada
            End If

            If (SumaPobNinosUni > 0) Then
                utilcapinst = (promedioasistencia / SumaPobNinosUni) * 100
            Else
                utilcapinst = 0 ' Uitlizacion de cupo
            End If

            ' The DRARONO children, mothers and fathers and the accumulated attendances are
            ' summed over the rooms.
            r = r + ocDetallado(j).iHijosDRARONO

            If Not IsDBNull(ocDetallado(j).iMadresDRARONO) Then
                iMadresDRARONO = iMadresDRARONO + ocDetallado(j).iMadresDRARONO
            End If

            If Not IsDBNull(ocDetallado(j).iPadresDRARONO) Then
                iPadresDRARONO = iPadresDRARONO + ocDetallado(j).iPadresDRARONO
            End If
            TotalAsisProgAcum = TotalAsisProgAcum + ocDetallado(j).iAsistenciasProgAcum
            TotalAsisRealAcum = TotalAsisRealAcum + ocDetallado(j).iAsistenciasRealesAcum

            ' Integer fields pass through Trim, which turns them into text for the cell's String
            ' property.
            objWorkSheet.getCellByPosition(0, Place).String = Trim(ocDetallado(j).sCveNumeroSala)
            objWorkSheet.getCellByPosition(1, Place).String = Trim(ocDetallado(j).sDescripcionSala)
            objWorkSheet.getCellByPosition(2, Place).String = Trim(ocDetallado(j).iCapacidadInstalada)
            objWorkSheet.getCellByPosition(3, Place).String = Trim(ocDetallado(j).iPoblacionNinas)
            objWorkSheet.getCellByPosition(4, Place).String = Trim(ocDetallado(j).iPoblacionNinos)
            objWorkSheet.getCellByPosition(5, Place).String = SumaPobNinosUni
            objWorkSheet.getCellByPosition(6, Place).String = Format(promedioasistencia, "0.000")
            objWorkSheet.getCellByPosition(7, Place).String = Format(capinst, "0.000")
            objWorkSheet.getCellByPosition(8, Place).String = Format(asistcapinst, "0.000")
            objWorkSheet.getCellByPosition(9, Place).String = Format(utilcapinst, "0.000")
            objWorkSheet.getCellByPosition(10, Place).String = Trim(ocDetallado(j).iSolPendientesAseg)
            objWorkSheet.getCellByPosition(11, Place).String = Trim(ocDetallado(j).iSolPendientesDRARONO)

            ' Trim returns text, and adding it to an Integer converts it back implicitly, so these
            ' are plain integer sums. For example, capacities 20 and 25 give 45.
            sumcapinst = sumcapinst + Trim(ocDetallado(j).iCapacidadInstalada)
            sumnumninas = sumnumninas + Trim(ocDetallado(j).iPoblacionNinas)
            sumnumninos = sumnumninos + Trim(ocDetallado(j).iPoblacionNinos)
            sumsolpendasegint = sumsolpendasegint + Trim(ocDetallado(j).iSolPendientesAseg)
            sumsolpendimss = sumsolpendimss + Trim(ocDetallado(j).iSolPendientesDRARONO)


            j = j + 1

            Place = Place + 1

        End While


        ' The programmed days are the first room's; the real days, of the month and accumulated,
        ' are those of the rooms that worked the most.
        diasprogacum = Trim(ocDetallado(0).iDiasLaboradosProgAcum)

        diasrealesacum = ocDetallado.Max(Function(d) d.iDiasLaboradosRealesAcum)
        ' This replaces the last room's value left by the loop, so row 42 shows the highest real
        ' day count of any room.
        iDiasLabReales = ocDetallado.Max(Function(d) d.iDiasLaboradosReales)

        If sumcapinst > 0 Then
            ' Unit totals use the summed population and capacity. For example, 45 children over 50
            ' places gives 90.000.
            TotalPobAtendTotal_Cap = ((sumnumninas + sumnumninos) / sumcapinst) * 100
        Else
            TotalPobAtendTotal_Cap = 0
        End If

        If sumcapinst > 0 Then
            Total_asist_cap = (aditcapinst / sumcapinst) * 100
        Else
            Total_asist_cap = 0
        End If

        If (sumnumninas + sumnumninos) > 0 Then
            Total_asist_Cupo = (aditcapinst / (sumnumninas + sumnumninos)) * 100
        Else
            Total_asist_Cupo = 0
        End If


        Total_VariacAsist = asistenciasrealesacum - asistenciasprogacum


        If asistenciasprogacum > 0 Then
            ' The result is stored in an Integer, so a fractional percentage is rounded. For
            ' example, 25/400*100 = 6.25 is stored as 6.
            Total_PorcVariacAsist = (Total_VariacAsist / asistenciasprogacum) * 100
        Else
            Total_PorcVariacAsist = 0
        End If

        Total_adi_asist = TotalAsisRealAcum - TotalAsisProgAcum


        If (TotalAsisProgAcum > 0) Then
            Total_adi_asist_prom = (Total_adi_asist / TotalAsisProgAcum) * 100
        Else
            Total_adi_asist_prom = 0
        End If


        ' The totals row is written before the unused detail rows are deleted, so it moves up
        ' together with the rows below it.
        objWorkSheet.getCellByPosition(2, 34).String = sumcapinst
        objWorkSheet.getCellByPosition(3, 34).String = sumnumninas
        objWorkSheet.getCellByPosition(4, 34).String = sumnumninos
        objWorkSheet.getCellByPosition(5, 34).String = sumnumninas + sumnumninos
        objWorkSheet.getCellByPosition(6, 34).String = Format(aditcapinst, "0.000")
        objWorkSheet.getCellByPosition(7, 34).String = Format(TotalPobAtendTotal_Cap, "0.000")
        objWorkSheet.getCellByPosition(8, 34).String = Format(Total_asist_cap, "0.000")
        objWorkSheet.getCellByPosition(9, 34).String = Format(Total_asist_Cupo, "0.000")
        objWorkSheet.getCellByPosition(10, 34).String = sumsolpendasegint
        objWorkSheet.getCellByPosition(11, 34).String = sumsolpendimss
        objWorkSheet.getCellByPosition(12, 34).String = iMadresDRARONO
        objWorkSheet.getCellByPosition(13, 34).String = iPadresDRARONO


        ' The summed DRARONO children count is written divided by 100. For example, a sum of 250
        ' shows as 2.5.
        objWorkSheet.getCellByPosition(8, 36).String = r / 100


        ' Row 42 holds the month's figures and row 43 holds the accumulated ones, in the same
        ' columns.
        objWorkSheet.getCellByPosition(7, 42).String = iDiasLabProg
        objWorkSheet.getCellByPosition(9, 42).String = iDiasLabReales
        objWorkSheet.getCellByPosition(10, 42).String = asistenciasprogacum
        objWorkSheet.getCellByPosition(11, 42).String = asistenciasrealesacum
        objWorkSheet.getCellByPosition(12, 42).String = Total_VariacAsist
        objWorkSheet.getCellByPosition(13, 42).String = Total_PorcVariacAsist

        objWorkSheet.getCellByPosition(7, 43).String = diasprogacum
        objWorkSheet.getCellByPosition(9, 43).String = diasrealesacum
        objWorkSheet.getCellByPosition(10, 43).String = TotalAsisProgAcum
        objWorkSheet.getCellByPosition(11, 43).String = TotalAsisRealAcum
        objWorkSheet.getCellByPosition(12, 43).String = Total_adi_asist
        objWorkSheet.getCellByPosition(13, 43).String = Total_adi_asist_prom


        ' This deletes rows Place through 32, leaving exactly one detail row per room. With 5
        ' rooms, Place is 18 and 15 rows are removed. The detail area, rows 13 to 32, holds 20
        ' rooms.
        objWorkSheet.Rows.removeByIndex(Place, 33 - Place)

        ' The connection is closed only after all cells are written and the rows are removed, and
        ' the result is set to True only after that.
        OOoTools.DisconnectOpenOffice(False)

        Cursor.Current = Cursors.Default

        ReporteIndicadores_OO = True


    End Function

End Class
