Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Dto.Personal
Imports BELDETOR.Command.Personal
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util

''' <summary>
''' Staff attendance in block: the active staff of a room and shift on a day (PersonalBuscarIndicadoresCmd)
''' with the hours already marked; the entry and exit hours typed where none is marked are saved at
''' once (PersonalAgregarIndicadorBloqueCmd), a weekend day after the user confirms it.
''' </summary>
Public Class frmIndicadorPersonalBloque

    ''' <summary>
    ''' Holds the rows of the last query in grid order; Guardar pairs item i with grid row i, so
    ''' both must come from the same Consultar.
    ''' </summary>
    Private lstIndicadores As New List(Of IndicadorPersonalExtendedDto)

    Private Sub frmIndicadorPersonalBloque_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' No future day can be chosen.
        dtFecha.MaxDate = Date.Today
        CargarSalas()
        CargarTurnos()
    End Sub

    Private Sub CargarSalas()
        Dim salaDTO As New SalaExtendedDto
        ' Only rooms of this unit and delegation are listed.
        salaDTO.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        salaDTO.sCveDelegacion = Constants.gsCveDelegacion
        Dim buscarSalaCmd As New BELDETOR.Command.Inscripcion.InscripcionBuscarSalaCmd(salaDTO)
        dc = buscarSalaCmd.Execute()
        If MuestraErrores("- Cargar Salas :") Then Return
        Dim listSalas As List(Of SalaExtendedDto) = buscarSalaCmd.GetResult()
        ' Placeholder at index 0 with an empty key, which Consultar sends as the room when it is
        ' selected.
        Dim toda As New SalaExtendedDto
        toda.sCveNumeroSala = ""
        toda.sDescripcion = "-- Toda la Guardería --"
        listSalas.Insert(0, toda)
        ' The members are set before DataSource so the binding uses them from the start.
        cbSala.ValueMember = "sCveNumeroSala"
        cbSala.DisplayMember = "sDescripcion"
        cbSala.DataSource = listSalas
    End Sub

    Private Sub CargarTurnos()
        Dim buscarTurno As New BELDETOR.Command.Inscripcion.InscripcionBuscarTurnoCmd(New TurnoDto)
        dc = buscarTurno.Execute()
        If MuestraErrores("- Cargar Turno :") Then Return
        Dim tList As List(Of TurnoDto) = buscarTurno.GetResult()
        Dim todos As New TurnoDto
        todos.sCveTurno = ""
        todos.sDescripcion = "-- Todos --"
        tList.Insert(0, todos)
        cbTurno.ValueMember = "sCveTurno"
        cbTurno.DisplayMember = "sDescripcion"
        cbTurno.DataSource = tList
    End Sub

    ''' <summary>
    ''' Shows the messages of the last command (dc); True when there were any.
    ''' </summary>
    Private Function MuestraErrores(ByVal accion As String) As Boolean
        ' Reads the form field dc, so the caller must assign it from the command it just ran.
        If dc.Count = 0 Then Return False
        If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Indicadores de Personal en Bloque", accion, dc)
        Else
            RedirectToValidationForm("Indicadores de Personal en Bloque", accion, dc)
        End If
        Return True
    End Function

    Private Sub btnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultar.Click
        Consultar()
    End Sub

    Private Sub Consultar()
        Dim dto As New IndicadorPersonalExtendedDto
        dto.dFecha = dtFecha.Value.Date
        dto.sCveNumeroSala = CStr(cbSala.SelectedValue)
        dto.sCveTurno = CStr(cbTurno.SelectedValue)
        Dim cmd As New PersonalBuscarIndicadoresCmd(dto)
        dc = cmd.Execute()
        ' The grid is unbound before errors are checked, so after an error both the grid and
        ' lstIndicadores are empty and stay in step.
        dgvIndicadores.DataSource = Nothing
        If MuestraErrores("- Consultar :") Then
            lstIndicadores = New List(Of IndicadorPersonalExtendedDto)
            Return
        End If
        lstIndicadores = cmd.GetResult()
        dgvIndicadores.DataSource = New List(Of IndicadorPersonalExtendedDto)(lstIndicadores)
        ' Hours already marked stay as they are.
        For i As Integer = 0 To lstIndicadores.Count - 1
            ' A Nothing sequence counts as 0, meaning not marked; a cell that is already marked is
            ' locked.
            dgvIndicadores.Rows(i).Cells(colHoraEntrada.Index).ReadOnly = (If(lstIndicadores(i).iSecEntrada, 0) > 0)
            dgvIndicadores.Rows(i).Cells(colHoraSalida.Index).ReadOnly = (If(lstIndicadores(i).iSecSalida, 0) > 0)
        Next
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        Guardar()
    End Sub

    Private Sub Guardar()
        Dim lista As New List(Of IndicadorPersonalExtendedDto)
        ' Commits the cell still being edited so its typed value is read below.
        dgvIndicadores.EndEdit()

        For i As Integer = 0 To lstIndicadores.Count - 1
            Dim fila As DataGridViewRow = dgvIndicadores.Rows(i)
            Dim entrada As String = Trim(CStr(fila.Cells(colHoraEntrada.Index).Value))
            Dim salida As String = Trim(CStr(fila.Cells(colHoraSalida.Index).Value))
            ' A time counts as new only where none is marked and text was typed; text in a marked
            ' cell is ignored.
            Dim nuevaEntrada As Boolean = (If(lstIndicadores(i).iSecEntrada, 0) = 0 And entrada <> "")
            Dim nuevaSalida As Boolean = (If(lstIndicadores(i).iSecSalida, 0) = 0 And salida <> "")
            If Not nuevaEntrada And Not nuevaSalida Then Continue For

            ' Each new time must match one format: "7:05" passes as H:mm, while "25:00" fails and
            ' stops the whole save before anything is sent.
            For Each hora As String In New String() {If(nuevaEntrada, entrada, ""), If(nuevaSalida, salida, "")}
                If hora <> "" And Not Date.TryParseExact(hora, New String() {"HH:mm", "HH:mm:ss", "H:mm"}, Nothing, Globalization.DateTimeStyles.None, Nothing) Then
                    MsgBox("La hora " & hora & " de " & lstIndicadores(i).sNombreCompleto & " no es válida (HH:mm).", MsgBoxStyle.Exclamation, "Indicadores de Personal en Bloque")
                    Return
                End If
            Next
            ' An exit is refused while the row's entry cell is blank.
            If nuevaSalida And entrada = "" Then
                MsgBox("Registre la hora de entrada de " & lstIndicadores(i).sNombreCompleto & " antes de su salida.", MsgBoxStyle.Exclamation, "Indicadores de Personal en Bloque")
                Return
            End If

            ' A person's entry goes into the list before their exit.
            If nuevaEntrada Then lista.Add(Marca(i, entrada))
            If nuevaSalida Then lista.Add(Marca(i, salida))
        Next

        If lista.Count = 0 Then
            MsgBox("No hay horas nuevas que registrar.", MsgBoxStyle.Information, "Indicadores de Personal en Bloque")
            Return
        End If

        ' The first run passes False; when it returns no messages but asks for confirmation, the
        ' same list is run again with True after the user confirms.
        Dim cmd As New PersonalAgregarIndicadorBloqueCmd(lista, False)
        dc = cmd.Execute()
        If dc.Count = 0 And cmd.GetNecesitaConfirm() Then
            ' Weekend: the user confirms the marks and the block is saved again.
            Constants.gnMsgConfirmaAsistencia = 0
            Dim confirma As New frmMsgConfirmaAsistencia
            confirma.ShowDialog()
            If Constants.gnMsgConfirmaAsistencia <> 1 Then Return
            cmd = New PersonalAgregarIndicadorBloqueCmd(lista, True)
            dc = cmd.Execute()
        End If

        ' Checks the messages of whichever run came last.
        If MuestraErrores("- Guardar :") Then Return
        MsgBox("Los indicadores se registraron correctamente.", MsgBoxStyle.Information, "Indicadores de Personal en Bloque")
        ' Reloading locks the cells of the marks just saved.
        Consultar()
    End Sub

    Private Function Marca(ByVal i As Integer, ByVal hora As String) As IndicadorPersonalExtendedDto
        Dim dto As New IndicadorPersonalExtendedDto
        dto.sCurp = lstIndicadores(i).sCurp
        dto.dFecha = dtFecha.Value.Date
        ' "7:05" becomes "07:05:00", the form the marks are stored in.
        dto.sHora = CDate(hora).ToString("HH:mm:ss")
        dto.bEsManual = True
        Return dto
    End Function

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

End Class
