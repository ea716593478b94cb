' Windows Forms screen that projects a selected room, turn and date into child counts and two
' child lists. On load it fills the room and turn combo boxes from search commands. The Consultar
' button then builds a query from the unit and delegation constants plus the user's three choices,
' and runs a projection command. Every command call follows one pattern: if Execute returns any
' entries, nothing is bound and those entries go to an error or validation form; results are read
' only when that return is empty.
Imports BELDETOR.Command
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Command.ControlPoblacion
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Framework.Exceptions

Public Class frmConsultaSala

#Region "Métodos Privados"

#Region "Carga Salas"

    ''' <summary>
    ''' Fills cbSalas with the rooms of the current unit and delegation, taken from an
    ''' InscripcionBuscarSalaCmd search.
    ''' </summary>
    Private Sub CargarSalasCBox()
        Dim salaExtendedDto As SalaExtendedDto = New SalaExtendedDto
        Dim salaBuscarCmd As InscripcionBuscarSalaCmd = New InscripcionBuscarSalaCmd(salaExtendedDto)
        Dim listSala As New List(Of SalaExtendedDto)

        salaExtendedDto.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        salaExtendedDto.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion

        dc = salaBuscarCmd.Execute()

        ' Fatal entries are ordered by severity before going to the error form; non-fatal ones go
        ' to the validation form, and cbSalas stays unbound in both cases.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Consulta de una Sala", "- Cargar Salas :", dc)
            Else
                Me.RedirectToValidationForm("Consulta de una Sala", "- Cargar Salas :", dc)
            End If
        Else
            listSala = salaBuscarCmd.GetResult()

            ' cbSalas shows sDescripcion, while SelectedValue yields sCveNumeroSala, which
            ' btnConsultar_Click reads as the room key.
            cbSalas.ValueMember = "sCveNumeroSala"
            cbSalas.DisplayMember = "sDescripcion"

            cbSalas.DataSource = listSala
        End If

    End Sub

#End Region

#Region "Cargar Turnos"
    Private Sub CargarTurnosCBox()
        Dim turnoBuscarCmd As InscripcionBuscarTurnoCmd
        Dim turnoDto As TurnoDto
        Dim listTurno As New List(Of TurnoDto)
        ' The turn search gets a TurnoDto with no fields set, so unlike the room search it is not
        ' narrowed by unit or delegation.
        turnoDto = New TurnoDto()
        turnoBuscarCmd = New InscripcionBuscarTurnoCmd(turnoDto)
        dc = turnoBuscarCmd.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Consulta de una Sala", "- Cargar Turno :", dc)
            Else
                Me.RedirectToValidationForm("Consulta de una Sala", "- Cargar Turno :", dc)
            End If
        Else
            listTurno = turnoBuscarCmd.GetResult()
            'Asigno los Turnos al Combo correspondiente
            cbTurnos.ValueMember = "sCveTurno"
            cbTurnos.DisplayMember = "sDescripcion"
            cbTurnos.DataSource = listTurno
        End If

    End Sub
#End Region

#End Region

#Region "Eventos de Camtrol"

    Private Sub frmConsultaSala_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Setting MinDate to the moment of loading keeps the user from picking a past date for the
        ' projection.
        dtFecha.MinDate() = Now()
        ' Both combos must be bound before btnConsultar is used, because the query reads their
        ' SelectedValue.
        Call CargarSalasCBox()
        Call CargarTurnosCBox()
    End Sub

    Private Sub btnConsultar_Click(sender As System.Object, e As System.EventArgs) Handles btnConsultar.Click
        Dim salaNinoDto As SalaNinoDto
        Dim proyeccionSalaDto As ProyeccionSalaDto = New ProyeccionSalaDto
        Dim ctrPobProyectarUnaSalaCmd As CtrlPobProyectarUnaSalaCmd
        Dim listproyeccionSala As New List(Of SalaNinoExtendedDto)
        Dim listegresados As New List(Of SalaNinoExtendedDto)
        salaNinoDto = New SalaNinoDto()

        salaNinoDto.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
        salaNinoDto.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        ' The selected values are converted with CStr, so they are sent as key strings, not as
        ' display text.
        salaNinoDto.sCveTurno = CStr(cbTurnos.SelectedValue)
        salaNinoDto.dFechaRegistro = dtFecha.Value
        salaNinoDto.sCveNumeroSala = CStr(cbSalas.SelectedValue)

        ctrPobProyectarUnaSalaCmd = New CtrlPobProyectarUnaSalaCmd(salaNinoDto)
        dc = ctrPobProyectarUnaSalaCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Consulta de una Sala", "- Proyección Sala :", dc)
            Else
                Me.RedirectToValidationForm("Consulta de una Sala", "- Proyección Sala :", dc)
            End If
        Else
            ' The three getters are read only after an empty Execute return: two child lists and
            ' one summary of counts.
            listproyeccionSala = ctrPobProyectarUnaSalaCmd.GetResultSalaNinoProyeccion()
            listegresados = ctrPobProyectarUnaSalaCmd.GetResultSalaNinoEgresados()
            proyeccionSalaDto = ctrPobProyectarUnaSalaCmd.GetResultProyeccionSala()


            ' The four counts from the summary go into the text boxes unchanged.
            txtIngresan.Text = CStr(proyeccionSalaDto.iIngresan)
            txtContinuan.Text = CStr(proyeccionSalaDto.iContinuan)
            txtEgresan.Text = CStr(proyeccionSalaDto.iEgresan)
            txtTotal.Text = CStr(proyeccionSalaDto.iTotal)

            Dim dtProyeccionSala As DataTable
            dtProyeccionSala = ListToTable(Of SalaNinoExtendedDto).ListToDatatable(listproyeccionSala)

            ' Columns are mapped by position, so each grid needs at least six designer columns in
            ' this order. The names must match the columns of the table built from the list.
            dgvNiniosProyectados.Columns(0).DataPropertyName = "sCURPNino"
            dgvNiniosProyectados.Columns(1).DataPropertyName = "sNombreMenor"
            dgvNiniosProyectados.Columns(2).DataPropertyName = "dFechaNacimiento"
            dgvNiniosProyectados.Columns(3).DataPropertyName = "sDescripcion"
            dgvNiniosProyectados.Columns(4).DataPropertyName = "sDescSalaSig"
            dgvNiniosProyectados.Columns(5).DataPropertyName = "sDescripcionTurno"
            dgvNiniosProyectados.DataSource = dtProyeccionSala
            dgvNiniosProyectados.Refresh()

            dtProyeccionSala = Nothing

            ' The same table variable is reused for the graduated list, which is bound with the
            ' same six-column mapping.
            dtProyeccionSala = ListToTable(Of SalaNinoExtendedDto).ListToDatatable(listegresados)

            dgvNinosEgresados.Columns(0).DataPropertyName = "sCURPNino"
            dgvNinosEgresados.Columns(1).DataPropertyName = "sNombreMenor"
            dgvNinosEgresados.Columns(2).DataPropertyName = "dFechaNacimiento"
            dgvNinosEgresados.Columns(3).DataPropertyName = "sDescripcion"
            dgvNinosEgresados.Columns(4).DataPropertyName = "sDescSalaSig"
            dgvNinosEgresados.Columns(5).DataPropertyName = "sDescripcionTurno"
            dgvNinosEgresados.DataSource = dtProyeccionSala
            dgvNinosEgresados.Refresh()

        End If

    End Sub

    Private Sub btnSalir_Click(sender As System.Object, e As System.EventArgs) Handles btnSalir.Click
        ' Closing the form ends the screen without saving anything.
        Me.Close()
    End Sub

#End Region
End Class
