' Windows form for administering access: profiles, persons, privileges that pair a profile with a
' permission, and login identities that tie a person to a profile, each on its own tab of
' tcAcceso. The shared Agregar, Modificar and Eliminar buttons dispatch on the selected tab's
' name, first to a Valida* check and then to an action routine, and Brincar_Click enables only the
' buttons each tab supports. Each action builds a DTO from the controls, runs an AccesoComun
' command and stores its message collection in dc. A non-empty dc goes to the error form when
' fatal and to the validation form otherwise; an empty dc reloads the affected grid or combo.
' Option Compare Text makes the = and <> string comparisons below, including the Select Case on
' tab names, ignore case.
Option Compare Text
Imports BELDETOR.Command
Imports BELDETOR.Command.AccesoComun
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Dto.AccesoComun
Imports IxdeVio.Text
Public Class frmAdminAcceso
    Inherits AbstractForm

    ''' <summary>
    ''' Empty person DTO passed to CargaPersonaCBox on load; AgregaPersona, EliminaPersona and
    ''' ModificaPersona declare locals of the same name that shadow it.
    ''' </summary>
    Private dtoPersona As New PersonaDto()

#Region "Procedimientos para la pestaña Perfiles"

    ''' <summary>
    ''' Inserts a profile from txtNombre and chkExpira; callers run ValidaPerfil first. On success
    ''' CargaPerfil reloads the grid before the confirmation appears, so the new row is already
    ''' listed.
    ''' </summary>
    Private Sub AgregaPerfil()
        Dim sqlInsertaPerfil As AccesoComunInsertarPerfilCmd
        Dim dto As New PerfilDto()
        Dim fijo As Integer
        ' A checked box stores 1 in siIsPermanente and an unchecked one stores 0;
        ' RefrescaGridPerfiles reverses this by checking the box for any nonzero value.
        If chkExpira.Checked Then
            fijo = 1
        Else
            fijo = 0
        End If
        dto.sDescripcion = txtNombre.Text
        dto.siIsPermanente = fijo
        sqlInsertaPerfil = New AccesoComunInsertarPerfilCmd(dto)
        dc = sqlInsertaPerfil.Execute()
        ' Any message at all counts as failure: fatal ones are sorted by severity and go to the
        ' error form, the rest go to the validation form, and no reload happens.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Acceso Común", "- Agregar Perfil :", dc)
            Else
                RedirectToValidationForm("Acceso Común", "- Agregar Perfil :", dc)
            End If
        Else
            CargaPerfil()
            MessageBox.Show("Perfil creado exitosamente")
        End If
    End Sub
    ''' <summary>
    ''' Copies the selected profile into the edit fields. The grid's DataTable is rebuilt into a
    ''' PerfilDto list on every call, so list index i matches table row i; with no current row the
    ''' first profile is shown.
    ''' </summary>
    Private Sub RefrescaGridPerfiles()
        Dim perfiles = DataTableToLista(dgvPerfiles.DataSource)
        Dim perfil As PerfilDto
        If Not IsNothing(dgvPerfiles.CurrentRow) Then
            ' The current row's table row gives the list index, so a sorted grid still finds it.
            perfil = perfiles(dgvPerfiles.DataSource.Rows.IndexOf(dgvPerfiles.CurrentRow.DataBoundItem.Row))
        ElseIf perfiles.Count > 0 Then
            perfil = perfiles(0)
        Else
            ' No profiles yet: nothing to show.
            Exit Sub
        End If
        txtNombre.Text = perfil.sDescripcion
        chkExpira.Checked = perfil.siIsPermanente <> 0
    End Sub
    ''' <summary>
    ''' Reloads the profile grid from AccesoComunBuscarPerfilDVCmd. The list is turned into a
    ''' DataTable because RefrescaGridPerfiles and ModificaPerfil read DataSource back as a table
    ''' and index into its Rows.
    ''' </summary>
    Private Sub CargaPerfil()
        Dim sqlBuscaPerfil As New AccesoComunBuscarPerfilDVCmd()
        Dim listaPerfil As New List(Of PerfilDto)
        dc = sqlBuscaPerfil.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Acceso Común", "- Carga Perfil :", dc)
            Else
                RedirectToValidationForm("Acceso Común", "- Carga Perfil :", dc)
            End If
        Else
            Dim oTable As DataTable = ListToTable(Of PerfilDto).ListToDatatable(sqlBuscaPerfil.GetResult())
            ' Only the first column is bound explicitly, to the description.
            dgvPerfiles.Columns(0).DataPropertyName = "sDescripcion"
            dgvPerfiles.DataSource = oTable

            dgvPerfiles.Refresh()
            ' Profiles-tab button state: add and modify enabled, delete disabled; on load this
            ' becomes the initial state of the buttons.
            AsignaPermisos(True, True, False)
        End If
    End Sub
    ''' <summary>
    ''' Returns False when the name is blank or when HayErrores reports a non-empty message for
    ''' txtNombre; a blank name is also marked next to the field.
    ''' </summary>
    Function ValidaPerfil() As Boolean
        Dim bOK As Boolean = True
        If txtNombre.Text.Trim = "" Then
            txtNombre.ep.SetError(txtNombre, "Campo requerido")
            bOK = False
        End If
        If txtNombre.HayErrores(txtNombre) <> "" Then bOK = False
        Return bOK
    End Function
    ''' <summary>
    ''' Updates the description of the current grid row's profile. The other fields of dto come from
    ''' the table, where DataTableToLista has turned DBNull columns into empty strings.
    ''' </summary>
    Private Sub ModificaPerfil()
        Dim dto As PerfilDto
        Dim updatePerfilCmd
        Dim chk As Integer
        Dim perfiles = DataTableToLista(dgvPerfiles.DataSource)
        Dim Tabla As New Data.DataView
        Try
            ' Needs a current row in dgvPerfiles; with none, CurrentRow is Nothing and the
            ' resulting exception ends in the Catch below.
            dto = perfiles(dgvPerfiles.DataSource.Rows.IndexOf(dgvPerfiles.CurrentRow.DataBoundItem.Row))
            dto.sDescripcion = txtNombre.Text
            If chkExpira.Checked Then
                chk = 1
            Else
                chk = 0
            End If
            updatePerfilCmd = New AccesoComunActualizarPerfilCmd(dto)
            dc = updatePerfilCmd.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Acceso Común", "- Modifica Perfil :", dc)
                    Exit Sub
                Else
                    RedirectToValidationForm("Acceso Común", "- Modifica Perfil :", dc)
                    Exit Sub
                End If
            End If
            MessageBox.Show("Perfil actualizado exitosamente")
            ' Clearing also reloads the grid, so the edited description is shown as the command
            ' result returns it, not as typed.
            LimpiaPerfil()
        Catch ex As Exception
            ' Any exception, including one from Execute, is rethrown as a plain Exception whose
            ' message carries the full original text.
            Throw New Exception("EliminaPerfil " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Empties the edit fields and reloads the profile grid through CargaPerfil.
    ''' </summary>
    Private Sub LimpiaPerfil()
        txtNombre.Text = ""
        chkExpira.Checked = False
        CargaPerfil()
    End Sub
#End Region

#Region "Procedimientos para la pestaña Privilegios"

    ''' <summary>
    ''' Fills cmbPermisos from AccesoComunBuscarPermisosCmd, run with an empty PermisoDto; its
    ''' selected value, sOIDPermiso, feeds AgregarPrivilegio.
    ''' </summary>
    Private Sub CargaPermisosCBox()
        Dim lPermisos As List(Of PermisoDto)
        Dim dtoPermiso As New PermisoDto
        Dim sqlBuscaPermisos As New AccesoComunBuscarPermisosCmd(dtoPermiso)
        Dim listaPermiso As New List(Of PermisoDto)

        dc = sqlBuscaPermisos.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Administración de Acceso", "- Carga Permisos :", dc)
            Else
                RedirectToValidationForm("Administración de Acceso", "- Carga Permisos :", dc)
            End If
        Else
            lPermisos = sqlBuscaPermisos.GetResult()

            ' ValueMember and DisplayMember are set before DataSource, so the binding uses them as
            ' soon as the list is attached.
            cmbPermisos.ValueMember = "sOIDPermiso"
            cmbPermisos.DisplayMember = "sDescripcion"
            cmbPermisos.DataSource = lPermisos
        End If
    End Sub
    ''' <summary>
    ''' Reloads the privileges grid; rows are PrivilegioExtendedDto, so they carry the profile and
    ''' permission descriptions shown in the two columns.
    ''' </summary>
    Private Sub CargaPrivilegio()
        Dim lPrivilegios As List(Of PrivilegioExtendedDto)
        Dim oTable As DataTable
        Dim privilegioDto As New PrivilegioExtendedDto
        Dim sqlBuscaPrivilegio As New AccesoComunBuscarPrivilegioCmd(privilegioDto)
        Dim listaPrivilegio As New List(Of PrivilegioExtendedDto)

        dc = sqlBuscaPrivilegio.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Administración de Acceso", "- Carga Privilegio :", dc)
            Else
                RedirectToValidationForm("Administración de Acceso", "- Carga Privilegio :", dc)
            End If
        Else
            lPrivilegios = sqlBuscaPrivilegio.GetResult()

            oTable = ListToTable(Of PrivilegioExtendedDto).ListToDatatable(lPrivilegios)

            dgvPrivilegios.Columns(0).DataPropertyName = "sDescripcionPerfil"
            dgvPrivilegios.Columns(1).DataPropertyName = "sDescripcionPermiso"
            dgvPrivilegios.DataSource = oTable


            dgvPrivilegios.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Links the profile chosen in cmbPerfiles to the permission chosen in cmbPermisos. btnAgregar
    ''' calls this with no validation step, so the two SelectedValue reads are the only inputs.
    ''' </summary>
    Private Sub AgregarPrivilegio()
        Dim dtoPrivilegios As New PrivilegioDto
        dtoPrivilegios.sOIDPerfil = cmbPerfiles.SelectedValue
        ' Every privilege created here gets this same fixed group literal.
        dtoPrivilegios.sOIDGrupo = "0000"
        dtoPrivilegios.sOIDPermiso = cmbPermisos.SelectedValue
        Dim sqlPrivilegio As New AccesoComunInsertarPrivilegioCmd(dtoPrivilegios)
        dc = sqlPrivilegio.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Administración de Acceso", "- Agregar Privilegio :", dc)
            Else
                RedirectToValidationForm("Administración de Acceso", "- Agregar Privilegio :", dc)
            End If
        Else
            MsgBox("Se agregó el privilegio ", MsgBoxStyle.Information, "Administración de Acceso")
            ' After success the grid is reloaded, so the new profile-permission pair is listed.
            CargaPrivilegio()
        End If
    End Sub

#End Region

#Region "Procedimientos para la pestaña Personas"
    ''' <summary>
    ''' Only first name and paternal surname are required; maternal surname, e-mail and date pass
    ''' through unchecked.
    ''' </summary>
    Function ValidaPersona() As Boolean
        Dim bOK As Boolean = True
        If txtNombrePersona.Text.Trim = "" Then
            txtNombrePersona.ep.SetError(txtNombrePersona, "Campo requerido")
            bOK = False
        End If
        If txtAPaternoPersona.Text.Trim = "" Then
            txtAPaternoPersona.ep.SetError(txtAPaternoPersona, "Campo requerido")
            bOK = False
        End If
        Return bOK
    End Function
    ''' <summary>
    ''' Inserts a new person with an empty sOIDPersona. The fields are copied into dtoPersona after
    ''' the command is constructed with it, and Execute runs only once all of them are set.
    ''' </summary>
    Private Sub AgregaPersona()
        Dim dtoPersona As New PersonaDto
        Dim sqlInsertarPersona As New AccesoComunInsertarPersonaCmd(dtoPersona)
        dtoPersona.sOIDPersona = ""
        dtoPersona.sNombre = txtNombrePersona.Text
        dtoPersona.sAp_pat = txtAPaternoPersona.Text
        dtoPersona.sAp_mat = txtAMaternoPersona.Text
        dtoPersona.sEMail = txtEmailPersona.Text
        dtoPersona.dFechaAlta = dtFechaAltaPersona.Text
        dc = sqlInsertarPersona.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Administración de Acceso", "- Agrega Persona :", dc)
            Else
                RedirectToValidationForm("Administración de Acceso", "- Agrega Persona :", dc)
            End If
        Else
            'Ok
            MsgBox("Se agregó a " & txtNombrePersona.Text & " con éxito", MsgBoxStyle.Information, "Administración de Acceso")
            ' On success the form is cleared and cboPersona is reloaded, so the assignment tab
            ' lists the new person.
            LimpiaPersonas()
            dtoPersona = New PersonaDto()
            CargaPersonaCBox(dtoPersona)
        End If
    End Sub
    ''' <summary>
    ''' Deletes the person whose key is in txtOIDPersona; an empty key only shows a prompt and runs
    ''' no command.
    ''' </summary>
    Private Sub EliminaPersona()
        Dim dtoPersona As New PersonaDto
        Dim sqlEliminarPersona As New AccesoComunEliminarPersonaCmd(dtoPersona)
        If txtOIDPersona.Text = String.Empty Then
            MsgBox("Seleccione una persona existente para eliminar", MsgBoxStyle.Information, "Administración de Acceso")
        Else
            dtoPersona.sOIDPersona = txtOIDPersona.Text
            dc = sqlEliminarPersona.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Administración de Acceso", "- Elimina Persona :", dc)
                Else
                    RedirectToValidationForm("Administración de Acceso", "- Elimina Persona :", dc)
                End If
            Else
                'Eliminado
                MsgBox(txtNombrePersona.Text & " ha sido eliminado", MsgBoxStyle.Information, "Administración de Acceso")
                ' The confirmation above reads txtNombrePersona before this line clears it;
                ' swapping the two would show an empty name.
                LimpiaPersonas()
                dtoPersona = New PersonaDto()
                CargaPersonaCBox(dtoPersona)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same field mapping as AgregaPersona, but takes the key from txtOIDPersona so the
    ''' command targets an existing person; ValidaPersona does not check that key.
    ''' </summary>
    Private Sub ModificaPersona()
        Dim dtoPersona As New PersonaDto
        Dim sqlActualizarPersona As New AccesoComunActualizarPersonaCmd(dtoPersona)
        dtoPersona.sOIDPersona = txtOIDPersona.Text
        dtoPersona.sNombre = txtNombrePersona.Text
        dtoPersona.sAp_pat = txtAPaternoPersona.Text
        dtoPersona.sAp_mat = txtAMaternoPersona.Text
        dtoPersona.sEMail = txtEmailPersona.Text
        dtoPersona.dFechaAlta = dtFechaAltaPersona.Text
        dc = sqlActualizarPersona.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Administración de Acceso", "- Modifica Persona :", dc)
            Else
                RedirectToValidationForm("Administración de Acceso", "- Modifica Persona :", dc)
            End If
        Else
            'Se modificó
            MsgBox("Se modificaron los datos de " & txtNombrePersona.Text & " con éxito", MsgBoxStyle.Information, "Administración de Acceso")
            LimpiaPersonas()
            dtoPersona = New PersonaDto()
            CargaPersonaCBox(dtoPersona)
        End If
    End Sub
    ''' <summary>
    ''' Clears the key and text fields; dtFechaAltaPersona keeps its value.
    ''' </summary>
    Private Sub LimpiaPersonas()
        txtOIDPersona.Text = ""
        txtNombrePersona.Text = ""
        txtAPaternoPersona.Text = ""
        txtAMaternoPersona.Text = ""
        txtEmailPersona.Text = ""
    End Sub
    ''' <summary>
    ''' Reloads cboPersona from AccesoComunCargarPersonaCmd. Rebinding can raise
    ''' cboPersona_SelectedIndexChanged, which clears the credential fields.
    ''' </summary>
    Private Sub CargaPersonaCBox(ByVal dto As PersonaDto)
        Dim lPersonas As List(Of PersonaDto)
        Dim sqlBuscaPersonas As New AccesoComunCargarPersonaCmd()
        Dim listaPersona As New List(Of PersonaDto)

        dc = sqlBuscaPersonas.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Administración de Acceso", "- Carga Persona :", dc)
            Else
                RedirectToValidationForm("Administración de Acceso", "- Carga Persona :", dc)
            End If
        Else
            lPersonas = sqlBuscaPersonas.GetResult()

            cboPersona.ValueMember = "soidPersona"
            cboPersona.DisplayMember = "snombre"
            cboPersona.DataSource = lPersonas
        End If
    End Sub

#End Region

#Region "Procedimientos para la pestaña Asignación"

    ''' <summary>
    ''' Loads profiles once and binds the same list to cmbPerfiles on the privileges tab and to
    ''' cboPerfil on the assignment tab.
    ''' </summary>
    Private Sub CargaPerfilesCBox()
        Dim lPerfiles As List(Of PerfilDto)
        Dim perfil As New PerfilDto
        Dim sqlBuscaPerfiles As New AccesoComunBuscarPerfilCmd(perfil)
        Dim listaPerfil As New List(Of PerfilDto)

        dc = sqlBuscaPerfiles.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Administración de Acceso", "- Carga Perfil :", dc)
            Else
                RedirectToValidationForm("Administración de Acceso", "- Carga Perfil :", dc)
            End If
        Else
            lPerfiles = sqlBuscaPerfiles.GetResult()

            cmbPerfiles.ValueMember = "sOIDPerfil"
            cmbPerfiles.DisplayMember = "sDescripcion"
            cmbPerfiles.DataSource = lPerfiles

            ' Both combos use the same list within the form's BindingContext, so they share one
            ' currency position: picking a profile in either one moves the other.
            cboPerfil.ValueMember = "sOIDPerfil"
            cboPerfil.DisplayMember = "sDescripcion"
            cboPerfil.DataSource = lPerfiles
        End If
    End Sub
    ''' <summary>
    ''' All checks run, so every failing field gets its mark at once. Example: txtPwd "abc" with
    ''' txtPwd2 blank sets "Campo requerido" on txtPwd2, then the mismatch check replaces it with
    ''' "No coincide el password".
    ''' </summary>
    Function ValidaIdentidad() As Boolean
        Dim bOK As Boolean = True
        If txtLogin.Text.Trim = "" Then
            txtLogin.ep.SetError(txtLogin, "Campo requerido")
            bOK = False
        End If
        If txtPwd.Text.Trim = "" Then
            txtPwd.ep.SetError(txtPwd, "Campo requerido")
            bOK = False
        End If
        If txtPwd2.Text.Trim = "" Then
            txtPwd2.ep.SetError(txtPwd2, "Campo requerido")
            bOK = False
        End If
        ' Under Option Compare Text this ignores case, so "Abc" and "abc" pass here;
        ' AgregarIdentidad and ModificaIdentidad then compare with String.Equals, which is
        ' case-sensitive, and reject that pair.
        If txtPwd.Text <> txtPwd2.Text Then
            txtPwd2.ep.SetError(txtPwd2, "No coincide el password")
            bOK = False
        End If
        Return bOK
    End Function
    ''' <summary>
    ''' Creates a login for the person in cboPersona under the profile in cboPerfil, marked active,
    ''' with dTiempoVida set to the current time and sFecPwd taken from dtpExpPwd.
    ''' </summary>
    Sub AgregarIdentidad()
        Dim dtoIdentidad As New IdentidadDto
        Try
            ' Exceptions thrown here or by the command are caught below and shown with their full
            ' text instead of propagating.
            If Not txtPwd.Text.Equals(txtPwd2.Text) Then Throw New Exception("La confirmación del Password no coincide con el original")
            dtoIdentidad.sOIDPersona = cboPersona.SelectedValue
            dtoIdentidad.sOIDPerfil = cboPerfil.SelectedValue
            dtoIdentidad.sLogin = txtLogin.Text
            dtoIdentidad.sPwd = txtPwd.Text
            dtoIdentidad.sConfirmPwd = txtPwd2.Text
            dtoIdentidad.dTiempoVida = DateTime.Now
            dtoIdentidad.sFecPwd = dtpExpPwd.Value
            dtoIdentidad.sActivo = "1"
            Dim sqlIdentidad As New AccesoComunInsertaIdentidadCmd(dtoIdentidad)
            dc = sqlIdentidad.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Administración de Acceso", "- Agregar Identidad :", dc)
                    ' Exit Sub skips the clearing after End Try, so on command messages the typed
                    ' login and passwords stay for correction; they are cleared only after success
                    ' or an exception.
                    Exit Sub
                Else
                    RedirectToValidationForm("Administración de Acceso", "- Agregar Identidad :", dc)
                    Exit Sub
                End If
            Else
                MsgBox("Usuario registrado satisfactoriamente", MsgBoxStyle.Information, "Administración de Acceso")
            End If
        Catch ex As Exception
            MsgBox("Aviso: " & ex.ToString, MsgBoxStyle.Critical, "Administración de Acceso")
        End Try
        txtLogin.Text = ""
        txtPwd.Text = ""
        txtPwd2.Text = ""
    End Sub

    ''' <summary>
    ''' Mirrors AgregarIdentidad with the update command and without sConfirmPwd; the same Exit Sub
    ''' paths keep the fields when the command returns messages.
    ''' </summary>
    Private Sub ModificaIdentidad()
        Dim dtoIdentidad As New IdentidadDto
        Try
            If Not txtPwd.Text.Equals(txtPwd2.Text) Then Throw New Exception("La confirmación del Password no coincide con el original")
            dtoIdentidad.sOIDPersona = cboPersona.SelectedValue
            dtoIdentidad.sOIDPerfil = cboPerfil.SelectedValue
            dtoIdentidad.sLogin = txtLogin.Text
            dtoIdentidad.sPwd = txtPwd.Text
            dtoIdentidad.dTiempoVida = DateTime.Now
            dtoIdentidad.sFecPwd = dtpExpPwd.Value
            dtoIdentidad.sActivo = "1"
            Dim sqlUpdateIdentidad As New AccesoComunActualizaIdentidadCmd(dtoIdentidad)
            dc = sqlUpdateIdentidad.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Administración de Acceso", "- Modifica Identidad :", dc)
                    Exit Sub
                Else
                    RedirectToValidationForm("Administración de Acceso", "- Modifica Identidad :", dc)
                    Exit Sub
                End If
            Else
                MsgBox("Usuario actualizado satisfactoriamente", MsgBoxStyle.Information, "Administración de Acceso")
            End If
        Catch ex As Exception
            MsgBox("Aviso: " & ex.ToString, MsgBoxStyle.Critical, "Administraciónde de Acceso")
        End Try
        txtLogin.Text = ""
        txtPwd.Text = ""
        txtPwd2.Text = ""
    End Sub

    ''' <summary>
    ''' Fully resets the assignment tab: removes the field error marks, deselects both combos and
    ''' empties the credentials.
    ''' </summary>
    Private Sub LimpiaIdentidad()
        txtLogin.ep.SetError(txtLogin, Nothing)
        txtPwd.ep.SetError(txtPwd, Nothing)
        txtPwd2.ep.SetError(txtPwd2, Nothing)
        ' Setting -1 raises cboPersona_SelectedIndexChanged, which clears the same three text
        ' boxes as the lines below.
        cboPersona.SelectedIndex = -1
        cboPerfil.SelectedIndex = -1
        txtLogin.Text = ""
        txtPwd.Text = ""
        txtPwd2.Text = ""
    End Sub

#End Region

    ''' <summary>
    ''' Fills every combo and grid before the first display. RefrescaGridPerfiles must come after
    ''' CargaPerfil, which puts the DataTable it reads into dgvPerfiles.DataSource.
    ''' </summary>
    Private Sub frmAdminAcceso_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Cargar cosas
        CargaPerfilesCBox()
        CargaPersonaCBox(dtoPersona)
        CargaPermisosCBox()
        CargaPrivilegio()
        CargaPerfil()
        RefrescaGridPerfiles()
        ' The grids are display-only; edits go through the text fields and the shared buttons.
        dgvPerfiles.ReadOnly=True
        dgvPrivilegios.ReadOnly=True
    End Sub

    ''' <summary>
    ''' Resets the assignment fields, then opens frmUsuario modally with this form as owner.
    ''' </summary>
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        LimpiaIdentidad()
        Dim fU As New frmUsuario
        fU.Owner = Me
        fU.ShowDialog()
    End Sub

    ''' <summary>
    ''' Dispatches on the active tab; privileges have no validation step. bError is set only when a
    ''' Valida* function returns False, not when a command reports messages.
    ''' </summary>
    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        Dim bError As Boolean = False
        Select Case tcAcceso.SelectedTab.Name
            Case "tbPerfiles"
                If ValidaPerfil() Then AgregaPerfil() Else bError = True
            Case "tbPersonas"
                If ValidaPersona() Then AgregaPersona() Else bError = True
            Case "tbPrivilegios"
                AgregarPrivilegio()
            Case "tbAsignacion"
                If ValidaIdentidad() Then AgregarIdentidad() Else bError = True
        End Select
        If bError Then MsgBox("Incidencia, posicione el mouse sobre el ícono rojo que aprece a un lado de los campos que tienen error para ver la descripción.", MsgBoxStyle.Exclamation, "Administración de Acceso")
    End Sub

    ''' <summary>
    ''' Only the persons tab supports deletion; on other tabs a click does nothing, matching
    ''' AsignaPermisos disabling the button there.
    ''' </summary>
    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        Select Case tcAcceso.SelectedTab.Name
            Case "tbPersonas"
                EliminaPersona()
        End Select
    End Sub

    ''' <summary>
    ''' Has no privileges case; on that tab AsignaPermisos disables this button, and a click would
    ''' do nothing.
    ''' </summary>
    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Dim bError As Boolean = False
        Select Case tcAcceso.SelectedTab.Name
            Case "tbPersonas"
                If ValidaPersona() Then ModificaPersona() Else bError = True
            Case "tbPerfiles"
                If ValidaPerfil() Then ModificaPerfil() Else bError = True
            Case "tbAsignacion"
                If ValidaIdentidad() Then ModificaIdentidad() Else bError = True
        End Select
        If bError Then MsgBox("Incidencia, posicione el mouse sobre el ícono rojo que aprece a un lado de los campos que tienen error para ver la descripción.", MsgBoxStyle.Exclamation, "Administración de Acceso")
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any change of person, including rebinding or deselection, discards the typed login and
    ''' passwords, so credentials typed for one person do not carry over to the next.
    ''' </summary>
    Private Sub cboPersona_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPersona.SelectedIndexChanged
        txtLogin.Text = ""
        txtPwd.Text = ""
        txtPwd2.Text = ""
    End Sub

    ''' <summary>
    ''' Runs on clicks on tcAcceso and sets the buttons per tab: persons get add, modify and delete;
    ''' profiles and assignment get add and modify; privileges get add only.
    ''' </summary>
    Private Sub Brincar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcAcceso.Click
        Select Case tcAcceso.SelectedTab.Name
            Case "tbPersonas"
                AsignaPermisos(True, True, True)
            Case "tbPerfiles"
                AsignaPermisos(True, True, False)
            Case "tbPrivilegios"
                AsignaPermisos(True, False, False)
            Case "tbAsignacion"
                AsignaPermisos(True, True, False)
        End Select
    End Sub

    ''' <summary>
    ''' Each flag sets the Enabled state of its button; called from Brincar_Click and CargaPerfil.
    ''' </summary>
    Private Sub AsignaPermisos(ByVal canAgregar As Boolean, ByVal canModificar As Boolean, ByVal canEliminar As Boolean)
        If canAgregar Then btnAgregar.Enabled = True Else btnAgregar.Enabled = False
        If canModificar Then btnModificar.Enabled = True Else btnModificar.Enabled = False
        If canEliminar Then btnEliminar.Enabled = True Else btnEliminar.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens frmBuscaPersona modally, owned by this form.
    ''' </summary>
    Private Sub btnBuscarPersona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarPersona.Click
        Dim fBP As New frmBuscaPersona
        fBP.Owner = Me
        fBP.ShowDialog()
    End Sub

    ''' <summary>
    ''' Can also fire when CargaPerfil rebinds the grid, so the edit fields follow the new current
    ''' row.
    ''' </summary>
    Private Sub dgvPerfiles_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvPerfiles.CurrentCellChanged
        RefrescaGridPerfiles()
    End Sub
    ''' <summary>
    ''' Rebuilds PerfilDto objects from the table by reflection: for each row, every public property
    ''' of PerfilDto is set from the column of the same name. A property with no matching column
    ''' makes the row lookup throw, and tabla must not be Nothing. Row order is kept, so result(i)
    ''' matches tabla.Rows(i).
    ''' </summary>
    Shared Function DataTableToLista(ByVal tabla As Data.DataTable) As List(Of PerfilDto)
        Dim result As New List(Of PerfilDto)
        Dim genericType As Type = GetType(PerfilDto)
        For countRows As Integer = 0 To tabla.Rows.Count - 1
            Dim objt As New PerfilDto
            For Each propi As System.Reflection.PropertyInfo In genericType.GetProperties()
                ' DBNull cells become empty strings through ValorDefault; other values are
                ' assigned as read.
                propi.SetValue(objt, ValorDefault(tabla.Rows(countRows).Item(propi.Name)), Nothing)
            Next
            result.Add(objt)
        Next
        Return result
    End Function
    ''' <summary>
    ''' Maps DBNull to "" and returns anything else unchanged. Example: a NULL sDescripcion cell
    ''' yields "", which RefrescaGridPerfiles shows as an empty txtNombre.
    ''' </summary>
    Private Shared Function ValorDefault(ByVal objeto As Object) As Object
        If Convert.IsDBNull(objeto) Then
            Return ""
        Else
            Return objeto
        End If
    End Function
End Class
