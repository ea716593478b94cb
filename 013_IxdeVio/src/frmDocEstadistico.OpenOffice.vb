' Fills the monthly statistical spreadsheet template through OpenOffice with the per-room
' population figures for the month picked in dtMes. The report command runs first with the
' delegation, unit and month. If it returns errors, the user is sent to the error or validation
' form. If it finds no room rows, only a message is shown, and the function returns False in every
' one of these cases. Otherwise the code writes the header, one row per room from sheet row 18, a
' second pass with each room's daily attendance average, the totals row and the send date, then
' removes the spare template rows and disconnects before returning True.
Option Compare Text
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Command.ControlPoblacion
Imports BELDETOR.Command
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util
Imports IxdeVio.wsReportes
Partial Public Class frmDocEstadistico
    Inherits AbstractForm

#Region "Métodos Privados"

    ''' <summary>
    ''' Returns True only on the path that fills the sheet and disconnects. ReciboEstadistico is
    ''' written to the receipt cell. A non-empty FechaEnvio must be a date string that CDate can
    ''' read; an empty one prints the current date and time instead.
    ''' </summary>
    Private Function ReporteEstadistico_OO(ByVal ReciboEstadistico As String, Optional ByVal FechaEnvio As String = "") As Boolean
        Dim sala As String, slOld As String, slNew As String
        ' Running totals for the summary row, each the sum of the matching per-room field over
        ' every room row; the ones declared without an initializer also start at 0.
        Dim Registro As Integer = 0
        Dim Capacidad As Integer = 0
        Dim PobMesAnt As Integer = 0
        Dim NinosEntraron As Integer
        Dim NinosSalieron As Integer
        Dim PobInicioMes As Integer = 0
        Dim PoblacionDurMes As Integer
        Dim tInscripciones As Integer = 0
        Dim RetirosPorEdad As Integer
        Dim RetirosOtrasCausas As Integer
        Dim tRetiros As Integer = 0
        Dim PoblacionNinas As Integer = 0
        Dim PoblacionNinos As Integer = 0
        Dim PoblacionFinMes As Integer = 0
        Dim FactorNinosSala As Decimal = 0
        Dim Asistencias As Integer = 0
        Dim P_DiarioAsistencias As Integer = 0
        Dim FaltJustificadas As Integer = 0
        Dim FaltInjustificadas As Integer = 0
        Dim NinosAsegurados As Integer = 0
        Dim NinosDRARONO As Integer = 0
        Dim SPAsegurados As Integer = 0
        Dim SPIMSS As Integer = 0
        Dim TotalSolPen As Integer = 0
        Dim SolTramite As Integer = 0
        Dim Becados As Integer = 0
        Dim Dispersion As Integer = 0
        Dim Dispersion_Sug As Integer = 0

        Dim cUnidades As New ArrayList()
        Dim depende As Integer
        Dim iRow As Integer
        Dim vIndex As Short
        ' This False result stands on every early exit: command errors, an empty room list, or an
        ' exception.
        ReporteEstadistico_OO = False

        Dim miDocEstadisticoCmd As BELDETOR.Command.ControlPoblacion.CtrlPobGeneraReporteDocumentoEstadisticoCmd
        Dim miReporteEstadisticoDto As BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto = New BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto()
        miReporteEstadisticoDto.sCveDelegacion = Constants.gsCveDelegacion
        miReporteEstadisticoDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        ' The month sent to the command is the year-month text of the picked date, with any single
        ' quotes stripped from what toYearMonth returns.
        miReporteEstadisticoDto.sMesConsulta = CommonUtils.toYearMonth(Me.dtMes.Value.Date).Replace("'", "")
        miReporteEstadisticoDto.sCveTipoMovimiento = "01"
        miDocEstadisticoCmd = New BELDETOR.Command.ControlPoblacion.CtrlPobGeneraReporteDocumentoEstadisticoCmd(miReporteEstadisticoDto)
        Dim lReporteEstadistico As New List(Of BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto)
        ' Execute returns the error list, and report rows are read only when that list is empty.
        listErrores = miDocEstadisticoCmd.Execute()
        If (listErrores.Count > 0) Then
            ' Fatal errors are sorted by severity before going to the error form. Non-fatal ones
            ' go to the validation form. The function returns False on both paths.
            If (BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(listErrores) = True) Then 'Hubo al menos un error Fatal
                listErrores.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte :", listErrores)
            Else
                RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte :", listErrores)
            End If
        Else
            ' The room rows only (the result also holds the per-type and unit totals).
            lReporteEstadistico = miDocEstadisticoCmd.GetReporteEstadistico().FindAll(Function(r) r.iClasificacionReporte = 1)

            ' With no room rows the template is never opened, so nothing needs to be disconnected
            ' on this exit.
            If lReporteEstadistico.Count = 0 Then
                MsgBox("No hay información para generar el reporte estadistico ", MsgBoxStyle.Information)
                Exit Function
            End If

            Cursor.Current = Cursors.WaitCursor
            ' The template path is the application folder plus the file name, so gsAppPath must
            ' end with a path separator. The document returned by OOoTools is filled through its
            ' first sheet.
            Dim app As String = String.Concat(Constants.gsAppPath, "dnEstadisticoMensual.xls")

            Dim oServiceManager As Object = OOoTools.OpenDocumentOpenOffice(app)
            Dim oSheet As Object = oServiceManager.Sheets.getByIndex(0)

            'inserta encabezados
            oSheet.getCellByPosition(12, 6).String = Trim(guarderia)  'Vigilancia
            ' getCellByPosition takes the column first and the row second, both zero-based, so (6,
            ' 8) is column G of the ninth sheet row.
            oSheet.getCellByPosition(6, 8).String = dtMes.Value.Year  'Vigilancia
            oSheet.getCellByPosition(14, 8).String = dtMes.Value.Month
            ' vIndex is still 0 here, so the worked days, working days and insured-parent counts
            ' in the header come from the first room row.
            oSheet.getCellByPosition(19, 8).String = Trim(lReporteEstadistico.Item(vIndex).iDiasLaborados.ToString) 'Vigilancia
            oSheet.getCellByPosition(25, 8).String = Trim(lReporteEstadistico.Item(vIndex).iDiasHabiles.ToString)  'Vigilancia
            oSheet.getCellByPosition(2, 9).String = Trim(deleg)
            oSheet.getCellByPosition(14, 9).String = Constants.gsCveDelegacion  'Vigilancia
            oSheet.getCellByPosition(2, 11).String = String.Concat(Constants.gsCveEsquema, "-", Trim(Constants.gsCveNumeroUnidad), " ", Trim(uni))
            oSheet.getCellByPosition(19, 11).String = Trim(lReporteEstadistico.Item(vIndex).iMadresAsegurados.ToString)  'Vigilancia
            oSheet.getCellByPosition(25, 11).String = Trim(lReporteEstadistico.Item(vIndex).iPadresAsegurados.ToString)   'Vigilancia
            oSheet.getCellByPosition(19, 12).String = Trim(lReporteEstadistico.Item(vIndex).iMadresDRARONO.ToString)   'Vigilancia
            oSheet.getCellByPosition(25, 12).String = Trim(lReporteEstadistico.Item(vIndex).iPadresDRARONO.ToString)   'Vigilancia
            oSheet.getCellByPosition(2, 43).String = Trim(ReciboEstadistico)

            ' Room rows start at sheet row 18 and move down one row per room. After the loop, iRow
            ' equals 18 plus the room count, and the row removal below relies on that value.
            iRow = 18
            'Ciclo de renglones
            Registro = 0
            vIndex = 0

            Registro = lReporteEstadistico.Count

            While (vIndex < Registro)

                sala = lReporteEstadistico.Item(vIndex).sDescripcionSala
                oSheet.getCellByPosition(0, iRow).String = Trim(sala)
                oSheet.getCellByPosition(1, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iCapacidadInstalada)
                ' Val turns each field into a Double, which is added and stored back into the
                ' Integer total. Each per-room value is written as text in the same step.
                Capacidad = Capacidad + Val(lReporteEstadistico.Item(vIndex).iCapacidadInstalada)
                oSheet.getCellByPosition(2, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iPoblacionMesAnterior)
                PobMesAnt = PobMesAnt + Val(lReporteEstadistico.Item(vIndex).iPoblacionMesAnterior)
                oSheet.getCellByPosition(3, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iNinosEntran)
                NinosEntraron = NinosEntraron + Val(lReporteEstadistico.Item(vIndex).iNinosEntran)
                oSheet.getCellByPosition(4, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iNinosSalen)
                NinosSalieron = NinosSalieron + Val(lReporteEstadistico.Item(vIndex).iNinosSalen)
                oSheet.getCellByPosition(5, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iAlinicioMes)
                PobInicioMes = PobInicioMes + Val(lReporteEstadistico.Item(vIndex).iAlinicioMes)
                oSheet.getCellByPosition(6, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iDuranteMes)
                PoblacionDurMes = PoblacionDurMes + Val(lReporteEstadistico.Item(vIndex).iDuranteMes)
                oSheet.getCellByPosition(7, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iTotalInscripciones)
                tInscripciones = tInscripciones + Val(lReporteEstadistico.Item(vIndex).iTotalInscripciones)
                oSheet.getCellByPosition(8, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iRetirosLimiteEdad)
                RetirosPorEdad = RetirosPorEdad + Val(lReporteEstadistico.Item(vIndex).iRetirosLimiteEdad)
                oSheet.getCellByPosition(9, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iRetirosOtrasCausas)
                RetirosOtrasCausas = RetirosOtrasCausas + Val(lReporteEstadistico.Item(vIndex).iRetirosOtrasCausas)
                ' The retirement total is built from the two causes for each room, not from
                ' iTotalRetiros, which only fills column 10. For example, 2 retirements by age and
                ' 1 by other causes add 3.
                Dim sumaRetiro As Integer = Val(lReporteEstadistico.Item(vIndex).iRetirosLimiteEdad) + Val(lReporteEstadistico.Item(vIndex).iRetirosOtrasCausas)
                tRetiros = tRetiros + sumaRetiro
                oSheet.getCellByPosition(10, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iTotalRetiros)
                oSheet.getCellByPosition(11, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iPoblacionNinas)
                PoblacionNinas = PoblacionNinas + Val(lReporteEstadistico.Item(vIndex).iPoblacionNinas)
                oSheet.getCellByPosition(12, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iPoblacionNinos)
                PoblacionNinos = PoblacionNinos + Val(lReporteEstadistico.Item(vIndex).iPoblacionNinos)
                oSheet.getCellByPosition(13, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iPoblacionFinmes)
                PoblacionFinMes = PoblacionFinMes + Val(lReporteEstadistico.Item(vIndex).iPoblacionFinmes)
                oSheet.getCellByPosition(14, iRow).String = Trim(lReporteEstadistico.Item(vIndex).fFactorNinoPorSala)
                ' FactorNinosSala is Decimal, so fractional per-room factors are not cut off by
                ' the type of the total.
                FactorNinosSala = FactorNinosSala + Val(lReporteEstadistico.Item(vIndex).fFactorNinoPorSala)
                oSheet.getCellByPosition(15, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iAsistencias)
                Asistencias = Asistencias + Val(lReporteEstadistico.Item(vIndex).iAsistencias)
                ' The room's daily average is written in the second pass.
                oSheet.getCellByPosition(17, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iFaltasJustificadas)
                FaltJustificadas = FaltJustificadas + Val(lReporteEstadistico.Item(vIndex).iFaltasJustificadas)
                oSheet.getCellByPosition(18, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iFaltasInjustificadas)
                FaltInjustificadas = FaltInjustificadas + Val(lReporteEstadistico.Item(vIndex).iFaltasInjustificadas)
                oSheet.getCellByPosition(19, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iNinosAseguradas)
                NinosAsegurados = NinosAsegurados + Val(lReporteEstadistico.Item(vIndex).iNinosAseguradas)
                oSheet.getCellByPosition(20, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iNinosDRARONO)
                NinosDRARONO = NinosDRARONO + Val(lReporteEstadistico.Item(vIndex).iNinosDRARONO)
                oSheet.getCellByPosition(21, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iSolicitudesPendientesAsegurados)
                SPAsegurados = SPAsegurados + Val(lReporteEstadistico.Item(vIndex).iSolicitudesPendientesAsegurados)
                oSheet.getCellByPosition(22, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iSolicitudesPendientesDRARONO)
                SPIMSS = SPIMSS + Val(lReporteEstadistico.Item(vIndex).iSolicitudesPendientesDRARONO)
                oSheet.getCellByPosition(23, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iTotalSolicitudesPendientes)
                TotalSolPen = TotalSolPen + Val(lReporteEstadistico.Item(vIndex).iTotalSolicitudesPendientes)
                oSheet.getCellByPosition(24, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iSolicitudesTramite)
                SolTramite = SolTramite + Val(lReporteEstadistico.Item(vIndex).iSolicitudesTramite)
                oSheet.getCellByPosition(25, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iBecadosSEP)
                Becados = Becados + Val(lReporteEstadistico.Item(vIndex).iBecadosSEP)
                oSheet.getCellByPosition(26, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iDispAutorizada)
                Dispersion = Dispersion + Val(lReporteEstadistico.Item(vIndex).iDispAutorizada)
                oSheet.getCellByPosition(27, iRow).String = Trim(lReporteEstadistico.Item(vIndex).iDispSugerida)
                Dispersion_Sug = Dispersion_Sug + Val(lReporteEstadistico.Item(vIndex).iDispSugerida)
                vIndex = vIndex + 1
                iRow = iRow + 1
            End While
            ' The averages are computed for the whole room list from the regular and special room
            ' sets and the Main delegate. The array is read with the same index as the list, so it
            ' needs at least one entry per room row, in the same order.
            Dim PromedioDiarioAsistencias() As Integer = ReporteEstadisticoDto.PromediosPorSala(lReporteEstadistico, salasRegulares, salasEspeciales, AddressOf Main.Promedio_Diario_de_Asistencia)

            ' The second pass restarts at row 18 so each average lands on its own room's row; iRow
            ' again ends at 18 plus the room count.
            iRow = 18
            'Ciclo de renglones
            Registro = 0
            vIndex = 0

            Registro = lReporteEstadistico.Count

            ' Each room's average goes in its column (16).
            While (vIndex < Registro)
                oSheet.getCellByPosition(16, iRow).String = Trim(PromedioDiarioAsistencias(vIndex))
                ' The averages total is the plain sum of the per-room averages.
                P_DiarioAsistencias = P_DiarioAsistencias + Val(PromedioDiarioAsistencias(vIndex))
                vIndex = vIndex + 1
                iRow = iRow + 1
            End While

            'inserta los renglones sumarios del documento
            oSheet.getCellByPosition(2, 39).String = Capacidad
            ' The totals row is fixed at sheet row 39 and must be written before the row removal
            ' moves it. Totals start at column 2, one column right of their per-room column up to
            ' column 23. Column 24 is left untouched, so the last five totals sit two columns
            ' right of their per-room columns.
            oSheet.getCellByPosition(3, 39).String = PobMesAnt
            oSheet.getCellByPosition(4, 39).String = NinosEntraron
            oSheet.getCellByPosition(5, 39).String = NinosSalieron
            oSheet.getCellByPosition(6, 39).String = PobInicioMes
            oSheet.getCellByPosition(7, 39).String = PoblacionDurMes
            oSheet.getCellByPosition(8, 39).String = tInscripciones
            oSheet.getCellByPosition(9, 39).String = RetirosPorEdad
            oSheet.getCellByPosition(10, 39).String = RetirosOtrasCausas
            oSheet.getCellByPosition(11, 39).String = tRetiros
            oSheet.getCellByPosition(12, 39).String = PoblacionNinas
            oSheet.getCellByPosition(13, 39).String = PoblacionNinos
            oSheet.getCellByPosition(14, 39).String = PoblacionFinMes
            oSheet.getCellByPosition(15, 39).String = FactorNinosSala
            oSheet.getCellByPosition(16, 39).String = Asistencias
            ' Attendances go to column 16 and the averages total to column 17, in that order,
            ' matching the per-room columns 15 and 16 shifted by one.
            oSheet.getCellByPosition(17, 39).String = P_DiarioAsistencias
            oSheet.getCellByPosition(18, 39).String = FaltJustificadas
            oSheet.getCellByPosition(19, 39).String = FaltInjustificadas
            oSheet.getCellByPosition(20, 39).String = NinosAsegurados
            oSheet.getCellByPosition(21, 39).String = NinosDRARONO
            oSheet.getCellByPosition(22, 39).String = SPAsegurados
            oSheet.getCellByPosition(23, 39).String = SPIMSS
            oSheet.getCellByPosition(25, 39).String = TotalSolPen
            oSheet.getCellByPosition(26, 39).String = SolTramite
            oSheet.getCellByPosition(27, 39).String = Becados
            oSheet.getCellByPosition(28, 39).String = Dispersion
            oSheet.getCellByPosition(29, 39).String = Dispersion_Sug

            ' An empty FechaEnvio means no send date was given, so the current long date is
            ' printed followed by the short time.
            If FechaEnvio = "" Then
                oSheet.getCellByPosition(3, 42).String = Date.Now.ToLongDateString + " " + Date.Now.ToShortTimeString
            Else
                ' CDate parses with the current culture. A string it cannot read raises
                ' InvalidCastException, which leaves the function without returning True.
                oSheet.getCellByPosition(3, 42).String = CDate(FechaEnvio).ToLongDateString
            End If


            ' Deletes the rows from the first row after the last room up to row 37, pulling the
            ' totals and footer up under the last room. For example, with 5 rooms iRow is 23, so
            ' 38 - 23 = 15 rows (23 to 37) go and the totals row moves from 39 to 24. With 20
            ' rooms the count is 0; it is positive only with fewer than 20 rooms.
            oSheet.Rows.removeByIndex(iRow, 38 - (iRow))

            ' The sheet reference is released before the disconnect call, and the wait cursor is
            ' restored only after it.
            oSheet = Nothing
            OOoTools.DisconnectOpenOffice(False)
            Cursor.Current = Cursors.Default
            ' True is set only here, after the sheet has been filled and the connection closed.
            ReporteEstadistico_OO = True
        End If

    End Function


#End Region

End Class
