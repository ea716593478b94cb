' Lets the user review the children in a chosen room, shift and month, and set the room each child
' goes to in the following month, with some children marked for integration. On load, the unit's
' rooms are split by regime code into a regular list ("01") and a special list ("02"). The special
' list fills the room combo, and the shifts fill the shift combo. Consulting checks whether the
' month is closed, binds the children to the grid, then decides row by row which room list the
' proposed-room cell offers and which cells stay editable. Ticking the integration box
' recalculates the room by age from the regular list. Saving sends one record per grid row for the
' next month. Option Compare Text makes every string = here case-insensitive, including the regime
' filters and the description lookup.
Option Compare Text

Imports BELDETOR.Framework.Util.Constants
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Framework.Exceptions
Imports System.ComponentModel
Imports System.ComponentModel.TypeConverter
Imports BELDETOR.Dto.Expediente

Public Class frmCambioSalaArea

    ''' <summary>
    ''' Rooms with regime "01". Only rows marked for integration are offered these rooms in their
    ''' proposed-room cell.
    ''' </summary>
    Private salasRegulares As List(Of SalaExtendedDto)
    ''' <summary>
    ''' Rooms with regime "02". They fill cbxSalas, are offered to rows without integration, and are
    ''' searched by description to find a row's current room key.
    ''' </summary>
    Private salasEspeciales As List(Of SalaExtendedDto)

    ''' <summary>
    ''' Builds the filter from the global unit and delegation and runs the search. Any message from
    ''' the command sends the user to the error form if it is fatal (after ordering by severity) or
    ''' to the validation form if not. The method then returns an empty list, so the load continues
    ''' with no rooms. The wrappers below follow the same pattern.
    ''' </summary>
    Public Function ObtenerSalas() As List(Of SalaExtendedDto)
        Dim salaDto As New SalaExtendedDto()
        salaDto.sCveNumeroUnidad = gsCveNumeroUnidad
        salaDto.sCveDelegacion = gsCveDelegacion

        Dim buscarSalaCmd As New Inscripcion.InscripcionBuscarSalaCmd(salaDto)
        dc = buscarSalaCmd.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm(Me.Text, "- Cargar Salas :", dc)
            Else
                RedirectToValidationForm(Me.Text, "- Cargar Salas :", dc)
            End If
            Return New List(Of SalaExtendedDto)()
        Else
            Return buscarSalaCmd.GetResult
        End If
    End Function

    ''' <summary>
    ''' Runs the shift search with an empty filter. It is called both at load and every time the
    ''' grid is filled.
    ''' </summary>
    Public Function ObtenerTurnos() As List(Of TurnoDto)
        Dim turnoDto As New TurnoDto()
        Dim buscarTurnoCmd As New Inscripcion.InscripcionBuscarTurnoCmd(turnoDto)
        dc = buscarTurnoCmd.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm(Me.Text, "- Cargar Turno :", dc)
            Else
                RedirectToValidationForm(Me.Text, "- Cargar Turno :", dc)
            End If
            Return New List(Of TurnoDto)()
        Else
            Return buscarTurnoCmd.GetResult
        End If
    End Function

    ''' <summary>
    ''' Returns the command's answer on whether the month is closed. When the command returns
    ''' messages it gives False, which leaves saving enabled.
    ''' </summary>
    Public Function VerificaMesCerradado(ByVal fechaInfo As Date) As Boolean
        Dim mesCerrado As New ControlPoblacion.CambioSalaArea.CtrlPobVerificaCierreMesCmd(fechaInfo)
        dc = mesCerrado.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm(Me.Text, "- Cargar Turno :", dc)
            Else
                RedirectToValidationForm(Me.Text, "- Cargar Turno :", dc)
            End If
            Return False
        Else
            Return mesCerrado.GetResult
        End If
    End Function

    ''' <summary>
    ''' MesIngreso is the yyyyMM key built by btnConsultar_Click. The room and shift keys come from
    ''' the combos' selected values.
    ''' </summary>
    Public Function ConsultarNinosCambioSalaArea(ByVal cveNumeroSala As String, ByVal cveTurno As String, ByVal MesIngreso As String) As List(Of NinoExtendedDto)
        Dim ninosCambioSala As New ControlPoblacion.CambioSalaArea.CtrlPobConsultarNinosCambioSalaAreaCmd(cveNumeroSala, cveTurno, MesIngreso)
        dc = ninosCambioSala.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm(Me.Text, "- Cargar Turno :", dc)
            Else
                RedirectToValidationForm(Me.Text, "- Cargar Turno :", dc)
            End If
            Return New List(Of NinoExtendedDto)()
        Else
            Return ninosCambioSala.GetResult
        End If
    End Function

    ''' <summary>
    ''' Returns the room key chosen by the command. If messages come back it returns "", and that
    ''' empty value is then put in the row's proposed-room cell.
    ''' </summary>
    Public Function CalcularSalaPorEdad(ByVal cveDelegacion As String, ByVal cveNumeroUnidad As String, ByVal fechaNacimiento As Date, ByVal fechaReferencia As Date) As String
        Dim calacularSalasMasiva As New ControlPoblacion.CambioSalaArea.CtrlPobCalculaSalaIntegracionCmd(cveDelegacion, cveNumeroUnidad, fechaNacimiento, fechaReferencia)
        dc = calacularSalasMasiva.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm(Me.Text, "- Cargar Turno :", dc)
            Else
                RedirectToValidationForm(Me.Text, "- Cargar Turno :", dc)
            End If
            Return ""
        Else
            Return calacularSalasMasiva.GetResult
        End If
    End Function

    ''' <summary>
    ''' When messages come back it returns False, so btnGuardar_Click neither refreshes the grid nor
    ''' shows the success message.
    ''' </summary>
    Public Function GuardarInformacionSalasNinoIntegraciones(ByVal cambiosSala As List(Of SalaNinoDto)) As Boolean
        Dim salasIntegraciones As New ControlPoblacion.CambioSalaArea.CtrlPobGuardarSalaNinoIntegracionCmd(cambiosSala)
        dc = salasIntegraciones.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm(Me.Text, "- Cargar Turno :", dc)
            Else
                RedirectToValidationForm(Me.Text, "- Cargar Turno :", dc)
            End If
            Return False
        Else
            Return salasIntegraciones.GetResult
        End If
    End Function

    ''' <summary>
    ''' ToList copies the list, so inserting the placeholder does not change the list passed in. The
    ''' placeholder only has its description set; its key is whatever a new SalaExtendedDto holds,
    ''' and cbxSalas_SelectedIndexChanged tests that key against "".
    ''' </summary>
    Public Sub LlenarCbxSalas(ByVal salasEspeciales As List(Of SalaExtendedDto))
        Dim listaSalas As List(Of SalaExtendedDto) = salasEspeciales.ToList()
        listaSalas.Insert(0, New SalaExtendedDto())
        listaSalas.Item(0).sDescripcion = "SELECCIONA OPCIÓN"

        cbxSalas.ValueMember = "sCveNumeroSala"
        cbxSalas.DisplayMember = "sDescripcion"
        cbxSalas.DataSource = listaSalas

    End Sub

    ''' <summary>
    ''' Binds the shifts as they are, with no placeholder, so the first shift starts out selected.
    ''' </summary>
    Public Sub LlenarCbxTurnos(ByVal turnos As List(Of TurnoDto))

        cbxTurnos.ValueMember = "sCveTurno"
        cbxTurnos.DisplayMember = "sDescripcion"
        cbxTurnos.DataSource = turnos

    End Sub

    ''' <summary>
    ''' Columns are mapped by position: 0 CURP, 1 name, 2 birth date, 3 current room description, 5
    ''' integration flag, 6 shift, 7 next-month room key, 8 current room key, 9 count of records in
    ''' the current room. Column 4 has no data property. It is the proposed-room combo, whose items
    ''' are set per row and whose value is saved.
    ''' </summary>
    Public Sub LlenarGridNinosCambioSalaArea(ByVal ninos As List(Of NinoExtendedDto))
        dgvNinos.AutoGenerateColumns = False
        Dim datosNinos As DataTable = ListToTable(Of NinoExtendedDto).ListToDatatable(ninos)
        dgvNinos.Columns(0).DataPropertyName = "sCURPNino"
        dgvNinos.Columns(1).DataPropertyName = "sNombre"
        dgvNinos.Columns(2).DataPropertyName = "dFechaNacimiento"
        dgvNinos.Columns(3).DataPropertyName = "sDescSala"
        dgvNinos.Columns(5).DataPropertyName = "bIntegracion"
        dgvNinos.Columns(6).DataPropertyName = "sCveTurno"
        dgvNinos.Columns(7).DataPropertyName = "sCveNumeroSalaMesSiguiente"
        dgvNinos.Columns(8).DataPropertyName = "sCveNumeroSala"
        dgvNinos.Columns(9).DataPropertyName = "iNumeroRegistrosEnSalaActual"

        ' The shift column gets a fresh shift list each time, set before the grid's data source.
        Dim combo As DataGridViewComboBoxColumn = TryCast(dgvNinos.Columns.Item(6), DataGridViewComboBoxColumn)
        Dim listaTurnos As New List(Of TurnoDto)
        Dim traeturnos As List(Of TurnoDto) = ObtenerTurnos()
        combo.DataSource = traeturnos
        combo.ValueMember = "sCveTurno"
        combo.DisplayMember = "sDescripcion"

        dgvNinos.DataSource = datosNinos
        ' Columns 1 to 4 start read-only. btnConsultar_Click then sets columns 4 to 6 and single
        ' cells according to the month and each row.
        dgvNinos.Columns(1).ReadOnly = True
        dgvNinos.Columns(2).ReadOnly = True
        dgvNinos.Columns(3).ReadOnly = True
        dgvNinos.Columns(4).ReadOnly = True
        tbxNinos.Text = ninos.Count
    End Sub

    ''' <summary>
    ''' Gives one row's column-4 cell its own item list, so rows can offer the regular or the
    ''' special rooms. valueSelect must be a sCveNumeroSala in that list.
    ''' </summary>
    Public Sub LlenarCbxDgvSalaPropuesta(ByVal salas As List(Of SalaExtendedDto), ByVal dgvr As DataGridViewRow, ByVal valueSelect As String)
        Dim combo As DataGridViewComboBoxCell = TryCast(dgvr.Cells(4), DataGridViewComboBoxCell)
        Dim listaTurnos As New List(Of TurnoDto)
        combo.DataSource = salas
        combo.ValueMember = "sCveNumeroSala"
        combo.DisplayMember = "sDescripcion"
        combo.Value = valueSelect
    End Sub

    Private Sub frmCambioSalaArea_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim salasObtenidas As List(Of SalaExtendedDto) = ObtenerSalas()
        ' Rooms with any regime code other than "01" or "02" end up in neither list.
        salasRegulares = salasObtenidas.Where(Function(s) s.CveRegimen = "01").ToList
        salasEspeciales = salasObtenidas.Where(Function(s) s.CveRegimen = "02").ToList

        LlenarCbxSalas(salasEspeciales)
        Dim turnos As List(Of TurnoDto) = ObtenerTurnos()
        LlenarCbxTurnos(turnos)
    End Sub

    Private Sub btnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultar.Click
        Dim esMesCerrado As Boolean
        Dim cveSala As Object
        Dim cveTurno As Object
        Dim cveMes As String
        Dim ninosLista As List(Of NinoExtendedDto)

        lblMensaje.Text = ""
        ' A closed month disables saving here and makes columns 4 to 6 read-only after the grid is
        ' filled.
        esMesCerrado = VerificaMesCerradado(dtpMesAño.Value)
        If esMesCerrado = True Then
            lblMensaje.Text = "No puede realizar cambios para un mes cerrado."
            btnGuardar.Enabled = False
        Else
            btnGuardar.Enabled = True
        End If

        cveSala = cbxSalas.SelectedValue
        cveTurno = cbxTurnos.SelectedValue
        ' For example, March 2024 gives "202403".
        cveMes = dtpMesAño.Value.ToString("yyyyMM")
        ninosLista = ConsultarNinosCambioSalaArea(cveSala, cveTurno, cveMes)
        LlenarGridNinosCambioSalaArea(ninosLista)

        If esMesCerrado = True Then
            dgvNinos.Columns(5).ReadOnly = True
            dgvNinos.Columns(4).ReadOnly = True
            dgvNinos.Columns(6).ReadOnly = True
        Else
            dgvNinos.Columns(5).ReadOnly = False
            dgvNinos.Columns(4).ReadOnly = False
            dgvNinos.Columns(6).ReadOnly = False
        End If

        Dim valueRowSala As Object
        Dim valueRowTurno As Object

        ' Each row's integration flag (column 5) is converted late-bound to a Boolean to choose
        ' its branch.
        For Each row As Object In dgvNinos.Rows
            valueRowSala = row.Cells(5).Value

            ' Integration row: it offers the regular rooms with the next-month room preselected,
            ' shows the CURP in red, and locks the room cell because the room comes from the age
            ' calculation.
            If valueRowSala Then
                Dim v As String
                v = row.Cells(7).Value
                LlenarCbxDgvSalaPropuesta(salasRegulares, row, v)

                Dim cellCurp As DataGridViewTextBoxCell = TryCast(row.Cells(0), DataGridViewTextBoxCell)
                cellCurp.Style.ForeColor = Color.Red
                cellCurp.Style.BackColor = Color.MistyRose

                row.Cells(4).ReadOnly = True
                ' The integration box stays editable only when the current room holds two or more
                ' records. For example, with a count of 1 it is locked.
                If row.Cells(9).Value >= 2 Then
                    row.Cells(5).ReadOnly = False
                Else
                    row.Cells(5).ReadOnly = True
                End If
            Else
                ' Non-integration row: with no next-month room, it looks up the special room whose
                ' description equals the trimmed current room text. Otherwise it preselects the
                ' next-month room and tints the CURP cell.
                valueRowTurno = row.Cells(7).Value
                Dim vTurno As String
                If valueRowTurno = "" Then
                    Dim tc = row.Cells(3).Value.ToString.Trim
                    vTurno = salasEspeciales.Where(Function(s) s.sDescripcion = tc).FirstOrDefault().sCveNumeroSala
                Else
                    vTurno = valueRowTurno
                    Dim celdaCurp As DataGridViewTextBoxCell = TryCast(row.Cells(0), DataGridViewTextBoxCell)
                    celdaCurp.Style.BackColor = Color.MistyRose
                End If
                LlenarCbxDgvSalaPropuesta(salasEspeciales, row, vTurno)

                row.Cells(4).ReadOnly = False
                ' Here the count rule locks or unlocks both the room cell and the integration box
                ' together.
                If row.Cells(9).Value >= 2 Then
                    row.Cells(5).ReadOnly = False
                    row.Cells(4).ReadOnly = False
                Else
                    row.Cells(5).ReadOnly = True
                    row.Cells(4).ReadOnly = True
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' The placeholder's key compares equal to "", so consulting stays disabled until a real room
    ''' is chosen.
    ''' </summary>
    Private Sub cbxSalas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxSalas.SelectedIndexChanged
        If cbxSalas.SelectedValue = "" Then
            btnConsultar.Enabled = False
        Else
            btnConsultar.Enabled = True
        End If
    End Sub

    Private Sub dgvNinos_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvNinos.CellContentClick
        ' Reacts only to the integration column on data rows; RowIndex is -1 for the header.
        If e.ColumnIndex = 5 AndAlso e.RowIndex >= 0 Then
            Dim valueCkIntegracion As Object
            Dim selectedSalaValue As String
            ' EndEdit commits the checkbox edit, so Value reads the new state and not the old one.
            dgvNinos.EndEdit()
            valueCkIntegracion = dgvNinos.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If valueCkIntegracion Then
                Dim fechaNacimiento As Date = Convert.ToDateTime(dgvNinos.Rows(e.RowIndex).Cells(2).Value)
                ' Day 0 of the next month rolls back to the last day of this month, and month 13
                ' rolls into January. For example, for March 2024, DateSerial(2024, 4, 0) gives 31
                ' Mar 2024, and the AddDays(1) below turns it into 1 Apr 2024. The date comes from
                ' dtpMesAño, matching the month that btnGuardar_Click saves.
                Dim fechaReferencia As Date = DateSerial(Year(dtpMesAño.Value), Month(dtpMesAño.Value) + 1, 0)

                selectedSalaValue = CalcularSalaPorEdad(gsCveDelegacion, gsCveNumeroUnidad, fechaNacimiento, fechaReferencia.AddDays(1))

                ' Switches the row to the regular rooms with the calculated room selected, then
                ' applies the same locks as btnConsultar_Click.
                LlenarCbxDgvSalaPropuesta(salasRegulares, dgvNinos.Rows(e.RowIndex), selectedSalaValue)
                dgvNinos.Rows(e.RowIndex).Cells(4).ReadOnly = True

                If dgvNinos.Rows(e.RowIndex).Cells(9).Value >= 2 Then
                    dgvNinos.Rows(e.RowIndex).Cells(5).ReadOnly = False
                Else
                    dgvNinos.Rows(e.RowIndex).Cells(5).ReadOnly = True
                End If

            Else
                ' Unticking goes back to the current room key (column 8) from the special rooms,
                ' with the same count rule as in btnConsultar_Click.
                selectedSalaValue = dgvNinos.Rows(e.RowIndex).Cells(8).Value
                LlenarCbxDgvSalaPropuesta(salasEspeciales, dgvNinos.Rows(e.RowIndex), selectedSalaValue)
                dgvNinos.Rows(e.RowIndex).Cells(4).ReadOnly = False
                If dgvNinos.Rows(e.RowIndex).Cells(9).Value >= 2 Then
                    dgvNinos.Rows(e.RowIndex).Cells(5).ReadOnly = False
                    dgvNinos.Rows(e.RowIndex).Cells(4).ReadOnly = False
                Else
                    dgvNinos.Rows(e.RowIndex).Cells(5).ReadOnly = True
                    dgvNinos.Rows(e.RowIndex).Cells(4).ReadOnly = True
                End If
            End If
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        Dim salas As New List(Of SalaNinoDto)
        Dim fechaNueva As String
        Dim fechaBase As String = "01/"
        Dim resGuardar As Boolean

        ' Builds "01/MM/yyyy". Convert.ToDateTime reads it with the current culture, which must
        ' take the day first. Adding one month targets the next period, so March 2024 becomes 1
        ' Apr 2024 and the key "202404".
        fechaNueva = fechaBase + dtpMesAño.Value.Month.ToString("00") + "/" + dtpMesAño.Value.Year.ToString
        Dim fdate As Date = Convert.ToDateTime(fechaNueva)
        Dim newDate As Date = fdate.AddMonths(1)
        Dim cveMes As String
        cveMes = newDate.ToString("yyyyMM")

        ' Every row is sent, changed or not, with its column-4 room, column-6 shift, the global
        ' unit and delegation, and the current time.
        For Each row As Object In dgvNinos.Rows
            Dim sala As New SalaNinoDto()
            sala.sCURPNino = row.Cells(0).Value
            sala.sMesIngreso = cveMes
            sala.sCveTurno = row.Cells(6).Value
            sala.sCveNumeroSala = row.Cells(4).Value
            sala.sCveDelegacion = gsCveDelegacion
            sala.sCveNumeroUnidad = gsCveNumeroUnidad
            sala.dFechaRegistro = DateTime.Now
            salas.Add(sala)
        Next
        resGuardar = GuardarInformacionSalasNinoIntegraciones(salas)

        If resGuardar = True Then
            ' Rerunning the query refreshes the grid and the closed-month state after a successful
            ' save; it clears the message, so the message follows it.
            btnConsultar_Click(sender, e)
            lblMensaje.Text = "El proceso se efectuó satisfactoriamente."
        End If

    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        ' Closes the form; grid edits that were not saved are not sent.
        Me.Close()
    End Sub
End Class
