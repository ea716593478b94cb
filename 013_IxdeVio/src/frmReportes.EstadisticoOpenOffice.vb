' Builds the monthly statistical report for one unit in an OpenOffice sheet. It runs the report
' command for the month chosen in dtMes and keeps only the per-room rows, then shows a validation
' summary built from each room's result code. Next it opens the dnEstadisticoMensual.xls template
' from the application path, fills the header, writes one row per room from sheet row 18, and
' fills the daily-average column in a second pass. Unit totals go on row 39, and the unused room
' rows are then deleted. The sheet objects are late-bound Object values, which Option Strict Off
' allows.
Option Compare Text
Option Strict Off
Option Explicit On

Imports BELDETOR.Framework
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Util.Constants
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto
Imports BELDETOR.Command.ControlPoblacion

Partial Public Class frmReportes
    Inherits AbstractForm

#Region "Métodos OOo"

    ''' <summary>
    ''' Returns True only after the sheet has been filled and OpenOffice disconnected; every early
    ''' exit (command errors, no rows, unreadable validation code) leaves the default False.
    ''' </summary>
    Private Function ReporteEstadistico_OO() As Boolean

        ' Late-bound sheet handle. Calls such as getCellByPosition(column, row) use zero-based
        ' indexes, so column 12, row 6 is cell M7.
        Dim oSheet As Object

        Dim oDocumento As Object

        Dim arrInscripciones As New ArrayList

        Dim app As String

        ' Running totals summed over the rooms in the first pass and written on totals row 39.
        Dim iEscolarizadosTotal As Integer
        Dim iCapacidadT As Integer

        Dim dvInscripciones As New DataView

        ReporteEstadistico_OO = False

        Dim ord As Integer

        Dim iAlInicioMesT As Integer
        Dim iNinosEntranT As Integer
        Dim iNinosSalenT As Integer
        Dim iDuranteMesT As Integer
        Dim iTotalInscripcionesT As Integer
        Dim iRetirosLimiteEdadT As Integer
        Dim iRetirosOtrasCausasT As Integer
        Dim iTotalRetirosT As Integer
        Dim iPoblacionNinasT As Integer
        Dim iPoblacionNinosT As Integer
        Dim iPoblacionFinDelMesT As Integer
        Dim fFactorNinaXGrupoT As Decimal
        Dim iAsistenciasT As Integer
        Dim iPromedioDiarioT As Integer
        Dim iFaltasJustificadasT As Integer
        Dim iFaltasInjustificadasT As Integer
        Dim iNinosAseguradasT As Integer
        Dim iNinosNoIMSST As Integer
        Dim iNinosIMSST As Integer
        ' These two totals are never added to, so row 39 gets 0 in columns 21 and 22.
        Dim iSolicitudesRegularizacion As Integer
        Dim iSolicitudesPendientesT As Integer
        Dim iSolicitudesTramiteT As Integer
        Dim iBecadosSEP As Integer
        Dim iDispAutorizada As Integer
        Dim iDispSugerida As Integer

        Dim totalSalas As Integer
        ' Declared Short, so each use as a list index is cast to Integer and increments use the 1S
        ' literal.
        Dim columnaSala As Short

        Dim ReporteEstadisticoDto As New ReporteEstadisticoDto
        ReporteEstadisticoDto.sCveDelegacion = gsCveDelegacion
        ReporteEstadisticoDto.sCveNumeroUnidad = gsCveNumeroUnidad
        ' The apostrophes are stripped from the year-month text so the DTO holds the bare value.
        ReporteEstadisticoDto.sMesConsulta = CommonUtils.toYearMonth(Me.dtMes.Value.Date).Replace("'", "")
        ReporteEstadisticoDto.sCveTipoMovimiento = "01"

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim cmdObtieneReporteEstadistico As New CtrlPobGeneraReporteDocumentoEstadisticoCmd(ReporteEstadisticoDto)
        Dim listReporteEstadistico As New List(Of ReporteEstadisticoDto)
        ' Execute returns the error list, and the same command instance later supplies the results
        ' through GetReporteEstadistico, so both must come from this one object.
        ListErrors = CType(cmdObtieneReporteEstadistico, BELDETOR.Command.AbstractCmd).Execute()

        If ListErrors.Count > 0 Then
            ' Fatal errors are ordered by severity and sent to the error form; the rest go to the
            ' validation form. Either way the function ends returning False.
            If ErrorHandler.HasFatalErrors(ListErrors) Then
                ListErrors.OrderBySeverity()
                Me.RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte :", ListErrors)
            Else
                Me.RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte :", ListErrors)
            End If
        Else


            ''' Valida resultados del reporte estadistico '''

            ' The room rows only (the result also holds the per-type and unit totals), as the Excel path.
            listReporteEstadistico = cmdObtieneReporteEstadistico.GetReporteEstadistico.FindAll(Function(r) r.iClasificacionReporte = 1)

            ' Number of room rows. It also bounds the validation loop and is compared with totOK
            ' to choose the closing message.
            Dim Totalsql As Integer = listReporteEstadistico.Count


            ' With no room rows there is nothing to validate or write, so the template is never
            ' opened.
            If Totalsql = 0 Then
                MsgBox("No hay información para generar el reporte estadistico ", MsgBoxStyle.Information)
                Exit Function
            End If

            Dim totOK As Integer
            Dim rowssql As Integer
            Dim status As String

            ' Text of the validation message box: a heading followed by one line per room, each
            ' introduced by vbLf and vbCr.
            Dim col_titulo = "Resultados de validacion del reporte:" & vbLf + vbCr

            For rowssql = 0 To (Totalsql - 1) Step 1
                Dim rsValidacion As String
                ' Reading a room's result code is guarded. Any exception is reported as data not
                ' yet synchronized with the central level and ends the function before the
                ' template is opened.
                Try
                    rsValidacion = listReporteEstadistico.Item(rowssql).sResultadoValidacion
                Catch ex As Exception
                    MsgBox("Es necesario que antes de generar el reporte sincronize sus datos con el nivel central.", MsgBoxStyle.Information)
                    Exit Function
                End Try


                col_titulo = col_titulo & vbLf + vbCr & listReporteEstadistico.Item(rowssql).sDescripcionSala.Trim & ": "
                status = rsValidacion

                ' Each result code maps to a fixed explanation. Only "00" counts as correct; an
                ' unlisted code gets a generic text and does not count.
                Select Case status

                    Case "00"
                        col_titulo = col_titulo & "Datos correctos."
                        totOK = totOK + 1

                    Case "01"
                        col_titulo = col_titulo & "El total de inscripción al final de mes anterior es diferente " & "a la inscripción al iniciar el mes."

                    Case "02"
                        col_titulo = col_titulo & "El total de inscripción al iniciar el mes es diferente " & "al total de inscripción al inicio del mes más las inscripciones " & "durante el mes."

                    Case "03"
                        col_titulo = col_titulo & "El total de bajas es diferente a las bajas por límite de edad " & "más las bajas por otras causas."

                    Case "04"
                        col_titulo = col_titulo & "El total de inscripción al final del mes  es diferente a las niñas más " & "los niños."

                    Case "05"
                        col_titulo = col_titulo & "El total de inscripción al final del mes es diferente al total " & "de inscripción menos el total de bajas."

                    Case "06"
                        col_titulo = col_titulo & "El total de asistencias más el total de faltas justificadas " & "e injustificadas no puede ser mayor al total de inscripción " & "al final del mes más el total de bajas por los días laborados."

                    Case "99"
                        col_titulo = col_titulo & "No se encontró información para definir el problema."

                    Case Else
                        col_titulo = col_titulo & "Validación no definida"
                End Select

            Next

            ' The closing line depends on whether every room passed. For example, with three rooms
            ' where two return "00" and one "03", totOK is 2, not 3, so the user is told to
            ' correct the data.
            If Totalsql = totOK Then
                col_titulo = col_titulo & vbLf + vbCr & vbLf + vbCr & "El reporte está listo para enviarlo al Nivel Central."
            Else
                col_titulo = col_titulo & vbLf + vbCr & vbLf + vbCr & "Para poder hacer el envío del reporte tendrá que corregir la informacion."
            End If

            ' The summary is only informative. The sheet is generated next whether or not the
            ' validation passed.
            MsgBox(col_titulo, MsgBoxStyle.Information, "Aviso de validación")

            ''' Termina Valida resultados del reporte estadistico '''

            'abrir libro openoffice

            app = gsAppPath & "dnEstadisticoMensual.xls"

            ' Opens the template through OOoTools. The header and room cells written below assume
            ' this template's fixed layout.
            oDocumento = OOoTools.OpenDocumentOpenOffice(app)

            oSheet = oDocumento.Sheets.getByIndex(0)
            '-->ESCRIBIR CABECERA

            oSheet.getCellByPosition(12, 6).String = Trim(guarderia)
            ' Year and month of the selected date, assigned to the cells' String property.
            oSheet.getCellByPosition(6, 8).String = dtMes.Value.Year
            oSheet.getCellByPosition(14, 8).String = dtMes.Value.Month

            ' columnaSala is still 0 here, so days worked, working days, delegation key and the
            ' DRARONO counts all come from the first room's record.
            oSheet.getCellByPosition(19, 8).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iDiasLaborados.ToString)

            oSheet.getCellByPosition(25, 8).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iDiasHabiles.ToString)

            oSheet.getCellByPosition(2, 9).String = Trim(deleg)
            oSheet.getCellByPosition(14, 9).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).sCveDelegacion.ToString)
            ' Unit line: schema key, a hyphen, the unit number and the unit name.
            oSheet.getCellByPosition(2, 11).String = gsCveEsquema + "-" + Trim(gsCveNumeroUnidad) + " " + Trim(uni)


            oSheet.getCellByPosition(19, 12).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iMadresDRARONO.ToString)
            oSheet.getCellByPosition(25, 12).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iPadresDRARONO.ToString)
            oSheet.getCellByPosition(2, 43).String = Trim("000001")



            ''Escribimos las salas activas
            ord = 18 ' posición de la sala en la hoja xls

            ' Resets the index that the header lines above read as 0, so the room loop starts at
            ' the first record.
            totalSalas = 0
            columnaSala = 0
            totalSalas = listReporteEstadistico.Count

            Dim ss As String
            ' First pass: one sheet row per room, starting at row 18, in list order. Each numeric
            ' field is written as text and added to its total through Val, which parses the text
            ' form back into a number.
            While columnaSala < totalSalas
                ss = (listReporteEstadistico.Item(CType(columnaSala, Integer)).sDescripcionSala)
                oSheet.getCellByPosition(0, ord).String = Trim(ss)
                oSheet.getCellByPosition(1, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iCapacidadInstalada)
                iCapacidadT = iCapacidadT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iCapacidadInstalada)


                oSheet.getCellByPosition(2, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iPoblacionMesAnterior)
                iEscolarizadosTotal = iEscolarizadosTotal + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iPoblacionMesAnterior)

                oSheet.getCellByPosition(3, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iNinosEntran)
                iNinosEntranT = iNinosEntranT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iNinosEntran)

                oSheet.getCellByPosition(4, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iNinosSalen)
                iNinosSalenT = iNinosSalenT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iNinosSalen)

                oSheet.getCellByPosition(5, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iAlinicioMes)
                iAlInicioMesT = iAlInicioMesT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iAlinicioMes)

                oSheet.getCellByPosition(6, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iDuranteMes)
                iDuranteMesT = iDuranteMesT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iDuranteMes)

                oSheet.getCellByPosition(7, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iTotalInscripciones)
                iTotalInscripcionesT = iTotalInscripcionesT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iTotalInscripciones)

                oSheet.getCellByPosition(8, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iRetirosLimiteEdad)
                iRetirosLimiteEdadT = iRetirosLimiteEdadT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iRetirosLimiteEdad)


                oSheet.getCellByPosition(9, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iRetirosOtrasCausas)
                iRetirosOtrasCausasT = iRetirosOtrasCausasT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iRetirosOtrasCausas)

                ' The withdrawal total at the foot is built from the two cause columns of each
                ' room, not from the iTotalRetiros value written in column 10.
                Dim Retiros_Sala As Integer = Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iRetirosLimiteEdad) + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iRetirosOtrasCausas)
                iTotalRetirosT = iTotalRetirosT + Retiros_Sala

                oSheet.getCellByPosition(10, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iTotalRetiros)

                oSheet.getCellByPosition(11, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iPoblacionNinas)
                iPoblacionNinasT = iPoblacionNinasT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iPoblacionNinas)

                oSheet.getCellByPosition(12, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iPoblacionNinos)
                iPoblacionNinosT = iPoblacionNinosT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iPoblacionNinos)

                oSheet.getCellByPosition(13, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iPoblacionFinmes)
                iPoblacionFinDelMesT = iPoblacionFinDelMesT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iPoblacionFinmes)

                oSheet.getCellByPosition(14, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).fFactorNinoPorSala)
                ' The per-room factor is summed into a Decimal. Val returns a Double, which is
                ' converted implicitly.
                fFactorNinaXGrupoT = fFactorNinaXGrupoT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).fFactorNinoPorSala)

                oSheet.getCellByPosition(15, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iAsistencias)
                iAsistenciasT = iAsistenciasT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iAsistencias)
                ' The room's daily average is written in the second pass.

                oSheet.getCellByPosition(17, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iFaltasJustificadas)
                iFaltasJustificadasT = iFaltasJustificadasT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iFaltasJustificadas)

                oSheet.getCellByPosition(18, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iFaltasInjustificadas)
                iFaltasInjustificadasT = iFaltasInjustificadasT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iFaltasInjustificadas)

                oSheet.getCellByPosition(19, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iNinosAseguradas)
                iNinosAseguradasT = iNinosAseguradasT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iNinosAseguradas)

                oSheet.getCellByPosition(20, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iNinosDRARONO)
                iNinosNoIMSST = iNinosNoIMSST + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iNinosDRARONO)

                oSheet.getCellByPosition(23, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iTotalSolicitudesPendientes)
                iSolicitudesPendientesT = iSolicitudesPendientesT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iTotalSolicitudesPendientes)

                oSheet.getCellByPosition(24, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iSolicitudesTramite)
                iSolicitudesTramiteT = iSolicitudesTramiteT + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iSolicitudesTramite)

                oSheet.getCellByPosition(25, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iBecadosSEP)
                iBecadosSEP = iBecadosSEP + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iBecadosSEP)

                oSheet.getCellByPosition(26, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iDispAutorizada)
                iDispAutorizada = iDispAutorizada + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iDispAutorizada)

                oSheet.getCellByPosition(27, ord).String = Trim(listReporteEstadistico.Item(CType(columnaSala, Integer)).iDispSugerida)
                iDispSugerida = iDispSugerida + Val(listReporteEstadistico.Item(CType(columnaSala, Integer)).iDispSugerida)

                columnaSala = columnaSala + 1S
                ord = ord + 1 ' la siguiente sala es el siguiente renglón en la hoja
            End While

            'proceso que calcula el promedio diario de asistencias
            Dim promedio() As Integer = ReporteEstadisticoDto.PromediosPorSala(listReporteEstadistico, salasRegulares, salasEspeciales, AddressOf My.Forms.Main.Promedio_Diario_de_Asistencia)
            ' Restarts at the first room row so each average lands on the same row as its room.
            ord = 18
            totalSalas = 0
            columnaSala = 0
            totalSalas = listReporteEstadistico.Count

            ' Second pass over the same rows, starting again at row 18, writing each room's
            ' computed daily average in its column (16).
            While columnaSala < totalSalas
                oSheet.getCellByPosition(16, ord).String = Trim(promedio(columnaSala))
                ' The average total on row 39 is the sum of the per-room averages computed above.
                iPromedioDiarioT = iPromedioDiarioT + Val(promedio(columnaSala))
                columnaSala = columnaSala + 1S
                ord = ord + 1 ' la siguiente sala es el siguiente renglón en la hoja
            End While

            ' Totals row. The Integer and Decimal values are assigned to String and converted by
            ' late binding under Option Strict Off.
            oSheet.getCellByPosition(1, 39).String = iCapacidadT

            oSheet.getCellByPosition(2, 39).String = iEscolarizadosTotal
            oSheet.getCellByPosition(3, 39).String = iNinosEntranT
            oSheet.getCellByPosition(4, 39).String = iNinosSalenT
            oSheet.getCellByPosition(5, 39).String = iAlInicioMesT
            oSheet.getCellByPosition(6, 39).String = iDuranteMesT
            oSheet.getCellByPosition(7, 39).String = iTotalInscripcionesT
            oSheet.getCellByPosition(8, 39).String = iRetirosLimiteEdadT


            oSheet.getCellByPosition(9, 39).String = iRetirosOtrasCausasT
            oSheet.getCellByPosition(10, 39).String = iTotalRetirosT
            oSheet.getCellByPosition(11, 39).String = iPoblacionNinasT
            oSheet.getCellByPosition(12, 39).String = iPoblacionNinosT
            oSheet.getCellByPosition(13, 39).String = iPoblacionFinDelMesT
            oSheet.getCellByPosition(14, 39).String = fFactorNinaXGrupoT
            oSheet.getCellByPosition(15, 39).String = iAsistenciasT
            oSheet.getCellByPosition(16, 39).String = iPromedioDiarioT
            oSheet.getCellByPosition(17, 39).String = iFaltasJustificadasT
            oSheet.getCellByPosition(18, 39).String = iFaltasInjustificadasT
            oSheet.getCellByPosition(19, 39).String = iNinosAseguradasT
            oSheet.getCellByPosition(20, 39).String = iNinosNoIMSST
            oSheet.getCellByPosition(21, 39).String = iNinosIMSST
            oSheet.getCellByPosition(22, 39).String = iSolicitudesRegularizacion
            oSheet.getCellByPosition(23, 39).String = iSolicitudesPendientesT
            oSheet.getCellByPosition(24, 39).String = iSolicitudesTramiteT
            oSheet.getCellByPosition(25, 39).String = iBecadosSEP
            oSheet.getCellByPosition(26, 39).String = iDispAutorizada
            oSheet.getCellByPosition(27, 39).String = iDispSugerida


            ' Generation timestamp in the current culture's long date and short time formats.
            oSheet.getCellByPosition(3, 42).String = System.DateTime.Now.ToLongDateString + " " + System.DateTime.Now.ToShortTimeString


            ' Deletes the rows between the last room written and row 37, so the totals row moves
            ' up under the rooms. For example, with 5 rooms ord is 23 and 15 rows, 23 through 37,
            ' are removed. The totals were written first at their fixed position, so they move
            ' with their row.
            oSheet.Rows.removeByIndex(ord, 38 - ord)

            ' The sheet reference is released before the OpenOffice connection is closed.
            oSheet = Nothing

            OOoTools.DisconnectOpenOffice(False)

            ' The wait cursor set before the command ran is restored only on this path.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ReporteEstadistico_OO = True

        End If

    End Function


#End Region 'Métodos OOo


End Class
