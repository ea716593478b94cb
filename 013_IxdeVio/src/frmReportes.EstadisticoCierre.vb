' Builds the monthly closing statistical report for the unit. A command fetches per-room records
' for the chosen year and month. Each room's validation code is checked and the user is told which
' rooms failed. The rows are then written into a spreadsheet template opened through an
' office-suite connection, one row per room from row 18, with running totals in row 39. A second
' pass replaces the daily-average column with averages computed elsewhere, and the unused template
' rows are removed. Option Compare Text makes the Select Case string matches case-insensitive.
Option Compare Text

Imports BELDETOR.Framework.Exceptions

Partial Public Class frmReportes
    Inherits AbstractForm

#Region " Reportes "


    ''' <summary>
    ''' Returns 2 when at least one room has a validation code other than "00", and 0 otherwise. The
    ''' result is also 0 when the command reports errors or no room rows come back, so 0 alone does
    ''' not mean a report was written.
    ''' </summary>
    Public Function ReporteEstadisticoCierre_OO() As Integer
        Dim bmp As New ArrayList
        Dim i As Integer

        Dim sala As String

        Dim sCapacidad, sPoblacionmesAnterior, lNinosEntran, lNinosSalen, lAlinicioMes, lDuranteMes As Integer
        Dim lTotalInscripciones, lRetirosLimiteEdad, lRetirosOtrasCausas, lPoblacionNinas As Integer
        Dim lPoblacionNinos, lPobfinmes As Integer
        Dim lFactornino As Decimal
        Dim lAsistencias, lFaltasJust, lFaltasInjust, lNinosaseg, lNinosDrarono As Integer
        Dim iRetiros As Integer

        ReporteEstadisticoCierre_OO = 0

        Dim dtSalas As New DataView

        Dim lPromedioDiario As Integer

        Dim iTotalMadresEmineiss, iTotalPadresEmineiss As Integer

        Dim iTotalBajas, lRetirosotrales As Integer
        Dim lBecadosSep As Integer

        Dim lDispioAutorizada, lDispsugerida As Integer

        Dim iTotalFAIG As Integer

        Dim indice As Short

        Dim nombrearchivo As String

        Dim objetoReportes = New BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto()

        Dim sMesConsultaTemp As String
        ' The query month is a four-digit year followed by a two-digit month, so month 3 becomes
        ' "03" after the year.
        sMesConsultaTemp = Format(yearC, "0000") + Format(mesC, "00")

        objetoReportes.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
        objetoReportes.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        objetoReportes.sMesConsulta = sMesConsultaTemp

        ' The query is fixed to movement type "01"; only the month, delegation and unit vary
        ' between calls.
        objetoReportes.sCveTipoMovimiento = "01"

        ' The wait cursor is reset only in the Finally block further down, which runs after the
        ' spreadsheet has been opened.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim generaReporte As New BELDETOR.Command.ControlPoblacion.CtrlPobGeneraReporteDocumentoEstadisticoCmd(objetoReportes)
        Dim losreportes As New List(Of BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto)
        ' Execute returns the error collection. It is stored on the form so the redirect helpers
        ' can show it, and no report data is read when it is non-empty.
        Me.Errores = generaReporte.Execute()
        If Me.Errores.Count > 0 Then
            ' Fatal errors are sorted by severity and shown on the error form. Any other errors
            ' are treated as validation messages, and the function then falls through and returns
            ' 0.
            If (ErrorHandler.HasFatalErrors(Me.Errores)) Then
                Me.Errores.OrderBySeverity()
                Me.RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte :", Me.Errores)
            Else
                Me.RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte :", Me.Errores)
            End If
        Else
            ' The room rows only (the result also holds the per-type and unit totals).
            losreportes = generaReporte.GetReporteEstadistico().FindAll(Function(r) r.iClasificacionReporte = 1)

            ' With no room rows there is nothing to validate or print, so the function leaves with
            ' its initial result of 0.
            If losreportes.Count = 0 Then
                MsgBox("No hay información para generar el reporte estadistico ", vbInformation)
                Exit Function
            Else

                Dim textoincoherente As String = ""
                Dim delimitador As String = ", "
                Dim nivelactual, cantidadregistros As Integer
                nivelactual = 0
                cantidadregistros = dtSalas.Count
                Dim respuestavalidacion As String
                cantidadregistros = losreportes.Count
                Dim mensajevalidacion As Object
                mensajevalidacion = "El proceso de cierre ha terminado." & vbLf & vbCr

                ' Reading the validation code is wrapped in Try. If it throws for any row, the
                ' user is asked to synchronise with the central level and the function exits
                ' before the spreadsheet is opened, keeping whatever result was set by earlier
                ' rows.
                For i = 0 To cantidadregistros - 1
                    Try
                        respuestavalidacion = losreportes.Item(i).sResultadoValidacion
                    Catch errorvalidacion As Exception
                        MsgBox("Es necesario que antes de generar el reporte sincronize sus datos con el nivel central.", vbInformation)
                        Exit Function
                    End Try

                    ' Only "00" counts as valid. Every other code, listed or not, adds the room
                    ' name plus ", " to the list and sets the result to 2. For example, codes
                    ' "00", "03", "00" give nivelactual 2 out of 3 and the text "Sala B, ".
                    Select Case respuestavalidacion
                        Case "00"
                            nivelactual = nivelactual + 1
                        Case "01"
                            textoincoherente = textoincoherente + losreportes.Item(i).sDescripcionSala.Trim + delimitador
                            ReporteEstadisticoCierre_OO = 2
                        Case "02"
                            textoincoherente = textoincoherente + losreportes.Item(i).sDescripcionSala.Trim + delimitador
                            ReporteEstadisticoCierre_OO = 2
                        Case "03"
                            textoincoherente = textoincoherente + losreportes.Item(i).sDescripcionSala.Trim + delimitador
                            ReporteEstadisticoCierre_OO = 2
                        Case "04"
                            textoincoherente = textoincoherente + losreportes.Item(i).sDescripcionSala.Trim + delimitador
                            ReporteEstadisticoCierre_OO = 2
                        Case "05"
                            textoincoherente = textoincoherente + losreportes.Item(i).sDescripcionSala.Trim + delimitador
                            ReporteEstadisticoCierre_OO = 2
                        Case "06"
                            textoincoherente = textoincoherente + losreportes.Item(i).sDescripcionSala.Trim + delimitador
                            ReporteEstadisticoCierre_OO = 2
                        Case "99"
                            textoincoherente = textoincoherente + losreportes.Item(i).sDescripcionSala.Trim + delimitador
                            ReporteEstadisticoCierre_OO = 2
                        Case Else
                            textoincoherente = textoincoherente + losreportes.Item(i).sDescripcionSala.Trim + delimitador
                            ReporteEstadisticoCierre_OO = 2
                    End Select


                Next


                ' Equality holds only when every room returned "00". Otherwise the message lists
                ' the failing rooms, and the list keeps its trailing delimiter.
                If cantidadregistros = nivelactual Then
                    mensajevalidacion = mensajevalidacion & vbLf & vbCr & "El reporte está listo para enviarlo al Nivel Central."
                Else
                    mensajevalidacion = mensajevalidacion & vbLf & vbCr & "Revise la información de las salas " & textoincoherente & " debido a que se encontraron inconsistencias."
                End If

                ' The message is informational only: the spreadsheet is generated whether or not
                ' inconsistencies were found.
                MsgBox(mensajevalidacion, vbInformation, "Aviso de validación")


                ' The template is read from the application path. The cells below are written by
                ' fixed zero-based column and row positions, so they must match this file's
                ' layout.
                nombrearchivo = BELDETOR.Framework.Util.Constants.gsAppPath & "dnEstadisticoMensual.xls"

                ' Declared without a type, so every sheet and cell call below is late-bound and
                ' resolved at run time.
                Dim doc, st
                doc = OpenDocumentOpenOffice(nombrearchivo)
                Try
                ' Cell positions are given as (column, row), both counted from zero, on the first
                ' sheet of the workbook.
                st = doc.Sheets.getByIndex(0)
                st.getCellByPosition(12, 6).String = Trim(guarderia)
                st.getCellByPosition(6, 8).String = yearC
                st.getCellByPosition(14, 8).String = mesC
                ' indice is still zero here, so the worked days, working days, delegation key and
                ' parent counts in the header all come from the first room record.
                st.getCellByPosition(19, 8).String = Trim(losreportes(indice).iDiasLaborados.ToString)
                st.getCellByPosition(25, 8).String = Trim(losreportes(indice).iDiasHabiles.ToString)

                st.getCellByPosition(2, 9).String = Trim(deleg)
                st.getCellByPosition(14, 9).String = Trim(losreportes(indice).sCveDelegacion.ToString)
                ' Unit line in the header: scheme key, a dash, the trimmed unit number, then two
                ' descriptive values separated by spaces.
                st.getCellByPosition(2, 11).String = BELDETOR.Framework.Util.Constants.gsCveEsquema & "-" & Trim(BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad) & " " & Trim(uni) & " " & Trim(BELDETOR.Framework.Util.Constants.gsDescUnidad)

                st.getCellByPosition(19, 12).String = Trim(losreportes(indice).iMadresDRARONO.ToString)
                st.getCellByPosition(25, 12).String = Trim(losreportes(indice).iPadresDRARONO.ToString)
                st.getCellByPosition(2, 43).String = Trim("000001")

                Dim positionrow As Integer
                Dim cantidadR As Integer

                ' Room rows start at row 18. The totals row is fixed at 39, so the template has
                ' fixed space for room rows before the totals.
                positionrow = 18

                cantidadR = 0
                indice = 0
                cantidadR = losreportes.Count

                While (indice < cantidadR)
                    sala = losreportes(indice).sDescripcionSala
                    st.getCellByPosition(0, positionrow).String = Trim(sala)
                    st.getCellByPosition(1, positionrow).String = Trim(losreportes(indice).iCapacidadInstalada)
                    ' Each numeric field is written to the cell as text and added to its column
                    ' total through Val, so the totals row holds the plain sums of the room rows.
                    sCapacidad = sCapacidad + Val(losreportes(indice).iCapacidadInstalada)


                    st.getCellByPosition(2, positionrow).String = Trim(losreportes(indice).iPoblacionMesAnterior)
                    sPoblacionmesAnterior = sPoblacionmesAnterior + Val(losreportes(indice).iPoblacionMesAnterior)


                    st.getCellByPosition(3, positionrow).String = Trim(losreportes(indice).iNinosEntran)
                    lNinosEntran = lNinosEntran + Val(losreportes(indice).iNinosEntran)


                    st.getCellByPosition(4, positionrow).String = Trim(losreportes(indice).iNinosSalen)
                    lNinosSalen = lNinosSalen + Val(losreportes(indice).iNinosSalen)


                    st.getCellByPosition(5, positionrow).String = Trim(losreportes(indice).iAlinicioMes)
                    lAlinicioMes = lAlinicioMes + Val(losreportes(indice).iAlinicioMes)

                    st.getCellByPosition(6, positionrow).String = Trim(losreportes(indice).iDuranteMes)
                    lDuranteMes = lDuranteMes + Val(losreportes(indice).iDuranteMes)


                    st.getCellByPosition(7, positionrow).String = Trim(losreportes(indice).iTotalInscripciones)
                    lTotalInscripciones = lTotalInscripciones + Val(losreportes(indice).iTotalInscripciones)


                    st.getCellByPosition(8, positionrow).String = Trim(losreportes(indice).iRetirosLimiteEdad)
                    lRetirosLimiteEdad = lRetirosLimiteEdad + Val(losreportes(indice).iRetirosLimiteEdad)

                    st.getCellByPosition(9, positionrow).String = Trim(losreportes(indice).iRetirosOtrasCausas)
                    lRetirosOtrasCausas = lRetirosOtrasCausas + Val(losreportes(indice).iRetirosOtrasCausas)

                    ' The withdrawals total in column 10 of row 39 is built from the two
                    ' withdrawal-cause columns of each room. It is not built from the per-room
                    ' total shown in column 10 of each row.
                    iRetiros = Val(losreportes(indice).iRetirosLimiteEdad) + Val(losreportes(indice).iRetirosOtrasCausas)
                    lRetirosotrales = lRetirosotrales + iRetiros

                    st.getCellByPosition(10, positionrow).String = Trim(losreportes(indice).iTotalRetiros)

                    st.getCellByPosition(11, positionrow).String = Trim(losreportes(indice).iPoblacionNinas)
                    lPoblacionNinas = lPoblacionNinas + Val(losreportes(indice).iPoblacionNinas)

                    st.getCellByPosition(12, positionrow).String = Trim(losreportes(indice).iPoblacionNinos)
                    lPoblacionNinos = lPoblacionNinos + Val(losreportes(indice).iPoblacionNinos)


                    st.getCellByPosition(13, positionrow).String = Trim(losreportes(indice).iPoblacionFinmes)
                    lPobfinmes = lPobfinmes + Val(losreportes(indice).iPoblacionFinmes)

                    st.getCellByPosition(14, positionrow).String = Trim(losreportes(indice).fFactorNinoPorSala)
                    ' The factor total is accumulated as a Decimal, so fractional per-room factors
                    ' are kept in the sum.
                    lFactornino = lFactornino + Val(losreportes(indice).fFactorNinoPorSala)

                    st.getCellByPosition(15, positionrow).String = Trim(losreportes(indice).iAsistencias)
                    lAsistencias = lAsistencias + Val(losreportes(indice).iAsistencias)

                    st.getCellByPosition(16, positionrow).String = Trim(losreportes(indice).iPromedioDiarioAsistencias)
                    ' This first-pass average and its total are both replaced by the second pass
                    ' below.
                    lPromedioDiario = lPromedioDiario + Val(losreportes(indice).iPromedioDiarioAsistencias)

                    st.getCellByPosition(17, positionrow).String = Trim(losreportes(indice).iFaltasJustificadas)
                    lFaltasJust = lFaltasJust + Val(losreportes(indice).iFaltasJustificadas)

                    st.getCellByPosition(18, positionrow).String = Trim(losreportes(indice).iFaltasInjustificadas)
                    lFaltasInjust = lFaltasInjust + Val(losreportes(indice).iFaltasInjustificadas)


                    st.getCellByPosition(19, positionrow).String = Trim(losreportes(indice).iNinosAseguradas)
                    lNinosaseg = lNinosaseg + Val(losreportes(indice).iNinosAseguradas)

                    st.getCellByPosition(20, positionrow).String = Trim(losreportes(indice).iNinosDRARONO)
                    lNinosDrarono = lNinosDrarono + Val(losreportes(indice).iNinosDRARONO)


                    st.getCellByPosition(23, positionrow).String = Trim(losreportes(indice).iTotalSolicitudesPendientes)
                    ' Columns 23 and 24 of the totals row are filled from the per-room
                    ' pending-request and in-process request fields.
                    iTotalFAIG = iTotalFAIG + Val(losreportes(indice).iTotalSolicitudesPendientes)

                    st.getCellByPosition(24, positionrow).String = Trim(losreportes(indice).iSolicitudesTramite)
                    iTotalBajas = iTotalBajas + Val(losreportes(indice).iSolicitudesTramite)

                    st.getCellByPosition(25, positionrow).String = Trim(losreportes(indice).iBecadosSEP)
                    lBecadosSep = lBecadosSep + Val(losreportes(indice).iBecadosSEP)

                    st.getCellByPosition(26, positionrow).String = Trim(losreportes(indice).iDispAutorizada)
                    lDispioAutorizada = lDispioAutorizada + Val(losreportes(indice).iDispAutorizada)

                    st.getCellByPosition(27, positionrow).String = Trim(losreportes(indice).iDispSugerida)
                    lDispsugerida = lDispsugerida + Val(losreportes(indice).iDispSugerida)

                    ' indice and positionrow advance together, so record n always lands on row 18
                    ' + n.
                    indice = indice + 1
                    positionrow = positionrow + 1

                End While


                ' One daily average per room row, in list order (ordinary and special rooms in
                ' their own calls), with the first record's worked days.
                Dim iMediaAsistencia() As Integer = BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto.PromediosPorSala(losreportes, salasRegulares, salasEspeciales, AddressOf My.Forms.Main.Promedio_Diario_de_Asistencia)

                ' The second pass writes the computed average into column 16 of each room row,
                ' replacing what the first pass put there.
                positionrow = 18
                ' The counters and the average total are reset so that row 39 column 16 sums the
                ' computed averages, not the first-pass values. The array must hold at least one
                ' entry per room row.
                cantidadR = 0
                indice = 0
                cantidadR = losreportes.Count
                lPromedioDiario = 0
                While (indice < cantidadR)
                    st.getCellByPosition(16, positionrow).String = Trim(iMediaAsistencia(indice))
                    lPromedioDiario = lPromedioDiario + Val(iMediaAsistencia(indice))
                    indice = indice + 1
                    positionrow = positionrow + 1
                End While

                ' Totals go to row 39 and the print date to row 42 before any rows are deleted, so
                ' these fixed positions still point at the template's rows.
                st.getCellByPosition(1, 39).String = sCapacidad
                st.getCellByPosition(2, 39).String = sPoblacionmesAnterior

                st.getCellByPosition(3, 39).String = lNinosEntran
                st.getCellByPosition(4, 39).String = lNinosSalen
                st.getCellByPosition(5, 39).String = lAlinicioMes
                st.getCellByPosition(6, 39).String = lDuranteMes
                st.getCellByPosition(7, 39).String = lTotalInscripciones
                st.getCellByPosition(8, 39).String = lRetirosLimiteEdad
                st.getCellByPosition(9, 39).String = lRetirosOtrasCausas
                st.getCellByPosition(10, 39).String = lRetirosotrales
                st.getCellByPosition(11, 39).String = lPoblacionNinas
                st.getCellByPosition(12, 39).String = lPoblacionNinos
                st.getCellByPosition(13, 39).String = lPobfinmes
                st.getCellByPosition(14, 39).String = lFactornino
                st.getCellByPosition(15, 39).String = lAsistencias
                st.getCellByPosition(16, 39).String = lPromedioDiario
                st.getCellByPosition(17, 39).String = lFaltasJust
                st.getCellByPosition(18, 39).String = lFaltasInjust
                st.getCellByPosition(19, 39).String = lNinosaseg
                st.getCellByPosition(20, 39).String = lNinosDrarono

                ' Columns 21 and 22 of the totals row are written from variables that are never
                ' accumulated in the room loop, and no room row writes these columns.
                st.getCellByPosition(21, 39).String = iTotalMadresEmineiss
                st.getCellByPosition(22, 39).String = iTotalPadresEmineiss
                st.getCellByPosition(23, 39).String = iTotalFAIG

                st.getCellByPosition(24, 39).String = iTotalBajas
                st.getCellByPosition(25, 39).String = lBecadosSep
                st.getCellByPosition(26, 39).String = lDispioAutorizada
                st.getCellByPosition(27, 39).String = lDispsugerida

                '- Actualizar la fecha de impresion
                st.getCellByPosition(3, 42).String = Date.Now.ToLongDateString & " " & Date.Now.ToShortTimeString

                '- Quitar renglones sobrantes
                st.Rows.removeByIndex(positionrow, 38 - positionrow)
                Finally
                ' Runs even if a cell write throws: it restores the cursor, drops the sheet
                ' reference and disconnects from the office suite with False.
                Cursor.Current = System.Windows.Forms.Cursors.Default
                st = Nothing
                DisconnectOpenOffice(False)
                End Try

                Return ReporteEstadisticoCierre_OO

            End If
        End If

    End Function



#End Region


End Class
