Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Dto.BDSIAGSync
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Command.DataSync

''' <summary>
''' The unit's data as the database holds them, and the director's account waiting for central.
''' The unit's data come from central: Actualizar downloads them again (AldeVan's
''' SincronizaUnidadSalas reads the unit with DataSyncBuscarDatosUnidadCmd and writes central's
''' row with DataSyncActualizarUnidadCmd).
''' </summary>
Public Class frmGuarderia
    Inherits AbstractForm

    Private Sub frmGuarderia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargaDatosUnidad()
        CargaDatosDirectora()
    End Sub

    ''' <summary>
    ''' This runs two lookups in order. The first, with an empty UnidadDto, finds the unit's keys
    ''' (delegation, number, budget key). The second, ExpBuscarDatosUnidadCmd, uses those keys to
    ''' get the full data. The method is public, and btnActualizar calls it again after a sync.
    ''' </summary>
    Public Sub CargaDatosUnidad()
        Dim claves As New UnidadDto
        Dim buscarLocalCmd As New DataSyncBuscarDatosUnidadCmd(claves)
        dc = buscarLocalCmd.Execute()
        If dc.Count > 0 Then
            MuestraErrores("- Buscar Datos Unidad :")
            Exit Sub
        End If
        If buscarLocalCmd.GetResultUnidad() Is Nothing Then
            MsgBox("No se encontraron los datos de la guardería", MsgBoxStyle.Information, "Datos de la Guardería")
            Exit Sub
        End If
        ' claves is replaced by the found record, so the second command receives real keys instead
        ' of the empty filter.
        claves = buscarLocalCmd.GetResultUnidad()
        txtDelegacion.Text = claves.sCveDelegacion
        txtNumeroUnidad.Text = claves.sCveNumeroUnidad
        txtCvePresupuestal.Text = claves.sCvePresupuestal

        Dim buscarDatosCmd As New ExpBuscarDatosUnidadCmd(claves)
        dc = buscarDatosCmd.Execute()
        If dc.Count > 0 Then
            MuestraErrores("- Buscar Datos Unidad :")
            Exit Sub
        End If
        Dim datos As UnidadExtendedDto = buscarDatosCmd.GetResultDatosUnidad()
        If datos Is Nothing Then Exit Sub
        ' The delegation box is rewritten as key plus description. If the second lookup returns
        ' Nothing, it keeps only the bare key from the first step.
        txtDelegacion.Text = claves.sCveDelegacion & " " & datos.sDescDelegacion
        txtNombre.Text = datos.sNombre
        txtLocalidad.Text = datos.sDescLocalidad
        txtDirectora.Text = datos.sDirectora
        txtTelefono.Text = datos.sTelefono
        txtExtension.Text = datos.sExtension
        txtCorreo.Text = datos.sCorreoElectronico
        ' The time format is 24-hour. For example, an entry of 8:00 and an exit of 17:30 show as
        ' "08:00 - 17:30".
        If datos.dHoraEntrada.HasValue Then txtHorario.Text = datos.dHoraEntrada.Value.ToString("HH:mm")
        If datos.dHoraSalida.HasValue Then txtHorario.Text &= " - " & datos.dHoraSalida.Value.ToString("HH:mm")
        ' The date is shown in the current culture's short date format.
        txtFinCiclo.Text = datos.dFechaFinCiclo.ToShortDateString()
    End Sub

    ''' <summary>
    ''' Only the user name of the director's account is shown; a Nothing result leaves the text box
    ''' unchanged.
    ''' </summary>
    Private Sub CargaDatosDirectora()
        Dim directoraCmd As New DataSyncRecuperaDatosDirectoraCmd()
        dc = directoraCmd.Execute()
        If dc.Count > 0 Then
            MuestraErrores("- Datos Directora :")
            Exit Sub
        End If
        Dim cuenta As CrearCuentaDtoSync = directoraCmd.GetResult()
        If cuenta IsNot Nothing Then
            txtCuentaDirectora.Text = cuenta.Usuario
        End If
    End Sub

    ''' <summary>
    ''' The sync runs first, then both text boxes are reloaded from the database. Any exception from
    ''' either step shows its message, and Finally restores the cursor even on failure.
    ''' </summary>
    Private Sub btnActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActualizar.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim dataSync As New AldeVan.DataSync
            ' gsServerBELDETORSync is handed to the sync as the server to read from.
            dataSync.SincronizaUnidadSalas(gsServerBELDETORSync)
            CargaDatosUnidad()
            MsgBox("Los datos de la guardería se actualizaron", MsgBoxStyle.Information, "Datos de la Guardería")
        Catch ex As Exception
            MsgBox("No se pudieron actualizar los datos de la guardería: " & ex.Message, MsgBoxStyle.Exclamation, "Datos de la Guardería")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' This reads whatever dc the caller has just set, so it must be called right after that
    ''' Execute.
    ''' </summary>
    Private Sub MuestraErrores(ByVal accion As String)
        If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Datos de la Guardería", accion, dc)
        Else
            RedirectToValidationForm("Datos de la Guardería", accion, dc)
        End If
    End Sub
End Class
