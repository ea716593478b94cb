' Builds personnel reports for the current unit from a Windows form. It can write a monthly
' attendance grid per staff member into an .xls template through Excel or OpenOffice. It can write
' a contracted-staff indicator table into a .doc template through OpenOffice, or it shows a
' separate dismissal form modally. On load the sala and turno combos are filled from search
' commands; the radio buttons then decide which inputs are enabled and what btnAceptar runs. Both
' grid generators read the sala combo and the period picker, share one cell layout, and switch the
' thread culture to en-US while writing, restoring the saved culture in Finally.
Option Compare Text
Option Explicit On
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Util
Imports BELDETOR.Dto
Imports BELDETOR.Command.Incidente
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util.Constants

Imports System.IO.File
Imports System.Reflection
Imports Excel = Microsoft.Office.Interop.Excel

Public Class frmReportesPersonal

    Dim dtoRptIndPersContratado As ReporteIndicadoresPersonalContratadoDto = New ReporteIndicadoresPersonalContratadoDto
    ''' <summary>
    ''' Rows of the contracted-staff report. ReporteIndPersContratado_OO writes one table row per
    ''' entry in list order and sums the entries' numeric fields into its totals table.
    ''' </summary>
    Dim listRptIndPersContratado As List(Of ReporteIndicadoresPersonalContratadoDto) = New List(Of ReporteIndicadoresPersonalContratadoDto)

    '#Region "Cargar Métodos de Catálogo"

    Private Sub CargarSalasCBox()
        ' Fills cbSala from InscripcionBuscarSalaCmd, filtered by the unit and delegation keys
        ' held in Constants. If the command reports anything, nothing is bound: fatal reports are
        ' ordered by severity and sent to the error form, and other reports go to the validation
        ' form. On success an all-facility entry with an empty key is put first, so index 0 is
        ' that entry. An empty result gets no such entry and leaves the combo with no items.
        Dim salaDTO As New BELDETOR.Dto.SalaExtendedDto
        '' Buscar Salas : catSala 
        Dim buscarSalaCmd As New BELDETOR.Command.Inscripcion.InscripcionBuscarSalaCmd(salaDTO)
        Dim listSalas As New List(Of BELDETOR.Dto.SalaExtendedDto)

        salaDTO.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        salaDTO.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion

        dc = buscarSalaCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes de Personal ", "- Cargar Salas :", dc)
            Else
                RedirectToValidationForm("Reportes de Personal ", "- Cargar Salas :", dc)
            End If
        Else
            listSalas = buscarSalaCmd.GetResult()

            '' Insertar Opción Todos
            If listSalas.Count > 0 Then
                Dim toda As New SalaExtendedDto
                toda.sCveNumeroSala = ""
                toda.sDescripcion = "        -- Toda la Guardería --"
                listSalas.Insert(0, toda)
            End If

            ' ValueMember and DisplayMember name DTO properties and are set before DataSource. The
            ' binding then exposes sCveNumeroSala as SelectedValue, which the grid reports send as
            ' their sala filter, and shows sDescripcion.
            cbSala.ValueMember = "sCveNumeroSala"
            cbSala.DisplayMember = "sDescripcion"
            cbSala.DataSource = listSalas

        End If
    End Sub

    ''' <summary>
    ''' Fills cbTurno from InscripcionBuscarTurnoCmd, passing an empty TurnoDto, so no filter is set
    ''' here. Reported problems follow the same error/validation split as CargarSalasCBox and leave
    ''' the combo unbound. Its Text is later printed in the header of the contracted-staff report.
    ''' </summary>
    Private Sub CargarTurnosCBox()
        Dim turnoDTO As New BELDETOR.Dto.TurnoDto
        Dim buscarTurno As New BELDETOR.Command.Inscripcion.InscripcionBuscarTurnoCmd(turnoDTO)
        Dim tList As New List(Of BELDETOR.Dto.TurnoDto)
        dc = buscarTurno.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reportes de Personal", "- Cargar Turno :", dc)
            Else
                RedirectToValidationForm("Reportes de Personal", "- Cargar Turno :", dc)
            End If
        Else
            tList = buscarTurno.GetResult()

            cbTurno.ValueMember = "sCveTurno"
            cbTurno.DisplayMember = "sDescripcion"
            cbTurno.DataSource = tList

            ' Setting SelectedIndex to 0 on a combo with no items throws, hence the count check;
            ' when there are entries the first turno is preselected.
            If tList.Count > 0 Then

                cbTurno.SelectedIndex = 0

            End If


        End If

    End Sub

    '#End Region

    Private Function ReporteIndicadoresPersonal() As Boolean

        ' Fetches the month's attendance rows for the chosen sala and writes them into the Excel
        ' template. Each consecutive run of equal CURP gets one sheet row, with one cell per day
        ' of the month and per-person counts at the right; per-day and grand totals go in rows 214
        ' to 220. Returns True only when the workbook has been filled and shown. An empty result,
        ' a missing workbook or any exception returns False after a message or redirect. On
        ' success Excel is left open and visible for the user.
        Dim success As Boolean = False

        ' Saved before any culture change so Finally can put it back, whichever path leaves the
        ' Try.
        Dim culture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture

        If Threading.Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID Then
            Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        End If
        Dim archivo, FormatoFecha As String, numFilaT, numFila As Integer
        Dim xlAplicacion As Excel.Application, xlhoja As Excel.Workbook
        Dim hoja As Excel.Worksheet
        Dim regs, Dias, DiaSem As Integer
        Dim regsInd, Dia As Short
        Dim FechaAsist As Date
        Dim EsTrabajadoraDiaSabado As Boolean
        Dim TipoAsistencia As String
        Dim curpAnterior, curpActual, nombreDia, valorCelda As String
        Dim actFlag As Boolean
        ' Report-wide counters, one per attendance type group. They are never reset inside the
        ' loops, so after the grid is written each holds the total over every person and day.
        Dim NumVig, NumMec, NumHeav, NumRecep, NumAbogado, NumOtro As Integer
        Dim NumMen, NumMay, NumAPat, NumTel, NumFaltasApoyo, NumFaltasApoyoMod As Integer
        ' Dim x(31) gives indexes 0 to 31. Day n is counted at index n - 1, so day 1 uses index 0
        ' and day 31 uses index 30.
        Dim LNumVig(31) As Integer
        Dim LNumMec(31) As Integer
        Dim LNumHeav(31) As Integer
        Dim LNumRecep(31) As Integer
        Dim LNumOtro(31) As Integer
        Dim LNumAbogado(31) As Integer

        Try

            Dim indPersonalDto As New BELDETOR.Dto.Personal.IndicadorPersonalExtendedDto
            Dim listIndicadores As New List(Of BELDETOR.Dto.Personal.IndicadorPersonalExtendedDto)
            Dim indPersCmd As BELDETOR.Command.Personal.PersonalGeneraReporteIndPersCmd

            success = False
            ' SelectedValue is the bound sCveNumeroSala, so picking the all-facility entry sends
            ' an empty key.
            indPersonalDto.sCveNumeroSala = cbSala.SelectedValue
            ' The query month is the year-month text from CommonUtils.toYearMonth, with any
            ' apostrophes removed.
            indPersonalDto.sMesConsulta = CommonUtils.toYearMonth(dtPeriodo.Value.Date).Replace("'", "")
            indPersCmd = New BELDETOR.Command.Personal.PersonalGeneraReporteIndPersCmd(indPersonalDto)

            ' Any reported problem goes to the error or validation form, and the function then
            ' returns False without starting Excel.
            dc = indPersCmd.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Reportes de Personal ", "- Reporte Indicadores Personal :", dc)
                Else
                    RedirectToValidationForm("Reportes Control de Población", "- Reporte Indicadores Personal :", dc)
                End If
            Else
                listIndicadores = indPersCmd.GetReporteIndicadoresPersonal()

                ' No rows for the month: the user is told and False is returned before any Excel
                ' instance is obtained.
                If listIndicadores.Count = 0 Then
                    MsgBox("No hay información de Listas de Indicadores de Personal ", MsgBoxStyle.Information, "Reportes de Personal")
                    Return success
                End If

                ' Template path under the application folder. The filled workbook is shown to the
                ' user; this code does not save it.
                archivo = gsAppPath & "\" & "rptListaIndicadorPersonal.xls"

                'Crea una instancia de la aplicacion Microsoft Excel

                If Threading.Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID Then
                    Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
                End If

                ' Forces en-US for the rest of the Try because FormatoFecha below is built as
                ' month/01/year text, which CDate reads month first only under a month-first
                ' culture. For month 3, "3/01/" & year parses as the 1st of March here, but as the
                ' 3rd of January under a day-first culture.
                Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

                ' Util.Reports.GetExcelApplication receives the template path. The code then
                ' expects the template to be the first workbook of the returned instance.
                xlAplicacion = Util.Reports.GetExcelApplication(archivo)

                Try
                    ' If the instance has no first workbook, Item(1) throws; the user is told,
                    ' Excel is quit and False is returned.
                    xlhoja = xlAplicacion.Workbooks.Item(1)
                Catch ex As Exception
                    MsgBox("Si no puede ver el nuevo reporte de Indicadores de Personal es porque la versión de Office instalada en su equipo es anterior a Office 2003. Por favor actualice su versión ya que el BELDETOR esta diseñado para trabajar con Office 2003 y en un futuro puede tener problemas con la generación de los demás reportes.", MsgBoxStyle.Information, "Reportes de Personal")
                    xlAplicacion.Quit()
                    Return success
                End Try


                hoja = CType(xlhoja.Worksheets.Item(1), Excel.Worksheet)

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ' Header cells in column 30: row 8 gets the scheme, unit number and unit
                ' description, row 7 the period, and row 6 the sala as shown in the combo.
                hoja.Cells(8, 30) = gsCveEsquema & "-" & _
                                Trim(gsCveNumeroUnidad) & " " & _
                                Trim(gsDescUnidad)
                ' The picker's text has the year removed and is upper-cased, then two spaces and
                ' the year are appended.
                hoja.Cells(7, 30) = UCase(dtPeriodo.Text.Replace(dtPeriodo.Value.Year.ToString, "")) & "  " & dtPeriodo.Value.Year
                hoja.Cells(6, 30) = Trim(cbSala.Text)

                ' Grid rows start at sheet row 13. numFilaT advances once per person, and regs
                ' later keeps the last row written, which bounds the row deletion.
                numFilaT = 13
                numFila = 0
                regsInd = 0

                numFila = listIndicadores.Count
                Dim contAdultos As Integer = 1

                ' Outer loop: one sheet row per run of consecutive records sharing a CURP, so the
                ' list must arrive grouped by CURP. A CURP that reappears after a different one
                ' starts a second sheet row with its own counts. Category, sala and name are taken
                ' from the first record of the run.
                While regsInd < numFila

                    hoja.Cells(numFilaT, 2) = Trim(listIndicadores.Item(regsInd).sDescCategoria)
                    hoja.Cells(numFilaT, 4) = Trim(listIndicadores.Item(regsInd).sDescSala)
                    hoja.Cells(numFilaT, 6) = Trim(listIndicadores.Item(regsInd).sNombreCompleto)

                    curpAnterior = Trim(listIndicadores.Item(regsInd).sCurp)

                    '' Columna a Incrementar
                    curpActual = Trim(listIndicadores.Item(regsInd).sCurp)

                    ' Per-person counters, reset for each run and written to columns 40 to 46 when
                    ' the run ends.
                    NumMen = 0
                    NumMay = 0
                    NumAPat = 0
                    NumTel = 0
                    NumFaltasApoyo = 0
                    NumFaltasApoyoMod = 0

                    ' Inner loop over one person's records, one per day. Option Compare Text makes
                    ' the CURP comparison case-insensitive.
                    While curpActual = curpAnterior And regsInd < numFila

                        actFlag = False
                        EsTrabajadoraDiaSabado = False

                        TipoAsistencia = listIndicadores.Item(regsInd).sTipoAsistencia


                        ' Each type code sets the cell letter and raises three counters: a
                        ' per-person one, a per-day array and a report-wide one. Codes 1 and 7
                        ' share NumMen, LNumVig and NumVig. Code 2 uses NumTel, LNumRecep and
                        ' NumRecep; 3 uses NumMay, LNumMec and NumMec; 4 uses NumAPat, LNumHeav
                        ' and NumHeav. Code 5 uses NumFaltasApoyoMod, LNumOtro and NumOtro; 6 uses
                        ' NumFaltasApoyo, LNumAbogado and NumAbogado. Codes 3, 6 and 7 also set
                        ' bold, and 7 sets italic.
                        Select Case TipoAsistencia
                            Case "1" 'ASISTENCIA DE ADULTOS "I"

                                valorCelda = "I"
                                NumMen = NumMen + 1
                                ' dDia.Value throws when the date is empty, which ends the report
                                ' through the outer Catch. Subtracting 1 from Day maps day 1 to
                                ' index 0.
                                LNumVig(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumVig(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumVig = NumVig + 1

                            Case "2" 'FALTAS DE ADULTOS "F"

                                valorCelda = "F"
                                NumTel = NumTel + 1
                                LNumRecep(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumRecep(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumRecep = NumRecep + 1


                            Case "3" 'ASISTENCIA DE APOYOS "I"

                                valorCelda = "I"
                                actFlag = True
                                NumMay = NumMay + 1
                                LNumMec(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumMec(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumMec = NumMec + 1

                            Case "4" 'ASISTENCIA DE APOYOS MODIFICADA  "i"

                                valorCelda = "i"
                                NumAPat = NumAPat + 1
                                LNumHeav(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumHeav(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumHeav = NumHeav + 1

                            Case "5" 'FALTAS DE APOYOS MODIFICADA  "f"

                                valorCelda = "f"
                                NumFaltasApoyoMod = NumFaltasApoyoMod + 1
                                LNumOtro(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumOtro(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumOtro = NumOtro + 1

                            Case "6" 'FALTAS DE APOYOS
                                valorCelda = "F"
                                actFlag = True
                                NumFaltasApoyo = NumFaltasApoyo + 1
                                LNumAbogado(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumAbogado(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumAbogado = NumAbogado + 1

                            Case "7" 'ASISTENCIA DE APOYOS ADICIONAL

                                valorCelda = "I"
                                actFlag = True
                                EsTrabajadoraDiaSabado = True
                                NumMen = NumMen + 1
                                LNumVig(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumVig(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumVig = NumVig + 1

                            ' Unknown or empty codes count nothing, but the day cell is still
                            ' written with a blank and its bold and italic are cleared.
                            Case Else

                                valorCelda = " "

                        End Select

                        ' Day n goes to column 8 + n, so day 1 lands in column 9 and day 31 in
                        ' column 39. Bold and italic are assigned from the flags on every record,
                        ' replacing whatever the template had in that cell.
                        hoja.Cells(numFilaT, 8 + listIndicadores.Item(regsInd).dDia.Value.Day).Font.Bold = actFlag
                        hoja.Cells(numFilaT, 8 + listIndicadores.Item(regsInd).dDia.Value.Day).Font.Italic = EsTrabajadoraDiaSabado
                        hoja.Cells(numFilaT, 8 + listIndicadores.Item(regsInd).dDia.Value.Day) = valorCelda

                        ' Moves to the next record. curpActual is only refreshed while a record
                        ' remains, so at the list end the count test in the loop condition stops
                        ' the run.
                        regsInd = regsInd + 1
                        If regsInd < numFila Then
                            curpActual = Trim(listIndicadores.Item(regsInd).sCurp)
                        End If
                    End While

                    regs = numFilaT

                    ' Per-person columns 40 to 45 follow the type order 1/7, 3, 4, 2, 6, 5, with
                    ' their sum in column 46. For example, three type-1 days and one type-2 day
                    ' give 3 in column 40, 1 in column 43 and 4 in column 46.
                    hoja.Cells(numFilaT, 40) = NumMen
                    hoja.Cells(numFilaT, 41) = NumMay
                    hoja.Cells(numFilaT, 42) = NumAPat
                    hoja.Cells(numFilaT, 43) = NumTel
                    hoja.Cells(numFilaT, 44) = NumFaltasApoyo
                    hoja.Cells(numFilaT, 45) = NumFaltasApoyoMod
                    hoja.Cells(numFilaT, 46) = NumMen + NumMay + NumAPat + NumTel + NumFaltasApoyo + NumFaltasApoyoMod

                    ' Builds the first day of the selected month as month-first text and parses it
                    ' under the en-US culture set above. FechaAsist only supplies the month's
                    ' length and the weekday of day 1.
                    FormatoFecha = dtPeriodo.Value.Date.Month & "/01/" & dtPeriodo.Value.Date.Year
                    FechaAsist = Format(CDate(FormatoFecha), "MM/dd/yyyy")
                    Dias = DateTime.DaysInMonth(FechaAsist.Year, FechaAsist.Month)

                    ' With FirstDayOfWeek.Sunday, 1 is Sunday and 7 is Saturday. DiaSem then steps
                    ' one per day and wraps from 8 to 1. If day 1 is a Wednesday (4), day 4 gets 7
                    ' and is shaded as Saturday, and day 5 wraps to 1 and is shaded as Sunday.
                    DiaSem = Weekday(FechaAsist, FirstDayOfWeek.Sunday)

                    For Dia = 1 To Dias
                        If DiaSem = 8 Then DiaSem = 1
                        nombreDia = WeekdayName(DiaSem, False, FirstDayOfWeek.System)
                        ' Either test shades the day. The DiaSem number alone marks Saturdays (7)
                        ' and Sundays (1), while the name test compares Spanish names
                        ' case-insensitively under Option Compare Text. Column Dia + 8 matches the
                        ' column 8 + day used for the marks.
                        If nombreDia = "Sábado" Or DiaSem = 7 Then

                            hoja.Cells(numFilaT, Dia + 8).Interior.ColorIndex = 48

                        End If

                        If nombreDia = "Domingo" Or DiaSem = 1 Then

                            hoja.Cells(numFilaT, Dia + 8).Interior.ColorIndex = 48

                        End If

                        DiaSem = DiaSem + 1
                    Next

                    numFilaT = numFilaT + 1
                    contAdultos = contAdultos + 1

                End While

                ' Per-day totals go in rows 214 to 220, with one column per day from 9 to 8 + days
                ' in month. Rows 214 to 219 hold the arrays in the same type order as person
                ' columns 40 to 45, and row 220 holds their sum. These fixed rows are written
                ' before the grid rows up to 212 are deleted, so they move up with the deletion.
                Dim ultimoDiaMes As Integer = DateTime.DaysInMonth(dtPeriodo.Value.Year, dtPeriodo.Value.Month) - 1

                For Dia = 0 To ultimoDiaMes

                    hoja.Cells(214, Dia + 9) = LNumVig(Dia)
                    hoja.Cells(215, Dia + 9) = LNumMec(Dia)
                    hoja.Cells(216, Dia + 9) = LNumHeav(Dia)
                    hoja.Cells(217, Dia + 9) = LNumRecep(Dia)
                    hoja.Cells(218, Dia + 9) = LNumAbogado(Dia)
                    hoja.Cells(219, Dia + 9) = LNumOtro(Dia)
                    hoja.Cells(220, Dia + 9) = LNumVig(Dia) + LNumMec(Dia) + LNumHeav(Dia) + LNumRecep(Dia) + LNumAbogado(Dia) + LNumOtro(Dia)

                Next

                ' Report-wide totals sit on a diagonal from row 214, column 40 to row 219, column
                ' 45, each under the person column for the same type. The grand total is at row
                ' 220, column 46; for example NumRecep, the type-2 count, goes under column 43.
                hoja.Cells(214, 40) = NumVig
                hoja.Cells(215, 41) = NumMec
                hoja.Cells(216, 42) = NumHeav
                hoja.Cells(220, 46) = NumVig + NumMec + NumHeav + NumRecep + NumAbogado + NumOtro

                hoja.Cells(217, 43) = NumRecep
                hoja.Cells(218, 44) = NumAbogado
                hoja.Cells(219, 45) = NumOtro

                ' Clears row 12 from column days + 7 through column 37 for months shorter than 31
                ' days. For a 30-day month only column 37 is cleared; for a 28-day month columns
                ' 35 to 37 are cleared. The loop reuses ultimoAsistenciaMes as its counter.
                Dim ultimoAsistenciaMes As Short = DateTime.DaysInMonth(dtPeriodo.Value.Year, dtPeriodo.Value.Month) + 1

                For ultimoAsistenciaMes = ultimoAsistenciaMes To 31
                    hoja.Cells(12, ultimoAsistenciaMes + 6) = ""
                Next


                'LAS FILAS QUE NO DE INFORMACION SE ELIMINAN
                hoja.Rows(regs + 1 & ":212", Missing.Value).Delete()


                ' Just before this, rows regs + 1 to 212 are deleted; with three people in rows 13
                ' to 15, rows 16 to 212 go and the totals block moves up. Then A5 is selected,
                ' Excel is made visible and the references are dropped without Quit, leaving the
                ' workbook open for the user.
                hoja.Range("A5", Missing.Value).Select()
                hoja.Application.Visible = True

                hoja = Nothing
                xlhoja = Nothing
                xlAplicacion = Nothing
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                success = True

            End If

        Catch exc As Exception
            ' On failure Excel is closed with alerts off so no save prompt appears. xlAplicacion
            ' is Nothing when the failure came before the instance was obtained, hence the check.
            MsgBox("Lista de Indicadores de Personal : " & exc.Message, MsgBoxStyle.Exclamation, "Reportes de Personal")
            If xlAplicacion IsNot Nothing Then
                xlAplicacion.DisplayAlerts = False
                xlAplicacion.Quit()
            End If
            hoja = Nothing
            xlhoja = Nothing
            xlAplicacion = Nothing
        Finally
            ' Restores the culture saved at entry, also after the early Return statements inside
            ' the Try.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        ''Se regresa la region a la original
        End Try

        ' If the restored culture is en-US, it is re-created from its own name, mirroring the
        ' check made at entry.
        If Threading.Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID Then
            Dim currentRegCul As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture(currentRegCul.Name)
        End If

        Return success
    End Function

    ''' <summary>
    ''' Opens the template through OOoTools and sends the cursor to A5 before writing. Numbers are
    ''' written with setString, so counts and totals become text cells. Bold and italic are applied
    ''' only when their flag is set, leaving other cells' template formatting in place. Returns True
    ''' once the sheet has been filled.
    ''' </summary>
    Private Function ReporteIndicadoresPersonal_OO() As Boolean

        ' Same grid written through OpenOffice. Cell positions are zero-based (column, row), so
        ' (29, 7) here is row 8, column 30 in the Excel report. Types 1 to 7 are counted; any
        ' other code writes a blank.
        Dim success As Boolean = False

        ' Saved for Finally, as in the Excel version.
        Dim culture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim archivo, FormatoFecha As String, numFilaT, numFila As Integer
        Dim xlLibro, xlApp, hoja As Object
        Dim regs, Dias, DiaSem As Integer
        Dim regsInd, Dia As Short
        Dim FechaAsist As Date
        Dim EsTrabajadoraDiaSabado As Boolean
        Dim TipoAsistencia As String
        Dim curpAnterior, curpActual, nombreDia, valorCelda As String
        Dim actFlag As Boolean
        Dim NumVig, NumMec, NumHeav, NumRecep, NumAbogado, NumOtro As Integer
        Dim NumMen, NumMay, NumAPat, NumTel, NumFaltasApoyo, NumFaltasApoyoMod As Integer
        Dim LNumVig() As Integer
        Dim LNumMec() As Integer
        Dim LNumHeav() As Integer
        Dim LNumRecep() As Integer
        Dim LNumOtro() As Integer
        Dim LNumAbogado() As Integer

        ''Si la region no es la correcta
        If Threading.Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID Then ''Se establece  la region correcta
            System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        End If

        ' Fresh zeroed per-day counters on each call, indexes 0 to 31, with day n counted at index
        ' n - 1.
        ReDim LNumVig(31)
        ReDim LNumMec(31)
        ReDim LNumHeav(31)
        ReDim LNumRecep(31)
        ReDim LNumOtro(31)
        ReDim LNumAbogado(31)

        Try

            Dim indPersonalDto As New BELDETOR.Dto.Personal.IndicadorPersonalExtendedDto
            Dim listIndicadores As New List(Of BELDETOR.Dto.Personal.IndicadorPersonalExtendedDto)
            Dim indPersCmd As BELDETOR.Command.Personal.PersonalGeneraReporteIndPersCmd

            success = False
            indPersonalDto.sCveNumeroSala = cbSala.SelectedValue

            indPersonalDto.sMesConsulta = CommonUtils.toYearMonth(dtPeriodo.Value.Date).Replace("'", "")

            indPersCmd = New BELDETOR.Command.Personal.PersonalGeneraReporteIndPersCmd(indPersonalDto)

            dc = indPersCmd.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Reportes de Personal ", "- Reporte Indicadores Personal :", dc)
                Else
                    RedirectToValidationForm("Reportes Control de Población", "- Reporte Indicadores Personal :", dc)
                End If
            Else

                listIndicadores = indPersCmd.GetReporteIndicadoresPersonal()

                If listIndicadores.Count = 0 Then
                    MsgBox("No hay información de Listas de Indicadores de Personal ", MsgBoxStyle.Information, "Reportes de Personal")
                    Return success
                End If

                archivo = gsAppPath & "\" & "rptListaIndicadorPersonal.xls"

                If Threading.Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID Then
                    Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

                End If

                Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

                ''Inicia una instancia de OO

                Try
                    xlLibro = OOoTools.OpenDocumentOpenOffice(archivo)
                Catch exc As Exception
                    ' If OpenOffice cannot open the template, the error text is shown and False is
                    ' returned; Finally still restores the culture.
                    MsgBox("Ha Ocurrido un problema al mostrar el Reporte de Listas de Indicadores de personal en OpenOffice. Error: " & exc.Message, MsgBoxStyle.Critical, "Reportes de Personal")
                    Return success
                End Try

                ''Creamos un objeto para la Hoja  que se requiere
                hoja = xlLibro.Sheets.getByIndex(0)

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ' Dispatches .uno:GoToCell to A5 before writing, the counterpart of the Excel
                ' version's final selection of A5.
                OOoTools.execDispatch(".uno:GoToCell", _
                                New Object() {OOoTools.MakePropertyValue("ToPoint", "$A$5")})

                'Área
                hoja.getCellByPosition(29, 7).setString(gsCveEsquema & "-" & _
                Trim(gsCveNumeroUnidad) & " " & _
                Trim(gsDescUnidad))
                ' Same period text as the Excel header: the year is removed, the text upper-cased,
                ' and two spaces and the year appended.
                hoja.getCellByPosition(29, 6).setString(UCase(dtPeriodo.Text.Replace(dtPeriodo.Value.Year.ToString, "")) & "  " & dtPeriodo.Value.Year)

                'Sala
                hoja.getCellByPosition(29, 5).setString(Trim(cbSala.Text))

                ' Zero-based row 12 is sheet row 13, the first person row.
                numFilaT = 12
                numFila = 0
                regsInd = 0

                numFila = listIndicadores.Count
                Dim contAdultos As Integer = 1

                ' Same CURP grouping as the Excel loop: consecutive equal CURPs share one row, so
                ' the list must arrive grouped by CURP.
                While regsInd < numFila
                    '' Columnas a Incrementar
                    hoja.getCellByPosition(1, numFilaT).setString(Trim(listIndicadores.Item(regsInd).sDescCategoria))
                    hoja.getCellByPosition(3, numFilaT).setString(Trim(listIndicadores.Item(regsInd).sDescSala)) 'OK
                    hoja.getCellByPosition(5, numFilaT).setString(Trim(listIndicadores.Item(regsInd).sNombreCompleto)) 'OK

                    curpAnterior = Trim(listIndicadores.Item(regsInd).sCurp)

                    '' Columna a Incrementar
                    curpActual = Trim(listIndicadores.Item(regsInd).sCurp)

                    NumMen = 0
                    NumMay = 0
                    NumAPat = 0
                    NumTel = 0
                    NumFaltasApoyo = 0
                    NumFaltasApoyoMod = 0

                    While curpActual = curpAnterior And regsInd < numFila

                        actFlag = False
                        EsTrabajadoraDiaSabado = False

                        TipoAsistencia = listIndicadores.Item(regsInd).sTipoAsistencia

                        Select Case TipoAsistencia
                            Case "1" 'ASISTENCIA DE ADULTOS "I"

                                valorCelda = "I"
                                NumMen = NumMen + 1
                                LNumVig(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumVig(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumVig = NumVig + 1

                            Case "2" 'FALTAS DE ADULTOS "F"

                                valorCelda = "F"
                                NumTel = NumTel + 1
                                LNumRecep(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumRecep(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumRecep = NumRecep + 1


                            Case "3" 'ASISTENCIA DE APOYOS "I"

                                valorCelda = "I"
                                actFlag = True
                                NumMay = NumMay + 1
                                LNumMec(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumMec(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumMec = NumMec + 1

                            Case "4" 'ASISTENCIA DE APOYOS MODIFICADA  "i"

                                valorCelda = "i"
                                NumAPat = NumAPat + 1
                                LNumHeav(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumHeav(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumHeav = NumHeav + 1

                            Case "5" 'FALTAS DE APOYOS MODIFICADA  "f"

                                valorCelda = "f"
                                NumFaltasApoyoMod = NumFaltasApoyoMod + 1
                                LNumOtro(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumOtro(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumOtro = NumOtro + 1

                            Case "6" 'FALTAS DE APOYOS
                                valorCelda = "F"
                                actFlag = True
                                NumFaltasApoyo = NumFaltasApoyo + 1
                                LNumAbogado(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumAbogado(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumAbogado = NumAbogado + 1

                            Case "7" 'ASISTENCIA DE APOYOS ADICIONAL

                                valorCelda = "I"
                                actFlag = True
                                EsTrabajadoraDiaSabado = True
                                NumMen = NumMen + 1
                                LNumVig(listIndicadores.Item(regsInd).dDia.Value.Day - 1) = LNumVig(listIndicadores.Item(regsInd).dDia.Value.Day - 1) + 1
                                NumVig = NumVig + 1

                            Case Else

                                valorCelda = " "

                        End Select

                        ' Zero-based column 7 + day equals one-based column 8 + day, the Excel day
                        ' column. Unlike Excel, the attributes are only set when true, never
                        ' cleared.
                        If actFlag Then
                            hoja.getCellByPosition(7 + listIndicadores.Item(regsInd).dDia.Value.Day, numFilaT).CharWeight = 175 ''Insertar el BOLD
                        End If
                        If EsTrabajadoraDiaSabado Then
                            hoja.getCellByPosition(7 + listIndicadores.Item(regsInd).dDia.Value.Day, numFilaT).CharPosture = 2 ''Insertar Italica
                        End If

                        hoja.getCellByPosition(7 + listIndicadores.Item(regsInd).dDia.Value.Day, numFilaT).setString(valorCelda)

                        regsInd = regsInd + 1
                        If regsInd < numFila Then
                            curpActual = Trim(listIndicadores.Item(regsInd).sCurp)
                        End If
                    End While

                    regs = numFilaT
                    ' Integers pass through setString as text, so these per-person counts are
                    ' stored as strings, in the same column order as the Excel version.
                    hoja.getCellByPosition(39, numFilaT).setString(NumMen)
                    hoja.getCellByPosition(40, numFilaT).setString(NumMay)
                    hoja.getCellByPosition(41, numFilaT).setString(NumAPat)
                    hoja.getCellByPosition(42, numFilaT).setString(NumTel)
                    hoja.getCellByPosition(43, numFilaT).setString(NumFaltasApoyo)
                    hoja.getCellByPosition(44, numFilaT).setString(NumFaltasApoyoMod)
                    hoja.getCellByPosition(45, numFilaT).setString(NumMen + NumMay + NumAPat + NumTel + NumFaltasApoyo + NumFaltasApoyoMod)

                    FormatoFecha = dtPeriodo.Value.Date.Month & "/01/" & dtPeriodo.Value.Date.Year
                    FechaAsist = Format(CDate(FormatoFecha), "MM/dd/yyyy")
                    Dias = DateTime.DaysInMonth(FechaAsist.Year, FechaAsist.Month)

                    DiaSem = Weekday(FechaAsist, FirstDayOfWeek.Sunday)

                    ' Dia starts at 0, so zero-based column Dia + 8 is day Dia + 1, the same cell
                    ' the marks used. Weekday stepping and wrapping match the Excel version.
                    For Dia = 0 To Dias - 1
                        If DiaSem = 8 Then DiaSem = 1
                        nombreDia = WeekdayName(DiaSem, False, FirstDayOfWeek.System)
                        If nombreDia = "Sábado" Or DiaSem = 7 Then
                            ' RGB with equal channels gives a grey CellBackColor; both weekend
                            ' tests use the same value.
                            hoja.getCellByPosition(Dia + 8, numFilaT).CellBackColor = RGB(130, 130, 130)
                        End If

                        If nombreDia = "Domingo" Or DiaSem = 1 Then
                            hoja.getCellByPosition(Dia + 8, numFilaT).CellBackColor = RGB(130, 130, 130)
                        End If
                        DiaSem = DiaSem + 1
                    Next

                    numFilaT = numFilaT + 1
                    contAdultos = contAdultos + 1

                End While

                ' Zero-based rows 213 to 219 are sheet rows 214 to 220. After the totals,
                ' removeByIndex starts at zero-based regs + 1 with a count of 212 - (regs + 1), so
                ' the removal ends at zero-based 211 (sheet row 212). Three people in rows 12 to
                ' 14 give regs = 14, and 197 rows are removed starting at 15.
                Dim ultimoDiaMes As Integer = DateTime.DaysInMonth(dtPeriodo.Value.Year, dtPeriodo.Value.Month) - 1

                For Dia = 0 To ultimoDiaMes

                    hoja.getCellByPosition(Dia + 8, 213).setString(LNumVig(Dia))
                    hoja.getCellByPosition(Dia + 8, 214).setString(LNumMec(Dia))
                    hoja.getCellByPosition(Dia + 8, 215).setString(LNumHeav(Dia))
                    hoja.getCellByPosition(Dia + 8, 216).setString(LNumRecep(Dia))
                    hoja.getCellByPosition(Dia + 8, 217).setString(LNumAbogado(Dia))
                    hoja.getCellByPosition(Dia + 8, 218).setString(LNumOtro(Dia))

                    hoja.getCellByPosition(Dia + 8, 219).setString(LNumVig(Dia) + LNumMec(Dia) + LNumHeav(Dia) + LNumRecep(Dia) + LNumAbogado(Dia) + LNumOtro(Dia))

                Next

                ' Report-wide totals on the same diagonal as in Excel, with the grand total at
                ' zero-based row 219, column 45.
                hoja.getCellByPosition(39, 213).setString(NumVig)
                hoja.getCellByPosition(40, 214).setString(NumMec)
                hoja.getCellByPosition(41, 215).setString(NumHeav)
                hoja.getCellByPosition(45, 219).setString(NumVig + NumMec + NumHeav + NumRecep + NumAbogado + NumOtro)

                hoja.getCellByPosition(42, 216).setString(NumRecep)
                hoja.getCellByPosition(43, 217).setString(NumAbogado)
                hoja.getCellByPosition(44, 218).setString(NumOtro)

                ' Clears zero-based row 11, columns days + 6 to 36, which are the same cells the
                ' Excel version clears.
                Dim ultimoAsistenciaMes As Short = DateTime.DaysInMonth(dtPeriodo.Value.Year, dtPeriodo.Value.Month) + 1

                For ultimoAsistenciaMes = ultimoAsistenciaMes To 31
                    hoja.getCellByPosition(ultimoAsistenciaMes + 5, 11).setString("")
                Next

                'LAS FILAS QUE NO DE INFORMACION SE ELIMINAN
                hoja.Rows.removeByIndex(regs + 1, (212 - (regs + 1)))
                success = True

            End If

        Catch exc As Exception
            ' Only the references are dropped here; no close of the document is attempted.
            MsgBox("Lista de Indicadores de Personal : " & exc.Message, MsgBoxStyle.Exclamation, "Reportes de Personal")
            hoja = Nothing
            xlLibro = Nothing
            xlApp = Nothing
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture 'Se regresa la region a la original
        End Try

        If Threading.Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID Then
            Dim currentRegCul As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture(currentRegCul.Name)
        End If

        Return success
    End Function

    '#Region "Reportes Online"

    Private Function ReporteIndPersContratado_OO() As Boolean

        ' Fills the contracted-staff .doc template in OpenOffice from listRptIndPersContratado.
        ' Table 0 gets the header values, table 1 one row per entry, and table 2 the column sums.
        ' Returns True when all three tables are written; any error shows a message and returns
        ' False. Finally resets the cursor and calls OOoTools.DisconnectOpenOffice(False) on both
        ' success and failure.
        Dim success As Boolean = False

        Dim TheFile As String
        Dim FileP As Object


        '' VARIABLES
        Dim strDelegacion As String = gsCveDelegacion + " " + Trim(gsDescDelegacion)
        ' Header texts are each key followed by a space and the trimmed description.
        Dim strUnidadMedica As String = gsCveNumeroUnidad + " " + Trim(gsDescUnidad)
        Dim iTotalPlantTeo = 0
        Dim iTotalPlantPC = 0
        Dim iTotalPlantAux = 0
        Dim iTotalAsistencias = 0
        Dim iTotalFaltas = 0

        Try
            success = False

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            TheFile = gsAppPath + "rptMensualIndPersonalContratado.doc"

            'Inicia una instancia de OO

            FileP = OOoTools.OpenDocumentOpenOffice((TheFile))

            Dim NoTabla As Integer = 0
            ' Header cells are column 1 of rows 1, 3 and 5 of table 0: delegation, unit and the
            ' selected turno text.
            FileP.getTextTables.getByIndex(NoTabla).getCellByPosition(1, 1).String = strDelegacion

            FileP.getTextTables.getByIndex(NoTabla).getCellByPosition(1, 3).String = strUnidadMedica

            FileP.getTextTables.getByIndex(NoTabla).getCellByPosition(1, 5).String = Trim(cbTurno.Text)

            NoTabla = 1

            Dim numRows As Integer = 1
            Dim numRegs = listRptIndPersContratado.Count()

            ' Table 1 is filled from index 1, after its first row. numRegs - 1 rows are inserted
            ' at index 1, so three entries insert two rows and fill rows 1 to 3. With one or zero
            ' entries nothing is inserted, and with zero nothing is filled.
            If numRegs > 1 Then
                For j = 1 To numRegs - 1
                    FileP.getTextTables.getByIndex(NoTabla).getRows.insertByIndex(numRows, 1)
                Next
            End If


            For i = 0 To numRegs - 1
                With FileP.getTextTables.getByIndex(NoTabla)

                    ' An empty sala key marks a row without a sala number: capacity prints as 0
                    ' and only the description is shown. Otherwise the row shows the capacity and
                    ' "key - description".
                    If listRptIndPersContratado(i).sCveNumeroSala = "" Then
                        .getCellByPosition(0, numRows).String = 0
                        .getCellByPosition(1, numRows).String = listRptIndPersContratado(i).sDescSala
                    Else
                        .getCellByPosition(0, numRows).String = listRptIndPersContratado(i).iCapacidad                      '' Capacidad
                        .getCellByPosition(1, numRows).String = listRptIndPersContratado(i).sCveNumeroSala + " - " + listRptIndPersContratado(i).sDescSala      '' Sala
                    End If

                    .getCellByPosition(2, numRows).String = listRptIndPersContratado(i).sDescCategoria
                    .getCellByPosition(3, numRows).String = listRptIndPersContratado(i).iPlantillaTeorica
                    .getCellByPosition(4, numRows).String = listRptIndPersContratado(i).iPlantillaContratada
                    ' Positive uncovered-post counts print with a leading "+", and zero or
                    ' negative counts print as they are; for example, 2 prints "+2".
                    .getCellByPosition(5, numRows).String = IIf(listRptIndPersContratado(i).iPlazasNoCubiertas > 0, "+" & listRptIndPersContratado(i).iPlazasNoCubiertas.ToString, listRptIndPersContratado(i).iPlazasNoCubiertas)
                    .getCellByPosition(6, numRows).String = listRptIndPersContratado(i).iTotalAsistencias
                    .getCellByPosition(7, numRows).String = listRptIndPersContratado(i).iTotalFaltas

                    .getCellByPosition(8, numRows).String = listRptIndPersContratado(i).sIndicador
                    ' Running sums for table 2. iTotalPlantAux adds the raw uncovered count,
                    ' without the "+" sign.
                    iTotalPlantTeo = iTotalPlantTeo + listRptIndPersContratado(i).iPlantillaTeorica
                    iTotalPlantPC = iTotalPlantPC + listRptIndPersContratado(i).iPlantillaContratada
                    iTotalPlantAux = iTotalPlantAux + listRptIndPersContratado(i).iPlazasNoCubiertas
                    iTotalAsistencias = iTotalAsistencias + listRptIndPersContratado(i).iTotalAsistencias
                    iTotalFaltas = iTotalFaltas + listRptIndPersContratado(i).iTotalFaltas

                End With

                numRows += 1
            Next

            '' escribimos los totales desde el contador
            NoTabla = 2
            ' Totals go in row 0 of table 2, columns 1 to 5, in the same order as data columns 3,
            ' 4, 5, 6 and 7.
            With FileP.getTextTables.getByIndex(NoTabla)
                .getCellByPosition(1, 0).String = iTotalPlantTeo
                .getCellByPosition(2, 0).String = iTotalPlantPC
                .getCellByPosition(3, 0).String = iTotalPlantAux
                .getCellByPosition(4, 0).String = iTotalAsistencias
                .getCellByPosition(5, 0).String = iTotalFaltas
            End With

            success = True

        Catch excepcion As Exception
            MsgBox("Impresión de curriculum : " + excepcion.Message)
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Runs after both success and failure, so OpenOffice is disconnected once the document
            ' has been filled or abandoned.
            OOoTools.DisconnectOpenOffice(False)
        End Try

        Return success
    End Function


    ''' <summary>
    ''' Both combos are filled when the form loads, so the radio handlers can select cbSala's first
    ''' entry.
    ''' </summary>
    Private Sub frmReportesPersonal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '' cargamos los cbos 
        CargarSalasCBox()
        CargarTurnosCBox()

    End Sub

    ''' <summary>
    ''' Runs the report picked by the radio buttons. For the two generated reports OpenOffice is
    ''' tried first, then Microsoft Office; if neither is found the user is told. The generators'
    ''' Boolean results are not read here, since each shows its own failures. Anything thrown
    ''' outside the inner Try is wrapped in a FatalException with code "0" and sent to the error
    ''' form.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Try
            If rbReporteIndAsistencia.Checked = True Then
                If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                    ReporteIndicadoresPersonal_OO()
                Else
                    If OOoTools.IsAppInstalled("Excel.Application") Or OOoTools.IsAppInstalled(".xlsx") Then
                        ReporteIndicadoresPersonal()
                    Else
                        MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
                    End If
                End If
            ElseIf rbReporteBajas.Checked = True Then
                ' The dismissal report has its own modal form owned by this one; no values from
                ' this form are passed to it.
                Dim formBajasPersonal As New frmBajasPersonal
                formBajasPersonal.Owner = Me
                formBajasPersonal.ShowDialog()
            ElseIf rbIndicadoresPC.Checked = True Then
                Try
                    ' CargaIndPersContratado is called before the program check, so it runs even
                    ' when neither program is found. Its exceptions end up in the inner Catch,
                    ' which shows the message.
                    CargaIndPersContratado()
                    If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
                        ReporteIndPersContratado_OO()
                    Else
                        If OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                            ReporteIndPersContratado()
                        Else
                            MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "Imprimir Curriculum de Personal")
                        End If
                    End If

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Imprimir Curriculum de Personal")
                End Try
            Else
                MsgBox("Falta seleccionar tipo de reporte", MsgBoxStyle.Information, "Indicadores de Personal")
            End If

        Catch exc As Exception
            Dim exceptionList As New ExceptionList()
            Dim exceptionFatal = New FatalException(exc.Message, "0")
            exceptionList.Add(exceptionFatal)
            RedirectToErrorForm("Reportes de Personal", "- Generar Reporte : ", exceptionList)

        End Try
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Attendance grid: period and sala are enabled, turno is disabled, and the sala combo is reset
    ''' to its first entry, which is the all-facility one when salas were loaded.
    ''' </summary>
    Private Sub rbReporteIndAsistencia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbReporteIndAsistencia.CheckedChanged
        btnAceptar.Text = "&Vista Previa"
        gbPeriodo.Enabled = True
        gbSala.Enabled = True
        If cbSala.Items.Count > 0 Then cbSala.SelectedIndex = 0
        gbTurno.Enabled = False
    End Sub

    ''' <summary>
    ''' Dismissals: no input on this form applies, so all three groups are disabled.
    ''' </summary>
    Private Sub rbReporteBajas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbReporteBajas.CheckedChanged
        btnAceptar.Text = "&Aceptar"
        gbPeriodo.Enabled = False
        gbSala.Enabled = False
        gbTurno.Enabled = False

    End Sub

    ''' <summary>
    ''' Contracted-staff report: only turno is enabled. cbSala is still reset to its first entry
    ''' even though its group is disabled.
    ''' </summary>
    Private Sub rbIndicadoresPC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbIndicadoresPC.CheckedChanged
        btnAceptar.Text = "&Vista Previa"
        gbPeriodo.Enabled = False
        gbSala.Enabled = False
        gbTurno.Enabled = True
        If cbSala.Items.Count > 0 Then cbSala.SelectedIndex = 0
    End Sub

    '#End Region

End Class
