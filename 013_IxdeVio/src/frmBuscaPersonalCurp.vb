' Lookup dialog that searches staff by CURP and name fields and hands the chosen row back to its
' owner form. Each filter box updates a shared PersonalDto and reruns BuscarPersonal.
' BuscarPersonal executes PersonalBuscarPersonalCurpCmd and either routes its messages to an error
' or validation form or binds the results to the grid. Accepting, by button or grid double-click,
' copies the current row's cells into owner-form controls found by name, then closes the dialog.
' Option Compare Text makes the string comparisons here case-insensitive.
Option Compare Text
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Personal
Imports BELDETOR.Command.Personal
Imports IxdeVio.Util
Imports BELDETOR.Framework.Exceptions

Public Class frmBuscaPersonalCurp
    ''' <summary>
    ''' Filter state shared by the load handler and all four text boxes; each search sends the whole
    ''' DTO, so filters typed in different boxes combine.
    ''' </summary>
    Dim dtoPersonal As New PersonalDto

    Private Sub frmBuscaNinoCurp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs a first search with the freshly started DTO so the grid is populated before any
        ' typing.
        dtoPersonal.StartNullDto()
        BuscarPersonal(dtoPersonal)
    End Sub
    Private Sub BuscarPersonal(ByVal dto As PersonalDto)
        Dim lNinosExt As New List(Of PersonalExtendedDto)
        Dim Cmd As New PersonalBuscarPersonalCurpCmd(dto)
        ' dc receives the command's messages. Any message at all skips grid loading, and
        ' HasFatalErrors chooses between the error form and the validation form.
        dc = Cmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                ' Messages are sorted by severity before the error form shows them.
                dc.OrderBySeverity()
                RedirectToErrorForm("Búsqueda de Personal por CURP", "- Cargar Personal :", dc)
            Else
                RedirectToValidationForm("Búsqueda de Personal por CURP", "- Cargar Personal :", dc)
            End If
        Else
            ' Only reached when the command returned no messages.
            lNinosExt = Cmd.GetResultPersonal

            ' Converted to a DataTable so the grid can bind each column by property name through
            ' DataPropertyName.
            Dim dtResult As DataTable = ListToTable(Of PersonalExtendedDto).ListToDatatable(lNinosExt)

            ' AutoGenerateColumns is off, so each designer column shows data only through the
            ' DataPropertyName set below. These names must match PersonalExtendedDto properties.
            'cargando el grid
            dgvBuscaPersonalCurp.Columns(0).DataPropertyName = "sCurp"
            dgvBuscaPersonalCurp.Columns(1).DataPropertyName = "sApellidoPaterno"
            dgvBuscaPersonalCurp.Columns(2).DataPropertyName = "sApellidoMaterno"
            dgvBuscaPersonalCurp.Columns(3).DataPropertyName = "sNombre"
            dgvBuscaPersonalCurp.Columns(4).DataPropertyName = "sDescCategoria"
            dgvBuscaPersonalCurp.Columns(5).DataPropertyName = "sDescSala"
            dgvBuscaPersonalCurp.DataSource = dtResult
            dgvBuscaPersonalCurp.Refresh()
        End If
    End Sub

    Private Sub txtApellidoPaterno_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtApellidoPaterno.TextChanged
        ' Under Option Compare Text this comparison ignores case, and an empty box equals a
        ' Nothing field, so clearing an already empty filter does not rerun the search.
        If txtApellidoPaterno.Text.ToLower <> dtoPersonal.sApellidoPaterno Then
            ' An empty box is stored as Nothing rather than an empty string; the other three
            ' handlers follow the same pattern.
            dtoPersonal.sApellidoPaterno = IIf(txtApellidoPaterno.Text = "", Nothing, txtApellidoPaterno.Text)
            BuscarPersonal(dtoPersonal)
        End If
    End Sub
    Private Sub txtApellidoMaterno_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtApellidoMaterno.TextChanged
        If txtApellidoMaterno.Text.ToLower <> dtoPersonal.sApellidoMaterno Then
            dtoPersonal.sApellidoMaterno = IIf(txtApellidoMaterno.Text = "", Nothing, txtApellidoMaterno.Text)
            BuscarPersonal(dtoPersonal)
        End If
    End Sub
    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtNombre.TextChanged
        If txtNombre.Text.ToLower <> dtoPersonal.sNombre Then
            dtoPersonal.sNombre = IIf(txtNombre.Text = "", Nothing, txtNombre.Text)
            BuscarPersonal(dtoPersonal)
        End If
    End Sub
    Private Sub txtCurp_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtCurp.TextChanged
        If txtCurp.Text.ToLower <> dtoPersonal.sCurp Then
            dtoPersonal.sCurp = IIf(txtCurp.Text = "", Nothing, txtCurp.Text)
            BuscarPersonal(dtoPersonal)
        End If
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Try
            Dim sCurp, sNombre, sCategoria, sSalaAtencion As String
            ' With no rows, nothing is copied and the dialog just closes.
            If dgvBuscaPersonalCurp.Rows.Count > 0 Then
                Dim ctlFrm As New Control
                Dim ctl2Frm As New Control
                Dim bEnd As Boolean = False
                If dgvBuscaPersonalCurp.CurrentRow.Index >= 0 Then
                    sCurp = Trim(dgvBuscaPersonalCurp.Item(0, dgvBuscaPersonalCurp.CurrentRow.Index).Value)
                    ' Columns 1 to 3 are joined with single spaces after trimming each one; for
                    ' example, cells " A", "B " and "C" give "A B C".
                    sNombre = Trim(dgvBuscaPersonalCurp.Item(1, dgvBuscaPersonalCurp.CurrentRow.Index).Value) & " " & Trim(dgvBuscaPersonalCurp.Item(2, dgvBuscaPersonalCurp.CurrentRow.Index).Value) & " " & Trim(dgvBuscaPersonalCurp.Item(3, dgvBuscaPersonalCurp.CurrentRow.Index).Value)
                    sCategoria = Trim(dgvBuscaPersonalCurp.Item(4, dgvBuscaPersonalCurp.CurrentRow.Index).Value)
                    sSalaAtencion = Trim(dgvBuscaPersonalCurp.Item(5, dgvBuscaPersonalCurp.CurrentRow.Index).Value)
                Else
                    sCurp = ""
                    sNombre = ""
                    sCategoria = ""
                    sSalaAtencion = ""
                End If

                ' Expects the dialog to have an Owner. Searches the owner's top-level controls
                ' and, for containers with more than one child, one level below them.
                For Each ctlFrm In Me.Owner.Controls
                    If ctlFrm.Controls.Count > 1 Then
                        For Each ctl2Frm In ctlFrm.Controls
                            ' Name matches are case-insensitive under Option Compare Text, so a
                            ' control named txtCurp also matches.
                            If ctl2Frm.Name = "txtCURP" Then ctl2Frm.Text = sCurp
                            If ctl2Frm.Name = "txtCategoria" Then ctl2Frm.Text = sCategoria
                            If ctl2Frm.Name = "txtSalaAtencion" Then ctl2Frm.Text = sSalaAtencion
                            If ctl2Frm.Name = "lblNombrePersonal" Then ctl2Frm.Text = sNombre
                        Next
                        If bEnd = True Then
                            Exit For
                        End If
                    End If
                    If ctlFrm.Name = "txtCURP" Then ctlFrm.Text = sCurp
                    If ctlFrm.Name = "txtCategoria" Then ctlFrm.Text = sCategoria
                    If ctlFrm.Name = "txtSalaAtencion" Then ctlFrm.Text = sSalaAtencion
                    If ctlFrm.Name = "lblNombrePersonal" Then ctlFrm.Text = sNombre
                Next
            End If
            Me.Close()
        Catch ex As Exception
            ' Any failure is rethrown as a plain Exception whose message holds the original's full
            ' text, prefixed with the handler name.
            Throw New Exception("btnAceptar :" & ex.ToString)
        End Try
    End Sub

    Private Sub dgvBuscaNinoCurp_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgvBuscaPersonalCurp.DoubleClick
        ' Double-clicking the grid accepts the current row exactly as the button does.
        btnAceptar_Click(sender, e)
    End Sub

End Class
