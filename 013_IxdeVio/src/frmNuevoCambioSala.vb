''' <summary>
''' Loads preschool rooms and shifts into two combo boxes and queries which children in the chosen
''' room and shift would move to a proposed room for the month picked in dtMes. Consulta binds those
''' children to EntryGrid through a table style built by Textos, and a shift combo column lets the
''' user pick each child's new shift. Guardar reads the grid back cell by cell into DTOs and runs
''' the room-change command, then re-queries. Every command result is checked the same way, and the
''' field dc carries each command's messages. Consulta sets totalninos, which Guardar then relies
''' on.
''' </summary>
Public Class frmNuevoCambioSala
    ''' <summary>
    ''' Row count of the last successful query. It is 0 when nothing was found, and then Guardar
    ''' stops. Otherwise it bounds Guardar's row loop.
    ''' </summary>
    Dim totalninos As Integer


    Private Sub CargarSalasCBox()
        Dim dtoBusqueda As New BELDETOR.Dto.SalaExtendedDto
        ' Rooms are filtered by the unit and delegation keys held in the shared constants.
        dtoBusqueda.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        dtoBusqueda.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion

        Dim cmd As New BELDETOR.Command.ControlPoblacion.CtrlPobBuscarSalaPreescolarCmd(dtoBusqueda)
        Dim rResult As New List(Of BELDETOR.Dto.SalaExtendedDto)

        dc = cmd.Execute()

        ' Any message in dc counts as a failure. Fatal ones are sorted and shown on the error
        ' form, and the rest on the validation form. Either way the combo is left unbound.
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Cambio de Sala Preescolar. ", "- Cargar Salas :", dc)
                Return
            Else
                RedirectToValidationForm("Cambio de Sala Preescolar. ", "- Cargar Salas :", dc)
                Return
            End If
        End If

        'Si el comando se ejecuto entonces obtenemos sus resultados
        rResult = cmd.GetResultSalaPreescolar

        ' Consulta sends SelectedValue as the room key, so ValueMember must name the key property.
        cboSala.ValueMember = "sCveNumeroSala"
        cboSala.DisplayMember = "sDescripcion"
        cboSala.DataSource = rResult


    End Sub

    Private Sub CargarTurnosCBox()
        ' The search DTO is passed with no fields set.
        Dim dtoBusqueda As New BELDETOR.Dto.TurnoDto

        Dim cmd As New BELDETOR.Command.Inscripcion.InscripcionBuscarTurnoCmd(dtoBusqueda)
        Dim rResult As New List(Of BELDETOR.Dto.TurnoDto)

        dc = cmd.Execute()

        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Cambio de Sala Preescolar ", "- Cargar Turno :", dc)
                Return
            Else
                RedirectToValidationForm("Cambio de Sala Preescolar ", "- Cargar Turno :", dc)
                Return
            End If
        End If

        'Si el comando se ejecuto entonces obtenemos sus resultados
        rResult = cmd.GetResult

        cboTurno.ValueMember = "sCveTurno"
        cboTurno.DisplayMember = "sDescripcion"
        ' columna_combo copies this list later. If this method returned early, the copy gets
        ' Nothing and fails, and the Catch in columna_combo reports it.
        cboTurno.DataSource = rResult
    End Sub

    Private Sub Limpia()
        EntryGrid.DataSource = Nothing
        EntryGrid.TableStyles.Clear()
        EntryGrid.Refresh()
    End Sub

    ''' <summary>
    ''' The order in which columns are added sets the cell indexes that Guardar and
    ''' ComboSelectedValueChanged use: 0 CURP, 1 name, 2 birth date, 3 proposed room, 4 room key, 5
    ''' shift combo, 6 shift key.
    ''' </summary>
    Private Sub Textos(ByVal ts1 As DataGridTableStyle)


        Dim tcCURP As New DataGridColoredTextBoxColumn
        Dim tcNombre As New DataGridEnableTextBoxColumn(0)


        tcCURP.MappingName = "sCURPNino"
        tcCURP.HeaderText = "CURP"
        tcCURP.Width = 170
        ts1.GridColumnStyles.Add(tcCURP)


        tcNombre.MappingName = "sNombreMenor"
        tcNombre.HeaderText = "Nombre"
        tcNombre.Width = 250
        ts1.GridColumnStyles.Add(tcNombre)


        Dim tcFechaNacimiento As New DataGridEnableTextBoxColumn(1)
        tcFechaNacimiento.MappingName = "dFechaNacimiento"
        tcFechaNacimiento.HeaderText = "Fecha de Nacimiento"
        tcFechaNacimiento.Width = 100
        ts1.GridColumnStyles.Add(tcFechaNacimiento)


        Dim tcSala As New DataGridEnableTextBoxColumn(2)
        tcSala.MappingName = "sSalaPropuesta"
        tcSala.HeaderText = "Sala Propuesta"
        tcSala.Width = 100
        ts1.GridColumnStyles.Add(tcSala)

        Dim tcCveSala As New DataGridEnableTextBoxColumn(3)
        tcCveSala.MappingName = "sCveSalaPropuesta"
        tcCveSala.HeaderText = "Cve Sala Propuesta"
        ' Width 0 hides the room key, but it still sits at index 4 for Guardar.
        tcCveSala.Width = 0
        ts1.GridColumnStyles.Add(tcCveSala)


        ' Added sixth, so the combo column is index 5.
        columna_combo(ts1, "sDescripcionTurno", "Turno a Ingresar", "Turnos")



        Dim tcCveTurno As New DataGridEnableTextBoxColumn(6)
        tcCveTurno.MappingName = "sCveTurno"
        tcCveTurno.HeaderText = "Cve Turno"
        ' Hidden and read-only, so only ComboSelectedValueChanged writes the shift key here.
        tcCveTurno.Width = 0
        tcCveTurno.ReadOnly = True
        ts1.GridColumnStyles.Add(tcCveTurno)


    End Sub

    Private Sub columna_combo(ByVal ts1 As DataGridTableStyle, ByVal mappingname As String, ByVal header As String, ByVal name As String)
        Try
            ComboTextCol = New DataGridComboBoxColumn  ' Set bound column.
            ComboTextCol.MappingName = mappingname
            ComboTextCol.HeaderText = header
            ComboTextCol.ColumnComboBox.Name = name
            ' The shifts of cboTurno, in a list of its own so the two combos don't move together.
            ComboTextCol.ColumnComboBox.ValueMember = "sCveTurno"
            ComboTextCol.ColumnComboBox.DisplayMember = "sDescripcion"
            ComboTextCol.ColumnComboBox.DataSource = New List(Of BELDETOR.Dto.TurnoDto)(CType(cboTurno.DataSource, List(Of BELDETOR.Dto.TurnoDto)))
            ComboTextCol.Width = 100

            AddHandler ComboTextCol.ColumnComboBox.SelectedValueChanged, AddressOf Me.ComboSelectedValueChanged

            ts1.GridColumnStyles.Add(ComboTextCol)
            ' The extra 3 pixels let the embedded combo fit inside a row.
            ts1.PreferredRowHeight = ComboTextCol.ColumnComboBox.Height() + 3
            ComboTextCol.ColumnComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Catch ex As Exception
            MsgBox("Error en combo: " + ex.Message)
        End Try
    End Sub

    Private Sub ComboSelectedValueChanged()
        ' Writes only while the user is editing the combo cell. Changes made while the combo is
        ' being bound or positioned do not overwrite the stored key. The selected shift key goes
        ' to hidden column 6 of the current row.
        If ComboTextCol.IsEditing Then
            EntryGrid(EntryGrid.CurrentRowIndex, 6) = ComboTextCol.ColumnComboBox.SelectedValue
        End If
    End Sub
    'Define la tabla de estilos
    Private Sub Estilo()
        Dim ts1 As New DataGridTableStyle

        ts1.MappingName = "0"
        Textos(ts1)
        EntryGrid.TableStyles.Add(ts1)

    End Sub

    ''' <summary>
    ''' Each Textos call replaces this column. The handler reads this field, so it always acts on
    ''' the most recent combo column.
    ''' </summary>
    Private ComboTextCol As DataGridComboBoxColumn

    ''' <summary>
    ''' Rooms and shifts load before any query, because the grid's combo column is filled from
    ''' cboTurno.
    ''' </summary>
    Private Sub frmNuevoCambioSala_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Cargar Combo Sala
        CargarSalasCBox()
        'Cargar Combo Turno
        CargarTurnosCBox()

        'Dejar Primer dia del Mes
        If Date.Now.Day = 31 Then
            ' On day 31 the picker is moved to day 1 of the current month. For month 4 the string
            ' is "01/4/" plus the year, parsed with CDate under the current culture.
            dtMes.Value = CDate("01" & "/" & Month(Date.Now) & "/" & Year(Date.Now))
        End If

    End Sub

    Private Sub dtMes_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Obtener Mes y cambiar dia a 01 
        If Date.Now.Day > 28 Then
            ' When today is past day 28, the picked value is moved back to day 1 of its own month.
            dtMes.Value = CDate("01" & "/" & Month(dtMes.Value) & "/" & Year(dtMes.Value))
        End If
    End Sub

    Private Sub Consulta()
        Dim dtoDto As New BELDETOR.Dto.SalaNinoDto
        Dim lsFechaString As String
        Dim ldFechaCorte As Date

        dtoDto.sCveNumeroSala = cboSala.SelectedValue
        dtoDto.sCveTurno = cboTurno.SelectedValue

        'Obtener Mes para enviar la fecha de alta
        ldFechaCorte = DateSerial(dtMes.Value.Year, dtMes.Value.Month + 1, 0)
        lsFechaString = Format(ldFechaCorte, "dd/MM/yyyy")

        dtoDto.dFechaRegistro = CDate(lsFechaString)
        ' Month key in yyyyMM form. For month 4 it is the year followed by "04".
        dtoDto.sMesIngreso = Format(Year(dtMes.Value.Date), "0000") & Format(Month(dtMes.Value.Date), "00")

        Dim rResult As New List(Of BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto)
        Dim cmd As New BELDETOR.Command.ControlPoblacion.CtrlPobConsultarCambioSalaPreescolarCmd(dtoDto)

        dc = cmd.Execute()

        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Cambio de Sala Preescolar ", "- Consulta :", dc)
                Return
            Else
                RedirectToValidationForm("Cambio de Sala Preescolar ", "- Consulta :", dc)
                Return
            End If
        End If

        'Si el comando se ejecuto entonces obtenemos sus resultados
        'Carga mes seleccionado
        BELDETOR.Framework.Util.Constants.dtoVariableMes.sMes = Format(Month(dtMes.Value.Date), "00")
        BELDETOR.Framework.Util.Constants.dtoVariableMes.iAno = Format(Year(dtMes.Value.Date), "0000")
        BELDETOR.Framework.Util.Constants.dtoVariableMes.dFecha_Combo = dtMes.Value.Date
        BELDETOR.Framework.Util.Constants.dtoVariableMes.sSalaActual = cboSala.SelectedValue

        ' The old table style must be cleared before another with the same mapping name is added.
        ' An empty result leaves the grid cleared.
        Limpia()
        rResult = cmd.GetSalasPropuestasPreescolar

        txtNinos.Text = rResult.Count


        If rResult.Count = 0 Then
            totalninos = 0
            Exit Sub
        Else
            totalninos = rResult.Count
            EntryGrid.DataSource = rResult
        End If

        Dim ts1 As New DataGridTableStyle
        ' The style's mapping name must match the name the grid uses for the bound list, or the
        ' style is not applied.
        ts1.MappingName = EntryGrid.DataSource.GetType.Name
        Textos(ts1)
        EntryGrid.TableStyles.Add(ts1)



    End Sub

    Private Sub Guardar()
        Dim ii As Short
        Dim x As New frmAsistenciaBloque

        Dim ltoNinos As New List(Of BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto)

        'Verificar si hay niños para efectuar el cambio
        If totalninos = 0 Then
            MsgBox("No hay niños para efectuar el cambio de sala.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Cambio de Sala")
            Exit Sub
        End If

        Dim dtoNino As BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto

        Try
            'Guarda Datos de los niños seleccionados en un Dto
            For ii = 0 To totalninos - 1
                dtoNino = New BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto()

                dtoNino.sCURPNino = EntryGrid(ii, 0)
                dtoNino.dFechaNacimiento = CDate(EntryGrid(ii, 2))
                dtoNino.sSalaPropuesta = EntryGrid(ii, 3)
                dtoNino.sCveSalaPropuesta = EntryGrid(ii, 4)
                dtoNino.sDescripcionTurno = EntryGrid(ii, 5)
                'Agrega ceros a la izquierda para el saber el tamaño de la clave
                dtoNino.sCveTurno = EntryGrid(ii, 6).ToString.PadLeft(2, "0"c)


                ltoNinos.Add(dtoNino)

            Next

        Catch ex As Exception
            ' Any bad cell, such as an unparseable birth date, stops the save before the command
            ' runs.
            MsgBox("Error: " & ex.ToString)
            Exit Sub
        End Try


        Dim datFecha As Date = dtMes.Value
        ' The picker's date is sent unchanged, not the month-end date that Consulta used.
        Dim cmd As New BELDETOR.Command.ControlPoblacion.CtrlPobEjecutaCambioSalaPreescolarCmd(datFecha, ltoNinos)

        dc = cmd.Execute()

        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Cambio de Sala Preescolar ", "- Guardar() :", dc)
                Return
            Else
                RedirectToValidationForm("Cambio de Sala Preescolar ", "- Guardar() :", dc)
                ' After validation messages, and after a clean save, the grid is re-queried so it
                ' shows the current state. After fatal errors it is not refreshed.
                Consulta()
                Return
            End If
        Else
            Consulta()
        End If

    End Sub


    Private Sub btConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConsultar.Click
        Consulta()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub btnEjecuta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEjecuta.Click

        Guardar()
    End Sub
End Class
