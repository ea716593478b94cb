' Builds two Control de Población reports from the selections on frmReportes: a weekly list of new
' enrollments written into an OpenOffice document, and a monthly attendance list written into an
' Excel workbook. Both methods follow the same path. They fill a request DTO from delegation and
' unit constants plus the hall (and, for attendance, shift) combo boxes, then run a command. Any
' result in the command's collection sends the user to the error or validation form, and an empty
' list ends with a message. Otherwise a template from gsAppPath is opened and filled.
Imports System.Windows.Forms
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Business

Imports BELDETOR.Framework.Biometrics
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Shared
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Framework.Management
Imports BELDETOR.Dto.Catalogos
Imports BELDETOR.Command
Imports BELDETOR.Command.Catalogos



Imports BELDETOR.Command.ControlPoblacion
Partial Public Class frmReportes
    Inherits AbstractForm


    ''' <summary>
    ''' Writes the weekly new-enrollment list for the hall selected in cbSala into the
    ''' rptRelacionSemanalNinosReingreso template, one table row per record returned by the command.
    ''' </summary>
    Private Sub ReporteNuevoIngreso_OO()
        Dim dFini, dFfin As Date
        Dim arrNIngreso As New ArrayList
        Dim sOldOutFile As String
        Dim dvCatalogo As New DataView

        Dim resultado As Object
        'Cargamos las fechas

        Dim ninoDto As NinoExtendedDto
        ' Declared outside the request so the same instance can be executed and then asked for its
        ' result list.
        Dim lCmd As CtrlPobGeneraReporteSemanalNuevoIngresoCmd

        dFini = dtSemana.Value.Date
        Dim asFini As String = dFini.ToString("yyyy/MM/dd") 'no cambiar el formato es para oracle

        ninoDto = New NinoExtendedDto
        ninoDto.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
        ninoDto.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        ninoDto.sCveNumeroSala = cbSala.SelectedValue
        ' The shift is left empty so this request does not filter by shift.
        ninoDto.sCveTurno = Nothing

        ninoDto.sInicioReporte = asFini

        ' The week end is the start plus 6 days, and the header takes its month and year from this
        ' end date. For example, a week starting on the 28th of a 30-day month ends on the 4th,
        ' and the header shows that next month.
        dFfin = dtSemana.Value.Date.AddDays(6)

        lCmd = New CtrlPobGeneraReporteSemanalNuevoIngresoCmd(ninoDto)

        ' If Execute returns anything, the report stops here. Fatal entries are sorted by severity
        ' and shown on the error form, and any other entries go to the validation form.
        dc = lCmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte :", dc)
                Return
            Else
                RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte :", dc)
                Return
            End If
        End If

        Dim nuevosIngresos As New List(Of NinoExtendedDto)
        nuevosIngresos = lCmd.GetReporteSemanaNuevoIngreso

        If nuevosIngresos.Count = 0 Then
            MsgBox("No hay registros para este mes", MsgBoxStyle.Information)
            Return
        End If

        ' The wait cursor is set only after the empty-list check, so an early return never leaves
        ' it showing.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Carga la plantilla de RelacionSemanalNinosReingreso
        sOldOutFile = BELDETOR.Framework.Util.Constants.gsAppPath & "rptRelacionSemanalNinosReingreso.doc"

        ' The result is used late-bound, so bookmark and table calls are resolved at run time
        ' against the opened document.
        resultado = OOoTools.OpenDocumentOpenOffice(sOldOutFile)

        resultado.getBookmarks().getByName("diaInicial").getAnchor().String = dtSemana.Value.Date.Day
        resultado.getBookmarks().getByName("diaFinal").getAnchor().String = dFfin.Day
        resultado.getBookmarks().getByName("mesFinal").getAnchor().String = Format(dFfin.Date, "MMMM")
        resultado.getBookmarks().getByName("anioFinal").getAnchor().String = dFfin.Year

        ' con counts records already written, so nuevosIngresos(con) is the same item as reporte.
        ' nn is the table row number used in cell names, starting at 2 because the template's
        ' first data row is row 2.
        Dim con As Short = 0
        Dim nn As Integer = 2
        For Each reporte As NinoExtendedDto In nuevosIngresos
            ' The template supplies one data row. Each later record inserts a row at zero-based
            ' index nn-1, which is the row that cell names ending in nn then refer to. For
            ' example, the third record has nn=4, inserts at index 3 and fills A4 to D4.
            If con > 0 Then
                resultado.getTextTables().getByIndex(0).getRows().insertByIndex(nn - 1, 1)
            End If
            ' dFechaInscripcion and dFechaNacimiento are read with .Value, so a record without
            ' either date throws here.
            resultado.getTextTables().getByIndex(0).getCellByName("A" & nn.ToString).String = reporte.dFechaInscripcion.Value.ToShortDateString
            resultado.getTextTables().getByIndex(0).getCellByName("B" & nn.ToString).String = nuevosIngresos(con).sNombreCompleto
            resultado.getTextTables().getByIndex(0).getCellByName("C" & nn.ToString).String = reporte.dFechaNacimiento.Value.ToShortDateString
            resultado.getTextTables().getByIndex(0).getCellByName("D" & nn.ToString).String = nuevosIngresos(0).sDescSala

            con = con + 1
            nn = nn + 1
        Next

        OOoTools.DisconnectOpenOffice(False)

        ' The default cursor is restored only on the path that fills the document.
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Writes the attendance list for the month in dtMes, the hall in cbSala and the shift in
    ''' cbturno into the three sheets of the rptListaAsistencias template, and leaves Excel open for
    ''' the user.
    ''' </summary>
    Private Sub ReporteAsistencia()
        ' Modificado 24/04/2005
        Dim lExcel As Microsoft.Office.Interop.Excel.Application
        Dim w1 As Microsoft.Office.Interop.Excel.Workbook
        Dim hojaReporte As Microsoft.Office.Interop.Excel.Worksheet

        ' The culture saved here is put back in the Finally block, including after the early
        ' returns inside the Try.
        Dim oldCulture As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        If System.Threading.Thread.CurrentThread.CurrentCulture.LCID = New Globalization.CultureInfo("en-US").LCID Then
            System.Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")
        End If

        Try
            Dim sSheetName As String
            Dim dto As New ReporteAsistenciaDto
            dto.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
            dto.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad

            ' Single quotes are removed from the year-month text before it is sent in the request.
            dto.sMesConsulta = CommonUtils.toYearMonth(dtMes.Value.Date).Replace("'", "")
            dto.sCveNumeroSala = cbSala.SelectedValue
            dto.sCveTurno = cbturno.SelectedValue

            Dim lCmd As New CtrlPobGeneraReporteAsistenciaCmd(dto)
            dc = lCmd.Execute
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Reportes Control de Población", "- Genera Reporte :", dc)
                    Return
                Else
                    RedirectToValidationForm("Reportes Control de Población", "- Genera Reporte :", dc)
                    Return
                End If
            End If

            Dim asistenciaDto As New List(Of ReporteAsistenciaDto)
            asistenciaDto = lCmd.GetReporteAsistencia

            If asistenciaDto.Count = 0 Then
                MsgBox("No hay información de Listas de Asistencias ", MsgBoxStyle.Information)
                Return
            End If

            sSheetName = BELDETOR.Framework.Util.Constants.gsAppPath & "rptListaAsistencias.xls"

            If System.Threading.Thread.CurrentThread.CurrentCulture.LCID = New Globalization.CultureInfo("en-US").LCID Then
                System.Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")
            End If

            ' From here on, every Excel call runs under the en-US culture, whatever the culture
            ' was before.
            System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
            lExcel = Reports.GetExcelApplication(sSheetName)

            ' If the first workbook cannot be reached, the user gets a message, Excel is closed
            ' and the method returns. The Finally block still restores the culture.
            Try
                w1 = lExcel.Workbooks(1)
            Catch ex As Exception
                MsgBox("Si no puede ver el nuevo reporte de asistencias es porque la versión de Office instalada en su equipo es anterior a Office 2003. Por favor actualice su versión ya que el BELDETOR esta diseñado para trabajar con Office 2003 y en un futuro puede tener problemas con la generación de los demás reportes.")
                lExcel.Quit()
                Return
            End Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' The result decides the layout. If true, sheet 1 gets every record, sheet 2 gets
            ' those without dFechaContinuidad and sheet 3 gets those with it. For example, 10
            ' records with 3 dated fill the sheets with 10, 7 and 3 rows. If false, only sheet 2
            ' is filled and sheets 1 and 3 are hidden.
            Dim validacionExcm As Boolean = ValidaContinuidadServicio()
            Dim salaSel As SalaExtendedDto = CType(cbSala.SelectedItem, SalaExtendedDto)

            If validacionExcm Then
                hojaReporte = w1.Worksheets(1)
                GenerarHojaAsync(w1, hojaReporte, asistenciaDto, salaSel)
                CType(hojaReporte, Microsoft.Office.Interop.Excel._Worksheet).Select()
                CType(hojaReporte, Microsoft.Office.Interop.Excel._Worksheet).Range("A5").Select()

                hojaReporte = w1.Worksheets(2)
                GenerarHojaAsync(w1, hojaReporte, (From x In asistenciaDto Where Not x.dFechaContinuidad.HasValue).ToList(), salaSel)
                CType(hojaReporte, Microsoft.Office.Interop.Excel._Worksheet).Select()
                CType(hojaReporte, Microsoft.Office.Interop.Excel._Worksheet).Range("A5").Select()

                hojaReporte = w1.Worksheets(3)
                GenerarHojaAsync(w1, hojaReporte, (From x In asistenciaDto Where x.dFechaContinuidad.HasValue).ToList(), salaSel)
                CType(hojaReporte, Microsoft.Office.Interop.Excel._Worksheet).Select()
                CType(hojaReporte, Microsoft.Office.Interop.Excel._Worksheet).Range("A5").Select()

                ' Sheet 1 is selected again so the workbook opens on the full list with A5 active.
                hojaReporte = w1.Worksheets(1)
                CType(hojaReporte, Microsoft.Office.Interop.Excel._Worksheet).Select()
                CType(hojaReporte, Microsoft.Office.Interop.Excel._Worksheet).Range("A5").Select()

            Else
                w1.Worksheets(1).Visible = False
                hojaReporte = w1.Worksheets(2)
                GenerarHojaAsync(w1, hojaReporte, (From x In asistenciaDto Where Not x.dFechaContinuidad.HasValue).ToList(), salaSel)
                CType(hojaReporte, Microsoft.Office.Interop.Excel._Worksheet).Select()
                CType(hojaReporte, Microsoft.Office.Interop.Excel._Worksheet).Range("A5").Select()
                w1.Worksheets(3).Visible = False
            End If

            ' Excel is made visible and left running. Only the local references are cleared.
            hojaReporte.Application.Visible = True
            hojaReporte = Nothing
            w1 = Nothing
            lExcel = Nothing

            System.Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' On any failure, Excel is closed with DisplayAlerts off, so no save prompt appears
            ' for the partly filled workbook.
            MsgBox("Lista de asistencias : " & ex.Message, MsgBoxStyle.Exclamation)
            If lExcel IsNot Nothing Then
                lExcel.DisplayAlerts = False
                lExcel.Quit()
            End If
            hojaReporte = Nothing
            w1 = Nothing
            lExcel = Nothing
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = oldCulture
        End Try

        ' After the original culture is restored, if it is en-US it is replaced with a specific
        ' culture created from its own name.
        If System.Threading.Thread.CurrentThread.CurrentCulture.LCID = New Globalization.CultureInfo("en-US").LCID Then
            Dim oldDefaultCulture As System.Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture
            System.Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture(oldDefaultCulture.Name)
        End If
    End Sub

End Class
