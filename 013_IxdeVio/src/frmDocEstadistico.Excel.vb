' Builds the monthly statistical report in Excel for the current delegation and unit. A command
' fetches the month's rows. Its messages route to an error or validation form, and an empty result
' ends with a notice. Otherwise an Excel template is opened and the workbook and inputs are stored
' in shared form fields. Up to three filler methods then run on background tasks, each writing a
' worksheet. Those fields must be set before any task starts, and Excel is shown only after every
' started task finishes.
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Logger
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Connections
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.Catalogos
Imports BELDETOR.Service
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Command.Permisos
Imports BELDETOR.Command.ControlPoblacion
Imports System.Data.SqlClient

Partial Public Class frmDocEstadistico
    Inherits AbstractForm

    ''' <summary>
    ''' Returns True once data was retrieved and the template opened, and every earlier exit leaves
    ''' it False. fechaEnvio defaults to an empty string and reaches the fillers only through a
    ''' field.
    ''' </summary>
    Private Function ReporteEstadistico(ByVal reciboEstadistico As String, Optional ByVal fechaEnvio As String = "") As Boolean
        Dim result As Boolean
        Dim aMeses As New ArrayList()

        result = False

        Dim wb As Microsoft.Office.Interop.Excel.Workbook
        Dim oApp As Microsoft.Office.Interop.Excel.Application

        Dim entradaFecha As New ReporteEstadisticoDto
        entradaFecha.sCveDelegacion = Constants.gsCveDelegacion
        entradaFecha.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        ' Any single quotes in the formatted month are stripped before it is sent as the query
        ' month.
        entradaFecha.sMesConsulta = CommonUtils.toYearMonth(dtMes.Value.Date).Replace("'", "")

        entradaFecha.sCveTipoMovimiento = "01"

        Cursor = Cursors.WaitCursor

        Dim comandoFecha As New CtrlPobGeneraReporteDocumentoEstadisticoCmd(entradaFecha)

        Dim tareaAgrupaFiltros As List(Of Task)

        Dim tareaFiltroModalidad6 As Task
        Dim tareaFiltroTEC01 As Task
        Dim datosReporte As New List(Of BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto)


        ' A non-empty message collection means the command produced no usable data, so no report
        ' is built and False is returned.
        dc = comandoFecha.Execute
        If dc.Count > 0 Then
            Cursor = Cursors.Default
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                ' Messages are ordered by severity before the error form lists them.
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte :", dc)

            Else
                RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte :", dc)
            End If


        Else

            datosReporte = comandoFecha.GetReporteEstadistico()

            ' An empty result shows a notice and exits with the default False.
            If datosReporte.Count = 0 Then
                Cursor = Cursors.Default
                MsgBox("No hay información para generar el reporte estadistico ", MsgBoxStyle.Information)
                Exit Function
            End If

            Dim rutaArchivoEstadistico As String = ""

            rutaArchivoEstadistico = Constants.gsAppPath & "\dnEstadisticoMensual.xls"
            oApp = BELDETOR.Framework.Util.Reports.GetExcelApplication(rutaArchivoEstadistico)
            Try
                ' If the returned Excel instance has no open workbook, Excel is closed without
                ' save prompts and the function ends.
                wb = oApp.Workbooks(1)

            Catch ex As Exception
                Cursor = Cursors.Default
                If oApp IsNot Nothing Then
                    oApp.DisplayAlerts = False
                    oApp.Quit()
                End If
                MsgBox("Si no puede ver el nuevo reporte de Informe Estadístico es porque la versión de Office instalada en su equipo es anterior a Office 2003. Por favor actualice su versión ya que el BELDETOR esta diseñado para trabajar con Office 2003 y en un futuro puede tener problemas con la generación de los demás reportes.")

                Exit Function
            End Try

            Try

                Dim bValidaInicio As Boolean


                bValidaInicio = ValidaContinuidadServicio()
                ' The sheet fillers below run on their own tasks and read these fields.
                libroEstadistico = wb : datosEstadistico = datosReporte : reciboEstadisticoEnvio = reciboEstadistico : fechaEnvioEstadistico = fechaEnvio


                ' Sheet 3 is always shown. Sheets 1, 2 and 4 start hidden, and 2 and 4 are
                ' revealed only when their filler task is started.
                wb.Worksheets(1).Visible = False


                wb.Worksheets(2).Visible = False


                wb.Worksheets(3).Visible = True


                wb.Worksheets(4).Visible = False


                tareaAgrupaFiltros = New List(Of Task)


                Dim tareaFiltroModalidad1 As Task
                ' The service-continuity check gates the fillers for sheets 2 and 4, while
                ' FiltroTEC01 runs in every case.
                If (bValidaInicio = True) Then


                    tareaFiltroModalidad1 = Task.Run(Sub()
                                                 FiltraModalidad1()
                                             End Sub)
                    tareaAgrupaFiltros.Add(tareaFiltroModalidad1)
                    wb.Worksheets(2).Visible = True



                End If
                tareaFiltroTEC01 = Task.Run(Sub()
                                                FiltroTEC01()
                                            End Sub)
                tareaAgrupaFiltros.Add(tareaFiltroTEC01)
                wb.Worksheets(3).Visible = True


                If bValidaInicio = True Then
                    tareaFiltroModalidad6 = Task.Run(Sub()
                                                         FiltroModalidad4()
                                                     End Sub)
                    tareaAgrupaFiltros.Add(tareaFiltroModalidad6)
                    wb.Worksheets(4).Visible = True
                End If
                ' WaitAll rethrows a filler's exception wrapped in an AggregateException, which
                ' the Catch below reports before quitting Excel.
                Task.WaitAll(tareaAgrupaFiltros.ToArray)
                wb.Application.Visible = True
            Catch ex As Exception
                MsgBox("Reporte Estadístico : " & ex.Message, MsgBoxStyle.Exclamation)
                oApp.DisplayAlerts = False
                oApp.Quit()
            Finally
                Cursor = Cursors.Default
                ' Only the local references are cleared, and the libroEstadistico field still
                ' holds the workbook.
                wb = Nothing
                oApp = Nothing
            End Try

            ' Also reached after the filling Catch, which does not leave the function.
            result = True

        End If

        Return result
    End Function


End Class
