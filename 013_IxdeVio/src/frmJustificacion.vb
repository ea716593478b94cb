' Lets the user query, add, edit and delete justification records for a chosen room, shift and
' date. On load it fills the room and shift combo boxes from search commands. Consulting passes
' the selected room key, shift key and date to a search command and binds the returned list to the
' grid, unless the month is reported closed. Add, modify and delete each finish by calling the
' consult handler again, so the grid and the modify/delete buttons reflect the latest data. Every
' command run leaves its messages in dc, and any message sends the user to the error or validation
' form and ends the handler.
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Command.ControlPoblacion
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Framework.Util


Public Class frmJustificacion

#Region "Metodos Privados"

    ''' <summary>
    ''' Fills the room combo with the rooms of the unit and delegation held in the global constants.
    ''' If the command reports anything, the combo is left unbound.
    ''' </summary>
    Private Sub CargarSalasCBox()

        'Declaracion de objetos
        Dim oSala As New SalaExtendedDto
        Dim lstSalas As New List(Of SalaExtendedDto)

        'Añadiendo propiedades al objeto
        oSala.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        oSala.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion

        'Declarando objeto para llamar al command
        Dim oBuscarSalas As New InscripcionBuscarSalaCmd(oSala)
        dc = oBuscarSalas.Execute()

        ' Any message stops the load, not only fatal ones. Fatal messages are sorted by severity
        ' and go to the error form; the rest go to the validation form.
        If dc.Count > 0 Then
            'Hubo errores
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Registro de Justificaciones", "- Cargar Salas :", dc)
                Exit Sub
            Else
                RedirectToValidationForm("Registro de Justificaciones", "- Cargar Salas :", dc)
                Exit Sub
            End If
        End If

        'Se obtienen los resultados de la ejecución del command
        lstSalas = oBuscarSalas.GetResult()

        'Se cargan los objetos con información obtenida desde el command, así como sus propidades de "Code/Description"
        cbSala.ValueMember = "sCveNumeroSala"
        ' ValueMember and DisplayMember are set before DataSource, so binding already uses them.
        ' SelectedValue then yields sCveNumeroSala, which the consult, add and modify paths read.
        cbSala.DisplayMember = "sDescripcion"
        cbSala.DataSource = lstSalas

    End Sub

    ''' <summary>
    ''' Loads every shift through an empty TurnoDto, since no filter is set on it. SelectedValue
    ''' yields sCveTurno.
    ''' </summary>
    Private Sub CargarTurnosCBox()

        'Declarando objetos
        Dim oTurno As New TurnoDto
        Dim oBuscarTurnos As New InscripcionBuscarTurnoCmd(oTurno)
        Dim lstTurnos As New List(Of TurnoDto)

        dc = oBuscarTurnos.Execute()

        'Validando resultado en el DataContext
        If dc.Count > 0 Then
            'Hubo errores
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Registro de Justificaciones", "- Cargar Turno :", dc)
                Exit Sub
            Else
                RedirectToValidationForm("Registro de Justificaciones", "- Cargar Turno :", dc)
                Exit Sub
            End If
        End If

        'Se obtienen los resultados de la ejecución del command
        lstTurnos = oBuscarTurnos.GetResult()

        'Se cargan los objetos con información obtenida desde el command, así como sus propidades de "Code/Description"
        cbTurno.ValueMember = "sCveTurno"
        cbTurno.DisplayMember = "sDescripcion"
        cbTurno.DataSource = lstTurnos

    End Sub

    ''' <summary>
    ''' Opens the detail form in modify mode (setParametros False). It passes the visible room and
    ''' shift texts, the room key, the picker text and the selected child's data. ShowDialog blocks
    ''' until the user closes it.
    ''' </summary>
    Private Sub CargaDetalleModificar(ByVal curp As String, ByVal nombre As String, ByVal observaciones As String)

        ' -----------------------------------------------------
        ' - Para Modificar une justificacion
        ' -----------------------------------------------------
        Dim form As New frmJustificacionDetalle

        form.setSala(cbSala.Text.Trim)
        form.setCveSala(cbSala.SelectedValue)
        form.setTurno(cbTurno.Text.Trim)
        form.setFecha(dtFecha.Text)
        form.setCurp(curp)
        form.setNombre(nombre)
        form.setObservaciones(observaciones)
        form.setParametros(False)

        form.ShowDialog()

    End Sub

#End Region

#Region "Controles"

    ''' <summary>
    ''' Rooms and shifts must be loaded before any consult, because the consult reads their
    ''' SelectedValue.
    ''' </summary>
    Private Sub frmJustificacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        CargarSalasCBox()
        CargarTurnosCBox()

        ' With no rows there is nothing to edit or delete, so both buttons stay off until a
        ' consult returns rows.
        If dgvJustificaciones.RowCount <= 0 Then
            btnModificar.Enabled = False
            btnEliminar.Enabled = False
        End If

    End Sub

    Private Sub btnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultar.Click

        ' -----------------------------------------------------
        '  Para consultar las justificaciones
        ' -----------------------------------------------------

        Dim oJustificaciones As List(Of JustificacionExtendedDto)
        Dim oJustificacion As New JustificacionExtendedDto

        oJustificaciones = New List(Of JustificacionExtendedDto)

        oJustificacion.sCveNumeroSala = cbSala.SelectedValue
        oJustificacion.sCveTurno = cbTurno.SelectedValue
        ' The date comes from the picker's displayed text converted with CDate, so it follows the
        ' current culture's date format.
        oJustificacion.dFecha = CDate(dtFecha.Text)

        Dim oBusquedaJustificacion As New CtrlPobBuscarJustificacionesCmd(oJustificacion)
        dc = oBusquedaJustificacion.Execute()

        'Validando resultado en el DataContext
        If dc.Count > 0 Then
            'Hubo errores
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Registro de Justificaciones", "- Buscar Justificaciones :", dc)
                Exit Sub
            Else
                RedirectToValidationForm("Registro de Justificaciones", "- Buscar Justificaciones :", dc)
                Exit Sub
            End If
        End If

        'Verifica si el mes ya fue cerrado
        If oBusquedaJustificacion.GetResultBloqueoInscipcion() Then

            ' For a closed month the grid is cleared and is not rebound.
            dgvJustificaciones.DataSource = Nothing
            MsgBox("No se pueden registar justificaciones de un mes ya cerrado.", MsgBoxStyle.Information, "Registro de Justificaciones")

        Else
            'Se obtienen los resultados de la ejecución del command 
            oJustificaciones = oBusquedaJustificacion.GetResultJustificaciones()

            ' The list becomes a DataTable for binding. Columns are mapped by position, and
            ' btnModificar and btnEliminar read cells by these same indexes: 0 CURP, 1
            ' observations, 2 and 4 name parts, 3 second surname.
            Dim dtJustificaciones As DataTable = ListToTable(Of JustificacionExtendedDto).ListToDatatable(oJustificaciones)

            'Se cargan los objetos con información obtenida desde el command
            dgvJustificaciones.Columns(0).DataPropertyName = "sCURPNino"
            dgvJustificaciones.Columns(1).DataPropertyName = "sObservaciones"
            dgvJustificaciones.Columns(2).DataPropertyName = "sApellidoPaterno"
            dgvJustificaciones.Columns(3).DataPropertyName = "sApellidoMaterno"
            dgvJustificaciones.Columns(4).DataPropertyName = "sNombre"
            dgvJustificaciones.DataSource = dtJustificaciones

            dgvJustificaciones.Refresh()
        End If

        ' oJustificaciones starts empty, so a closed month leaves Count at 0. The buttons are
        ' switched on only when the search returned rows.
        btnModificar.Enabled = oJustificaciones.Count > 0
        btnEliminar.Enabled = oJustificaciones.Count > 0

    End Sub

    ''' <summary>
    ''' Add mode gets only the room key; the detail form collects the remaining data itself.
    ''' </summary>
    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click

        ' - Agrgar nuevos regitros
        Dim form As New frmJustificacionDetalle

        form.Owner = Me
        form.setCveSala(cbSala.SelectedValue)
        form.setParametros(True)
        form.ShowDialog()

        ' Running the consult again reloads the grid for the current room, shift and date and
        ' resets the buttons.
        btnConsultar_Click(sender, e)

    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click

        Dim strCurp As String
        Dim strNombre As String
        Dim strObservaciones As String

        ' Both conditions must hold before cells are read by the current row's index.
        If dgvJustificaciones.CurrentRow IsNot Nothing AndAlso dgvJustificaciones.CurrentRow.Index >= 0 Then

            strCurp = dgvJustificaciones.Item(0, dgvJustificaciones.CurrentRow.Index).Value
            strNombre = dgvJustificaciones.Item(4, dgvJustificaciones.CurrentRow.Index).Value
            ' Builds the full name as name, first surname, second surname, each trimmed and joined
            ' by single spaces. For example "ANA ", "LOPEZ", "RUIZ " gives "ANA LOPEZ RUIZ".
            strNombre = strNombre.Trim() + " " + dgvJustificaciones.Item(2, dgvJustificaciones.CurrentRow.Index).Value.Trim() + " " + dgvJustificaciones.Item(3, dgvJustificaciones.CurrentRow.Index).Value.Trim()
            strObservaciones = dgvJustificaciones.Item(1, dgvJustificaciones.CurrentRow.Index).Value

            CargaDetalleModificar(strCurp, strNombre, strObservaciones)
            ' Runs after the modal detail form closes, so any change made there appears in the
            ' grid.
            btnConsultar_Click(sender, e)
        Else
            MsgBox("Seleccione un niño.", MsgBoxStyle.Information, "Registro de Justificaciones")
        End If

    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click

        Dim oJustificacion As New JustificacionDto

        ' Without a current row there is no CURP to delete.
        If dgvJustificaciones.CurrentRow Is Nothing Then
            MsgBox("Seleccione un niño.", MsgBoxStyle.Information, "Registro de Justificaciones")
            Exit Sub
        End If

        ' - Metodo para eliminar la justificacion del niño.
        oJustificacion.sCURPNino = dgvJustificaciones.Item(0, dgvJustificaciones.CurrentRow.Index).Value
        ' The record to delete is identified by the child's CURP from column 0 and the picker's
        ' current value, not its text.
        oJustificacion.dFecha = dtFecha.Value
        ' Month key is the four-digit year followed by the two-digit month, so a July value gives
        ' the year then "07".
        oJustificacion.sMesIngreso = dtFecha.Value.Year.ToString() & Format(dtFecha.Value, "MM")

        Dim oEliminarJustificacion As New CtrlPobEliminarJustificacionCmd(oJustificacion)
        dc = oEliminarJustificacion.Execute()

        'Validando resultado en el DataContext
        If dc.Count > 0 Then
            'Hubo errores
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Registro de Justificaciones", "- Eliminar Justificacion :", dc)
                Exit Sub
            Else
                RedirectToValidationForm("Registro de Justificaciones", "- Eliminar Justificacion :", dc)
                Exit Sub
            End If
        End If

        ' Reached only when the delete command left no messages in dc.
        MsgBox("Se eliminó la justificación", MsgBoxStyle.Information, "Registro de Justificaciones")
        btnConsultar_Click(sender, e)
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click

        ' Closes the form; no state is kept between openings.
        Me.Close()

    End Sub

#End Region

End Class
