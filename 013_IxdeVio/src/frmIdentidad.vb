' Creates a login identity: a person and a profile are picked from two lists filled when the form
' loads, and the login, password, confirmation and expiry date are typed in. Each catalog load and
' the insert run a command whose Execute result is stored in dc. An empty dc counts as success. A
' non-empty dc goes to an error form when it holds fatal entries, otherwise to a validation form.
' The insert only runs after ValidaIdentidad passes.
Option Compare Text

Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Command.AccesoComun
Imports BELDETOR.Command

Public Class frmIdentidad

    ''' <summary>
    ''' Both loads write to the same dc, so after the form loads, dc holds the profile load's
    ''' result.
    ''' </summary>
    Private Sub frmIdentidad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call cargaPersonas()
        Call cargaPerfiles()
    End Sub

#Region "Carga Catalogos"
    Private Sub cargaPersonas()
        Dim cmd As New AccesoComunCargarPersonaCmd
        Dim lstPersona As New List(Of PersonaDto)
        dc = cmd.Execute()
        ' GetResult is read and bound to the list only when Execute returned no entries.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Call RedirectToErrorForm("Agregar Usuario", "- Carga Personas :", dc)
            Else
                Call RedirectToValidationForm("Agregar Usuario", "- Carga Personas :", dc)
            End If
        Else
            lstPersona = CType(cmd.GetResult, List(Of PersonaDto))
            ' SelectedValue later returns this soidPersona property, which btnAgregar_Click stores
            ' as sOIDPersona.
            cboPersonas.ValueMember = "soidPersona"
            cboPersonas.DisplayMember = "snombre"
            cboPersonas.DataSource = lstPersona
        End If
    End Sub
    Private Sub cargaPerfiles()
        Dim cmd As New AccesoComunCargarPerfilCmd
        Dim lstPerfiles As New List(Of PerfilDto)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Call RedirectToErrorForm("Agregar Usuario", "- Carga Perfiles :", dc)
            Else
                Call RedirectToValidationForm("Agregar Usuario", "- Carga Perfiles :", dc)
            End If
        Else
            lstPerfiles = CType(cmd.GetResult, List(Of PerfilDto))
            cboPerfiles.ValueMember = "sOIDPerfil"
            cboPerfiles.DisplayMember = "sDescripcion"
            cboPerfiles.DataSource = lstPerfiles
        End If

    End Sub
#End Region

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        If (ValidaIdentidad()) Then
            Dim _oid As IdentidadDto = New IdentidadDto()
            ' With nothing selected, SelectedValue is Nothing, and CType passes Nothing through to
            ' the field.
            _oid.sOIDPersona = CType(cboPersonas.SelectedValue, String)
            _oid.sOIDPerfil = CType(cboPerfiles.SelectedValue, String)
            _oid.sLogin = txtLogin.Text
            _oid.sPwd = txtPass.Text
            _oid.sConfirmPwd = txtConfirmPass.Text
            ' Parsing uses the current culture, and text it cannot read makes Convert.ToDateTime
            ' throw FormatException.
            _oid.dTiempoVida = Convert.ToDateTime(dateExpiPass.Text)
            ' CType formats the current time with the current culture's date format.
            _oid.sFecPwd = CType(System.DateTime.Now, String)
            _oid.sActivo = "1"
            Dim cmd As AccesoComunInsertaIdentidadCmd = New AccesoComunInsertaIdentidadCmd(_oid)
            dc = cmd.Execute()
            ' Either branch exits before the success message, so it shows only when dc is empty.
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Agregar Usuario", "- Agregar Identidad :", dc)
                    Exit Sub
                End If
                RedirectToValidationForm("Agregar Usuario", "- Agregar Identidad :", dc)
                Exit Sub
            End If
            MsgBox("Usuario registrado satisfactoriamente", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Agregar Usuario")
        End If
    End Sub

    Function ValidaIdentidad() As Boolean
        Dim bValida As Boolean = True
        ' None of the checks stop early, so every empty box gets its own error mark in a single
        ' pass.
        If (txtLogin.Text.Trim() = "") Then
            txtLogin.ep.SetError(txtLogin, "Campo requerido")
            bValida = False
        End If
        If (txtPass.Text.Trim() = "") Then
            txtPass.ep.SetError(txtPass, "Campo requerido")
            bValida = False
        End If
        If (txtConfirmPass.Text.Trim = "") Then
            txtConfirmPass.ep.SetError(txtConfirmPass, "Campo requerido")
            bValida = False
        End If
        ' A non-empty string from HayErrores counts as an error on that box, so it also blocks the
        ' insert.
        If txtLogin.HayErrores(txtLogin) <> "" Then bValida = False
        If txtPass.HayErrores(txtPass) <> "" Then bValida = False
        If txtConfirmPass.HayErrores(txtConfirmPass) <> "" Then bValida = False
        Return bValida
    End Function

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Closes the form without saving anything.
        Me.Close()
    End Sub
End Class
