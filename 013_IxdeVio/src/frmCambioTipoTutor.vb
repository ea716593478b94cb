' Lists the requests eligible for a tutor type change and lets the user open one for editing. On
' load, a command fetches the requests and they are bound to the grid. Selecting a row copies its
' folio, CURP, name and tutor into the text boxes, and typing a folio selects the matching row.
' The modify button passes the selected folio to a second dialog. Option Compare Text makes the
' folio match ignore case.
Option Compare Text
Imports BELDETOR
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Reports
Public Class frmCambioTipoTutor
    Inherits AbstractForm
    Private Sub btnBuscaFolio_Click(sender As Object, e As EventArgs) Handles btnBuscaFolio.Click
        Dim frmBuscaFolio As New frmBuscaFolioPendiente()
        frmBuscaFolio.CveEstatus = 3
        If frmBuscaFolio.CveEstatus = 3 Then
            frmBuscaFolio.CveEstatus2 = 5
        End If
        frmBuscaFolio.Owner = Me
        frmBuscaFolio.ShowDialog()

    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
    Public Sub frmCambioTipoTutor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim _lstSolicitudes As List(Of SolicitudExtendedDto)
        _lstSolicitudes = ObtenerListaSolicitudes()
        LlenarGridSolicitudes(_lstSolicitudes)
    End Sub

    ''' <summary>
    ''' Cell indices follow the column order mapped in LlenarGridSolicitudes, so reordering those
    ''' columns changes which values land in these text boxes.
    ''' </summary>
    Private Sub dgvSSolicitudes_SelectionChanged(sender As Object, e As EventArgs) Handles dgvSSolicitudes.SelectionChanged
        If dgvSSolicitudes.SelectedRows.Count > 0 Then
            Me.txtFolioSolicitud.Text = dgvSSolicitudes.SelectedRows(0).Cells(0).Value
            Me.txtCurp.Text = dgvSSolicitudes.SelectedRows(0).Cells(3).Value
            Me.txtNombre.Text = dgvSSolicitudes.SelectedRows(0).Cells(2).Value
            Me.txtTutor.Text = dgvSSolicitudes.SelectedRows(0).Cells(4).Value

        End If
    End Sub

    ''' <summary>
    ''' Selects and scrolls to the first row whose folio equals the typed text. If no row matches,
    ''' the current selection stays as it is.
    ''' </summary>
    Private Sub txtFolio_TextChanged(sender As Object, e As EventArgs) Handles txtFolio.TextChanged
        For Each row As DataGridViewRow In dgvSSolicitudes.Rows
            If CStr(row.Cells(0).Value) = txtFolio.Text Then
                row.Selected = True
                dgvSSolicitudes.FirstDisplayedScrollingRowIndex = row.Index
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The folio comes from the text box filled by the grid selection, so it is empty until a row
    ''' has been selected.
    ''' </summary>
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        Dim frmRealizarCambioTipoTutor As New frmRealizarCambioTipoTutor()
        frmRealizarCambioTipoTutor.Folio = Me.txtFolioSolicitud.Text
        frmRealizarCambioTipoTutor.Owner = Me
        frmRealizarCambioTipoTutor.ShowDialog()
    End Sub

    ''' <summary>
    ''' Any entry in the command's error collection sends the user to the error form when it is
    ''' fatal, or to the validation form otherwise. In both cases the list comes back empty and the
    ''' grid shows no rows.
    ''' </summary>
    Private Function ObtenerListaSolicitudes() As List(Of Dto.Inscripcion.SolicitudExtendedDto)
        Dim _lstSolicitudes As List(Of Dto.Inscripcion.SolicitudExtendedDto)
        _lstSolicitudes = New List(Of Dto.Inscripcion.SolicitudExtendedDto)()
        Dim _cmd As New Expediente.CambioTipoTutor.ExpBuscarSolicitudesCambioTipoTutorCmd()
        dc = _cmd.Execute()
        If dc.Count > 0 Then
            If Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                'Colocando prioridad en el arreglo de las excepciones
                dc.OrderBySeverity()

                RedirectToErrorForm("Solicitudes", "- Cargar Solicitudes :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cargar Solicitudes :", dc)
            End If
        Else
            _lstSolicitudes = _cmd.GetResult()
        End If
        Return _lstSolicitudes
    End Function

    Private Sub LlenarGridSolicitudes(solicitudes As List(Of SolicitudExtendedDto))
        ' Only the designer's columns are shown, so each DataPropertyName below must equal a
        ' column name in the converted table.
        dgvSSolicitudes.AutoGenerateColumns = False
        Dim tabla As DataTable
        tabla = ListToTable(Of Dto.Inscripcion.SolicitudExtendedDto).ListToDatatable(solicitudes)

        dgvSSolicitudes.Columns(0).DataPropertyName = "sFolio"
        dgvSSolicitudes.Columns(1).DataPropertyName = "sTipoTutor"
        dgvSSolicitudes.Columns(2).DataPropertyName = "sNombre"
        dgvSSolicitudes.Columns(3).DataPropertyName = "sCURPNIno"
        dgvSSolicitudes.Columns(4).DataPropertyName = "sNombreAsegurado"
        dgvSSolicitudes.Columns(5).DataPropertyName = "sDescripcionSala"
        dgvSSolicitudes.Columns(6).DataPropertyName = "sFolioInternet"
        dgvSSolicitudes.Columns(7).DataPropertyName = "sObservaciones"

        ' The binding is set after the column mapping, so the rows fill the mapped columns.
        dgvSSolicitudes.DataSource = tabla
    End Sub

End Class
