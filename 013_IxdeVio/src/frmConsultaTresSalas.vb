' Lets the user pick a room, a shift and a date, then shows projected counts and child lists for
' that room and for the rooms just before and after it. On load, two search commands fill the room
' and shift combo boxes, and every count box is reset to zero. The consult button builds one
' request from the selections and the configured delegation and unit, runs a three-room projection
' command, and fills three label-and-count blocks and three grids from its results. Each command's
' messages land in the shared dc collection, and any entry there sends the user to an error or
' validation form instead of showing data.
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Command.ControlPoblacion

Public Class frmConsultaTresSalas

    ''' <summary>
    ''' Fills the room combo with the rooms of the configured unit and delegation, using
    ''' sCveNumeroSala as the value that the consult button later shifts by one to reach the
    ''' neighbouring rooms.
    ''' </summary>
    Private Sub CargarSalasCBox()
        Dim lSalaDto As New BELDETOR.Dto.SalaExtendedDto
        Dim lSalaCmd As New InscripcionBuscarSalaCmd(lSalaDto)

        Dim lListSalas As New List(Of BELDETOR.Dto.SalaExtendedDto)

        lSalaDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        lSalaDto.sCveDelegacion = Constants.gsCveDelegacion

        ' The command's messages overwrite the shared dc collection, so dc only ever reflects the
        ' most recent command. An empty collection is the sole success case, and only then is the
        ' result list read and bound.
        dc = lSalaCmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                ' Fatal messages are sorted by severity before the error form receives them.
                ' Non-fatal messages go to the validation form unsorted, and in both cases the
                ' combo is left unbound.
                dc.OrderBySeverity()
                RedirectToErrorForm("Consulta de tres Salas", "- Cargar Salas :", dc)
            Else
                RedirectToValidationForm("Consulta de tres Salas", "- Cargar Salas :", dc)
            End If
        Else
            lListSalas = lSalaCmd.GetResult
            ' ValueMember and DisplayMember are set before DataSource, so the combo binds once and
            ' shows sDescripcion from the start while SelectedValue returns the room key.
            cbSalas.ValueMember = "sCveNumeroSala"
            cbSalas.DisplayMember = "sDescripcion"
            cbSalas.DataSource = lListSalas
        End If
    End Sub

    ''' <summary>
    ''' The shift search runs with an empty TurnoDto, so unlike the room search it sends no
    ''' delegation or unit filter.
    ''' </summary>
    Private Sub CargarTurnosCBox()
        Dim lTurnoDto As New BELDETOR.Dto.TurnoDto
        Dim lSalaCmd As New InscripcionBuscarTurnoCmd(lTurnoDto)

        Dim lListTurnos As New List(Of BELDETOR.Dto.TurnoDto)

        dc = lSalaCmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Consulta de tres Salas", "- Cargar Turno :", dc)
            Else
                RedirectToValidationForm("Consulta de tres Salas", "- Cargar Turno :", dc)
            End If
        Else
            lListTurnos = lSalaCmd.GetResult
            cbTurnos.ValueMember = "sCveTurno"
            cbTurnos.DisplayMember = "sDescripcion"
            cbTurnos.DataSource = lListTurnos
        End If
    End Sub

    ''' <summary>
    ''' Clears the three room descriptions and puts "0" in all twelve count boxes, the same values
    ''' the consult button writes for a room that does not exist.
    ''' </summary>
    Private Sub LimpiarEtiquetas()
        lblDescSalaAnterior.Text = ""
        lblDescSalaSolicitada.Text = ""
        lblDescSalaSiguiente.Text = ""

        txtIngresanSalAnt.Text = "0"
        txtContinuanSalAnt.Text = "0"
        txtEgresanSalAnt.Text = "0"
        txtTotalSalAnt.Text = "0"

        txtIngresanSalSol.Text = "0"
        txtContinuanSalSol.Text = "0"
        txtEgresanSalSol.Text = "0"
        txtTotalSalSol.Text = "0"

        txtIngresanSalSig.Text = "0"
        txtContinuanSalSig.Text = "0"
        txtEgresanSalSig.Text = "0"
        txtTotalSalSig.Text = "0"
    End Sub

    Private Sub frmConsultaTresSalas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The date picker cannot go earlier than the moment the form opens, so only the current
        ' day or a future date can be queried.
        dtFecha.MinDate = Now
        ' If either load fails, its combo stays empty with SelectedIndex -1, and the consult
        ' button then shows the selection warning instead of querying.
        CargarSalasCBox()
        CargarTurnosCBox()
        LimpiarEtiquetas()
    End Sub

    Private Sub btnConsultar_Click(sender As System.Object, e As System.EventArgs) Handles btnConsultar.Click
        ' Both combos must have a selection. With And rather than AndAlso, both indexes are always
        ' evaluated, which is harmless here because neither check has side effects.
        If (cbSalas.SelectedIndex >= 0) And (cbTurnos.SelectedIndex >= 0) Then
            Dim lSalaNinoDto As New SalaNinoExtendedDto
            Dim lProysalaAntDto As New ProyeccionSalaDto
            Dim lProysalaSoliDto As New ProyeccionSalaDto
            Dim lProysalaSigDto As New ProyeccionSalaDto

            Dim lCmdProyeccion As CtrlPobProyectarTresSalasCmd

            Dim lListAnterior As New List(Of SalaNinoExtendedDto)
            Dim lListSolicitada As New List(Of SalaNinoExtendedDto)
            Dim lListSiguiente As New List(Of SalaNinoExtendedDto)

            lSalaNinoDto.sCveDelegacion = Constants.gsCveDelegacion
            lSalaNinoDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
            ' SelectedValue yields the ValueMember field, here sCveTurno, because of the binding
            ' set in CargarTurnosCBox.
            lSalaNinoDto.sCveTurno = cbTurnos.SelectedValue
            lSalaNinoDto.dFechaRegistro = dtFecha.Value
            ' Adjacent rooms are the selected key minus and plus one: room keys are three digits
            ' (101 to 115), so key 103 queries rooms 102 and 104. Whether those rooms exist is
            ' reported back by the command.
            lSalaNinoDto.sCveNumeroSalaAnt = cbSalas.SelectedValue - 1
            lSalaNinoDto.sCveNumeroSala = cbSalas.SelectedValue
            lSalaNinoDto.sCveNumeroSalaSig = cbSalas.SelectedValue + 1

            lCmdProyeccion = New CtrlPobProyectarTresSalasCmd(lSalaNinoDto)
            ' One command call returns all six results (three child lists and three projections),
            ' and they are read only when it reports no messages.
            dc = lCmdProyeccion.Execute
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Consulta de tres Salas", "- Proyección Sala :", dc)
                Else
                    RedirectToValidationForm("Consulta de tres Salas", "- Proyección Sala :", dc)
                End If
            Else
                lListAnterior = lCmdProyeccion.GetResultSalaNinoAnterior
                lListSolicitada = lCmdProyeccion.GetResultSalaNinoSoicitada
                lListSiguiente = lCmdProyeccion.GetResultSalaNinoSiguiente

                lProysalaAntDto = lCmdProyeccion.GetResultProyeccionSalaAnterior
                lProysalaSoliDto = lCmdProyeccion.GetResultProyeccionSalaSolicitada
                lProysalaSigDto = lCmdProyeccion.GetResultProyeccionSalaSiguiente

                ' The requested room's heading comes from the combo text, while the neighbouring
                ' headings come from descriptions returned by the command.
                lblDescSalaSolicitada.Text = Trim(cbSalas.Text)
                ' The integer counts are assigned straight to Text and converted to strings
                ' implicitly.
                txtIngresanSalSol.Text = lProysalaSoliDto.iIngresan
                txtContinuanSalSol.Text = lProysalaSoliDto.iContinuan
                txtEgresanSalSol.Text = lProysalaSoliDto.iEgresan
                txtTotalSalSol.Text = lProysalaSoliDto.iTotal

                ' Counts for a missing neighbouring room are reset to "0" beside its
                ' label.
                If lProysalaAntDto.bExisteSalaAnt Then
                    lblDescSalaAnterior.Text = lProysalaAntDto.sDescSalaAnt
                    txtIngresanSalAnt.Text = lProysalaAntDto.iIngresan
                    txtContinuanSalAnt.Text = lProysalaAntDto.iContinuan
                    txtEgresanSalAnt.Text = lProysalaAntDto.iEgresan
                    txtTotalSalAnt.Text = lProysalaAntDto.iTotal
                Else
                    lblDescSalaAnterior.Text = "NO EXISTE SALA ANTERIOR"
                    txtIngresanSalAnt.Text = "0"
                    txtContinuanSalAnt.Text = "0"
                    txtEgresanSalAnt.Text = "0"
                    txtTotalSalAnt.Text = "0"
                End If

                If lProysalaSigDto.bExisteSalaSig Then
                    lblDescSalaSiguiente.Text = lProysalaSigDto.sDescSalaSig
                    txtIngresanSalSig.Text = lProysalaSigDto.iIngresan
                    txtContinuanSalSig.Text = lProysalaSigDto.iContinuan
                    txtEgresanSalSig.Text = lProysalaSigDto.iEgresan
                    txtTotalSalSig.Text = lProysalaSigDto.iTotal
                Else
                    lblDescSalaSiguiente.Text = "NO EXISTE SALA SIGUIENTE"
                    txtIngresanSalSig.Text = "0"
                    txtContinuanSalSig.Text = "0"
                    txtEgresanSalSig.Text = "0"
                    txtTotalSalSig.Text = "0"
                End If

                ' Each list becomes a DataTable and the grid's first five columns are mapped by
                ' position to DTO properties before binding. Every grid therefore needs at least
                ' five columns, and the same five properties appear in all three grids, including
                ' the next-room description.
                Dim lDtAnt As DataTable = ListToTable(Of SalaNinoExtendedDto).ListToDatatable(lListAnterior)
                dgvSalaAnterior.Columns(0).DataPropertyName = "sCURPNino"
                dgvSalaAnterior.Columns(1).DataPropertyName = "sNombreMenor"
                dgvSalaAnterior.Columns(2).DataPropertyName = "dFechaNacimiento"
                dgvSalaAnterior.Columns(3).DataPropertyName = "sDescripcion"
                dgvSalaAnterior.Columns(4).DataPropertyName = "sDescSalaSig"
                dgvSalaAnterior.DataSource = lDtAnt
                dgvSalaAnterior.Refresh()

                Dim lDtSol As DataTable = ListToTable(Of SalaNinoExtendedDto).ListToDatatable(lListSolicitada)
                dgvSalaSolicitada.Columns(0).DataPropertyName = "sCURPNino"
                dgvSalaSolicitada.Columns(1).DataPropertyName = "sNombreMenor"
                dgvSalaSolicitada.Columns(2).DataPropertyName = "dFechaNacimiento"
                dgvSalaSolicitada.Columns(3).DataPropertyName = "sDescripcion"
                dgvSalaSolicitada.Columns(4).DataPropertyName = "sDescSalaSig"
                dgvSalaSolicitada.DataSource = lDtSol
                dgvSalaSolicitada.Refresh()

                Dim lDtSig As DataTable = ListToTable(Of SalaNinoExtendedDto).ListToDatatable(lListSiguiente)
                dgvSalaSiguiente.Columns(0).DataPropertyName = "sCURPNino"
                dgvSalaSiguiente.Columns(1).DataPropertyName = "sNombreMenor"
                dgvSalaSiguiente.Columns(2).DataPropertyName = "dFechaNacimiento"
                dgvSalaSiguiente.Columns(3).DataPropertyName = "sDescripcion"
                dgvSalaSiguiente.Columns(4).DataPropertyName = "sDescSalaSig"
                dgvSalaSiguiente.DataSource = lDtSig
                dgvSalaSiguiente.Refresh()
            End If
        Else
            ' No query runs; the warning appears and the previous results stay on screen.
            MsgBox("Por favor, selecciona una sala y un turno", MsgBoxStyle.Exclamation, "Consulta de tres Salas")
        End If
    End Sub

    Private Sub btnSalir_Click(sender As System.Object, e As System.EventArgs) Handles btnSalir.Click
        ' Closing the form simply discards the displayed results; nothing here is saved.
        Me.Close()
    End Sub

End Class
