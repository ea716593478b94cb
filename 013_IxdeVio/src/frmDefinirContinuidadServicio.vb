' Shows the requests that are candidates for service continuity in a grid and lets the user set a
' yes/no continuity flag and observations on one of them. On load, the candidates are fetched
' through a command and turned into a DataTable bound to the grid, with the edit controls
' disabled. Selecting a row fills the name, radio buttons, emission date and observations, which
' are looked up per child by CURP. Modificar locks the grid and unlocks editing, Aceptar saves and
' reloads, and Cancelar restores. Option Compare Text makes every string comparison here
' case-insensitive, so "si" equals "Si".
Option Compare Text

Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Dto
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Command.ControlPoblacion.ContinuidadServicio
Imports BELDETOR.Framework.Exceptions

Public Class frmDefinirContinuidadServicio

    ''' <summary>
    ''' Runs the candidate search and stores what Execute returns in dc; any entry there means the
    ''' result is never assigned, so the caller gets Nothing, which LlenarGridSolicitudes returns
    ''' on.
    ''' </summary>
    Public Function BuscarSolicitudesCandidatosContinuidadServicio() As List(Of SolicitudExtendedDto)

        Dim cmd As New CtrlPobBuscarSolicitudesCandidatosContinuidadServicioCmd
        dc = cmd.Execute()
        Dim result As List(Of SolicitudExtendedDto)
        If (dc.Count > 0) Then
            ' Fatal entries are sorted by severity and go to the error form; non-fatal ones go to
            ' the validation form instead.
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Definir Continuidad del Servicio", "- Cargar Solicitud :", dc)
            Else
                RedirectToValidationForm("Definir Continuidad del Servicio", "- Cargar Solicitud :", dc)
            End If
        Else
            result = cmd.GetResult()
        End If

        Return result

    End Function

    ''' <summary>
    ''' Saves the flag and observations for one request, identified by year and folio; a Nothing
    ''' flag is passed through unchanged, and success needs no further handling.
    ''' </summary>
    Public Sub ActualizarContinuidadServicio(anio As Short, folio As Decimal, continuidad As Boolean?, observaciones As String)

        Dim cmd As New CtrlPobActualizarContinuidadServicioCmd(anio, folio, continuidad, observaciones)
        dc = cmd.Execute()
        If (dc.Count > 0) Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Definir Continuidad del Servicio", "- Actualizar Continuidad Servicio :", dc)
            Else
                RedirectToValidationForm("Definir Continuidad del Servicio", "- Actualizar Continuidad Servicio :", dc)
            End If
        Else

        End If

    End Sub

    ''' <summary>
    ''' Returns every request for a child's CURP; on reported entries the result is Nothing, which
    ''' the selection handler replaces with an empty list.
    ''' </summary>
    Public Function buscarSolicitudesNino(ByVal curpNino As String) As List(Of SolicitudDto)

        Dim cmd As New InscripcionBuscarSolicitudNinoPorCurpCmd(curpNino)
        dc = cmd.Execute()
        Dim result As List(Of SolicitudDto)
        If (dc.Count > 0) Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Definir Continuidad del Servicio", "- Obtener Observacion de la Solicitud :", dc)
            Else
                RedirectToValidationForm("Definir Continuidad del Servicio", "- Obtener Observacion de la Solicitud :", dc)
            End If
        Else
            result = cmd.GetResult()
        End If

        Return result

    End Function

    ''' <summary>
    ''' Rebuilds the grid's data source from scratch each call, so calling it after a save drops any
    ''' previous rows and selection.
    ''' </summary>
    Public Sub LlenarGridSolicitudes(solicitudes As List(Of SolicitudExtendedDto))
        If solicitudes Is Nothing Then Return
        Dim table As New DataTable
        Dim col As DataColumn

        col = New DataColumn("FolioColumn")
        col.DataType = System.Type.GetType("System.String")
        table.Columns.Add(col)

        col = New DataColumn("TipoTutorColumn")
        col.DataType = System.Type.GetType("System.String")
        table.Columns.Add(col)

        col = New DataColumn("NombreColumn")
        col.DataType = System.Type.GetType("System.String")
        table.Columns.Add(col)

        col = New DataColumn("CURPNinoColumn")
        col.DataType = System.Type.GetType("System.String")
        table.Columns.Add(col)

        col = New DataColumn("SalaColumn")
        col.DataType = System.Type.GetType("System.String")
        table.Columns.Add(col)

        col = New DataColumn("FolioInternetColumn")
        col.DataType = System.Type.GetType("System.String")
        table.Columns.Add(col)

        col = New DataColumn("ContinuidadColumn")
        col.DataType = System.Type.GetType("System.String")
        table.Columns.Add(col)

        col = New DataColumn("FechaEmisionColumn")
        col.DataType = System.Type.GetType("System.DateTime")
        table.Columns.Add(col)

        col = New DataColumn("ObservacionesColumn")
        col.DataType = System.Type.GetType("System.String")
        table.Columns.Add(col)

        For Each solicitud As SolicitudExtendedDto In solicitudes
            Dim row As DataRow = table.NewRow()
            row.Item("FolioColumn") = solicitud.sFolio
            row.Item("TipoTutorColumn") = solicitud.sTipoTutor
            row.Item("NombreColumn") = solicitud.sNombre
            row.Item("CURPNinoColumn") = solicitud.sCURPNino
            row.Item("SalaColumn") = solicitud.sDescripcionSala
            row.Item("FolioInternetColumn") = solicitud.sFolioInternet
            ' The nullable flag becomes "Si", "No" or an empty string; the selection and cancel
            ' handlers read these exact strings back from the grid to set the radio buttons.
            If solicitud.bContinuidad.HasValue Then
                If solicitud.bContinuidad Then
                    row.Item("ContinuidadColumn") = "Si"
                Else
                    row.Item("ContinuidadColumn") = "No"
                End If
            Else
                row.Item("ContinuidadColumn") = ""
            End If
            row.Item("FechaEmisionColumn") = solicitud.dFechaEmision
            row.Item("ObservacionesColumn") = solicitud.sObservaciones
            table.Rows.Add(row)
        Next
        ' Auto-generation is off, so the table's columns are not added to the grid as extra
        ' columns.
        dgvSolicitudes.AutoGenerateColumns = False
        dgvSolicitudes.DataSource = table
        ' Grid column index 6 is the one the other handlers read as the continuity text, so users
        ' cannot edit it in place, only through the radio buttons.
        dgvSolicitudes.Columns(6).ReadOnly = True
        If table.Rows.Count > 0 Then
            ' Clears the default selection of the first row so no request appears chosen until the
            ' user picks one.
            dgvSolicitudes.Rows(0).Selected = False
        End If
    End Sub

    ''' <summary>
    ''' Starts in read-only mode; the controls disabled here are the ones Modificar enables and
    ''' Aceptar or Cancelar disable again.
    ''' </summary>
    Private Sub frmDefinirContinuidadServicio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnCancelar.Enabled = False
        rbtSi.Enabled = False
        rbtNo.Enabled = False
        txtFechaEmision.Enabled = False
        txtObservaciones.Enabled = False
        Dim solicitudes As List(Of SolicitudExtendedDto) = BuscarSolicitudesCandidatosContinuidadServicio()
        LlenarGridSolicitudes(solicitudes)
    End Sub

    Private Sub btnBuscaFolio_Click(sender As Object, e As EventArgs) Handles btnBuscaFolio.Click
        Dim frmEsc As New frmBuscaFolioPendiente
        ' The condition below always holds once CveEstatus is set, so both status filters are
        ' always passed to the search dialog.
        frmEsc.CveEstatus = 3
        If frmEsc.CveEstatus = 3 Then
            frmEsc.CveEstatus2 = 5
        End If
        frmEsc.Owner = Me
        frmEsc.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs on every text change, including each partial keystroke, so typing a folio shows the
    ''' message until the full value matches column 0 of some row.
    ''' </summary>
    Private Sub txtFolio_TextChanged(sender As Object, e As EventArgs) Handles txtFolio.TextChanged
        Dim encontrado As Boolean
        For Each row As DataGridViewRow In dgvSolicitudes.Rows
            If CStr(row.Cells(0).Value) = txtFolio.Text Then
                row.Selected = True
                encontrado = True
                ' Scrolls the matching row into view; the loop stops at the first match, so later
                ' rows keep their previous selection state.
                dgvSolicitudes.FirstDisplayedScrollingRowIndex = row.Index
                Exit For
            Else
                row.Selected = False
            End If
        Next

        If Not encontrado Then
            MessageBox.Show("El niño seleccionado no es candidato a continuidad del servicio", "Continuidad del Servicio", MessageBoxButtons.OK, MessageBoxIcon.Information)
            lblNombre.Text = String.Empty
            txtFechaEmision.Text = String.Empty
            txtObservaciones.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Enters edit mode only when a row is selected; disabling the grid keeps that row selected
    ''' while it is being edited.
    ''' </summary>
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        If dgvSolicitudes.SelectedRows.Count > 0 Then
            btnModificar.Enabled = False
            btnCancelar.Enabled = True
            rbtSi.Enabled = True
            rbtNo.Enabled = True
            txtObservaciones.Enabled = True
            dgvSolicitudes.Enabled = False
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' A disabled Modificar button is what marks edit mode, since only btnModificar_Click
        ' disables it.
        If Not btnModificar.Enabled Then
            ' The folio text holds a two-digit year at index 6 and a four-digit number at index 8;
            ' for example, "24" there gives anio 2024, which is narrowed to Short when passed to
            ' ActualizarContinuidadServicio.
            Dim anio As Integer = 2000 + Convert.ToInt32(dgvSolicitudes.SelectedRows(0).Cells(0).Value.Substring(6, 2))
            Dim folio As Decimal = Convert.ToDecimal(dgvSolicitudes.SelectedRows(0).Cells(0).Value.Substring(8, 4))
            Dim continuidad As Boolean?
            ' With neither option checked the flag stays Nothing, and the warning below blocks the
            ' save.
            If rbtSi.Checked = False And rbtNo.Checked = False Then
                continuidad = Nothing
            Else
                If rbtSi.Checked Then
                    continuidad = True
                End If
                If rbtNo.Checked Then
                    continuidad = False
                End If
            End If

            If Not continuidad.HasValue Then
                MessageBox.Show("Debe seleccionar Si o No desea dar continuidad del servicio al menor.", "Continuidad del Servicio", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Dim observaciones As String = txtObservaciones.Text
                ActualizarContinuidadServicio(anio, folio, continuidad, observaciones)

                ' Reloads the candidates after saving so the grid shows the stored flag, then
                ' returns every control to read-only mode.
                Dim solicitudes As List(Of SolicitudExtendedDto) = BuscarSolicitudesCandidatosContinuidadServicio()
                LlenarGridSolicitudes(solicitudes)
                btnModificar.Enabled = True
                btnCancelar.Enabled = False
                rbtSi.Enabled = False
                rbtNo.Enabled = False
                txtObservaciones.Enabled = False
                dgvSolicitudes.Enabled = True
            End If
        Else
            MsgBox("Debe seleccionar algún menor y la opción Modificar.")
        End If
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Leaves edit mode and resets the radio buttons from the saved "Si"/"No" value in column 6,
    ''' discarding the unsaved choice.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        If dgvSolicitudes.SelectedRows.Count > 0 Then
            btnModificar.Enabled = True
            btnCancelar.Enabled = False
            rbtSi.Enabled = False
            rbtNo.Enabled = False
            txtObservaciones.Enabled = False
            dgvSolicitudes.Enabled = True

            Dim continuidad As String = dgvSolicitudes.SelectedRows(0).Cells(6).Value
            If continuidad = "Si" Then
                rbtSi.Checked = True
            Else
                If continuidad = "No" Then
                    rbtNo.Checked = True
                Else
                    rbtSi.Checked = False
                    rbtNo.Checked = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also fires when the grid is rebound, so each refill repeats the CURP lookup for whichever
    ''' row ends up selected.
    ''' </summary>
    Private Sub dgvSolicitudes_SelectionChanged(sender As Object, e As EventArgs) Handles dgvSolicitudes.SelectionChanged
        If dgvSolicitudes.SelectedRows.Count > 0 Then
            lblNombre.Text = dgvSolicitudes.SelectedRows(0).Cells(2).Value
            Dim continuidad As String = dgvSolicitudes.SelectedRows(0).Cells(6).Value
            If continuidad = "Si" Then
                rbtSi.Checked = True
            Else
                If continuidad = "No" Then
                    rbtNo.Checked = True
                Else
                    rbtSi.Checked = False
                    rbtNo.Checked = False
                End If
            End If
            ' Keeps the first 10 characters of the date's default text, which is the date part for
            ' a format like dd/MM/yyyy.
            txtFechaEmision.Text = dgvSolicitudes.SelectedRows(0).Cells(7).Value.ToString.Substring(0, 10)

            ' Parses year and folio from the same positions as btnAceptar_Click; "20" plus "24"
            ' gives 2024.
            Dim anio As Integer = Convert.ToInt32("20" + dgvSolicitudes.SelectedRows(0).Cells(0).Value.ToString.Substring(6, 2))
            Dim folio As Integer = Convert.ToInt32(dgvSolicitudes.SelectedRows(0).Cells(0).Value.ToString.Substring(8, 4))
            Dim curpNino As Object = dgvSolicitudes.SelectedRows(0).Cells(3).Value
            Dim lstSolicitudes As List(Of SolicitudDto) = buscarSolicitudesNino(curpNino)
            ' Of the child's requests, the one whose year and folio match the selected row
            ' supplies the observations; if none matches, the box is cleared.
            Dim solicitud = If(lstSolicitudes, New List(Of SolicitudDto)).Where(Function(s) s.siAnio = anio And s.dcFolio = folio).FirstOrDefault
            txtObservaciones.Text = If(solicitud IsNot Nothing, solicitud.sObservaciones, String.Empty)
        End If
    End Sub
End Class
