Option Compare Text
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.AccesoComun
Imports BELDETOR.Command.AccesoComun

''' <summary>
''' Finds a user (login, person, profile) and hands it to the Asignación tab of frmAdminAcceso,
''' which opens this dialog as its owner.
''' </summary>
Public Class frmUsuario
    Inherits IxdeVio.AbstractForm

    ''' <summary>
    ''' Rows of the latest successful search. btnAceptar_Click picks the chosen user from this list
    ''' by the grid's current row index, so it must be the same list that is bound to the grid.
    ''' </summary>
    Private lstUsuarios As New List(Of PerfilExtendedDto)

    ''' <summary>
    ''' Runs the search once when the form opens, using whatever the four filter boxes hold at that
    ''' moment.
    ''' </summary>
    Private Sub frmUsuario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargarUsuarios()
    End Sub

    ''' <summary>
    ''' Copies the four filter boxes into a PerfilExtendedDto and runs the search. Any message in dc
    ''' stops the load, so the grid and lstUsuarios keep the previous result.
    ''' </summary>
    Private Sub CargarUsuarios()
        Dim filtro As New PerfilExtendedDto
        filtro.sNombre = txtNombre.Text
        filtro.sApellidoPaterno = txtApellidoPaterno.Text
        filtro.sApellidoMaterno = txtApellidoMaterno.Text
        filtro.sLogin = txtLogin.Text
        Dim cmdBuscar As New AccesoComunBuscarUsuarioCmd(filtro)
        dc = cmdBuscar.Execute()
        If dc.Count > 0 Then
            ' Fatal messages are sorted by severity and sent to the error form; any other messages
            ' are shown on the validation form.
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Buscar Usuario", "- Cargar Usuarios :", dc)
            Else
                RedirectToValidationForm("Buscar Usuario", "- Cargar Usuarios :", dc)
            End If
        Else
            lstUsuarios = cmdBuscar.GetResult()
            ' Columns are bound by position, so the grid's first five columns must stay in this
            ' order: login, name, both surnames, profile description.
            dgvUsuarios.Columns(0).DataPropertyName = "sLogin"
            dgvUsuarios.Columns(1).DataPropertyName = "sNombre"
            dgvUsuarios.Columns(2).DataPropertyName = "sApellidoPaterno"
            dgvUsuarios.Columns(3).DataPropertyName = "sApellidoMaterno"
            dgvUsuarios.Columns(4).DataPropertyName = "sDescripcion"
            dgvUsuarios.DataSource = lstUsuarios
            dgvUsuarios.Refresh()
        End If
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        CargarUsuarios()
    End Sub

    Private Sub dgvUsuarios_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvUsuarios.DoubleClick
        btnAceptar_Click(dgvUsuarios, e)
    End Sub

    ''' <summary>
    ''' The person and profile are chosen first: a change of person clears the login and passwords.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Stops here when there is no row, or when the row index has no matching item in
        ' lstUsuarios, so the lookup below cannot go out of range.
        If dgvUsuarios.CurrentRow Is Nothing OrElse dgvUsuarios.CurrentRow.Index < 0 OrElse dgvUsuarios.CurrentRow.Index >= lstUsuarios.Count Then
            MsgBox("Seleccione un usuario", MsgBoxStyle.Information, "Buscar Usuario")
            Exit Sub
        End If
        Dim usuario As PerfilExtendedDto = lstUsuarios(dgvUsuarios.CurrentRow.Index)
        ' Without a frmAdminAcceso owner nothing is copied, but the dialog still closes.
        Dim fAcceso As frmAdminAcceso = TryCast(Owner, frmAdminAcceso)
        If fAcceso IsNot Nothing Then
            ' The person combo shows the full name.
            Dim nombre As String = String.Join(" ", New String() {usuario.sNombre, usuario.sApellidoPaterno, usuario.sApellidoMaterno}.Where(Function(p) p IsNot Nothing AndAlso p.Trim() <> "").Select(Function(p) p.Trim()).ToArray())
            ' The name parts are trimmed and blank or missing ones dropped, so "Ana", " Pérez "
            ' and Nothing give "Ana Pérez". FindStringExact ignores case and returns -1 when
            ' nothing matches, which leaves the combo with no selection.
            fAcceso.cboPersona.SelectedIndex = fAcceso.cboPersona.FindStringExact(nombre)
            fAcceso.cboPerfil.SelectedIndex = fAcceso.cboPerfil.FindStringExact(usuario.sDescripcion)
            fAcceso.txtLogin.Text = usuario.sLogin
            ' Both password boxes get the stored password, so the confirmation box matches it.
            fAcceso.txtPwd.Text = usuario.sPwd
            fAcceso.txtPwd2.Text = usuario.sPwd
            ' DateTimePicker throws on a value outside MinDate to MaxDate. Such a date, for
            ' example an unset Date of year 1, leaves the picker's current value in place.
            If usuario.dTiempoVida >= fAcceso.dtpExpPwd.MinDate AndAlso usuario.dTiempoVida <= fAcceso.dtpExpPwd.MaxDate Then
                fAcceso.dtpExpPwd.Value = usuario.dTiempoVida
            End If
        End If
        Me.Close()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
