Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Command.ControlPoblacion

''' <summary>
''' Asistencia en bloque: the children of a room and shift on a day with their entry and exit; the
''' times left empty can be filled in and saved at once (CtrlPobGuardarAsistenciaBloqueCmd), with
''' who brought and who took each child (CtrlPobObtenerAsistenciaCmd).
''' </summary>
Public Class frmAsistenciaBloque

    ''' <summary>
    ''' Grid row i and list entry i are the same child. CargarPersonas, Movimiento and Guardar all
    ''' index both by the same number.
    ''' </summary>
    Private lstAsistencia As New List(Of AsistenciaExtendedDto)
    ''' <summary>
    ''' Set while CargarPersonas rebinds the combos and writes the hidden key cells, so
    ''' CurrentCellChanged does not start another load in the middle.
    ''' </summary>
    Private cargandoPersonas As Boolean

    Private Sub CargarSalasCBox()
        Dim cmdSalaDto As New BELDETOR.Dto.SalaExtendedDto
        ' Rooms are filtered by the unit and delegation held in Constants.
        cmdSalaDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        cmdSalaDto.sCveDelegacion = Constants.gsCveDelegacion
        Dim cmd As New BELDETOR.Command.Inscripcion.InscripcionBuscarSalaCmd(cmdSalaDto)

        dc = cmd.Execute
        ' When any message comes back the combo is left unbound, so btnConsultar later finds
        ' SelectedIndex below zero and refuses to query.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Asistencia en Bloque", "- Cargar Salas :", dc)
            Else
                Me.RedirectToValidationForm("Asistencia en Bloque", "- Cargar Salas :", dc)
            End If
        Else
            cboSala.ValueMember = "sCveNumeroSala"
            cboSala.DisplayMember = "sDescripcion"
            cboSala.DataSource = cmd.GetResult
        End If
    End Sub

    Private Sub CargarTurnosCBox()
        ' An empty TurnoDto is passed as the filter.
        Dim cmd As New BELDETOR.Command.Inscripcion.InscripcionBuscarTurnoCmd(New BELDETOR.Dto.TurnoDto)

        dc = cmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Asistencia en Bloque", "- Cargar Turno :", dc)
            Else
                Me.RedirectToValidationForm("Asistencia en Bloque", "- Cargar Turno :", dc)
            End If
        Else
            cboTurno.ValueMember = "sCveTurno"
            cboTurno.DisplayMember = "sDescripcion"
            cboTurno.DataSource = cmd.GetResult
        End If
    End Sub

    ''' <summary>The children of the room and shift that day, with the entry and exit already held.</summary>
    Private Sub Consulta()
        Dim dto As New AsistenciaExtendedDto
        dto.sCveSala = cboSala.SelectedValue
        dto.sCveTurno = cboTurno.SelectedValue
        dto.dFecha = dtFecha.Value.Date
        ' Four-digit year followed by two-digit month, built from the same picked day as dFecha.
        dto.sMesIngreso = Format(dtFecha.Value, "yyyyMM")

        ' Grid, combos and list are cleared before querying, so a failed or empty query leaves no
        ' stale rows that would index into a different list.
        dgvAsistencia.Rows.Clear()
        cboEntrega.DataSource = Nothing
        cboRecoge.DataSource = Nothing
        lstAsistencia = New List(Of AsistenciaExtendedDto)

        Dim cmd As New CtrlPobConsultarAsistenciasCmd(dto)
        dc = cmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Asistencia en Bloque", "- Consultar :", dc)
            Else
                Me.RedirectToValidationForm("Asistencia en Bloque", "- Consultar :", dc)
            End If
            Return
        End If

        lstAsistencia = cmd.GetResult
        If lstAsistencia.Count = 0 Then
            MsgBox("No existen niños en la sala y turno seleccionados.", MsgBoxStyle.Information, "Asistencia en Bloque")
            Return
        End If
        For Each a As AsistenciaExtendedDto In lstAsistencia
            ' Each child gets the query's day and month, because Movimiento copies them from this
            ' entry into every saved movement. The two trailing empty cells are the per-row keys
            ' of who brings and who takes the child.
            a.dFecha = dto.dFecha
            a.sMesIngreso = dto.sMesIngreso
            dgvAsistencia.Rows.Add(a.sNombreNino, a.sCURPNino, a.sHoraEntrada, a.sHoraSalida, "", "")
            ' A time already registered is not captured again.
            dgvAsistencia.Rows(dgvAsistencia.Rows.Count - 1).Cells(colHoraEntrada.Index).ReadOnly = (a.sHoraEntrada <> "")
            dgvAsistencia.Rows(dgvAsistencia.Rows.Count - 1).Cells(colHoraSalida.Index).ReadOnly = (a.sHoraSalida <> "")
        Next
    End Sub

    ''' <summary>The credentials of the selected child: who may bring and who may take it.</summary>
    Private Sub CargarPersonas(ByVal fila As Integer)
        ' fila must be a valid list index, which dgvAsistencia_CurrentCellChanged checks before
        ' calling.
        Dim cmd As New CtrlPobObtenerAsistenciaCmd(lstAsistencia(fila))
        dc = cmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Asistencia en Bloque", "- Obtener Asistencia :", dc)
            Else
                Me.RedirectToValidationForm("Asistencia en Bloque", "- Obtener Asistencia :", dc)
            End If
            Return
        End If

        ' The flag is raised only after the command succeeded, so the error returns above never
        ' leave it set.
        cargandoPersonas = True
        cboEntrega.ValueMember = "sCvePersonaAutorizada"
        cboEntrega.DisplayMember = "sNombreAsegurado"
        cboEntrega.DataSource = cmd.GetResult
        cboRecoge.ValueMember = "sCvePersonaAutorizada"
        cboRecoge.DisplayMember = "sNombreAsegurado"
        cboRecoge.DataSource = cmd.GetResult2

        ' A key already stored in the row wins over the default the command returns. The command's
        ' default is used only when the row has none yet.
        Dim fEntrega As String = CStr(dgvAsistencia.Rows(fila).Cells(colCveEntrega.Index).Value)
        Dim fRecoge As String = CStr(dgvAsistencia.Rows(fila).Cells(colCveRecoge.Index).Value)
        If fEntrega = "" Then fEntrega = cmd.GetResultCvePersonaAutEntrada
        If fRecoge = "" Then fRecoge = cmd.GetResultCvePersonaAutSalida
        If fEntrega <> "" Then cboEntrega.SelectedValue = fEntrega
        If fRecoge <> "" Then cboRecoge.SelectedValue = fRecoge
        ' What the combo finally shows is written back, so the row holds a key even if the user
        ' never opens the combo.
        dgvAsistencia.Rows(fila).Cells(colCveEntrega.Index).Value = CStr(cboEntrega.SelectedValue)
        dgvAsistencia.Rows(fila).Cells(colCveRecoge.Index).Value = CStr(cboRecoge.SelectedValue)
        cargandoPersonas = False
    End Sub

    ''' <summary>A movement of the block: the child's entry or exit at the time given.</summary>
    Private Function Movimiento(ByVal fila As Integer, ByVal hora As String, ByVal cvePersona As String, ByVal personas As ComboBox) As AsistenciaExtendedDto
        Dim a As AsistenciaExtendedDto = lstAsistencia(fila)
        ' A new object is built instead of editing the list entry, so the loaded times that
        ' Guardar compares against stay unchanged.
        Dim dto As New AsistenciaExtendedDto
        dto.dFecha = a.dFecha
        dto.sMesIngreso = a.sMesIngreso
        dto.sCURPNino = a.sCURPNino
        dto.sHora = hora
        dto.iEsManual = 1
        ' With no key, or a key not found in the combo's bound list, the movement is sent as type
        ' 1 with an empty person key.
        dto.iCveTipoPersona = 1
        dto.sCvePersonaAutorizada = ""
        If cvePersona <> "" Then
            ' The type is read from the credential in the combo's bound list whose key matches. If
            ' a key repeats, the last match wins.
            For Each c As CredencialExtendedDto In CType(personas.DataSource, List(Of CredencialExtendedDto))
                If c.sCvePersonaAutorizada = cvePersona Then dto.iCveTipoPersona = c.iCveTipoPersona
            Next
            ' Only an authorised person (not the insured holder) is recorded as who passed the door.
            If dto.iCveTipoPersona = 2 Then dto.sCvePersonaAutorizada = cvePersona
        End If
        Return dto
    End Function

    Private Sub Guardar()
        Dim lista As New List(Of AsistenciaExtendedDto)
        ' Commits the cell being typed so its text is seen by the reads below.
        dgvAsistencia.EndEdit()

        ' Runs over the list count, not the grid row count, so only rows that belong to a loaded
        ' child are read.
        For i As Integer = 0 To lstAsistencia.Count - 1
            Dim fila As DataGridViewRow = dgvAsistencia.Rows(i)
            Dim entrada As String = Trim(CStr(fila.Cells(colHoraEntrada.Index).Value))
            Dim salida As String = Trim(CStr(fila.Cells(colHoraSalida.Index).Value))
            ' Only a time typed where none was loaded counts as new. Example: loaded entry
            ' "08:00", empty loaded exit and "14:30" typed as exit gives just a new exit.
            Dim nuevaEntrada As Boolean = (lstAsistencia(i).sHoraEntrada = "" And entrada <> "")
            Dim nuevaSalida As Boolean = (lstAsistencia(i).sHoraSalida = "" And salida <> "")
            If Not nuevaEntrada And Not nuevaSalida Then Continue For

            ' The array holds the new entry and the new exit, with blanks for times that are not
            ' new. Blanks are skipped by the hora <> "" test.
            For Each hora As String In New String() {If(nuevaEntrada, entrada, ""), If(nuevaSalida, salida, "")}
                ' Example: "7:45" passes through "H:mm", while "25:00" and "7.45" fail. A Nothing
                ' provider means the current culture is used.
                If hora <> "" And Not Date.TryParseExact(hora, New String() {"HH:mm", "HH:mm:ss", "H:mm"}, Nothing, Globalization.DateTimeStyles.None, Nothing) Then
                    MsgBox("La hora " & hora & " de " & lstAsistencia(i).sNombreNino & " no es válida (HH:mm).", MsgBoxStyle.Exclamation, "Asistencia en Bloque")
                    ' The entry cell gets focus when the bad text equals the entry text, including
                    ' when entry and exit hold the same bad text.
                    dgvAsistencia.CurrentCell = fila.Cells(If(hora = entrada, colHoraEntrada.Index, colHoraSalida.Index))
                    ' Returning here drops the movements already gathered for earlier rows, so
                    ' nothing at all is sent.
                    Return
                End If
            Next
            ' entrada is the grid text, which already includes a loaded entry. So this blocks only
            ' an exit for a child whose entry is empty both in the data and in the grid.
            If nuevaSalida And entrada = "" Then
                MsgBox("Registre la hora de entrada de " & lstAsistencia(i).sNombreNino & " antes de su salida.", MsgBoxStyle.Exclamation, "Asistencia en Bloque")
                Return
            End If

            ' CDate parses again, and the time is sent as "HH:mm:ss", for example "7:45" becomes
            ' "07:45:00". The entry uses the bringing key and cboEntrega, the exit uses the taking
            ' key and cboRecoge.
            If nuevaEntrada Then lista.Add(Movimiento(i, CDate(entrada).ToString("HH:mm:ss"), CStr(fila.Cells(colCveEntrega.Index).Value), cboEntrega))
            If nuevaSalida Then lista.Add(Movimiento(i, CDate(salida).ToString("HH:mm:ss"), CStr(fila.Cells(colCveRecoge.Index).Value), cboRecoge))
        Next

        If lista.Count = 0 Then
            MsgBox("No hay horas nuevas que registrar.", MsgBoxStyle.Information, "Asistencia en Bloque")
            Return
        End If

        ' The first attempt passes False. The confirmation branch below is taken only when no
        ' messages came back and the command asks for confirmation.
        Dim cmd As New CtrlPobGuardarAsistenciaBloqueCmd(lista, False)
        dc = cmd.Execute
        If dc.Count = 0 And cmd.GetNecesitaConfirm Then
            ' Weekend: the user confirms the movement and the block is saved again.
            Constants.gnMsgConfirmaAsistencia = 0
            ' The shared flag was reset to 0 just above, so only a 1 set during the dialog lets
            ' the block be sent again with True.
            Dim confirma As New frmMsgConfirmaAsistencia
            confirma.ShowDialog()
            If Constants.gnMsgConfirmaAsistencia <> 1 Then Return
            cmd = New CtrlPobGuardarAsistenciaBloqueCmd(lista, True)
            dc = cmd.Execute
        End If

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Asistencia en Bloque", "- Guardar :", dc)
            Else
                Me.RedirectToValidationForm("Asistencia en Bloque", "- Guardar :", dc)
            End If
            Return
        End If

        MsgBox("La asistencia se registró correctamente.", MsgBoxStyle.Information, "Asistencia en Bloque")
        ' Reloading makes the saved times part of lstAsistencia and read-only in the grid, so the
        ' next save does not send them again.
        Consulta()
    End Sub

    Private Sub frmAsistenciaBloque_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargarSalasCBox()
        CargarTurnosCBox()
    End Sub

    Private Sub btnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultar.Click
        ' Both selections are checked before querying, because Consulta reads SelectedValue from
        ' both combos.
        If cboSala.SelectedIndex < 0 Then
            MsgBox("No ha seleccionado sala", MsgBoxStyle.Information, "Asistencia en Bloque")
        ElseIf cboTurno.SelectedIndex < 0 Then
            MsgBox("No ha seleccionado turno", MsgBoxStyle.Information, "Asistencia en Bloque")
        Else
            Consulta()
        End If
    End Sub

    Private Sub dgvAsistencia_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvAsistencia.CurrentCellChanged
        If dgvAsistencia.CurrentCell Is Nothing Or cargandoPersonas Then Return
        ' Rows past the list count hold no child and load nothing.
        If dgvAsistencia.CurrentCell.RowIndex < lstAsistencia.Count Then CargarPersonas(dgvAsistencia.CurrentCell.RowIndex)
    End Sub

    Private Sub cboEntrega_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEntrega.SelectionChangeCommitted
        ' The chosen key is stored in the current row's hidden cell, which Guardar reads row by
        ' row.
        If dgvAsistencia.CurrentCell IsNot Nothing Then dgvAsistencia.CurrentRow.Cells(colCveEntrega.Index).Value = CStr(cboEntrega.SelectedValue)
    End Sub

    Private Sub cboRecoge_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRecoge.SelectionChangeCommitted
        If dgvAsistencia.CurrentCell IsNot Nothing Then dgvAsistencia.CurrentRow.Cells(colCveRecoge.Index).Value = CStr(cboRecoge.SelectedValue)
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        Guardar()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
