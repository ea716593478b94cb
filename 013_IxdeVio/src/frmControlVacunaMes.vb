' Shows the month's vaccination records for the unit given by global constants, and prints them
' into the spreadsheet template rptAlarmaInmunizacionesV2.xls through either Excel interop or
' OpenOffice. On load, BuscarDatosUnidad fills dtoUnidad and the header text boxes, then
' CargarReporteVacunas fills the grid, and every change of dtMes reloads the grid.
' CargarReporteVacunas stores its result in listaReporteVacunas, which both report functions read,
' so printing uses whatever was last loaded. Both queries report problems through the dc
' collection; any entry there sends the user to an error or validation form and leaves the data
' unchanged.
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Command
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Framework.Util

Imports Excel = Microsoft.Office.Interop.Excel

Public Class frmControlVacunaMes
    ''' <summary>
    ''' Holds the rows from the last successful query. It starts empty, so printing before any load
    ''' stops at the empty-list check.
    ''' </summary>
    Private listaReporteVacunas As New List(Of NinoExtendedDto)
    ''' <summary>
    ''' Supplies the delegation text for the printed header, so BuscarDatosUnidad must run before a
    ''' report is built.
    ''' </summary>
    Private dtoUnidad As New UnidadExtendedDto
    Private sDescDelegacion As String = ""
    Private sDescLocalidad As String = ""
    ''' <summary>
    ''' Only reporteVacunasMes sets this, to the template path under gsAppPath.
    ''' </summary>
    Private excelPath As String

    ''' <summary>
    ''' Any entry in dc, fatal or not, ends the method before the fields are filled. Fatal sets are
    ''' first sorted by severity and go to the error form; the rest go to the validation form.
    ''' </summary>
    Public Sub BuscarDatosUnidad()
        Dim unidadDto As New UnidadDto
        unidadDto.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
        unidadDto.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad

        Dim cmdBuscarDatosUnidad As New ExpBuscarDatosUnidadCmd(unidadDto)
        dc = cmdBuscarDatosUnidad.Execute

        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Control de Vacunas Mensual", "- Buscar Datos Unidad :", dc)
            Else
                RedirectToValidationForm("Control de Vacunas Mensual ", "- Buscar Datos Unidad :", dc)
            End If
            Exit Sub
        Else
            ' Reached only when dc is empty. If the command yields Nothing, the text boxes keep
            ' their previous contents.
            dtoUnidad = cmdBuscarDatosUnidad.GetResultDatosUnidad
            If Not dtoUnidad Is Nothing Then
                txtUnidad.Text = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
                txtRazonSocial.Text = dtoUnidad.sNombre
                txtDelegacion.Text = dtoUnidad.sDescDelegacion
            End If
        End If

    End Sub

    Private Sub CargarReporteVacunas()

        ' The grid is cleared first, so a query that returns messages and exits early leaves it
        ' empty rather than showing the previous month.
        dgvVacunas.DataSource = Nothing

        Dim cartillaDto As New CartillaVacunacionExtendedDto
        ' The month and year come from the picker; the day part is ignored by the query.
        cartillaDto.iMes = dtMes.Value.Month
        cartillaDto.iAnio = dtMes.Value.Year
        cartillaDto.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
        cartillaDto.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        cartillaDto.alVacunasOmitidas = BELDETOR.Framework.Util.Constants.gaVacunasOmitidas

        Dim cmdBuscarReporteVacunas As New ExpBuscarReporteVacunasCmd(cartillaDto)

        dc = cmdBuscarReporteVacunas.Execute


        ' Uses the same routing as BuscarDatosUnidad: a fatal set is sorted and sent to the error
        ' form, otherwise to the validation form, and the grid stays empty.
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Control de Vacunas Mensual", "- Buscar Datos Unidad :", dc)
            Else
                RedirectToValidationForm("Control de Vacunas Mensual ", "- Buscar Datos Unidad :", dc)
            End If
            Exit Sub
        Else
            listaReporteVacunas = cmdBuscarReporteVacunas.GetResultReporteVacunas
            ' The grid's columns are defined in the designer and bound by position below, so the
            ' grid needs at least four columns in the order name, room, vaccine, date.
            dgvVacunas.AutoGenerateColumns = False

            Dim dataTable As DataTable

            dataTable = ListToTable(Of NinoExtendedDto).ListToDatatable(listaReporteVacunas)

            dgvVacunas.AutoGenerateColumns = False

            dgvVacunas.Columns(0).DataPropertyName = "sNombre"
            dgvVacunas.Columns(1).DataPropertyName = "sDescSala"
            dgvVacunas.Columns(2).DataPropertyName = "sDescVacuna"
            dgvVacunas.Columns(3).DataPropertyName = "dFechaAplic"
            dgvVacunas.DataSource = dataTable
            dgvVacunas.Refresh()
        End If

    End Sub

    'OFFICE
    Private Function reporteVacunasMes() As Boolean
        ' Saves the thread culture so the Finally block can restore it on every path, including
        ' the rethrow.
        Dim cultAct As System.Globalization.CultureInfo = _
                System.Threading.Thread.CurrentThread.CurrentCulture
        Dim excelApp As Excel.Application = Nothing

        Try
            ' Also guards the header, which reads element 0 for the locality.
            If listaReporteVacunas.Count = 0 Then
                MsgBox("No hay información para generar el Reporte", MsgBoxStyle.Information, "Reporte")
                Return False
            End If

            excelPath = Constants.gsAppPath & "rptAlarmaInmunizacionesV2.xls"

            Dim newCulture As System.Globalization.CultureInfo

            If System.Threading.Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID Then
                System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
            End If

            ' Whatever the conditional above did, the thread ends up in en-US here. This culture
            ' governs how the dates and numbers assigned to string cells below are turned into
            ' text.
            newCulture = New System.Globalization.CultureInfo("en-US")
            System.Threading.Thread.CurrentThread.CurrentCulture = newCulture

            ' The first sheet of the first workbook opened from the template receives all output.
            excelApp = Reports.GetExcelApplication(excelPath)

            Dim excelWorkBook As Excel.Workbook = excelApp.Workbooks(1)
            Dim excelWorkSheet As Excel.Worksheet = excelWorkBook.Worksheets(1)

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            Dim value As String = ""
            Dim rng As Excel.Range
            Dim rowIndex As Integer = 0
            Dim topRow As Integer = 0

            'llenar datos

            excelWorkSheet.Cells(5, 5) = " Guardería:  " & Trim(Constants.gsCveNumeroUnidad)
            ' The header goes in column E, rows 5 to 8 and 10 (Cells is one-based row, column).
            excelWorkSheet.Cells(6, 5) = " Delegación:  " & UCase(dtoUnidad.sDescDelegacion)
            excelWorkSheet.Cells(7, 5) = " Esquema:  " & Constants.gsCveEsquema
            excelWorkSheet.Cells(8, 5) = " Localidad:  " & UCase(listaReporteVacunas(0).sDescLocalidad)

            ' The year is removed from the picker's text and appended again after two spaces, so
            ' it appears once, at the end.
            excelWorkSheet.Cells(10, 5) = " Mes:  " & Me.dtMes.Text.Replace(Me.dtMes.Value.Year.ToString, "") & "  " & Me.dtMes.Value.Year



            ' Data starts at sheet row 13. For 3 records, rowIndex 0 to 2 writes rows 13 to 15,
            ' and topRow ends as 15.
            For rowIndex = 0 To listaReporteVacunas.Count - 1
                'numero
                rng = excelWorkSheet.Range("B" & (13 + rowIndex).ToString)
                value = rng.Value()
                ' The one-based sequence number is stored in the string, so the cell receives its
                ' text form.
                value = rowIndex + 1
                excelWorkSheet.Cells(13 + rowIndex, 2) = value


                'Nombre
                rng = excelWorkSheet.Range("C" & (13 + rowIndex).ToString)
                value = rng.Value()
                ' The name is read through a cast to NinoDto; the other fields are read from the
                ' list element directly.
                value = CType(listaReporteVacunas(0 + rowIndex), NinoDto).sNombre
                excelWorkSheet.Cells(13 + rowIndex, 3) = value

                'Sala
                rng = excelWorkSheet.Range("D" & (13 + rowIndex).ToString)
                value = rng.Value()
                value = listaReporteVacunas(0 + rowIndex).sDescSala
                excelWorkSheet.Cells(13 + rowIndex, 4) = value

                'vacuna
                rng = excelWorkSheet.Range("E" & (13 + rowIndex).ToString)
                value = rng.Value()
                value = listaReporteVacunas(0 + rowIndex).sDescVacuna
                excelWorkSheet.Cells(13 + rowIndex, 5) = value


                'fecha
                rng = excelWorkSheet.Range("F" & (13 + rowIndex).ToString)
                value = rng.Value()
                value = listaReporteVacunas(0 + rowIndex).dFechaAplic.Value

                ' A date equal to the default Date literal is treated as not applied and written
                ' as an empty cell.
                If listaReporteVacunas(0 + rowIndex).dFechaAplic = #12:00:00 AM# Then
                    excelWorkSheet.Cells(13 + rowIndex, 6) = ""
                Else
                    excelWorkSheet.Cells(13 + rowIndex, 6) = value
                End If

                'recuadro
                excelWorkSheet.Range("B13", "F" & (13 + rowIndex).ToString).Borders(1).LineStyle = 1
                excelWorkSheet.Range("B13", "F" & (13 + rowIndex).ToString).Borders(2).LineStyle = 1
                excelWorkSheet.Range("B13", "F" & (13 + rowIndex).ToString).Borders(3).LineStyle = 1
                excelWorkSheet.Range("B13", "F" & (13 + rowIndex).ToString).Borders(4).LineStyle = 1

                'marca el ultimo renglon escrito
                topRow = 13 + rowIndex
            Next

            'Remover si hay Renglones Sobrantes en la hoja
            With excelWorkSheet
                ' Deletes rows topRow+1 to 500, clearing unused template rows. For topRow 15 the
                ' range is "16:500".
                .Rows((topRow + 1).ToString & ":" & "500").Delete()
            End With


            ' Excel is left open and visible with the filled workbook for the user. Only the local
            ' references are dropped; the application is not quit.
            excelWorkSheet.Application.Visible = True

            excelWorkSheet = Nothing
            excelWorkBook = Nothing
            excelApp = Nothing

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

            Return True

        Catch ex As Exception
            ' On failure Excel is quit without save prompts, and a new exception carrying only the
            ' message goes up to btnImprime_Click.
            If excelApp IsNot Nothing Then
                excelApp.DisplayAlerts = False
                excelApp.Quit()
            End If
            Throw New Exception(ex.Message)
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = cultAct
        End Try

    End Function

    'OPEN OFFICE
    Private Function reporteVacunasMes_OO() As Boolean
        Dim cultAct As System.Globalization.CultureInfo = _
                 System.Threading.Thread.CurrentThread.CurrentCulture



        Dim reporteDto As Object
        Dim oDocument As Object

        Try
            If listaReporteVacunas.Count = 0 Then
                MsgBox("No hay información para generar el Reporte", MsgBoxStyle.Information, "Reporte")
                ' Leaving here returns the default False, and the Finally block still runs and
                ' disconnects OpenOffice.
                Exit Function
            End If

            Dim newCulture As System.Globalization.CultureInfo
            If System.Threading.Thread.CurrentThread.CurrentCulture.LCID = New System.Globalization.CultureInfo("en-US").LCID Then
                System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
            End If
            newCulture = New System.Globalization.CultureInfo("en-US")
            System.Threading.Thread.CurrentThread.CurrentCulture = newCulture

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            Dim myTemplate As String = Constants.gsAppPath & "rptAlarmaInmunizacionesV2.xls"

            oDocument = OOoTools.OpenDocumentOpenOffice(myTemplate)

            reporteDto = oDocument.Sheets().getByIndex(0)

            Dim rowIndex As Integer = 0
            Dim topRow As Integer = 0

            'LLENAR ENCABEZADO
            reporteDto.getCellByPosition(4, 4).String = " Guardería:  " & Trim(Constants.gsCveNumeroUnidad)
            ' getCellByPosition takes zero-based (column, row), so (4, 4) is E5, the same cell the
            ' Excel version writes.
            reporteDto.getCellByPosition(4, 5).String = " Delegación:  " & UCase(dtoUnidad.sDescDelegacion)
            reporteDto.getCellByPosition(4, 6).String = " Esquema:  " & Constants.gsCveEsquema
            reporteDto.getCellByPosition(4, 7).String = " Localidad:  " & UCase(listaReporteVacunas(0).sDescLocalidad)
            reporteDto.getCellByPosition(4, 9).String = " Mes:  " & Me.dtMes.Text.Replace(Me.dtMes.Value.Year.ToString, "") & "  " & Me.dtMes.Value.Year
            'LLENAR CONCENTRADO
            For rowIndex = 0 To listaReporteVacunas.Count - 1
                'numero
                reporteDto.getCellByPosition(1, 12 + rowIndex).String = rowIndex + 1

                'Nombre
                reporteDto.getCellByPosition(2, 12 + rowIndex).String = CType(listaReporteVacunas(0 + rowIndex), NinoDto).sNombre

                'Sala
                reporteDto.getCellByPosition(3, 12 + rowIndex).String = listaReporteVacunas(0 + rowIndex).sDescSala

                'vacuna
                reporteDto.getCellByPosition(4, 12 + rowIndex).String = listaReporteVacunas(0 + rowIndex).sDescVacuna


                'fecha
                If listaReporteVacunas(0 + rowIndex).dFechaAplic = #12:00:00 AM# Then
                    reporteDto.getCellByPosition(5, 12 + rowIndex).String = ""
                Else
                    ' Assigning the Date to the String property converts it with the en-US culture
                    ' set above.
                    reporteDto.getCellByPosition(5, 12 + rowIndex).String = listaReporteVacunas(0 + rowIndex).dFechaAplic
                End If


                ' args3 is replaced at once by the border arguments from SetBorder.
                Dim args1(0) As Object
                Dim args3(12) As Object
                args3 = OOoTools.SetBorder

                'recuadro
                args1(0) = OOoTools.MakePropertyValue("ToPoint", "$B$" & (13 + rowIndex).ToString & ":$F$" & (13 + rowIndex).ToString)
                OOoTools.execDispatch(".uno:GoToCell", args1)
                OOoTools.execDispatch(".uno:SetBorderStyle", args3)


                'marca el ultimo renglon escrito
                topRow = 13 + rowIndex
            Next

            ' topRow is a one-based row number used here as a zero-based index, so this writes to
            ' column F on the row just below the data. For topRow 15 that is F16.
            reporteDto.getCellByPosition(5, topRow + 0).String = "3220-009-090"


            ' The signature labels sit 2, 5 and 6 zero-based rows past topRow. For topRow 15 these
            ' are C18, C21 and C22.
            reporteDto.getCellByPosition(2, topRow + 2).String = "Elaboró"
            reporteDto.getCellByPosition(2, topRow + 5).String = "Responsable del Servicio de"
            reporteDto.getCellByPosition(2, topRow + 6).String = "Fomento de la Salud"

            Dim args2(0) As Object
            Dim args4(12) As Object
            args4 = OOoTools.SetBorderCelda

            'recuadro
            args2(0) = OOoTools.MakePropertyValue("ToPoint", "$C$" & (topRow + 5).ToString & ":$C$" & (topRow + 5).ToString)
            OOoTools.execDispatch(".uno:GoToCell", args2)
            OOoTools.execDispatch(".uno:SetBorderStyle", args4)

            reporteDto.getCellByPosition(4, topRow + 2).String = "Vo.Bo."
            reporteDto.getCellByPosition(4, topRow + 5).String = "Directora de la Guardería"

            Dim args21(0) As Object
            Dim args41(12) As Object
            args41 = OOoTools.SetBorderCelda

            'recuadro
            args21(0) = OOoTools.MakePropertyValue("ToPoint", "$E$" & (topRow + 5).ToString & ":$E$" & (topRow + 5).ToString)
            OOoTools.execDispatch(".uno:GoToCell", args21)
            OOoTools.execDispatch(".uno:SetBorderStyle", args41)


            'Remover si hay Renglones Sobrantes en la hoja
            reporteDto.Rows.removeByIndex(topRow + 7, 10000 - (topRow + 7))


        Catch ex As Exception
            ' Errors are shown here and not rethrown, so btnImprime_Click's handler never sees
            ' OpenOffice failures.
            MsgBox("Error al generar el reporte: " & ex.ToString, MsgBoxStyle.Critical, "Error")
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = cultAct
            reporteDto = Nothing
            ' Runs on every exit, success included.
            OOoTools.DisconnectOpenOffice(False)
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

    End Function

#Region "Events"

    Private Sub frmControlVacunaMes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On the 31st the picker is moved to day 1 of the current month. The date is built as
        ' "01/month/year" text and parsed by CDate under the current culture.
        If Date.Now.Day = 31 Then
            dtMes.Value = CDate("01/" & Month(Date.Now) & "/" & Year(Date.Now))
        End If
        ' The unit lookup runs before the grid load, so dtoUnidad is filled before any report can
        ' be printed.
        BuscarDatosUnidad()

        CargarReporteVacunas()

    End Sub

    Private Sub dtMes_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtMes.ValueChanged
        ' After day 28, any change moves the picker to day 1 of the chosen month. That assignment
        ' raises this event again, which finds the value unchanged. So the report loads once in
        ' the nested call and once more here.
        If Date.Now.Day > 28 Then
            dtMes.Value = CDate("01/" & Month(Me.dtMes.Value) & "/" & Year(Me.dtMes.Value))
        End If
        CargarReporteVacunas()
    End Sub


    ''' <summary>
    ''' OpenOffice is preferred when it is registered for xls. Otherwise Excel is used if
    ''' Excel.Application or .xlsx is registered. The Boolean results are ignored.
    ''' </summary>
    Private Sub btnImprime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprime.Click

        Try
            If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                reporteVacunasMes_OO()
            ElseIf OOoTools.IsAppInstalled("Excel.Application") Or OOoTools.IsAppInstalled(".xlsx") Then
                reporteVacunasMes()
            Else
                MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
                Exit Sub
            End If
        Catch ex As Exception
            ' Shows the message rethrown by the Excel path, along with any other failure raised
            ' before either report function handles it.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Reporte vacunas del mes.")
        End Try
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

#End Region

End Class
