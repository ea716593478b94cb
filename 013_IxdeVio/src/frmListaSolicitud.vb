' Lists enrollment requests of one status, narrowed by folio, NSS, CURP and name, and can print
' them to a spreadsheet template. The caller sets tipo before the form loads: Load clears the
' filter DTO and queries once, and every filter text box then writes its field into the same
' shared DTO and queries again. A successful query replaces listSolicitudPendiente and rebinds the
' grid. The print button reads that stored list, so a report holds whatever the last successful
' query returned.
Option Compare Text
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Core
Public Class frmListaSolicitud
    Inherits AbstractForm
    ''' <summary>
    ''' Shared filter object, so a search keeps all filters typed so far, not just the box that
    ''' changed.
    ''' </summary>
    Private dtoSolicitudExtended As New SolicitudExtendedDto
    Private listSolicitudPendiente As New List(Of SolicitudPendienteDto)
    ''' <summary>
    ''' Status code sent as iCveEstatus on every query. The report title uses 1 for pending requests
    ''' and any other value for requests in process.
    ''' </summary>
    Public tipo As Integer

    Private Sub frmListaSolicitudes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtoSolicitudExtended.StartNullDto()
        CargarSolicitudes(dtoSolicitudExtended)
    End Sub

    ''' <summary>
    ''' Runs the search command with the current filters. Any returned message stops the bind, so
    ''' the grid and stored list keep their previous rows.
    ''' </summary>
    Private Sub CargarSolicitudes(ByVal dto As SolicitudExtendedDto)
        'Esta propiedad se debe de cambiar antes de hacer el llenado.
        dgvSolicitudes.AutoGenerateColumns = False

        ' Written on each call, so tipo also applies to searches started from the text boxes.
        dto.iCveEstatus = tipo

        Dim cmdBuscarSolicitudPendiente As New InscripcionBuscarSolicitudPendienteCmd(dto)
        ''Se hace el llamado a la capa comando
        dc = cmdBuscarSolicitudPendiente.Execute()

        If dc.Count > 0 Then
            ' Fatal errors go to the error form after sorting by severity. Any other message
            ' counts as a validation notice.
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Listado de Solicitudes Pendientes", "- Cargar Solicitudes :", dc)
            Else
                RedirectToValidationForm("Listado de Solicitudes Pendientes", "- Cargar Solicitudes :", dc)
            End If
        Else
            ' Recibe un objeto para dezplegarlo en el grid
            listSolicitudPendiente = cmdBuscarSolicitudPendiente.GetResult()

            ' The grid is bound to a DataTable built from the list, not to the list itself.
            Dim dt As DataTable = BELDETOR.Framework.Util.ListToTable(Of SolicitudPendienteDto).ListToDatatable(listSolicitudPendiente)

            ' Columns are matched by position, so the designer grid needs at least 13 columns in
            ' this exact order. Reordering them would show data under the wrong headers.
            dgvSolicitudes.Columns(0).DataPropertyName = "sFolio"
            dgvSolicitudes.Columns(1).DataPropertyName = "sFolioIxdeVio"
            dgvSolicitudes.Columns(2).DataPropertyName = "sFolioInternet"
            dgvSolicitudes.Columns(3).DataPropertyName = "sCURPNino"
            dgvSolicitudes.Columns(4).DataPropertyName = "sNombreNino"
            dgvSolicitudes.Columns(5).DataPropertyName = "sNSS"
            dgvSolicitudes.Columns(6).DataPropertyName = "sNombreAsegurado"
            dgvSolicitudes.Columns(7).DataPropertyName = "sTelParticular"
            dgvSolicitudes.Columns(8).DataPropertyName = "sTelLaboral"
            dgvSolicitudes.Columns(9).DataPropertyName = "dFechaNacimiento"
            dgvSolicitudes.Columns(10).DataPropertyName = "dFechaSolInscripcion"
            dgvSolicitudes.Columns(11).DataPropertyName = "sSalaAtencion"
            dgvSolicitudes.Columns(12).DataPropertyName = "sCorreoElectronico"
            dgvSolicitudes.DataSource = dt

            dgvSolicitudes.Refresh()
        End If
    End Sub

    Private Sub txtFolio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFolio.TextChanged
        ' An empty box stores Nothing rather than "", which clears this filter for the next query.
        dtoSolicitudExtended.sFolio = IIf(txtFolio.Text = "", Nothing, txtFolio.Text)
        CargarSolicitudes(dtoSolicitudExtended)
    End Sub

    Private Sub txtNss_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNss.TextChanged
        dtoSolicitudExtended.sNSS = IIf(txtNss.Text = "", Nothing, txtNss.Text)
        CargarSolicitudes(dtoSolicitudExtended)
    End Sub

    Private Sub txtCurp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurp.TextChanged
        dtoSolicitudExtended.sCURPNino = IIf(txtCurp.Text = "", Nothing, txtCurp.Text)
        CargarSolicitudes(dtoSolicitudExtended)
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        dtoSolicitudExtended.sNombre = IIf(txtNombre.Text = "", Nothing, txtNombre.Text)
        CargarSolicitudes(dtoSolicitudExtended)
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Close()
    End Sub

    Private Sub btnImprime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprime.Click
        ' Verifica la existencia de datos
        Try
            ' OpenOffice is checked first, so it is used even when Word is also installed.
            If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                '---------------  MODIFICACION DEL REPORTE EN FORMA NORMAL ------------
                ReporteSolicitudes_OO()
            Else
                If OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                    ReporteSolicitudes()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, Me.Text)
                End If
            End If
        Catch ex As Exception
            ' Any failure, including one while filling the OpenOffice sheet, is only shown in a
            ' message box.
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Fills the first sheet of the OpenOffice template with one row per stored request. It returns
    ''' True once every row is written. With an empty list it leaves early and returns the default
    ''' False.
    ''' </summary>
    Private Function ReporteSolicitudes_OO() As Boolean

#Region "Variables"
        Dim AlSolicitud As ArrayList = New ArrayList()

        Dim rutaDocumento As String
#End Region

        If listSolicitudPendiente.Count = 0 Then
            MsgBox("No hay información de Solicitudes", MsgBoxStyle.Information, "Solicitudes Pendientes")
            Exit Function
        End If
        ' Activa Openoffice Calc y determina la ruta donde se encuentra el documento
        rutaDocumento = BELDETOR.Framework.Util.Constants.gsAppPath & "rptListadoSolicitudes_OO.xls"
        Dim oDoc As Object = OOoTools.OpenDocumentOpenOffice(rutaDocumento)
        Dim oSheet As Object = oDoc.Sheets.getByIndex(0)

        ' Row 6, column 0 of the template holds the report title.
        If tipo = 1 Then
            oSheet.getCellByPosition(0, 6).String = "RELACIÓN DE SOLICITUDES PENDIENTES DE INGRESO"
        Else
            oSheet.getCellByPosition(0, 6).String = "RELACIÓN DE SOLICITUDES EN TRÁMITE"
        End If


        ' Data starts at zero-based row 10, so the first request (A = 0, numbered 1) lands on
        ' sheet row 11 and each later one goes one row below.
        Dim Renglon As Integer = 10
        Dim A As Short = 0
        Dim listFechaBase As ArrayList
        Dim iAnio As Integer
        Dim iMeses As Integer

        For A = 0 To listSolicitudPendiente.Count - 1

            ' Obtener datos
            Dim celdas As New ArrayList()


            listFechaBase = New ArrayList()
            listFechaBase.Add(listSolicitudPendiente(A).dFechaNacimiento)
            listFechaBase.Add(Today)
            ' Items 0 and 1 of the result are read as years and months between the birth date and
            ' today. Column 9 shows them as "years / months".
            celdas = CommonUtils.GetEdadNino(3, listFechaBase)
            iAnio = celdas(0)
            iMeses = celdas(1)

            ' Copies the border of template row 8, columns 0 to 13, onto each new row so added
            ' rows match the sample row's style.
            oSheet.getCellRangeByPosition(0, Renglon, 13, Renglon).TableBorder = oSheet.getCellRangeByPosition(0, 8, 13, 8).TableBorder

            oSheet.getCellByPosition(0, Renglon).String = (A + 1)
            oSheet.getCellByPosition(1, Renglon).String = (listSolicitudPendiente(A).sFolioIxdeVio)
            oSheet.getCellByPosition(2, Renglon).String = (listSolicitudPendiente(A).sFolioInternet)
            oSheet.getCellByPosition(3, Renglon).String = (listSolicitudPendiente(A).sNombreNino)
            oSheet.getCellByPosition(4, Renglon).String = (listSolicitudPendiente(A).sNSS)
            oSheet.getCellByPosition(5, Renglon).String = (listSolicitudPendiente(A).sNombreAsegurado)
            oSheet.getCellByPosition(6, Renglon).String = (listSolicitudPendiente(A).sTelParticular)
            oSheet.getCellByPosition(7, Renglon).String = (listSolicitudPendiente(A).sTelLaboral)
            oSheet.getCellByPosition(8, Renglon).String = (listSolicitudPendiente(A).dFechaNacimiento)
            oSheet.getCellByPosition(9, Renglon).String = iAnio & " / " & iMeses
            oSheet.getCellByPosition(10, Renglon).String = listSolicitudPendiente(A).sSalaAtencion

            ' A Date left at its default midnight value means no request date was recorded, so the
            ' cell is left blank.
            If listSolicitudPendiente(A).dFechaSolInscripcion <> #12:00:00 AM# Then
                ' Keeps the text up to and including the first space, which drops the time part.
                ' If the text has no space, InStr gives 0 and Mid returns an empty string.
                oSheet.getCellByPosition(11, Renglon).String = Mid(listSolicitudPendiente(A).dFechaSolInscripcion.ToString, 1, InStr(listSolicitudPendiente(A).dFechaSolInscripcion.ToString, " "))
            Else
                oSheet.getCellByPosition(11, Renglon).String = ""
            End If

            oSheet.getCellByPosition(12, Renglon).String = (listSolicitudPendiente(A).sCorreoElectronico)

            Renglon = Renglon + 1
            ' Resetting here means a row never shows the age from the previous row.
            iAnio = 0
            iMeses = 0
        Next
        Return True
    End Function


End Class
