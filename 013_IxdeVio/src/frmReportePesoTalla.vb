' Shows a month's child weight and height measurements in a grid and builds two spreadsheet
' reports from templates, using OpenOffice automation when it is registered and Excel interop
' otherwise. Load and every change of dtMes run CargaGrid, which queries the chosen month and
' binds the result to the grid as a DataTable. The alteration report first runs
' ObtenerReporteAlteracion, which shows a date-range dialog and fills listResultDto, fechaInicial
' and fechaFinal; the report writers then read those fields. The listing report reads the grid's
' DataTable back into DTOs through DataTableToLista. Both Excel writers switch the thread culture
' to en-US and restore it in Finally.
Option Compare Text

Imports Microsoft.Office.Interop
Imports BELDETOR.Command
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Util.CommonUtils
Imports BELDETOR.Framework.Util.Constants
Imports BELDETOR.Framework.Util.ListTable
Imports BELDETOR.Framework.Util.WebService
Imports System.Globalization
Imports System.Threading
Imports BELDETOR.Framework.Util.OOoTools


Public Class frmReportePesoTalla

    ''' <summary>
    ''' Template path of the Excel report being built; each Excel writer sets it just before opening
    ''' the workbook.
    ''' </summary>
    Private excelPath As String
    ''' <summary>
    ''' Rows for the alteration report. It is set to Nothing when the query returns any message.
    ''' Both alteration writers exit silently on Nothing and show a notice on an empty list.
    ''' </summary>
    Dim listResultDto As New List(Of NinoTallaPesoExtendedDto)
    ''' <summary>
    ''' Range picked in frmAlteracionRangos; both alteration writers print it in the header as short
    ''' dates.
    ''' </summary>
    Dim fechaInicial, fechaFinal As Date
    ''' <summary>
    ''' Moves dtMes to day 1 of the current month and loads the grid. Each assignment to dtMes.Value
    ''' that changes it also raises dtMes_ValueChanged, which calls CargaGrid, so the grid can load
    ''' more than once during Load.
    ''' </summary>
    Private Sub frmReportePesoTalla_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fechaInicio As Date

        ' On day 31 the picker is first set to day 1 of the current month. CDate reads the
        ' "01/month/year" string using the current culture's date order.
        If DateTime.Now.Day = 31 Then
            dtMes.Value = CDate("01" & "/" & Month(DateTime.Now) & "/" & Year(DateTime.Now))
        End If
        ' Builds day 1 of the current month with dashes, then formats it as dd/MM/yyyy and parses
        ' it again. The parse relies on the culture reading the day first.
        fechaInicio = CDate("01" & "-" & DateTime.Today.Month.ToString & "-" & DateTime.Today.Year.ToString)
        dtMes.Value = CDate(Format(fechaInicio, "dd/MM/yyyy"))

        CargaGrid()
    End Sub
    ''' <summary>
    ''' Turns dtMes into a yyyyMM key and derives the first and last day of that month. It runs the
    ''' month query with both. If the command returns any message, fatal or not, the grid is left as
    ''' it was and the user is sent to the error or validation form. Otherwise the list is bound as
    ''' a DataTable.
    ''' </summary>
    Public Sub CargaGrid()

        Dim Consulta As New NinoTallaPesoExtendedDto
        Consulta.sMes = dtMes.Value.ToString("yyyyMM")


        Dim listResult As List(Of NinoTallaPesoExtendedDto)
        Dim MesInicio, MesFin As Date

        ' Mid takes characters 5–6 as the month and 1–4 as the year. For sMes ending in "03" this
        ' yields the string "01/03/<year>".
        MesInicio = CDate("01" & "/" & Mid(Consulta.sMes, 5, 2) & "/" & Mid(Consulta.sMes, 1, 4))

        ' The last day is the first day of the next month minus one day. For month 02 in a leap
        ' year that gives day 29. For month 12 the month step rolls into January of the next year,
        ' then steps back to the 31st.
        MesFin = DateAdd(DateInterval.Day, -1, (DateAdd(DateInterval.Month, 1, MesInicio)))
        Consulta.dFechaInicio = MesInicio
        Consulta.dFechaFin = MesFin
        Dim cmdResult As New ExpBuscarNinoTallaPesoPorMesCmd(Consulta)
        dc = cmdResult.Execute
        ' The command signals failure only through the returned message collection. Its result is
        ' read only when that collection is empty.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reporte Peso y Talla", "- Carga Niño Por Mes :", dc)
            Else
                RedirectToValidationForm("Reporte Peso y Talla", "- Carga Niño Por Mes :", dc)
            End If
        Else
            listResult = cmdResult.GetResult
            Dim dt As DataTable = ListToTable(Of NinoTallaPesoExtendedDto).ListToDatatable(listResult)
            ' Grid columns are bound by position. Columns 0 to 5 must already exist in this order.
            ' Column 5 holds the measurement date that FormatDateGrid formats after binding.
            dgPesoTalla.Columns(0).DataPropertyName = NinoTallaPesoExtendedDto.Fields.sCURPNino.ToString
            dgPesoTalla.Columns(1).DataPropertyName = NinoTallaPesoExtendedDto.Fields.sNombreNino.ToString
            dgPesoTalla.Columns(2).DataPropertyName = NinoTallaPesoExtendedDto.Fields.sSala.ToString
            dgPesoTalla.Columns(3).DataPropertyName = NinoTallaPesoExtendedDto.Fields.sPeso.ToString
            dgPesoTalla.Columns(4).DataPropertyName = NinoTallaPesoExtendedDto.Fields.sTalla.ToString
            dgPesoTalla.Columns(5).DataPropertyName = NinoTallaPesoExtendedDto.Fields.dFechaMedicion.ToString
            ' The listing reports cast this DataSource back to a DataTable. It must stay a
            ' DataTable built from NinoTallaPesoExtendedDto.
            dgPesoTalla.DataSource = dt
            dgPesoTalla.Refresh()
            CommonUtils.FormatDateGrid(dgPesoTalla, 5)
        End If
    End Sub

    ''' <summary>
    ''' Runs when the user changes the month. When today's day number, not the picked one, is above
    ''' 28, the picker is snapped to day 1 of the picked month. That assignment raises this handler
    ''' again when it changes the value, so CargaGrid can run twice.
    ''' </summary>
    Private Sub dtMes_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtMes.ValueChanged
        If DateTime.Now.Day > 28 Then
            dtMes.Value = CDate("01" & "/" & Month(dtMes.Value) & "/" & Year(dtMes.Value))
        End If

        CargaGrid()
    End Sub


    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Excel version of the alteration report. It needs ObtenerReporteAlteracion to run first. It
    ''' fills the template's header and writes one row per DTO from row 17 down, then draws borders
    ''' and writes the director's name below the table. It leaves the workbook visible for the user.
    ''' On any failure it quits Excel without prompts and shows a notice.
    ''' </summary>
    Private Sub ReporteAlteracion()

        Dim oldCI As CultureInfo = Thread.CurrentThread.CurrentCulture
        Dim excelApp As Excel.Application = Nothing

        Try

            If listResultDto IsNot Nothing Then
                If listResultDto.Count = 0 Then
                    MsgBox("No hay registros con Alteración de peso en ese rango de fechas", MsgBoxStyle.Information, Nothing)
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            ' The alteration template has the same file name for the Excel and OpenOffice paths.
            excelPath = Constants.gsAppPath & "rptAlteracionPeso_OO.xls"

            If Thread.CurrentThread.CurrentCulture.LCID = New CultureInfo("en-US").LCID Then
                Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
            End If

            ' With en-US as the current culture, ToString of numbers and ToShortDateString produce
            ' en-US text in the cells. Finally restores the captured culture even on early exits.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")

            Dim Rincrement As Short
            Dim nConsec As Integer

            excelApp = BELDETOR.Framework.Util.Reports.GetExcelApplication(excelPath)
            Dim wb As Excel.Workbook = excelApp.Workbooks(1)
            Dim ws As Excel.Worksheet = wb.Worksheets(1)
            Dim consec As String
            Cursor.Current = Cursors.WaitCursor

            ' Interop Cells take 1-based (row, column). Row 8, column 6 is F8, the same cell the
            ' OpenOffice writer reaches with (5, 7).
            ws.Cells(8, 6) = Constants.gsCveEsquema & "-" & Constants.gsCveNumeroUnidad
            ws.Cells(9, 6) = fechaInicial.ToShortDateString
            ws.Cells(9, 9) = fechaFinal.ToShortDateString
            ws.Cells(10, 6) = Constants.gsDescDelegacion
            ws.Cells(10, 11) = Constants.gsDescLocalidad

            Rincrement = 0
            ' Data starts at row 17. From the second item on, a row is inserted at the current
            ' position, so template rows below the table move down instead of being overwritten.
            nConsec = 17
            While Rincrement < listResultDto.Count
                If Rincrement > 0 Then
                    ws.Rows(nConsec.ToString).Insert()
                End If

                ' Rincrement is a Short, so the loop index can only reach 32767.
                ws.Cells(nConsec, 2) = Rincrement + 1
                ws.Cells(nConsec, 3) = listResultDto(Rincrement).sNombreNino
                ws.Cells(nConsec, 4) = listResultDto(Rincrement).sSala
                ws.Cells(nConsec, 5) = listResultDto(Rincrement).nPeso.ToString
                ws.Cells(nConsec, 6) = listResultDto(Rincrement).nTalla.ToString

                ' The third measurement column is filled only for DTOs flagged bMayor2A; others
                ' get an empty cell.
                If listResultDto(Rincrement).bMayor2A Then
                    ws.Cells(nConsec, 7) = listResultDto(Rincrement).nImc.ToString
                Else
                    ws.Cells(nConsec, 7) = ""
                End If

                ' iTallaPeso values 1, 2, 3 and 6 put an X in columns 13, 12, 11 and 10 and take
                ' sAccionesP. iTipoTalla values 6 and 7 put an X in columns 8 and 9 and append
                ' sAccionesT after a space. For example, iTallaPeso 2 with iTipoTalla 7 marks
                ' columns 12 and 9 and writes "sAccionesP sAccionesT". Other values leave the mark
                ' columns blank.
                consec = String.Empty
                If listResultDto(Rincrement).iTallaPeso = 1 Then
                    ws.Cells(nConsec, 13) = "X"
                    consec = listResultDto(Rincrement).sAccionesP
                End If
                If listResultDto(Rincrement).iTallaPeso = 2 Then
                    ws.Cells(nConsec, 12) = "X"
                    consec = listResultDto(Rincrement).sAccionesP
                End If
                If listResultDto(Rincrement).iTallaPeso = 3 Then
                    ws.Cells(nConsec, 11) = "X"
                    consec = listResultDto(Rincrement).sAccionesP
                End If
                If listResultDto(Rincrement).iTallaPeso = 6 Then
                    ws.Cells(nConsec, 10) = "X"
                    consec = listResultDto(Rincrement).sAccionesP
                End If
                If listResultDto(Rincrement).iTipoTalla = 6 Then
                    ws.Cells(nConsec, 8) = "X"
                    If consec.Length > 0 Then
                        consec = String.Concat(consec, " ", listResultDto(Rincrement).sAccionesT)
                    Else
                        consec = listResultDto(Rincrement).sAccionesT
                    End If
                End If
                If listResultDto(Rincrement).iTipoTalla = 7 Then
                    ws.Cells(nConsec, 9) = "X"
                    If consec.Length > 0 Then
                        consec = String.Concat(consec, " ", listResultDto(Rincrement).sAccionesT)
                    Else
                        consec = listResultDto(Rincrement).sAccionesT
                    End If
                End If
                ' A line break is placed before every hyphen, so each hyphen-led item gets its own
                ' line in the cell. Text that starts with "-" therefore begins with an empty line.
                ws.Cells(nConsec, 14) = Replace(consec, "-", Environment.NewLine & "-")

                Rincrement = Rincrement + 1
                nConsec = nConsec + 1
            End While

            ' The range runs from B15 to column N of the last data row. nConsec - 1 is that row,
            ' because the loop leaves nConsec one past it. Border indices 1, 2 and 4 are applied
            ' to every cell in the range.
            ws.Range("B15", "N" & (nConsec - 1).ToString).Borders(1).LineStyle = Excel.XlLineStyle.xlContinuous
            ws.Range("B15", "N" & (nConsec - 1).ToString).Borders(2).LineStyle = Excel.XlLineStyle.xlContinuous
            ws.Range("B15", "N" & (nConsec - 1).ToString).Borders(4).LineStyle = Excel.XlLineStyle.xlContinuous

            ' The name goes five rows below the row after the table, so it follows the table
            ' however many rows were inserted.
            ws.Cells(nConsec + 5, 8) = Constants.gsNombreDirectora

            ''' Muestra el item en el documento
            excelApp.Visible = True

            ' Only the local references are dropped. Excel keeps running and visible for the user.
            ws = Nothing
            wb = Nothing
            excelApp = Nothing

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' DisplayAlerts is turned off before Quit so the half-filled workbook closes without a
            ' save prompt.
            If excelApp IsNot Nothing Then
                excelApp.DisplayAlerts = False
                excelApp.Quit()
            End If
            MsgBox("No se puede mostrar el reporte", MsgBoxStyle.Information, Nothing)
        Finally
            Thread.CurrentThread.CurrentCulture = oldCI
        End Try

    End Sub
    ''' <summary>
    ''' OpenOffice version of the alteration report, with the same cells and rules as
    ''' ReporteAlteracion. getCellByPosition takes 0-based (column, row), so LineaInicial 16 is row
    ''' 17. Errors are rethrown with a Spanish description for btnAlteracion_Click to show. Finally
    ''' always disconnects OpenOffice and resets the cursor.
    ''' </summary>
    Private Sub ReporteAlteracion_OO()

        Dim oldCI As CultureInfo = Thread.CurrentThread.CurrentCulture

        Dim objServiceManager, objSheets, objSheet, objRoot As Object
        Dim Rincrement As Short

        Dim rutaPlantilla As String
        Dim param(0) As Object
        Try

            If listResultDto IsNot Nothing Then
                If listResultDto.Count = 0 Then
                    MsgBox("No hay registros con Alteración de peso en ese rango de fechas", MsgBoxStyle.Information, Nothing)
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            ' gsAppPath is prepended directly, so it has to end with a path separator.
            rutaPlantilla = gsAppPath & "rptAlteracionPeso_OO.xls"

            objServiceManager = OOoTools.OpenDocumentOpenOffice(rutaPlantilla)

            objSheets = objServiceManager.Sheets
            objSheet = objSheets.getByIndex(0)
            objSheet.getCellByPosition(5, 7).String = Constants.gsCveEsquema & "-" & Constants.gsCveNumeroUnidad

            objSheet.getCellByPosition(5, 8).String = fechaInicial.ToShortDateString
            objSheet.getCellByPosition(8, 8).String = fechaFinal.ToShortDateString
            objSheet.getCellByPosition(5, 9).String = Constants.gsDescDelegacion
            objSheet.getCellByPosition(10, 9).String = Constants.gsDescLocalidad

            Dim LineaInicial As Integer
            Dim consec As String
            LineaInicial = 16
            Rincrement = 0
            While Rincrement < listResultDto.Count
                If Rincrement > 0 Then
                    ' Inserting one row at LineaInicial pushes the template rows below the table
                    ' down, as the Excel Insert does.
                    objRoot = objSheet.getRows()
                    objRoot.insertByIndex(LineaInicial, 1)
                End If

                ' The objects are late-bound, so the integer and the numeric ToString results are
                ' assigned to the cell's String property as text.
                objSheet.getCellByPosition(1, LineaInicial).String = Rincrement + 1
                objSheet.getCellByPosition(2, LineaInicial).String = listResultDto(Rincrement).sNombreNino
                objSheet.getCellByPosition(3, LineaInicial).String = listResultDto(Rincrement).sSala
                objSheet.getCellByPosition(4, LineaInicial).String = listResultDto(Rincrement).nPeso.ToString
                objSheet.getCellByPosition(5, LineaInicial).String = listResultDto(Rincrement).nTalla.ToString

                If listResultDto(Rincrement).bMayor2A Then
                    objSheet.getCellByPosition(6, LineaInicial).String = listResultDto(Rincrement).nImc.ToString
                Else
                    objSheet.getCellByPosition(6, LineaInicial).String = ""
                End If

                consec = String.Empty
                ' Same mapping as the Excel writer, with each column one less because indices are
                ' 0-based. Values 1, 2, 3 and 6 go to 12, 11, 10 and 9, and iTipoTalla 6 and 7 go
                ' to 7 and 8.
                If listResultDto(Rincrement).iTallaPeso = 1 Then
                    objSheet.getCellByPosition(12, LineaInicial).String = "X"
                    consec = listResultDto(Rincrement).sAccionesP
                End If
                If listResultDto(Rincrement).iTallaPeso = 2 Then
                    objSheet.getCellByPosition(11, LineaInicial).String = "X"
                    consec = listResultDto(Rincrement).sAccionesP
                End If
                If listResultDto(Rincrement).iTallaPeso = 3 Then
                    objSheet.getCellByPosition(10, LineaInicial).String = "X"
                    consec = listResultDto(Rincrement).sAccionesP
                End If
                If listResultDto(Rincrement).iTallaPeso = 6 Then
                    objSheet.getCellByPosition(9, LineaInicial).String = "X"
                    consec = listResultDto(Rincrement).sAccionesP
                End If
                If listResultDto(Rincrement).iTipoTalla = 6 Then
                    objSheet.getCellByPosition(7, LineaInicial).String = "X"
                    If consec.Length > 0 Then
                        consec = String.Concat(consec, " ", listResultDto(Rincrement).sAccionesT)
                    Else
                        consec = listResultDto(Rincrement).sAccionesT
                    End If
                End If
                If listResultDto(Rincrement).iTipoTalla = 7 Then
                    objSheet.getCellByPosition(8, LineaInicial).String = "X"
                    If consec.Length > 0 Then
                        consec = String.Concat(consec, " ", listResultDto(Rincrement).sAccionesT)
                    Else
                        consec = listResultDto(Rincrement).sAccionesT
                    End If
                End If
                objSheet.getCellByPosition(13, LineaInicial).String = Replace(consec, "-", Environment.NewLine & "-")

                Rincrement = Rincrement + 1
                LineaInicial = LineaInicial + 1
            End While

            ' Moves the document's selection to B17, the first data row, through the dispatcher so
            ' the user sees the start of the table.
            param(0) = OOoTools.MakePropertyValue("ToPoint", "$B$17")
            OOoTools.execDispatch(".uno:GoToCell", param)

            objSheet.getCellByPosition(7, LineaInicial + 5).String = Constants.gsNombreDirectora

        Catch ex As Exception
            ' The wrapped message keeps only ex.Message. The inner exception is not attached.
            Throw New Exception("Error al Generar el Reporte de Menores con Alteración de Peso y Talla en OpenOffice. Descripción del Error: " & ex.Message)
        Finally
            Thread.CurrentThread.CurrentCulture = oldCI
            objSheet = Nothing
            objServiceManager = Nothing
            ' Runs on success, error and early exit alike, so the connection made by
            ' OpenDocumentOpenOffice is always released.
            OOoTools.DisconnectOpenOffice(False)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Shows the range dialog modally and reads both pickers whatever way the dialog was closed. It
    ''' queries alterations for the configured delegation and locality within that range, then
    ''' leaves the outcome in listResultDto, fechaInicial and fechaFinal for the report writers.
    ''' </summary>
    Private Sub ObtenerReporteAlteracion()

        Dim Consulta As New NinoTallaPesoExtendedDto

        Dim frmAlteracion As New frmAlteracionRangos
        frmAlteracion.ShowDialog()

        fechaInicial = frmAlteracion.dtInicial.Value
        fechaFinal = frmAlteracion.dtFinal.Value

        Consulta.sCveDelegacion = Constants.gsCveDelegacion
        Consulta.sCveLocalidad = Constants.gsCveLocalidad
        Consulta.dFechaInicio = fechaInicial
        Consulta.dFechaFin = fechaFinal
        ' sMes uses the current year and month, not the picked range. The "0#" format pads the
        ' month, so month 3 gives "<year>03".
        Consulta.sMes = (Date.Now.Year & Date.Now.Month.ToString("0#"))

        Dim cmdResult As New ExpBuscarAlteracionesPesoCmd(Consulta)

        dc = cmdResult.Execute

        If dc.Count > 0 Then
            listResultDto = Nothing
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Control de Peso y Talla", "- Obtener Reporte Alteración :", dc)
            Else
                RedirectToValidationForm("Control de Peso y Talla", "- Obtener Reporte Alteración :", dc)
            End If
        Else
            ' listResultDto is replaced only when the query returns no messages. Otherwise it
            ' is cleared, so no report is built from a previous result.
            listResultDto = cmdResult.GetResultRelacionS
        End If

    End Sub

    ''' <summary>
    ''' Fetches the alteration data, then picks a writer. OpenOffice is used when it is registered
    ''' for .xls. Otherwise the Excel writer is used when Word or the .docx association is detected.
    ''' Exceptions thrown by the OpenOffice writer are shown here.
    ''' </summary>
    Private Sub btnAlteracion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlteracion.Click
        Try

            ObtenerReporteAlteracion()
            If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                ReporteAlteracion_OO()
            Else
                ' Or does not short-circuit, so both registry checks always run.
                If OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                    ReporteAlteracion()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Toma de Peso y Talla")
        End Try
    End Sub
    ''' <summary>
    ''' Excel version of the monthly listing, built from the rows shown in the grid rather than a
    ''' new query. Data starts at row 15. Values of -1 for weight and height, a default Date and a
    ''' non-positive nPC are written as blank cells. Errors quit Excel and show a notice, as in
    ''' ReporteAlteracion.
    ''' </summary>
    Private Sub ListadoPesoTalla()
        Dim oldCI As CultureInfo = Thread.CurrentThread.CurrentCulture
        Dim excelApp As Excel.Application = Nothing

        Try

            Dim Rincrement As Short
            Dim nConsec As Integer
            Dim datosDelListado As New List(Of NinoTallaPesoExtendedDto)
            ' The DataSource is converted to a DataTable, so it must have been bound by CargaGrid.
            datosDelListado = DataTableToLista(DgPesoTalla.DataSource)

            If datosDelListado IsNot Nothing Then
                If datosDelListado.Count = 0 Then
                    MsgBox("No hay registros para este mes", MsgBoxStyle.Information, Nothing)
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            excelPath = Constants.gsAppPath & "rptListadoNinosCorrespondenTomaPesoTalla2_OO.xls"

            If Thread.CurrentThread.CurrentCulture.LCID = New CultureInfo("en-US").LCID Then
                Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
            End If

            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")

            excelApp = BELDETOR.Framework.Util.Reports.GetExcelApplication(excelPath)
            Dim wb As Excel.Workbook = excelApp.Workbooks(1)
            Dim ws As Excel.Worksheet = wb.Worksheets(1)
            Cursor.Current = Cursors.WaitCursor
            ws.Cells(8, "E") = Constants.gsCveNumeroUnidad
            ws.Cells(8, "I") = Constants.gsCveEsquema
            ws.Cells(9, "E") = Constants.gsDescDelegacion
            ws.Cells(9, "I") = Constants.gsDescLocalidad
            ' The year is cut from the picker's display text and appended after two spaces. This
            ' keeps the label in the form "<month text>  <year>" whatever position the year had in
            ' the text.
            ws.Cells(10, "E") = dtMes.Text.Replace(dtMes.Value.Year.ToString, "") & "  " & dtMes.Value.Year
            Rincrement = 0
            nConsec = 15
            While Rincrement < datosDelListado.Count
                If Rincrement > 0 Then
                    ' E and F are merged in the current row, and again in the new row the insert
                    ' creates there, so every data row keeps a merged E:F cell for the scheduled
                    ' date.
                    ws.Range("E" & nConsec.ToString, "F" & nConsec.ToString).MergeCells = True
                    DirectCast(ws.Rows(nConsec.ToString), Excel.Range).Insert()
                    ws.Range("E" & nConsec.ToString, "F" & nConsec.ToString).MergeCells = True
                End If

                ws.Cells(nConsec, "B") = Rincrement + 1
                ws.Cells(nConsec, "C") = datosDelListado(Rincrement).sNombreNino
                ws.Cells(nConsec, "D") = datosDelListado(Rincrement).sSala
                ' A Date compared with Nothing tests for the default value. IIf evaluates both
                ' branches, which is harmless here because ToShortDateString works on the default
                ' Date.
                ws.Cells(nConsec, "E") = IIf(datosDelListado(Rincrement).dFechaProgramada = Nothing, "", datosDelListado(Rincrement).dFechaProgramada.ToShortDateString)
                ws.Cells(nConsec, "G") = IIf(datosDelListado(Rincrement).dFechaMedicion = Nothing, "", datosDelListado(Rincrement).dFechaMedicion.ToShortDateString)
                ws.Cells(nConsec, "H") = IIf(datosDelListado(Rincrement).nPeso = -1, "", datosDelListado(Rincrement).nPeso)
                ws.Cells(nConsec, "I") = IIf(datosDelListado(Rincrement).nTalla = -1, "", datosDelListado(Rincrement).nTalla)
                ws.Cells(nConsec, "J") = IIf(datosDelListado(Rincrement).nPC <= 0, "", datosDelListado(Rincrement).nPC)

                Rincrement = Rincrement + 1
                nConsec = nConsec + 1
            End While

            ' Borders run from B15 to column J of the last data row, one column narrower than the
            ' alteration report.
            ws.Range("B15", "J" & (nConsec - 1).ToString).Borders(1).LineStyle = Excel.XlLineStyle.xlContinuous
            ws.Range("B15", "J" & (nConsec - 1).ToString).Borders(2).LineStyle = Excel.XlLineStyle.xlContinuous
            ws.Range("B15", "J" & (nConsec - 1).ToString).Borders(4).LineStyle = Excel.XlLineStyle.xlContinuous

            ' The director's name is placed five rows below the row after the table, as in the
            ' alteration report.
            ws.Cells(nConsec + 5, 8) = Constants.gsNombreDirectora

            ''' Muestra el item en el documento
            excelApp.Visible = True

            ws = Nothing
            wb = Nothing
            excelApp = Nothing

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            If excelApp IsNot Nothing Then
                excelApp.DisplayAlerts = False
                excelApp.Quit()
            End If
            MsgBox("No se puede mostrar el reporte", MsgBoxStyle.Information, Nothing)
        Finally
            Thread.CurrentThread.CurrentCulture = oldCI
        End Try


    End Sub
    ''' <summary>
    ''' OpenOffice version of the monthly listing. LineaInicial 14 is row 15 because rows are
    ''' 0-based. Dates are formatted explicitly as dd/MM/yyyy, unlike the Excel writer's
    ''' culture-based short dates. Errors are rethrown for btnTomaPesoTalla_Click to show.
    ''' </summary>
    Private Sub ListadoPesoTalla_OO()

        Dim oldCI As CultureInfo = Thread.CurrentThread.CurrentCulture

        Dim objServiceManager, objSheets, objSheet, objRoot As Object

        Dim Rincrement As Short
        Dim rutaPlantilla As String
        Dim param(0) As Object
        Dim datosDelListado As New List(Of NinoTallaPesoExtendedDto)
        Try

            datosDelListado = DataTableToLista(DgPesoTalla.DataSource)
            If datosDelListado IsNot Nothing Then
                If datosDelListado.Count = 0 Then
                    MsgBox("No hay registros para este mes", MsgBoxStyle.Information, Nothing)
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            If Thread.CurrentThread.CurrentCulture.LCID = New CultureInfo("en-US").LCID Then
                Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
            End If

            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")

            Cursor.Current = Cursors.WaitCursor

            rutaPlantilla = Constants.gsAppPath & "rptListadoNinosCorrespondenTomaPesoTalla2_OO.xls"

            objServiceManager = OOoTools.OpenDocumentOpenOffice(rutaPlantilla)

            objSheets = objServiceManager.Sheets
            objSheet = objSheets.getByIndex(0)
            objSheet.getCellByPosition(4, 7).String = Constants.gsCveNumeroUnidad
            objSheet.getCellByPosition(4, 8).String = Constants.gsDescDelegacion
            objSheet.getCellByPosition(4, 9).String = dtMes.Text.Replace(dtMes.Value.Year.ToString, "") & "  " & dtMes.Value.Year
            objSheet.getCellByPosition(8, 7).String = Constants.gsCveEsquema
            objSheet.getCellByPosition(8, 8).String = Constants.gsDescLocalidad
            Dim LineaInicial As Integer

            LineaInicial = 14
            Rincrement = 0
            While Rincrement < datosDelListado.Count
                If Rincrement > 0 Then
                    objRoot = objSheet.getRows()
                    objRoot.insertByIndex(LineaInicial, 1)
                    ' The dispatcher uses 1-based A1 addresses, so the row inserted at 0-based
                    ' index LineaInicial is addressed as LineaInicial + 1. That range is selected
                    ' and merged to match the template's merged E:F cells.
                    param(0) = OOoTools.MakePropertyValue("ToPoint", "$E$" + (LineaInicial + 1).ToString + ":$F$" + (LineaInicial + 1).ToString)
                    OOoTools.execDispatch(".uno:GoToCell", param)
                    param(0) = OOoTools.MakePropertyValue("", "")
                    OOoTools.execDispatch(".uno:ToggleMergeCells", param)
                End If

                objSheet.getCellByPosition(1, LineaInicial).String = Rincrement + 1
                objSheet.getCellByPosition(2, LineaInicial).String = datosDelListado(Rincrement).sNombreNino
                objSheet.getCellByPosition(3, LineaInicial).String = datosDelListado(Rincrement).sSala
                objSheet.getCellByPosition(4, LineaInicial).String = IIf(datosDelListado(Rincrement).dFechaProgramada = Nothing, "", datosDelListado(Rincrement).dFechaProgramada.ToString("dd/MM/yyyy"))
                objSheet.getCellByPosition(6, LineaInicial).String = IIf(datosDelListado(Rincrement).dFechaMedicion = Nothing, "", datosDelListado(Rincrement).dFechaMedicion.ToString("dd/MM/yyyy"))
                objSheet.getCellByPosition(7, LineaInicial).String = IIf(datosDelListado(Rincrement).nPeso = -1, "", datosDelListado(Rincrement).nPeso)
                objSheet.getCellByPosition(8, LineaInicial).String = IIf(datosDelListado(Rincrement).nTalla = -1, "", datosDelListado(Rincrement).nTalla)
                objSheet.getCellByPosition(9, LineaInicial).String = IIf(datosDelListado(Rincrement).nPC <= 0, "", datosDelListado(Rincrement).nPC)

                Rincrement = Rincrement + 1
                LineaInicial = LineaInicial + 1
            End While
            ' Returns the selection to B9 in the header so the document opens at the top.
            param(0) = OOoTools.MakePropertyValue("ToPoint", "$B$9")
            OOoTools.execDispatch(".uno:GoToCell", param)
            objSheet.getCellByPosition(7, LineaInicial + 5).String = Constants.gsNombreDirectora
        Catch ex As Exception
            Throw New Exception("Error al Generar el Reporte de Menores que les corresponde Toma de Peso y Talla en OpenOffice. Descripción del Error: " & ex.Message)
        Finally
            Thread.CurrentThread.CurrentCulture = oldCI
            objSheet = Nothing
            objServiceManager = Nothing
            OOoTools.DisconnectOpenOffice(False)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Same writer choice as btnAlteracion_Click, but with no fetch step. The listing always
    ''' reflects the month currently bound to the grid.
    ''' </summary>
    Private Sub btnTomaPesoTalla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTomaPesoTalla.Click
        Try
            If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                ListadoPesoTalla_OO()
            Else
                If OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                    ListadoPesoTalla()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Toma de Peso y Talla")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds DTOs from a DataTable by reflection. For each row it creates a DTO and sets every
    ''' public property from the column with the same name. Each property therefore needs a matching
    ''' column and a setter, which holds for tables made by ListToDatatable. DBNull becomes an empty
    ''' string, so a null in a column whose property is not String makes SetValue throw.
    ''' </summary>
    Public Shared Function DataTableToLista(ByVal tabla As DataTable) As List(Of BELDETOR.Dto.Expediente.NinoTallaPesoExtendedDto)
        Dim lista As New List(Of BELDETOR.Dto.Expediente.NinoTallaPesoExtendedDto)
        For i As Integer = 0 To tabla.Rows.Count - 1
            Dim obj As Type = GetType(BELDETOR.Dto.Expediente.NinoTallaPesoExtendedDto)
            Dim item As New BELDETOR.Dto.Expediente.NinoTallaPesoExtendedDto
            For Each Fila As Reflection.PropertyInfo In obj.GetProperties
                Fila.SetValue(item, ValorDefault(tabla.Rows(i)(Fila.Name)), Nothing)
            Next
            lista.Add(item)
        Next
        Return lista
    End Function
    ''' <summary>
    ''' Maps DBNull to an empty string and returns every other value unchanged.
    ''' </summary>
    Private Shared Function ValorDefault(ByVal objeto As Object) As Object
        If (objeto Is System.DBNull.Value) Then
            Return ""
        Else
            Return objeto
        End If
    End Function
End Class
