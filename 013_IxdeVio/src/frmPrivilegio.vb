' A Windows form for creating profiles and linking a profile to a permission. On load it fills two
' combo boxes from lookup commands. Adding a profile runs an insert command and then reloads the
' profile list. Associating inserts a privilege built from the selected values of both combo
' boxes. Each command result goes into the form-level dc collection; any non-empty collection
' opens the error form (sorted by severity first) when it holds fatal entries, or the validation
' form otherwise.
Imports System.Data.SqlClient
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Command.AccesoComun

Public Class frmPrivilegio


    ''' <summary>
    ''' Binds the profile list so each item shows sDescripcion while SelectedValue returns
    ''' sOIDPerfil, which btnAsociar_Click reads as the profile id.
    ''' </summary>
    Private Sub CargaPerfilesCBox()
        Dim perfilDto As PerfilDto = New PerfilDto()
        Dim perfilList As List(Of PerfilDto) = New List(Of PerfilDto)()
        Dim buscarPerfilCmd As AccesoComunBuscarPerfilCmd = New AccesoComunBuscarPerfilCmd(perfilDto)
        dc = buscarPerfilCmd.Execute()
        ' A non-empty dc means the command reported problems, so the result list is never read or
        ' bound then and the combo keeps its previous contents.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Privilegio", "- Carga Perfil :", dc)
            Else
                RedirectToValidationForm("Privilegio", "- Carga Perfil :", dc)
            End If
        Else
            perfilList = buscarPerfilCmd.GetResult()
            cmbPerfiles.ValueMember = "sOIDPerfil"
            cmbPerfiles.DisplayMember = "sDescripcion"
            cmbPerfiles.DataSource = perfilList
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the profile loader, but SelectedValue yields sOIDPermiso for the
    ''' association.
    ''' </summary>
    Private Sub CargaPermisosCBox()
        Dim permisoDto As PermisoDto = New PermisoDto()
        Dim permisoList As List(Of PermisoDto) = New List(Of PermisoDto)()
        Dim buscarPermisoCmd As AccesoComunBuscarPermisosCmd = New AccesoComunBuscarPermisosCmd(permisoDto)
        dc = buscarPermisoCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Privilegio", "- Carga Permisos :", dc)
            Else
                RedirectToValidationForm("Privilegio", "- Carga Permisos :", dc)
            End If
        Else
            permisoList = buscarPermisoCmd.GetResult()
            cmbPermisos.ValueMember = "sOIDPermiso"
            cmbPermisos.DisplayMember = "sDescripcion"
            cmbPermisos.DataSource = permisoList
        End If

    End Sub


    ''' <summary>
    ''' Profiles load before permissions, and each loader reports its own failures, so one load can
    ''' fail while the other still fills its combo.
    ''' </summary>
    Private Sub frmPrivilegios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargaPerfilesCBox()
        CargaPermisosCBox()

    End Sub

    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        Dim chkPerm As Boolean
        Dim perfilDto As PerfilDto = New PerfilDto()
        Dim insertaPerfilCmd As AccesoComunInsertaPerfilCmd = New AccesoComunInsertaPerfilCmd(perfilDto)

        If chkRolPrm.Checked Then
            chkPerm = True
        Else
            chkPerm = False
        End If

        ' The new profile is sent with an empty sOIDPerfil, together with the typed name and the
        ' permanence flag.
        perfilDto.sOIDPerfil = ""
        perfilDto.sDescripcion = txtNombre.Text
        perfilDto.siIsPermanente = chkPerm
        dc = insertaPerfilCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Asinación de Privilegios y Roles", "- Agregar Privilegio :", dc)
            Else
                RedirectToValidationForm("Asinación de Privilegios y Roles", "- Agregar Privilegio :", dc)
            End If
        Else
            ' Reloading lets the new profile be picked in cmbPerfiles and associated right away.
            CargaPerfilesCBox()
        End If
    End Sub

    Private Sub btnAsociar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAsociar.Click
        Dim Privilegio As PrivilegioDto = New PrivilegioDto()
        Dim insertarPrivilegioCmd As AccesoComunInsertaPrivilegioCmd = New AccesoComunInsertaPrivilegioCmd(Privilegio)

        Privilegio.sOIDPerfil = CStr(cmbPerfiles.SelectedValue)
        ' Every association made from this form uses the fixed group id "0000".
        Privilegio.sOIDGrupo = "0000"
        Privilegio.sOIDPermiso = CStr(cmbPermisos.SelectedValue)

        dc = insertarPrivilegioCmd.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Asinación de Privilegios y Roles", "- Asociar Privilegio :", dc)
            Else
                RedirectToValidationForm("Asinación de Privilegios y Roles", "- Asociar Privilegio :", dc)
            End If
        Else
            ' Confirmation shows only when the insert returned no messages at all.
            MsgBox("Se agregó el privilegio ", MsgBoxStyle.Information, "Asinación de Privilegios y Roles")

        End If

    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
