Option Compare Text

Imports BELDETOR.Dto.Alarmas
Imports BELDETOR.Dto.EvDesarrollo
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Command.EvDesarrollo

''' <summary>
''' The reports of the month (dtMes): children not evaluated, room changes, children evaluated in
''' a room (cmbSalaGral), deleted evaluations and children to evaluate. Each is a list written
''' into its template, with OpenOffice or else Excel.
''' </summary>
Partial Public Class frmReporteEvaluacion

    ''' <summary>
    ''' Formats a nullable date as day/month/year for a cell. A missing date yields an empty cell
    ''' rather than an error. The slash takes the current culture's date separator.
    ''' </summary>
    Private Shared Function Fecha(ByVal d As Date?) As String
        Return If(d.HasValue, d.Value.ToString("dd/MM/yyyy"), "")
    End Function

    Private Sub ReporteMenoresNoEvaluados()
        Dim dto As New EvDProgramacionNinoExamenExtendedDto
        ' Only the month and year of dtMes are sent, so the day chosen in the picker has no
        ' effect.
        dto.siMes = CShort(dtMes.Value.Month)
        dto.tiAnio = CShort(dtMes.Value.Year)
        Dim cmd As New EvDReporteMenoresNoEvCmd(dto)
        dc = cmd.Execute()
        If MuestraErrores("- Reporte Menores no Evaluados :") Then Exit Sub
        Dim filas As New List(Of String())
        ' Each row array lists its values in the same order as the headers passed below, because
        ' GeneraListado writes column c of every row under header c.
        For Each r As EvDProgramacionNinoExamenExtendedDto In cmd.GetResultReporteMenoresNoEvaluados()
            filas.Add(New String() {r.sCURPNino, r.sNombreCompleto, r.sDescSala, r.sDsTipoEvaluacion, Fecha(r.dProgarmadoDel), Fecha(r.dProgramadoAl)})
        Next
        GeneraListado("rptMenoresNoEvaluados.xls", "Menores no evaluados", New String() {"CURP", "Nombre", "Sala", "Tipo de Evaluación", "Programada del", "Programada al"}, filas)
    End Sub

    Private Sub ReporteCambioSala()
        Dim dto As New SalaNinoExtendedDto
        ' This dto takes month and year as Integer fields, unlike the Short fields used by the
        ' other month reports.
        dto.iMesCierre = dtMes.Value.Month
        dto.iAnioCierre = dtMes.Value.Year
        Dim cmd As New EvDReporteCambioSalaEvDCmd(dto)
        dc = cmd.Execute()
        If MuestraErrores("- Reporte Menores que cambiaron de sala :") Then Exit Sub
        Dim filas As New List(Of String())
        For Each r As SalaNinoExtendedDto In cmd.GetResult()
            filas.Add(New String() {r.sCURPNino, r.sNombreMenor, r.sDescripcion, r.sDescSalaSig})
        Next
        GeneraListado("rptMenoresCambioSala.xls", "Menores que cambiaron de sala", New String() {"CURP", "Nombre", "Sala anterior", "Sala nueva"}, filas)
    End Sub

    Private Sub ReporteMenoresEvaluados()
        Dim dto As New CargaCapturaEvaluacionDto
        ' This is the only report here that also filters by the room chosen in cmbSalaGral.
        dto.sCveNumeroSala = CStr(cmbSalaGral.SelectedValue)
        dto.iMes = dtMes.Value.Month
        dto.iAnio = dtMes.Value.Year
        Dim cmd As New EvDReporteMenoresEvaluadosCmd(dto)
        dc = cmd.Execute()
        If MuestraErrores("- Reporte Menores Evaluados :") Then Exit Sub
        Dim filas As New List(Of String())
        For Each r As CargaCapturaEvaluacionDto In cmd.GetResult()
            ' Numeric columns are turned into text with the current culture's format, so these
            ' cells hold text, not numbers.
            filas.Add(New String() {r.sCURPNino, r.sNombre, r.sDsTipoEvaluacion, r.sFechaAplicacion, r.sDsArea, r.iTotalPreguntas.ToString, r.fPuntosObtenidos.ToString, r.fPorcentaje.ToString})
        Next
        GeneraListado("rptMenoresEvaluados.xls", "Menores evaluados", New String() {"CURP", "Nombre", "Tipo de Evaluación", "Fecha de Aplicación", "Área", "Preguntas", "Puntos", "Porcentaje"}, filas)
    End Sub

    Private Sub ReporteEvaluacionesEliminadas()
        Dim dto As New EvDProgramacionNinoExamenExtendedDto
        dto.siMes = CShort(dtMes.Value.Month)
        dto.tiAnio = CShort(dtMes.Value.Year)
        Dim cmd As New EvDReporteEvaluacionesEliminadasCmd(dto)
        dc = cmd.Execute()
        If MuestraErrores("- Reporte Evaluaciones Eliminadas :") Then Exit Sub
        Dim filas As New List(Of String())
        For Each r As EvDProgramacionNinoExamenExtendedDto In cmd.GetResult()
            filas.Add(New String() {r.sCURPNino, r.sNombreCompleto, Fecha(r.dFechaAplicacion), r.sDsTipoEvaluacion, r.sObservacionEliminada})
        Next
        GeneraListado("rptEvaluacionesEliminadas.xls", "Evaluaciones eliminadas", New String() {"CURP", "Nombre", "Fecha de Aplicación", "Tipo de Evaluación", "Motivo"}, filas)
    End Sub

    Private Sub ReporteMenoresAEvaluar()
        Dim dto As New EvDProgramacionNinoExamenExtendedDto
        dto.siMes = CShort(dtMes.Value.Month)
        dto.tiAnio = CShort(dtMes.Value.Year)
        Dim cmd As New EvDReporteEvaluacionesAnioMesCmd(dto)
        dc = cmd.Execute()
        If MuestraErrores("- Reporte Menores Candidatos a Evaluar :") Then Exit Sub
        Dim filas As New List(Of String())
        ' This report has no CURP column, and its five values match its five headers.
        For Each r As EvDProgramacionNinoExamenExtendedDto In cmd.GetResultMenores()
            filas.Add(New String() {r.sNombreCompleto, Fecha(r.dProgarmadoDel), Fecha(r.dProgramadoAl), r.sDsTipoEvaluacion, r.sExamenCompleto})
        Next
        GeneraListado("rptMenoresAEvaluar.xls", "Menores candidatos a evaluar", New String() {"Nombre", "Programada del", "Programada al", "Tipo de Evaluación", "Examen"}, filas)
    End Sub

    Private Sub GeneraListado(ByVal plantilla As String, ByVal titulo As String, ByVal encabezados As String(), ByVal filas As List(Of String()))
        ' An empty result shows a message and returns before any office program is started. Any
        ' exception from the writers, including the ones they wrap, is shown here as a message
        ' instead of reaching the button handler.
        If filas.Count = 0 Then
            MsgBox("No hay información para generar el Reporte", MsgBoxStyle.Information, "Reporte Evaluación")
            Exit Sub
        End If
        Try
            If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                ImprimeListado_OO(plantilla, titulo, encabezados, filas)
            ElseIf OOoTools.IsAppInstalled("Excel.Application") Or OOoTools.IsAppInstalled(".xlsx") Then
                ImprimeListado(plantilla, titulo, encabezados, filas)
            Else
                MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "Reporte Evaluación")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Reporte Evaluación")
        End Try
    End Sub

    ''' <summary>
    ''' Title, unit and month in B1:B3, the headers in row 5 from column B, one row per record
    ''' below, framed.
    ''' </summary>
    Private Sub ImprimeListado_OO(ByVal plantilla As String, ByVal titulo As String, ByVal encabezados As String(), ByVal filas As List(Of String()))
        Dim xoDocument As Object
        Dim xoSheet As Object
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The template is opened from the application folder gsAppPath, and only its first
            ' sheet is written.
            xoDocument = OOoTools.OpenDocumentOpenOffice(gsAppPath & plantilla)
            xoSheet = xoDocument.Sheets.getByIndex(0)
            ' getCellByPosition takes the column and then the row, both counted from zero. So (1,
            ' 0) is B1, header 0 goes to B5 and data row 0 goes to B6.
            xoSheet.getCellByPosition(1, 0).String = titulo
            xoSheet.getCellByPosition(1, 1).String = "Guardería No.: " & gsCveEsquema & "-" & gsCveNumeroUnidad
            xoSheet.getCellByPosition(1, 2).String = "Mes: " & dtMes.Value.ToString("MM/yyyy")
            For c As Integer = 0 To encabezados.Length - 1
                xoSheet.getCellByPosition(c + 1, 4).String = encabezados(c)
                For r As Integer = 0 To filas.Count - 1
                    xoSheet.getCellByPosition(c + 1, r + 5).String = filas(r)(c)
                Next
            Next
            Dim oServiceManager(0) As Object
            ' The last column letter is counted from A by the header count. Eight headers give I,
            ' so three rows give the range B5:I8. The letter arithmetic stays within the alphabet
            ' only up to 25 headers.
            oServiceManager(0) = OOoTools.MakePropertyValue("ToPoint", "$B$5:$" & Chr(Asc("A") + encabezados.Length) & "$" & (filas.Count + 5).ToString)
            ' GoToCell must run first because SetBorderStyle frames whatever is selected.
            OOoTools.execDispatch(".uno:GoToCell", oServiceManager)
            OOoTools.execDispatch(".uno:SetBorderStyle", OOoTools.SetBorder())
        Catch ex As Exception
            ' The exception is rewrapped with a message that names OpenOffice, and GeneraListado
            ' shows it.
            Throw New Exception("Error al generar el Reporte de Evaluación en OpenOffice, Descripción del Error: " & ex.Message)
        Finally
            ' This runs on success and failure alike: the references are released and the
            ' OpenOffice connection is closed before the cursor is restored.
            xoSheet = Nothing
            xoDocument = Nothing
            OOoTools.DisconnectOpenOffice(False)
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub ImprimeListado(ByVal plantilla As String, ByVal titulo As String, ByVal encabezados As String(), ByVal filas As List(Of String()))
        Dim xlApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Try
            Cursor.Current = Cursors.WaitCursor
            xlApp = Reports.GetExcelApplication(gsAppPath & plantilla)
            ' The first workbook of the returned instance is taken as the opened template, and its
            ' first sheet is written.
            Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook = CType(xlApp.Workbooks.Item(1), Microsoft.Office.Interop.Excel.Workbook)
            Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet = xlWorkBook.Worksheets.Item(1)
            ' Excel cells are indexed by row and then column, counted from one, so Cells(1, 2) is
            ' B1. The layout matches the OpenOffice version: headers in row 5 and data from row 6.
            xlSheet.Cells(1, 2) = titulo
            xlSheet.Cells(2, 2) = "Guardería No.: " & gsCveEsquema & "-" & gsCveNumeroUnidad
            xlSheet.Cells(3, 2) = "Mes: " & dtMes.Value.ToString("MM/yyyy")
            For c As Integer = 0 To encabezados.Length - 1
                xlSheet.Cells(5, c + 2) = encabezados(c)
                For r As Integer = 0 To filas.Count - 1
                    xlSheet.Cells(r + 6, c + 2) = filas(r)(c)
                Next
            Next
            For Each borde As Integer In New Integer() {1, 2, 3, 4}
                ' The range end uses the same letter arithmetic as the OpenOffice version. The
                ' same range gets a continuous line for each of the four border indexes listed.
                xlSheet.Range("B5", Chr(Asc("A") + encabezados.Length) & (filas.Count + 5).ToString).Borders(borde).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            Next
            ' The application is shown only after everything is written, so the user sees the
            ' finished sheet.
            xlApp.Visible = True
        Catch ex As Exception
            If xlApp IsNot Nothing Then
                ' On failure the instance is closed with alerts off, so no save prompt appears.
                ' The error is then rethrown with a message naming Excel.
                xlApp.DisplayAlerts = False
                xlApp.Quit()
            End If
            Throw New Exception("Error al generar el Reporte de Evaluación en Excel, Descripción del Error: " & ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
