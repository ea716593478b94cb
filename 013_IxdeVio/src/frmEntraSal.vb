Imports BELDETOR.Framework.Util
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Common
Imports BELDETOR.Dto.ControlPoblacion
Public Class frmEntraSal
   
#Region "METODOS"

   ''' <summary>
   ''' Carga El Combo de Salas
   ''' </summary>
   Private Sub CargarSalasCBox()
      ' Rooms are filtered by the unit and delegation held in the global constants.
      Dim cmdSalaDto As New BELDETOR.Dto.SalaExtendedDto
      Dim cmdBuscarSala As New BELDETOR.Command.Inscripcion.InscripcionBuscarSalaCmd(cmdSalaDto)
      Dim lstSalas As New List(Of BELDETOR.Dto.SalaExtendedDto)
      With cmdSalaDto
         .sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
         .sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
      End With

      ' Any message in dc counts as a failure. Fatal messages go to the error form and the rest go
      ' to the validation form. In either case the combo is left unbound.
      dc = cmdBuscarSala.Execute

      If dc.Count > 0 Then
         If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            Me.RedirectToErrorForm("Consulta de Entradas y Salidas", "- Cargar Salas :", dc)
         Else
            Me.RedirectToValidationForm("Consulta de Entradas y Salidas", "- Cargar Salas :", dc)
         End If
      Else
         lstSalas = cmdBuscarSala.GetResult

         ' ValueMember and DisplayMember are set before DataSource, so SelectedValue returns the
         ' sala key from the first binding.
         cbsala.ValueMember = "sCveNumeroSala"
         cbsala.DisplayMember = "sDescripcion"
         cbsala.DataSource = lstSalas
      End If
   End Sub
   ''' <summary>
   ''' Carga El ComboBox de turnos
   ''' </summary>
   Private Sub CargarTurnosCBox()
      Dim cmdTurnoDto As New BELDETOR.Dto.TurnoDto
      Dim cmdBuscarTurno As New BELDETOR.Command.Inscripcion.InscripcionBuscarTurnoCmd(cmdTurnoDto)
      Dim lstTurnos As New List(Of BELDETOR.Dto.TurnoDto)

      dc = cmdBuscarTurno.Execute

      If dc.Count > 0 Then
         If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            Me.RedirectToErrorForm("Consulta de Entradas y Salidas", "- Cargar Turno :", dc)
         Else
            Me.RedirectToValidationForm("Consulta de Entradas y Salidas", "- Cargar Turno :", dc)
         End If
      Else
         lstTurnos = cmdBuscarTurno.GetResult

         cbTurno.ValueMember = "sCveTurno"
         cbTurno.DisplayMember = "sDescripcion"
         cbTurno.DataSource = lstTurnos
      End If
   End Sub

   ''' <summary>
   ''' Limpia los controles
   ''' </summary>
   Private Function Limpiar()
      dgvEntradas.DataSource = Nothing
      dgvSalidas.DataSource = Nothing

      If cbsala.Items.Count > 0 Then cbsala.SelectedIndex = 0
      If cbTurno.Items.Count > 0 Then cbTurno.SelectedIndex = 0
      dtMes.Value = Date.Today.Date
   End Function

   ''' <summary>
   ''' Realiza la consulta a traves del command tanto de las ENTRADAS y SALIDAS
   ''' </summary>
   Public Function BuscarEntradasSalidas() As Boolean
      'Crea objeto Dto y lo rellena con los datos necesarios 
      Dim oCtrlPobDto As New AsistenciaExtendedDto
      Dim lstEntrasDto As New List(Of AsistenciaExtendedDto)
      Dim lstSalidasDto As New List(Of AsistenciaExtendedDto)
      With oCtrlPobDto
         .sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
         .sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
         ' SelectedValue holds the key fields chosen as ValueMember when the combos were loaded.
         .sCveSala = cbsala.SelectedValue
         .sCveTurno = cbTurno.SelectedValue
         ' The date is sent as a short date string, so its format follows the current culture.
         .dFecha = dtMes.Value.ToShortDateString

      End With
      ' Crea comando y ejecuta la busqueda 
      Dim cmdAsistencias As New ControlPoblacion.CtrlPobBuscarEntradaSalidaCmd(oCtrlPobDto)
      dc = cmdAsistencias.Execute

      'Verifica si se produjeron errores 
      If dc.Count > 0 Then
         If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            Me.RedirectToErrorForm("Consulta de Entradas y Salidas", "- Buscar Entrada/Salidas :", dc)
         Else
            Me.RedirectToValidationForm("Consulta de Entradas y Salidas", "- Buscar Entrada/Salidas :", dc)
         End If
      Else

         Dim dt As DataTable
         lstEntrasDto = cmdAsistencias.GetResultEntradas
         lstSalidasDto = cmdAsistencias.GetResultSalidas

         ' Only the entry list decides whether anything is shown. With no entries, the exit list
         ' is not displayed and all three counters are set to 0.
         If lstEntrasDto.Count = 0 Then 'Verifica si no existen registros en Asistencias 
            txtEntraron.Text = 0
            txtSalieron.Text = 0
            txtPermanecen.Text = 0
            MsgBox("No existen registros en Asistencias", MsgBoxStyle.Information, "Consulta de Entradas y Salidas")
         Else
            'ENTRADAS
            dt = ListToTable(Of AsistenciaExtendedDto).ListToDatatable(lstEntrasDto)
            'llenado de Entradas
            ' The grid columns come from the designer with AutoGenerateColumns off. These names
            ' must match the DataTable columns built from the AsistenciaExtendedDto properties,
            ' and the indexes follow the designer's column order. They are named before the data
            ' source is set, as Mono binds a column only then.
            dgvEntradas.Columns(0).DataPropertyName = "sCURPNino"
            dgvEntradas.Columns(1).DataPropertyName = "sNombreNino"
            dgvEntradas.Columns(2).DataPropertyName = "sHora"
            dgvEntradas.Columns(3).DataPropertyName = "sNombrePersonaAut"
            dgvEntradas.Columns(4).DataPropertyName = "sAsistencia"
            dgvEntradas.DataSource = dt
            dgvEntradas.Refresh()

            'SALIDAS
            dt = ListToTable(Of AsistenciaExtendedDto).ListToDatatable(lstSalidasDto)
            'llenado de Salidas
            dgvSalidas.Columns(0).DataPropertyName = "sCURPNino"
            dgvSalidas.Columns(1).DataPropertyName = "sNombreNino"
            dgvSalidas.Columns(2).DataPropertyName = "sHora"
            dgvSalidas.Columns(3).DataPropertyName = "sNombrePersonaAut"
            dgvSalidas.Columns(4).DataPropertyName = "sAsistencia"
            dgvSalidas.DataSource = dt
            dgvSalidas.Refresh()

            'datos
            txtEntraron.Text = lstEntrasDto.Count
            txtSalieron.Text = lstSalidasDto.Count
            ' Remaining children are entries minus exits. For example, 12 entries and 9 exits show
            ' 3.
            txtPermanecen.Text = lstEntrasDto.Count - lstSalidasDto.Count
         End If
      End If
   End Function

#End Region

#Region "EVENTOS"

   ''' <summary>
   ''' If either load fails, its combo stays empty and Consultar reports that nothing is selected.
   ''' </summary>
   Private Sub frmEntraSal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
      Call CargarSalasCBox()
      Call CargarTurnosCBox()
   End Sub

   Private Sub btnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultar.Click
      'Verifica  si se ha seleccionado un tipo de sala 
      If Me.cbsala.SelectedIndex < 0 Then
         MsgBox("No ha seleccionado tipo de sala", MsgBoxStyle.Information, "Consulta de Entradas y Salidas")

      ElseIf Me.cbTurno.SelectedIndex < 0 Then
         MsgBox("No ha seleccionado turno", MsgBoxStyle.Information, "Consulta de Entradas y Salidas")

      Else 'Si hay datos seleccionados en los combos 
         ' Clearing first keeps a failed or empty search from leaving the previous room's rows on
         ' screen.
         dgvEntradas.DataSource = Nothing
         dgvSalidas.DataSource = Nothing
         Call Me.BuscarEntradasSalidas()
      End If
   End Sub

   Private Sub btnLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click
      Call Limpiar()
   End Sub

   Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalir.Click
      Me.Close()
   End Sub

#End Region


End Class
