' Shows the requests in process in a grid and exports them to an Excel report built from a
' template. On load, a search command runs. Any returned messages go to the error or validation
' form. Otherwise the results are sorted, kept in listSolicitudExtendedDto and bound to dgvLista.
' The preview button later reads that same list, fills the template's first sheet and shows Excel
' to the user. While the report is filled, the thread culture is switched to en-US and then
' restored.
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util
Imports BELDETOR.Command
Imports BELDETOR.Dto.GenericDto
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Command.Inscripcion
Imports Microsoft.Office.Interop


Public Class frmAlarmaSolicitudesTramite

    ''' <summary>
    ''' Filled in Load and read by ReporteSolicitudesTramite, so the report always prints the same
    ''' rows and order as the grid.
    ''' </summary>
    Private listSolicitudExtendedDto As New List(Of SolicitudExtendedDto)

    Private sDescDelegacion As String = ""
    Private sDescLocalidad As String = ""
    Private excelPath As String

    Private Sub frmAlarmaSolicitudesTramite_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim inscripcionBuscarSolicitudTramiteCmd As New InscripcionBuscarSolicitudTramiteCmd
        dc = inscripcionBuscarSolicitudTramiteCmd.Execute()

        ' Any message in dc stops the flow here, so the grid is not bound and the preview button
        ' keeps its current state.
        If dc.Count > 0 Then
            ' Hay errores, los despliega
            If ErrorHandler.HasFatalErrors(dc) Then
                ' Hay errores fatales	
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Solicitudes en trámite ", "- Buscar solicitudes :", dc)
            Else
                ' Sólo hay validaciones
                Me.RedirectToValidationForm("Solicitudes en trámite ", "- Buscar solicitudes :", dc)
            End If
        Else
            ' Obtenemos los resultados
            listSolicitudExtendedDto = inscripcionBuscarSolicitudTramiteCmd.GetResult()


            ' OrderBy re-sorts the whole list by room, and LINQ's sort is stable, so the earlier
            ' date order survives inside each room. For example, (room 2, day 9), (room 1, day 3),
            ' (room 1, day 7) becomes room 1 day 7, room 1 day 3, room 2 day 9.
            listSolicitudExtendedDto = listSolicitudExtendedDto.OrderByDescending(Function(x) x.dFechaTramite).OrderBy(Function(x) x.iCveNumeroSala).ToList

            If listSolicitudExtendedDto.Count = 0 Then
                MsgBox("No hay información para realizar el reporte.", MsgBoxStyle.Information, "Solicitudes en trámite")
            Else
                ' Only a non-empty result enables the preview button.
                btnVistaPrevia.Enabled = True
            End If

            dgvLista.AutoGenerateColumns = False
            ' The grid binds to a DataTable copy, while the report reads the list itself.
            Dim oList As DataTable = ListToTable(Of SolicitudExtendedDto).ListToDatatable(listSolicitudExtendedDto)

            dgvLista.AutoGenerateColumns = False
            ' Columns are matched by position, so this mapping must follow the designer's column
            ' order. The report writes the same nine fields in the same order to columns B through
            ' J.
            dgvLista.Columns(0).DataPropertyName = "sFolioInternet"
            dgvLista.Columns(1).DataPropertyName = "sFolio"
            dgvLista.Columns(2).DataPropertyName = "sNombreAsegurado"
            dgvLista.Columns(3).DataPropertyName = "sNombre" 'Nombre del menor
            dgvLista.Columns(4).DataPropertyName = "sDescripcionSala"
            dgvLista.Columns(5).DataPropertyName = "dFechaTramite"
            dgvLista.Columns(6).DataPropertyName = "dFechaVencimiento"
            dgvLista.Columns(7).DataPropertyName = "sTelefonoAsegurado"
            dgvLista.Columns(8).DataPropertyName = "sCorreoElectronicoAsegurado"
            dgvLista.DataSource = oList
            dgvLista.Refresh()
        End If
    End Sub


    Private Sub btnVistaPrevia_Click(sender As Object, e As EventArgs) Handles btnVistaPrevia.Click
        Try
            ' Or evaluates both checks. The report runs if either lookup finds an installed
            ' application.
            If OOoTools.IsAppInstalled("Excel.Application") Or OOoTools.IsAppInstalled(".xlsx") Then
                ReporteSolicitudesTramite()
            Else
                MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "BELDETOR Reportes")
            End If

        Catch ex As Exception
            ' Also shows the wrapped exception that ReporteSolicitudesTramite rethrows after
            ' closing Excel.
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Alarma Vacunas")
        End Try
    End Sub

    ''' <summary>
    ''' Reporte de las solicitudes que se han cambiado de estatus a trámite 
    ''' </summary>
    Private Function ReporteSolicitudesTramite()
        ' Saved so the Finally block can put back the user's culture on every exit path, including
        ' the early Exit Function.
        Dim mCurrentCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

        ReporteSolicitudesTramite = False
        Dim oExcel As Excel.Application = Nothing

        Try

            'Colocamos ruta del archivo
            Dim strURLArchivo As String = Constants.gsAppPath & "rptAlarmaSolicitudesTramite.xls"
            

            If Threading.Thread.CurrentThread.CurrentCulture.LCID = Globalization.CultureInfo.CreateSpecificCulture("en-US").LCID Then
                ' moving to a specific culture from invariant culture
                Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")
            End If

            ' we re-assign current culture. Good practice, just in case some other method creator expects System.Globalization.CultureInfo.CreateSpecificCulture
            Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")

            ' Assigned before the sheet work so the outer Catch has an instance to quit if any
            ' later step fails.
            oExcel = Reports.GetExcelApplication(strURLArchivo)

            Dim oBooks As Excel.Workbook
            Dim oSheet As Excel.Worksheet
            Dim oRng As Excel.Range

            Try 'Para sacar excepcion de versión anterior de office a 2003
                oBooks = oExcel.Workbooks.Item(1)
            Catch ex As Exception
                MsgBox("Si no puede ver el nuevo reporte de solicitudes en trámite es porque la versión de Office instalada en su equipo es anterior a Office 2003. Por favor actualice su versión ya que el BELDETOR esta diseñado para trabajar con Office 2003 y en un futuro puede tener problemas con la generación de los demás reportes.")
                ' Exit Function skips the outer Catch, so Excel is quit here. The Finally block
                ' still restores the culture.
                If oExcel IsNot Nothing Then oExcel.Quit()
                Exit Function
            End Try
            
            oSheet = oBooks.Worksheets.Item(1)

            ' The wait cursor is reset only on the success path below.
            Cursor.Current = Cursors.WaitCursor

            Dim cadena As String = ""

            Dim i As Integer = 0

            Dim fecha As New DateTime
            fecha = Date.Now
            Dim sfecha As String = fecha.ToString("dd/MM/yyyy")
            ' The header sits in cells B8 to B10, above the data block that starts at row 13.
            oSheet.Cells(8, 2) = "Guardería: " & Constants.gsCveEsquema & "-" & Trim$(Constants.gsCveNumeroUnidad) & " " & Trim$(Constants.gsDescUnidad)
            oSheet.Cells(9, 2) = "Mes: " & Constants.RegresaMes(Month(Date.Now))
            oSheet.Cells(10, 2) = "Fecha de Impresión: " & sfecha


            ' Item i goes to row 13 + i, so the third item (i = 2) lands on row 15.
            For i = 0 To listSolicitudExtendedDto.Count - 1
                oRng = oSheet.Range("B" + (13 + i).ToString)
                cadena = CStr(oRng.Value)
                ' A Nothing field makes Trim throw. The outer Catch then quits Excel and rethrows.
                cadena = listSolicitudExtendedDto(i).sFolioInternet.Trim
                oSheet.Cells(13 + i, 2) = cadena

                oRng = oSheet.Range("C" + (13 + i).ToString)
                cadena = CStr(oRng.Value)
                cadena = listSolicitudExtendedDto(i).sFolio.Trim
                oSheet.Cells(13 + i, 3) = cadena

                oRng = oSheet.Range("D" + (13 + i).ToString)
                cadena = CStr(oRng.Value)
                cadena = listSolicitudExtendedDto(i).sNombreAsegurado.Trim
                oSheet.Cells(13 + i, 4) = cadena

                oRng = oSheet.Range("E" + (13 + i).ToString)
                cadena = CStr(oRng.Value)
                cadena = listSolicitudExtendedDto(i).sNombre.Trim
                oSheet.Cells(13 + i, 5) = cadena

                oRng = oSheet.Range("F" + (13 + i).ToString)
                cadena = CStr(oRng.Value)
                cadena = listSolicitudExtendedDto(i).sDescripcionSala.Trim
                oSheet.Cells(13 + i, 6) = cadena

                oRng = oSheet.Range("G" + (13 + i).ToString)
                cadena = CStr(oRng.Value)
                ' Date.MinValue marks a missing date and leaves the cell blank. Other dates are
                ' formatted by CStr under the en-US culture set above.
                If listSolicitudExtendedDto(i).dFechaTramite = Date.MinValue Then
                    cadena = ""
                Else
                    cadena = CStr(listSolicitudExtendedDto(i).dFechaTramite)
                End If
                oSheet.Cells(13 + i, 7) = cadena

                oRng = oSheet.Range("H" + (13 + i).ToString)
                cadena = CStr(oRng.Value)
                If listSolicitudExtendedDto(i).dFechaVencimiento = Date.MinValue Then
                    cadena = ""
                Else
                    cadena = CStr(listSolicitudExtendedDto(i).dFechaVencimiento)
                End If
                oSheet.Cells(13 + i, 8) = cadena

                oRng = oSheet.Range("I" + (13 + i).ToString)
                cadena = CStr(oRng.Value)
                cadena = listSolicitudExtendedDto(i).sTelefonoAsegurado.Trim
                oSheet.Cells(13 + i, 9) = cadena

                oRng = oSheet.Range("J" + (13 + i).ToString)
                cadena = CStr(oRng.Value)
                cadena = listSolicitudExtendedDto(i).sCorreoElectronicoAsegurado.Trim
                oSheet.Cells(13 + i, 10) = cadena

                'Aplicamos bordes a las celdas
                oSheet.Range("B13", "K" + (13 + i).ToString).Borders(CType(1, Excel.XlBordersIndex)).LineStyle = Excel.XlLineStyle.xlContinuous
                oSheet.Range("B13", "K" + (13 + i).ToString).Borders(CType(2, Excel.XlBordersIndex)).LineStyle = Excel.XlLineStyle.xlContinuous
                oSheet.Range("B13", "K" + (13 + i).ToString).Borders(CType(4, Excel.XlBordersIndex)).LineStyle = Excel.XlLineStyle.xlContinuous
            Next


            ' The report is handed to the user in the visible Excel window rather than saved to
            ' disk.
            oSheet.Application.Visible = True

            ' Only the local references are dropped here. The Excel instance stays open for the
            ' user.
            oSheet = Nothing
            oBooks = Nothing
            oExcel = Nothing
            Cursor.Current = Cursors.Default


        Catch ex As Exception
            ' With alerts off, Quit drops the half-filled book without a hidden save prompt.
            If oExcel IsNot Nothing Then
                oExcel.DisplayAlerts = False
                oExcel.Quit()
            End If
            ' ex.ToString puts the full inner exception, including its stack trace, into the
            ' message that the click handler shows.
            Throw New Exception("Alarma Solicirudes con estaus en trámite: " + ex.ToString)
        Finally
            ' Runs after success, failure or the early exit, so the en-US culture never leaks past
            ' this call.
            Threading.Thread.CurrentThread.CurrentCulture = mCurrentCulture
        End Try
    End Function

    
End Class
