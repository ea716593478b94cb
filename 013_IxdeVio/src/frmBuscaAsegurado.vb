' A search dialog for insured persons. Each filter box writes into one shared filter object and
' reruns the search. The search fills a grid or, when the command reports errors, opens an error
' or validation form instead. Accepting copies the selected row's NSS and full name into named
' controls on the owner form and closes the dialog. Option Compare Text makes the string
' comparisons below case-insensitive.
Option Compare Text

Imports BELDETOR.Framework.Common
Imports BELDETOR.Common.Dto.Expediente
Imports BELDETOR.ServiceLayer
Imports BELDETOR.BusinessLayer
Imports BELDETOR.Framework.BussinessLayer

Public Class frmBuscaAsegurado
    Inherits AbstractForm

    ''' <summary>
    ''' Shared filter state: every TextChanged handler updates one field of it, and every search
    ''' receives the whole object.
    ''' </summary>
    Private aseguradoDto As New BELDETOR.Dto.AseguradoDto

#Region "EVENTOS"

    Private Sub frmBuscaAsegurado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The filter is initialised through StartNullDto before the first search, which runs when
        ' the form opens.
        aseguradoDto.StartNullDto()
        CargarAsegurado(aseguradoDto)
    End Sub

    Private Sub CargarAsegurado(ByVal dto As BELDETOR.Dto.AseguradoDto)
        Dim lstAsegurados As New List(Of BELDETOR.Dto.WebServices.AseguradoExtendedDto)
        Dim cmd As New BELDETOR.Command.Expediente.ExpBuscarAseguradosNSSCmd(dto)
        ' dc = CODIGOS DE ERROR
        dc = cmd.Execute
        If dc.Count > 0 Then
            ' Fatal errors are sorted by severity and sent to the error form; other entries go to
            ' the validation form.
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Búsqueda de Tutores", "- Cargar Tutores :", dc)
            Else
                RedirectToValidationForm("Búsqueda de Tutores", "- Cargar Tutores :", dc)
            End If
        Else
            'ASIGNA EL RESULTADO
            lstAsegurados = cmd.GetResultAseguardos
            Dim dtTemp As DataTable = ListToTable(Of BELDETOR.Dto.WebServices.AseguradoExtendedDto).ListToDatatable(lstAsegurados)
            ' Columns are bound by position, so the designer's column order must match these
            ' names. btnAceptar reads index 0 as the NSS, 1 and 2 as the surnames and 3 as the
            ' given name.
            dgvAsegurados.Columns(0).DataPropertyName = "sNSS"
            dgvAsegurados.Columns(1).DataPropertyName = "sApellidoPaterno"
            dgvAsegurados.Columns(2).DataPropertyName = "sApellidoMaterno"
            dgvAsegurados.Columns(3).DataPropertyName = "sNombre"
            dgvAsegurados.Columns(4).DataPropertyName = "sTelefono"
            dgvAsegurados.Columns(5).DataPropertyName = "sDomicilio"
            dgvAsegurados.Columns(6).DataPropertyName = "sCodigoPostal"
            dgvAsegurados.Columns(7).DataPropertyName = "sDescMunicipio"
            dgvAsegurados.Columns(8).DataPropertyName = "sDescEntidadFederativa"
            dgvAsegurados.DataSource = dtTemp
            dgvAsegurados.Refresh()
        End If
    End Sub

    Private Sub txtApellidoPaterno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtApellidoPaterno.TextChanged
        ' With Option Compare Text the inequality ignores case, so typing "GARCIA" over a stored
        ' "Garcia" triggers no search. VB also treats Nothing as equal to "", so emptying a box
        ' whose field is already Nothing does not requery.
        If txtApellidoPaterno.Text.ToLower() <> aseguradoDto.sApellidoPaterno Then
            ' An empty box is stored as Nothing rather than as an empty string.
            aseguradoDto.sApellidoPaterno = IIf(txtApellidoPaterno.Text = "", Nothing, txtApellidoPaterno.Text)
            CargarAsegurado(aseguradoDto)
        End If
    End Sub

    Private Sub txtApellidoMaterno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtApellidoMaterno.TextChanged
        If txtApellidoMaterno.Text.ToLower <> aseguradoDto.sApellidoMaterno Then
            aseguradoDto.sApellidoMaterno = IIf(txtApellidoMaterno.Text = "", Nothing, txtApellidoMaterno.Text)
            CargarAsegurado(aseguradoDto)
        End If
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If txtNombre.Text.ToLower <> aseguradoDto.sNombre Then
            aseguradoDto.sNombre = IIf(txtNombre.Text = "", Nothing, txtNombre.Text)
            CargarAsegurado(aseguradoDto)
        End If
    End Sub

    Private Sub txtNSS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNSS.TextChanged
        If txtNSS.Text.ToLower <> aseguradoDto.sNSS Then
            aseguradoDto.sNSS = IIf(txtNSS.Text = "", Nothing, txtNSS.Text)
            CargarAsegurado(aseguradoDto)
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Try
            Dim sNSS, sNombre As String
            ' With an empty grid, nothing is copied and the dialog just closes.
            If dgvAsegurados.Rows.Count > 0 Then
                Dim ctrlCurrent As Windows.Forms.Control = New Windows.Forms.Control
                Dim ctrlSubCurrent As Windows.Forms.Control = New Windows.Forms.Control
                Dim bCharge As Boolean = False
                If dgvAsegurados.CurrentRow.Index >= 0 Then
                    sNSS = Convert.ToString(dgvAsegurados(0, dgvAsegurados.CurrentRow.Index).Value)
                    ' The name is built as given name, paternal surname, maternal surname, each
                    ' trimmed and joined by single spaces, e.g. "Ana", "Ruiz", "Paz" gives "Ana
                    ' Ruiz Paz".
                    sNombre = Trim(Convert.ToString(dgvAsegurados(3, dgvAsegurados.CurrentRow.Index).Value)) + " " + Trim(Convert.ToString(dgvAsegurados(1, dgvAsegurados.CurrentRow.Index).Value)) + " " + Trim(Convert.ToString(dgvAsegurados(2, dgvAsegurados.CurrentRow.Index).Value))
                Else
                    sNSS = ""
                    sNombre = ""
                End If

                ' Only the owner's top-level controls and their direct children are searched. The
                ' loop stops at the first container holding lblNombreAsegurado, or at a top-level
                ' control with that name, so a txtNSSAnterior found later is not set. Owner must
                ' be set.
                For Each ctrlCurrent In Me.Owner.Controls
                    If ctrlCurrent.Controls.Count > 0 Then
                        For Each ctrlSubCurrent In ctrlCurrent.Controls
                            If ctrlSubCurrent.Name = "lblNombreAsegurado" Then
                                ctrlSubCurrent.Text = sNombre
                                bCharge = True
                            End If
                            If ctrlSubCurrent.Name = "txtNSSAnterior" Then
                                ctrlSubCurrent.Text = sNSS
                            End If
                        Next ctrlSubCurrent
                        If bCharge = True Then Exit For
                    End If
                    If ctrlCurrent.Name = "txtNSSAnterior" Then ctrlCurrent.Text = sNSS
                    If ctrlCurrent.Name = "lblNombreAsegurado" Then
                        ctrlCurrent.Text = sNombre
                        Exit For
                    End If
                Next
            End If
            Me.Close()
        Catch ex As Exception
            ' Any failure is rethrown with the handler name and the full exception text, and the
            ' dialog stays open.
            Throw New Exception("btnAceptar :" & ex.ToString)
        End Try
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub dgvBuscaNinoCurp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvAsegurados.DoubleClick
        ' Double-clicking the grid behaves exactly like pressing Accept.
        btnAceptar_Click(sender, e)
    End Sub

#End Region

End Class
