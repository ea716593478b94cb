Option Compare Text

''' <summary>
''' The listing's report on Excel, called by btnImprime when OpenOffice is missing and Office is
''' installed: the same cells as ReporteSolicitudes_OO, on rptListadoSolicitudes.xls.
''' </summary>
Partial Public Class frmListaSolicitud

    Private Function ReporteSolicitudes() As Boolean

        ' With no requests the function leaves before Excel is opened and returns False, the
        ' Boolean default, since nothing was assigned.
        If listSolicitudPendiente.Count = 0 Then
            MsgBox("No hay información de Solicitudes", MsgBoxStyle.Information, "Solicitudes Pendientes")
            Exit Function
        End If

        Dim xlApp As Excel.Application = CType(Reports.GetExcelApplication(BELDETOR.Framework.Util.Constants.gsAppPath & "rptListadoSolicitudes.xls"), Excel.Application)
        Dim xlWorkBk As Excel.Workbook = DirectCast(xlApp.Workbooks.Item(1), Excel.Workbook)
        Dim xlWorkSht As Excel.Worksheet = DirectCast(xlWorkBk.Worksheets.Item(1), Excel.Worksheet)

        ' The title in row 7, column 1 is chosen by tipo: 1 gives the pending-entry title, and any
        ' other value gives the in-process title.
        If tipo = 1 Then
            xlWorkSht.Cells(7, 1) = "RELACIÓN DE SOLICITUDES PENDIENTES DE INGRESO"
        Else
            xlWorkSht.Cells(7, 1) = "RELACIÓN DE SOLICITUDES EN TRÁMITE"
        End If

        ' Data rows start at row 11, below the template's header rows; each request advances one
        ' row.
        Dim Renglon As Integer = 11
        Dim listFechaBase As ArrayList
        Dim celdas As ArrayList

        For A As Integer = 0 To listSolicitudPendiente.Count - 1
            ' A new two-item list is built for every request, holding the birth date and today. It
            ' goes to GetEdadNino with 3, and the first two items it returns are written into
            ' column 10 as "first / second".
            listFechaBase = New ArrayList()
            listFechaBase.Add(listSolicitudPendiente(A).dFechaNacimiento)
            listFechaBase.Add(Today)
            celdas = CommonUtils.GetEdadNino(3, listFechaBase)

            xlWorkSht.Cells(Renglon, 1) = (A + 1).ToString
            xlWorkSht.Cells(Renglon, 2) = listSolicitudPendiente(A).sFolioIxdeVio
            xlWorkSht.Cells(Renglon, 3) = listSolicitudPendiente(A).sFolioInternet
            xlWorkSht.Cells(Renglon, 4) = listSolicitudPendiente(A).sNombreNino
            xlWorkSht.Cells(Renglon, 5) = listSolicitudPendiente(A).sNSS
            xlWorkSht.Cells(Renglon, 6) = listSolicitudPendiente(A).sNombreAsegurado
            xlWorkSht.Cells(Renglon, 7) = listSolicitudPendiente(A).sTelParticular
            xlWorkSht.Cells(Renglon, 8) = listSolicitudPendiente(A).sTelLaboral
            xlWorkSht.Cells(Renglon, 9) = listSolicitudPendiente(A).dFechaNacimiento.ToString
            xlWorkSht.Cells(Renglon, 10) = celdas(0) & " / " & celdas(1)
            xlWorkSht.Cells(Renglon, 11) = listSolicitudPendiente(A).sSalaAtencion
            ' #12:00:00 AM# is the default Date, so an unset request date leaves column 12 empty.
            ' Otherwise Mid keeps the text up to and including the first space, which is the date
            ' part when the text is "date time". When there is no space, InStr gives 0 and the
            ' cell gets an empty string.
            If listSolicitudPendiente(A).dFechaSolInscripcion <> #12:00:00 AM# Then
                xlWorkSht.Cells(Renglon, 12) = Mid(listSolicitudPendiente(A).dFechaSolInscripcion.ToString, 1, InStr(listSolicitudPendiente(A).dFechaSolInscripcion.ToString, " "))
            End If
            xlWorkSht.Cells(Renglon, 13) = listSolicitudPendiente(A).sCorreoElectronico
            ' A continuous line is drawn on one border of each data row; the range runs to column
            ' N although values are written only in A to M.
            xlWorkSht.Range("A" & Renglon, "N" & Renglon).Borders.Item(CType(4, Excel.XlBordersIndex)).LineStyle = Excel.XlLineStyle.xlContinuous
            Renglon = Renglon + 1
        Next

        ' Excel is shown only after all rows are written.
        xlWorkSht.Application.Visible = True
        Return True
    End Function

End Class
