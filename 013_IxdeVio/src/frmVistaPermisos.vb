' Shows the permissions of a chosen profile: on load a command fills the profile combo box, and
' each selection change runs a search command whose results fill the grid. Both paths keep the
' command's messages in the shared dc field; any message stops the binding and opens the error
' form if one is fatal, otherwise the validation form.
Imports BELDETOR.Command.AccesoComun
Imports BELDETOR.Dto.PerfilDto
Imports BELDETOR.Dto.AccesoComun
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework
Imports BELDETOR.Command
Imports BELDETOR.Dto
Public Class frmVistaPermisos

#Region "EventosForm"
    Private Sub frmVistaPermisos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        cargaPerfiles()
    End Sub

#End Region

#Region "Metodos"

    ''' <summary>
    ''' Any message from the command leaves the combo box unbound.
    ''' </summary>
    Private Sub cargaPerfiles()
        Dim PreparaPerfilCmd As New AccesoComunCargarPerfilCmd
        Dim perfiles As List(Of PerfilDto) = New List(Of PerfilDto)
        dc = PreparaPerfilCmd.Execute()
        If dc.Count > 0 Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                ' Sorting by severity first orders the messages the error form receives.
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Consulta de Permisos", "- Carga Perfiles :", dc)
            Else
                Me.RedirectToValidationForm("Consulta de Permisos", "- Carga Perfiles :", dc)
            End If
        Else
            perfiles = PreparaPerfilCmd.GetResult()
            Dim perfilItem As New PerfilDto
            ' The placeholder sits at index 0 with OID 0, the same filter value the selection
            ' handler sends when index 0 is chosen.
            perfilItem.sOIDPerfil = 0
            perfilItem.sDescripcion = "Seleccione un perfiel"
            perfiles.Insert(0, perfilItem)
            Me.cboPerfiles.ValueMember = "sOIDPerfil"
            Me.cboPerfiles.DisplayMember = "sDescripcion"
            Me.cboPerfiles.DataSource = perfiles
        End If
    End Sub

#End Region

#Region "Eventos"


    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub cboPerfiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPerfiles.SelectedIndexChanged
        Dim permisoFiltro As PermisoExtendedDto = New PermisoExtendedDto
        ' Index 0 is the placeholder, so it sends 0 instead of the bound value.
        If (cboPerfiles.SelectedIndex <> 0) Then
            permisoFiltro.sOIDPerfil = cboPerfiles.SelectedValue
        Else
            permisoFiltro.sOIDPerfil = 0
        End If

        Dim cmd As AccesoComunBuscarPermisosVistaCmd = New AccesoComunBuscarPermisosVistaCmd(permisoFiltro)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            If (ErrorHandler.HasFatalErrors(dc)) Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Consulta de Permisos", "- Busca Permisos :", dc)
            Else
                Me.RedirectToValidationForm("Consulta de Permisos", "- Busca Permisos :", dc)
            End If
        Else
            Dim beans As List(Of PermisoDto)
            beans = cmd.GetResult()
            ' Each successful search rebinds the grid, replacing the previous profile's rows.
            dgvPerfiles.DataSource = beans
            dgvPerfiles.Refresh()
        End If
    End Sub

#End Region

End Class
