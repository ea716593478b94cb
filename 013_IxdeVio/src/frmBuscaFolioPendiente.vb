' Lists pending folios in a grid and writes the one the user picks into a control named txtFolio
' on the owner form. The status codes CveEstatus and CveEstatus2 must be set before the form
' loads, since Load reads them. Load clears a shared filter DTO and runs the search. Each name or
' CURP box then edits that same DTO and reruns the search. Command messages go to an error or
' validation form instead of the grid, and Aceptar needs Owner to be set because it walks
' Owner.Controls.
Option Compare Text

Imports BELDETOR
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command.Inscripcion

Public Class frmBuscaFolioPendiente
    ''' <summary>
    ''' Single filter object shared by every handler, so each search combines all the boxes typed so
    ''' far.
    ''' </summary>
    Private dtoSolicitudExtended As New Dto.Inscripcion.SolicitudExtendedDto
    ''' <summary>
    ''' The initializer Nothing gives 0 for an Integer, and that 0 is what gets sent when the caller
    ''' sets nothing.
    ''' </summary>
    Public CveEstatus As Integer = Nothing
    Public CveEstatus2 As Integer = Nothing

    Private Sub frmBuscaFolioPendientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        dtoSolicitudExtended.StartNullDto()
        Call Me.CargarSolicitudes(dtoSolicitudExtended)
    End Sub

    Private Sub CargarSolicitudes(ByVal dto As Dto.Inscripcion.SolicitudExtendedDto)
        Dim Solicitudes As New List(Of Dto.Inscripcion.SolicitudExtendedDto)
        ' CShort raises an overflow if CveEstatus is outside the Short range, for example 40000.
        dto.iCveEstatus = CShort(CveEstatus)
        dto.iCveEstatus2 = CveEstatus2
        Dim cmd As New InscripcionBuscarSolicitudNinoCmd(dto)
        ' Any entry in the returned message list means the grid keeps its previous rows.
        dc = cmd.Execute
        If dc.Count > 0 Then
            ' Fatal messages are sorted by severity and go to the error form; non-fatal messages
            ' go to the validation form.
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Folios Pendientes", "- Cargar Solicitudes :", dc)
            Else
                Me.RedirectToValidationForm("Folios Pendientes", "- Cargar Solicitudes :", dc)
            End If
        Else
            Solicitudes = cmd.GetResult
            Dim dt As DataTable = ListToTable(Of Dto.Inscripcion.SolicitudExtendedDto).ListToDatatable(Solicitudes)
            ' Columns are bound by position, so the grid's first six columns must stay in this
            ' order and the property names must match the converted table's column names.
            dgvSolicitudPendiente.Columns(0).DataPropertyName = "sFolio"
            dgvSolicitudPendiente.Columns(1).DataPropertyName = "sTipoTutor"
            dgvSolicitudPendiente.Columns(2).DataPropertyName = "sCurpNino"
            dgvSolicitudPendiente.Columns(3).DataPropertyName = "sApellidoPaterno"
            dgvSolicitudPendiente.Columns(4).DataPropertyName = "sApellidoMaterno"
            dgvSolicitudPendiente.Columns(5).DataPropertyName = "sNombre"
            dgvSolicitudPendiente.DataSource = dt
            dgvSolicitudPendiente.Refresh()
        End If
    End Sub

    Private Sub txtApellidoPaterno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtApellidoPaterno.TextChanged
        ' With Option Compare Text this check ignores case, and VB treats Nothing as equal to an
        ' empty string. So clearing an already empty box, or only changing letter case, triggers
        ' no new search.
        If txtApellidoPaterno.Text.ToLower <> dtoSolicitudExtended.sApellidoPaterno Then
            ' Empty text is stored as Nothing so that this field stops filtering.
            dtoSolicitudExtended.sApellidoPaterno = IIf(txtApellidoPaterno.Text = "", Nothing, txtApellidoPaterno.Text)
            Call CargarSolicitudes(dtoSolicitudExtended)
        End If
    End Sub

    Private Sub txtApellidoMaterno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtApellidoMaterno.TextChanged
        If txtApellidoMaterno.Text.ToLower <> dtoSolicitudExtended.sApellidoMaterno Then
            dtoSolicitudExtended.sApellidoMaterno = IIf(txtApellidoMaterno.Text = "", Nothing, txtApellidoMaterno.Text)
            Call CargarSolicitudes(dtoSolicitudExtended)
        End If
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If txtNombre.Text.ToLower <> dtoSolicitudExtended.sNombre Then
            dtoSolicitudExtended.sNombre = IIf(txtNombre.Text = "", Nothing, txtNombre.Text)
            Call CargarSolicitudes(dtoSolicitudExtended)
        End If
    End Sub

    Private Sub txtCurp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurp.TextChanged
        If txtCurp.Text.ToLower <> dtoSolicitudExtended.sCURPNino Then
            dtoSolicitudExtended.sCURPNino = IIf(txtCurp.Text = "", Nothing, txtCurp.Text)
            Call CargarSolicitudes(dtoSolicitudExtended)
        End If
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub dgvSolicitudePendiente_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvSolicitudPendiente.DoubleClick
        ' Double-clicking a row behaves exactly like pressing Aceptar.
        btnAceptar_Click(dgvSolicitudPendiente, e)
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Try
            If dgvSolicitudPendiente.Rows.Count > 0 Then
                Dim fileCtrl As New Control
                Dim txtFoliosol As New Control
                Dim sFolio As String
                Dim bIsFind As Boolean = False
                ' A folio is taken only when a current row exists; otherwise an empty string is
                ' written.
                If dgvSolicitudPendiente.CurrentRow.Index >= 0 Then
                    sFolio = CType(dgvSolicitudPendiente(0, dgvSolicitudPendiente.CurrentRow.Index).Value, String)
                Else
                    sFolio = ""
                End If
                ' The search looks at the owner's direct controls and, one level deeper, inside
                ' containers with more than one child. Containers with a single child are not
                ' searched, and the first txtFolio found wins.
                For Each fileCtrl In Owner.Controls
                    If fileCtrl.Controls.Count > 1 Then
                        For Each txtFoliosol In fileCtrl.Controls
                            If txtFoliosol.Name = "txtFolio" Then
                                txtFoliosol.Text = sFolio
                                bIsFind = True
                                Exit For
                            End If
                        Next
                        If bIsFind Then
                            Exit For
                        End If
                    End If
                    ' This also covers a txtFolio placed directly on the owner form.
                    If fileCtrl.Name = "txtFolio" Then
                        fileCtrl.Text = sFolio
                        Exit For
                    End If
                Next
            End If
            ' The form closes even when the grid is empty and nothing was written back.
            Me.Close()
        Catch ex As Exception
            ' Any failure is wrapped as a fatal business-logic exception and shown on the error
            ' form. The Close call above is skipped in that case, so the form stays open.
            Dim exList As New ExceptionList
            Dim e1 As New FatalException(ex.Message, CType(AbstractException.AbstractExceptionSeverityType.BusinessLogicException, String))
            exList.Add(e1)
            RedirectToErrorForm("Folios Pendientes", "- Aceptar : ", exList)
        End Try
    End Sub
End Class
