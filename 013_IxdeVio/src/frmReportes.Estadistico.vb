' Builds the monthly statistical report for the month picked in dtMes. A command fetches the
' report rows for the current delegation and unit. The rows are split by iClasificacionReporte,
' and a validation summary is shown for each group. The same groups are then written into sheets
' of the dnEstadisticoMensual.xls template, with group 1 going to sheet 2, group 2 to sheet 3 and
' group 3 to sheet 4. Groups 1 and 3 are used only when ValidaContinuidadServicio returns True,
' while group 2 is always used. Both commands write their errors into the shared listErrores
' field.
Option Compare Text

Partial Public Class frmReportes
    Inherits IxdeVio.AbstractForm

    Private Function ReporteEstadistico() As Boolean
        Dim _nameExcelFile As String
        Dim listErrors = New ArrayList
        Dim resultado As Boolean = False

        Dim APXL As Microsoft.Office.Interop.Excel.Application
        Dim WBXL As Microsoft.Office.Interop.Excel.Workbook

        Dim reporte As New BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto
        reporte.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
        reporte.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        ' Single quote characters are stripped from the helper's year-month text, so the DTO holds
        ' only the bare month value.
        reporte.sMesConsulta = BELDETOR.Framework.Util.CommonUtils.toYearMonth(Me.dtMes.Value.Date).Replace("'", "")
        reporte.sCveTipoMovimiento = "01"

        ' Year and month are kept in form-level fields rather than locals, so they outlive this
        ' call.
        yearC = Me.dtMes.Value.Year
        mesC = Me.dtMes.Value.Month



        ' Every exit path below sets the cursor back to Default, including the early exits and the
        ' Finally block.
        Me.Cursor = Cursors.WaitCursor
        Dim generaReporteEstadisticoCmd As BELDETOR.Command.ControlPoblacion.CtrlPobGeneraReporteDocumentoEstadisticoCmd
        Dim lsReporteEstadisticoDto As New List(Of BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto)

        generaReporteEstadisticoCmd = New BELDETOR.Command.ControlPoblacion.CtrlPobGeneraReporteDocumentoEstadisticoCmd(reporte)

        ' The error list goes into the shared listErrores field, which ValidaContinuidadServicio
        ' overwrites later in this method.
        listErrores = generaReporteEstadisticoCmd.Execute()

        ' On any error the report is not built and resultado stays False. Fatal errors are sorted
        ' by severity and sent to the error form, and the rest go to the validation form.
        If listErrores.Count > 0 Then
            If (BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(listErrores)) Then
                listErrores.OrderBySeverity()
                Me.RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte :", listErrores)
            Else
                Me.RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte :", listErrores)
            End If
        Else
            lsReporteEstadisticoDto = generaReporteEstadisticoCmd.GetReporteEstadistico()
            ' With no rows, Exit Function returns the default False without opening Excel.
            If lsReporteEstadisticoDto.Count = 0 Then
                MsgBox("No hay información para generar el reporte estadistico ", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Function
            End If

            ' The continuity check runs once, and its result gates groups 1 and 3 in both the
            ' message boxes and the sheets.
            Dim validacionExitosa As Boolean = ValidaContinuidadServicio()

            If validacionExitosa = True Then
                MostrarValidacionEstadistico(lsReporteEstadisticoDto.Where(Function(e) e.iClasificacionReporte = 1).ToList, "GENERAL")
            End If

            MostrarValidacionEstadistico(lsReporteEstadisticoDto.Where(Function(e) e.iClasificacionReporte = 2).ToList, "ASEGURADOS")

            If validacionExitosa = True Then
                MostrarValidacionEstadistico(lsReporteEstadisticoDto.Where(Function(e) e.iClasificacionReporte = 3).ToList, "CONTINUIDAD")
            End If


            ' The template is expected in the application folder.
            _nameExcelFile = BELDETOR.Framework.Util.Constants.gsAppPath & "\" & "dnEstadisticoMensual.xls"
            APXL = BELDETOR.Framework.Util.Reports.GetExcelApplication(_nameExcelFile)

            Try
                ' The first open workbook is used. If it can't be reached, the message is shown,
                ' Excel is quit and the function returns the default False.
                WBXL = APXL.Workbooks.Item(1)
            Catch ex As Exception
                MsgBox("Si no puede ver el nuevo reporte de Informe Estadístico es porque la versión de Office instalada en su equipo es anterior a Office 2003. Por favor actualice su versión ya que el BELDETOR esta diseñado para trabajar con Office 2003 y en un futuro puede tener problemas con la generación de los demás reportes.")
                If APXL IsNot Nothing Then APXL.Quit()
                APXL = Nothing
                Me.Cursor = Cursors.Default
                Exit Function
            End Try

            Try
                ' Sheets are indexed from 1. Sheet 1 always stays hidden. Sheet 3 stays visible
                ' because Excel needs at least one visible sheet, and sheets 2 and 4 are shown
                ' only after they are filled.
                WBXL.Worksheets(1).Visible = False
                WBXL.Worksheets(2).Visible = False
                WBXL.Worksheets(3).Visible = True
                WBXL.Worksheets(4).Visible = False


                If validacionExitosa = True Then
                    LlenarReporteEstadisticoGeneral(lsReporteEstadisticoDto.Where(Function(e) e.iClasificacionReporte = 1).ToList, WBXL.Worksheets.Item(2))
                    WBXL.Worksheets(2).Visible = True
                End If

                LlenarReporteEstadisticoAsegurados(lsReporteEstadisticoDto.Where(Function(e) e.iClasificacionReporte = 2).ToList, WBXL.Worksheets.Item(3))
                WBXL.Worksheets(3).Visible = True


                If validacionExitosa = True Then
                    LlenarReporteEstadisticoContinuidad(lsReporteEstadisticoDto.Where(Function(e) e.iClasificacionReporte = 3).ToList, WBXL.Worksheets.Item(4))
                    WBXL.Worksheets(4).Visible = True
                End If

                ' Excel is shown only after every sheet is filled. If filling throws, the message
                ' is shown and the hidden Excel is quit.
                WBXL.Application.Visible = True
            Catch ex As Exception
                ' Alerts are turned off before Quit, so Excel does not prompt to save the partly
                ' filled workbook. Finally still runs after this Return.
                MsgBox("Reporte Estadístico : " & ex.Message, MsgBoxStyle.Exclamation)
                APXL.DisplayAlerts = False
                APXL.Quit()
                Return False
            Finally
                Me.Cursor = Cursors.Default
                ' After a report is shown only the references are dropped, so Excel keeps running
                ' for the user.
                WBXL = Nothing
                APXL = Nothing
            End Try

            ' True is reached only when every sheet was filled and Excel was made visible.
            resultado = True

        End If

        Me.Cursor = Cursors.Default
        Return resultado
    End Function

    ''' <summary>
    ''' Returns the continuity result only when the command reports no errors. On any error it
    ''' returns False after redirecting to the error or validation form. It replaces the caller's
    ''' listErrores.
    ''' </summary>
    Function ValidaContinuidadServicio() As Boolean

        Dim inicioValidaContinuidadServicioCmd As BELDETOR.Command.Inicio.InicioValidaContinuidadServicioCmd
        inicioValidaContinuidadServicioCmd = New BELDETOR.Command.Inicio.InicioValidaContinuidadServicioCmd()
        listErrores = inicioValidaContinuidadServicioCmd.Execute()
        ValidaContinuidadServicio = False

        If (listErrores.Count > 0) Then
            If (BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(listErrores)) Then
                listErrores.OrderBySeverity()
                Me.RedirectToErrorForm("Registro de Asistencia", "- Bloquear Fecha Asistencia :", listErrores)
            Else
                Me.RedirectToValidationForm("Registro de Asistencia", "- Bloquear Fecha Asistencia :", listErrores)
            End If
        Else
            ValidaContinuidadServicio = inicioValidaContinuidadServicioCmd.GetResult()
        End If
    End Function

    ''' <summary>
    ''' Shows one message box for a group, with one line per row naming its sala and explaining its
    ''' sResultadoValidacion code. contador counts rows with code "00". The closing sentence says
    ''' the report is ready only when every row passed. For example, codes "00", "03", "00" give
    ''' contador 2 against a count of 3, so the correction sentence is shown. An empty list gives 0
    ''' = 0 and shows the ready sentence.
    ''' </summary>
    Sub MostrarValidacionEstadistico(ByVal listReporteEstadistico As List(Of BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto), tipoEstadistico As String)
        Dim valor As String
        Dim contador As Integer = 0
        Dim mensaje As String = "Resultados de validacion del reporte: " & tipoEstadistico & vbLf & vbCr

        For index = 0 To listReporteEstadistico.Count - 1
            Dim reporte = listReporteEstadistico(index)

            ' If reading the validation result throws, the user is asked to synchronize with the
            ' central level. The sub then returns without showing the summary box.
            Try
                valor = reporte.sResultadoValidacion
            Catch ex As Exception
                MsgBox("Es necesario que antes de generar el reporte sincronize sus datos con el nivel central.", MsgBoxStyle.Information)
                Exit Sub
            End Try

            mensaje &= vbLf & vbCr & reporte.sDescripcionSala.Trim & ": "
            ' Codes are compared as text, and any code not listed falls to "Validación no
            ' definida", which does not count as correct.
            Select Case valor
                Case "00"
                    mensaje &= "Datos correctos."
                    contador += 1
                Case "01"
                    mensaje &= "El total de inscripción al final de mes anterior es diferente a la inscripción al iniciar el mes."
                Case "02"
                    mensaje &= "El total de inscripción al iniciar el mes es diferente al total de inscripción al inicio del mes más las inscripciones durante el mes."
                Case "03"
                    mensaje &= "El total de bajas es diferente a las bajas por límite de edad más las bajas por otras causas."
                Case "04"
                    mensaje &= "El total de inscripción al final del mes  es diferente a las niñas más los niños."
                Case "05"
                    mensaje &= "El total de inscripción al final del mes es diferente al total de inscripción menos el total de bajas."
                Case "06"
                    mensaje &= "El total de asistencias más el total de faltas justificadas e injustificadas no puede ser mayor al total de inscripción al final del mes más el total de bajas por los días laborados."
                Case "99"
                    mensaje &= "No se encontró información para definir el problema."
                Case Else
                    mensaje &= "Validación no definida"
            End Select
        Next index

        ' Only rows with code "00" raise contador, so any other code leads to the correction
        ' sentence.
        If listReporteEstadistico.Count = contador Then
            mensaje &= vbLf & vbCr & vbLf & vbCr & "El reporte está listo para enviarlo al Nivel Central."
        Else
            mensaje &= vbLf & vbCr & vbLf & vbCr & "Para poder hacer el envío del reporte tendrá que corregir la informacion."
        End If
        MsgBox(mensaje, MsgBoxStyle.Information, "Aviso de validación")
    End Sub


End Class
