' Lets the user look up a child by CURP, list that child's withdrawal records in a grid, and
' create or change a withdrawal through backend commands. Searching or consulting fills the grid
' and the child's details. SeleccionaRegistro then copies the current row into the edit fields and
' records its date and motive, and the cell-change handler repeats this whenever the current cell
' moves, unless bLimpia is set while the grid is being reset. The Baja and Modificar buttons only
' validate and set accion, and btnAceptar reads accion to choose the create or modify path. Most
' command calls share one pattern: a fatal result goes to the error form after sorting by
' severity, any other non-empty result goes to the validation form, and the handler stops. Option
' Compare Text makes every = comparison of strings in this file ignore case, including accion and
' the motive keys.
Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.Encuesta
Imports BELDETOR.Command.Encuesta
Imports IxdeVio.Web.Service
Imports BELDETOR.Command.Bajas
Imports BELDETOR.Framework.Services.Security
Imports BELDETOR.Dto.Bajas
Imports BELDETOR.Command.Placa
Imports BELDETOR.Dto.Placa
Imports IxdeVio.Web.Service.Command
Imports System.Reflection

Public Class frmBajaRegistro

    ''' <summary>
    ''' Mode chosen by the action buttons ("Baja", "Modificar", "Eliminar" or empty). btnAceptar
    ''' branches on it, and any other value only re-runs the query.
    ''' </summary>
    Dim accion As String
    ''' <summary>
    ''' Full name cached by btnConsultar_Click, so SeleccionaRegistro can put it back in
    ''' txtNombreNino each time a row is selected.
    ''' </summary>
    Dim nombre As String
    ''' <summary>
    ''' Enrolment date of the last child found. SeleccionaRegistro compares today against it, and it
    ''' keeps its old value when a query returns no child.
    ''' </summary>
    Dim fechaInscripcion As Date
    ''' <summary>
    ''' While True, dgBajas_CurrentCellChanged ignores cell changes. Clearing and searching set it,
    ''' and only a query that returns rows sets it back to False.
    ''' </summary>
    Dim bLimpia As Boolean = False
    ''' <summary>
    ''' Child data from the last query. The create path reads its enrolment date.
    ''' </summary>
    Dim ninoDtoBaja As New NinoExtendedDto
    ''' <summary>
    ''' Withdrawal date of the selected row, set only when that row is eligible for modification. It
    ''' feeds the period check in btnModificar_Click and the applied-withdrawal lock in
    ''' btnAceptar_Click.
    ''' </summary>
    Dim dFechaBajaNino As Date
    ''' <summary>
    ''' Motive key of the selected row. It is only assigned when the row has a non-empty key, so
    ''' after a row with a blank motive it still holds the previous row's key.
    ''' </summary>
    Dim sCveMotivoBajaActual As String

    Private Sub frmBajaRegistro_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        btnBaja.Enabled = True
        btnModificar.Enabled = False
        btnConsultar.Enabled = True
        dgBajas.Enabled = False
        gbRegistroBajas.Enabled = False

        Dim _listMAC As List(Of MotivoBajaDto) = New List(Of MotivoBajaDto)
        Dim oCmdMAC As Bajas.BajasBuscarMotivosBajaCmd = New Bajas.BajasBuscarMotivosBajaCmd()
        ' Loads the withdrawal motives for the combo. Any message from the command stops the load
        ' before the combo is bound, leaving it empty.
        dc = oCmdMAC.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Registro de Asistencia Por Bloque", "- Consultar :", dc)
            Else
                RedirectToValidationForm("Registro de Asistencia Por Bloque", "- Consultar :", dc)
            End If
            Exit Sub
        End If

        _listMAC = oCmdMAC.GetResult()
        cbMotivoBaja.DataSource = _listMAC
        cbMotivoBaja.DisplayMember = "sDescripcion"
        ' Binding by sCveMotivoBaja lets the form read and set SelectedValue as the motive key,
        ' for example "04" or "07" in the modify rule.
        cbMotivoBaja.ValueMember = "sCveMotivoBaja"

        ' Columns are the designer's own and are mapped to fields by position in
        ' btnConsultar_Click.
        dgBajas.AutoGenerateColumns = False


    End Sub

    ''' <summary>
    ''' Resets the edit fields, the child labels and the grid. Callers set bLimpia first, so that
    ''' unbinding the grid does not trigger a row selection.
    ''' </summary>
    Private Sub limpiabaja()
        rbDefinitiva.Checked = False
        rbTemporal.Checked = False
        dtBaja.Text = ""
        dtReingreso.Text = ""
        txtNombreNino.Text = ""
        txtObservaciones.Text = ""
        txtCurp.Text = ""
        cbMotivoBaja.SelectedIndex = 0
        lblNombreServer.Text = String.Empty
        lblEstatusServer.Text = String.Empty
        lblFecNacServer.Text = String.Empty
        lblSalaServer.Text = String.Empty
        dgBajas.DataSource = Nothing
        dgBajas.Refresh()
        dgBajas.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens the edit group only when a CURP and grid rows exist and the backend accepts the month
    ''' period of the selected withdrawal date. Any message from that check blocks the change.
    ''' </summary>
    Private Sub btnModificar_Click(sender As System.Object, e As System.EventArgs) Handles btnModificar.Click

        If txtCurp.Text = "" Then
            MsgBox("Necesitas seleccionar un Curp para desplegar el registro")
            dgBajas.Focus()
            Exit Sub
        End If

        If dgBajas.RowCount = 0 Then
            MsgBox("Necesitas seleccionar un registro")
            dgBajas.Focus()
            Exit Sub
        End If

        Dim _oBaja As New BajaDto()
        Dim oCmdValidarMesPeriodoBajas As BajasValidarMesPeriodoCmd
        _oBaja.dFechaBaja = dFechaBajaNino
        oCmdValidarMesPeriodoBajas = New BajasValidarMesPeriodoCmd(_oBaja)
        dc = oCmdValidarMesPeriodoBajas.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Registro Bajas", "- Modificar Baja :", dc)
            Else
                RedirectToValidationForm("Registro Bajas", "- Modificar Baja :", dc)
            End If
            Exit Sub
        End If


        ' Only reached when the period check returned nothing, so btnAceptar_Click can then run
        ' the modify branch.
        gbRegistroBajas.Enabled = True

        accion = "Modificar"
        gbAcciones.Text = "Acción " + accion

    End Sub

    Private Sub btnEliminar_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminar.Click

        accion = "Eliminar"
        gbAcciones.Text = "Acción " + accion

    End Sub


    ''' <summary>
    ''' Clears the form and leaves no action selected, so a later Aceptar only re-runs the query.
    ''' </summary>
    Private Sub btnLimpiar_Click(sender As System.Object, e As System.EventArgs) Handles btnLimpiar.Click
        bLimpia = True
        limpiabaja()

        gbRegistroBajas.Enabled = False
        accion = ""
        gbAcciones.Text = "Acción "

    End Sub

    Private Sub btnSalir_Click(sender As System.Object, e As System.EventArgs) Handles btnSalir.Click
        Close()
    End Sub

    ''' <summary>
    ''' Starts a new withdrawal. The row's motive and consecutive stay in the fields, and the create
    ''' path sends a non-empty consecutive to the command.
    ''' </summary>
    Private Sub btnBaja_Click(sender As System.Object, e As System.EventArgs) Handles btnBaja.Click
        If txtCurp.Text = "" Then
            MsgBox("Necesitas seleccionar un Curp para desplegar el registro")
            Exit Sub
        End If
        gbRegistroBajas.Enabled = True

        txtObservaciones.Text = ""

        rbDefinitiva.Checked = False
        rbTemporal.Checked = False
        accion = "Baja"
        gbAcciones.Text = "Acción " + accion
    End Sub


    Private Sub btnBuscar_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscar.Click
        Dim frm As New frmBuscaNinoCurp
        bLimpia = True
        limpiabaja()
        gbRegistroBajas.Enabled = False

        frm.Owner = Me
        frm.ShowDialog()
        txtCurp.Focus()
        ' Re-runs the query with whatever CURP is in the box after the search dialog closes. An
        ' empty box shows the CURP message and clears the form.
        btnConsultar_Click(sender, e)


    End Sub

    Private Sub btnConsultar_Click(sender As System.Object, e As System.EventArgs) Handles btnConsultar.Click
        Dim oBaja As New BajaDto()
        Dim oCmdMAC As Bajas.BajasConsultarBajasCmd
        Dim _ListBajas As List(Of BajaExtendedDto) = New List(Of BajaExtendedDto)
        Dim oNino As NinoExtendedDto
        _ListBajas = New List(Of BajaExtendedDto)
        oNino = New NinoExtendedDto
        ' Set before the grid is unbound and rebound, so the cell-change events raised by that
        ' rebinding do not select a row.
        bLimpia = True

        oBaja.sCURPNino = txtCurp.Text

        If txtCurp.Text = "" Then
            MsgBox("Necesitas seleccionar un CURP para desplegar el registro")
            limpiabaja()
            btnBuscar.Focus()
            Exit Sub
        End If
        gbRegistroBajas.Enabled = False

        dgBajas.DataSource = Nothing
        oCmdMAC = New Bajas.BajasConsultarBajasCmd(oBaja)
        dc = oCmdMAC.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Consultar Bajas", "- Consultar :", dc)
            Else
                RedirectToValidationForm("Consultar Bajas", "- Consultar :", dc)
            End If
            Exit Sub
        End If

        _ListBajas = oCmdMAC.GetResult()

        ' Both locals receive the same child data. oNino fills the labels, and ninoDtoBaja is kept
        ' for the create path.
        oNino = oCmdMAC.GetResultDatosNino()
        ninoDtoBaja = oCmdMAC.GetResultDatosNino()

        Dim chars() As Char = {" "}


        ' The grid is bound to a DataTable rather than the list. SeleccionaRegistro converts it
        ' back with DataTableToLista.
        Dim Tabla As DataTable = ListToTable(Of BajaExtendedDto).ListToDatatable(_ListBajas)

        ' Mapping is by column index, so the designer's column order must match these field names.
        ' Columns 6 to 10 carry the keys, observations and consecutive that the rest of the form
        ' reads.
        dgBajas.Columns(0).DataPropertyName = "dFechaInscripcion"
        dgBajas.Columns(1).DataPropertyName = "sDescripcionSala"
        dgBajas.Columns(2).DataPropertyName = "dFechaBaja"
        dgBajas.Columns(3).DataPropertyName = "dFechaReingreso"
        dgBajas.Columns(4).DataPropertyName = "sDescripcionTipoBaja"
        dgBajas.Columns(5).DataPropertyName = "sDescripcionMotivo"
        dgBajas.Columns(6).DataPropertyName = "sCveTipoBaja"
        dgBajas.Columns(7).DataPropertyName = "sCveMotivoBaja"
        dgBajas.Columns(8).DataPropertyName = "sObservaciones"
        dgBajas.Columns(9).DataPropertyName = "dFechaBajaSINDO"
        dgBajas.Columns(10).DataPropertyName = "iConsecutivo"
        dgBajas.DataSource = Tabla



        dgBajas.Refresh()

        If Not oNino Is Nothing Then
            ' Each part is trimmed of trailing spaces and joined with single spaces, so "X  ", "Y
            ' " and "Z" give "X Y Z".
            txtNombreNino.Text = oNino.sNombre.TrimEnd(chars) + " " + oNino.sApellidoPaterno.TrimEnd(chars) + " " + oNino.sApellidoMaterno.TrimEnd(chars)
            lblNombreServer.Text = oNino.sNombre.TrimEnd(chars) + " " + oNino.sApellidoPaterno.TrimEnd(chars) + " " + oNino.sApellidoMaterno.TrimEnd(chars)
            lblFecNacServer.Text = oNino.dFechaNacimiento.Value.ToShortDateString()
            lblEstatusServer.Text = oNino.sDescEstatus.ToString()

            lblSalaServer.Text = oNino.sDescSala.ToString()

            ' The withdrawal date picker starts at today. SeleccionaRegistro resets it to today
            ' again.
            fechaInscripcion = oNino.dFechaInscripcion.Value
            dtBaja.Value = Today.Date

        Else
            lblNombreServer.Text = ""
            lblFecNacServer.Text = ""
            lblEstatusServer.Text = ""
            lblSalaServer.Text = ""
            txtNombreNino.Text = ""
        End If
        nombre = lblNombreServer.Text

        ' Rows select the current record and re-enable cell tracking. With no rows, bLimpia stays
        ' True and the modify button stays off.
        If _ListBajas.Count > 0 Then
            btnModificar.Enabled = True
            dgBajas.Enabled = True
            SeleccionaRegistro(fechaInscripcion)
            bLimpia = False
        Else
            dgBajas.Enabled = False
            btnModificar.Enabled = False
        End If

        gbAcciones.Text = "Acción " + "Consultar"

    End Sub

    ''' <summary>
    ''' Loads the grid's current row into the edit fields. It also sets the fields that control
    ''' modification: the row's motive key and withdrawal date, and whether Modificar is enabled.
    ''' </summary>
    Private Sub SeleccionaRegistro(fechaInscripcion As Date)
        Dim oBaja As New BajaExtendedDto
        Dim _ListBajas As List(Of BajaExtendedDto) = New List(Of BajaExtendedDto)

        ' Rebuilds the list from the bound table each time, so the row read always reflects the
        ' current binding.
        _ListBajas = DataTableToLista(CType(dgBajas.DataSource, DataTable))

        ' The grid row index is used as the list index, so this relies on grid rows appearing in
        ' table order.
        oBaja = _ListBajas(dgBajas.CurrentRow.Index)
        txtNombreNino.Text = nombre
        Dim fechaBajaSeleccionada As Date

        ' A consecutive of -1 is shown as an empty box. The modify path then refuses with
        ' "Necesitas seleccionar un registro", and the create path sends 0.
        If oBaja.iConsecutivo = -1 Then
            txtConsecutivo.Text = ""
        Else
            txtConsecutivo.Text = oBaja.iConsecutivo
        End If

        dtBaja.Value = Today.Date
        ' Empty motive keys fall back to SelectedValue 1, and the saved key in
        ' sCveMotivoBajaActual is left unchanged.
        If oBaja.sCveMotivoBaja = "" Then
            cbMotivoBaja.SelectedValue = 1
        Else
            sCveMotivoBajaActual = oBaja.sCveMotivoBaja
            cbMotivoBaja.SelectedValue = oBaja.sCveMotivoBaja
        End If
        If oBaja.sObservaciones = "" Then
            txtObservaciones.Text = ""
        Else
            txtObservaciones.Text = oBaja.sObservaciones
        End If
        ' The withdrawal date was just set to today, so this compares today with the enrolment
        ' date. For example, an enrolment dated tomorrow disables Modificar and leaves
        ' dFechaBajaNino unchanged.
        fechaBajaSeleccionada = dtBaja.Value
        If fechaBajaSeleccionada < fechaInscripcion Then
            btnModificar.Enabled = False
        Else
            btnModificar.Enabled = True
            dFechaBajaNino = oBaja.dFechaBaja
        End If




    End Sub

    ''' <summary>
    ''' Maps each table row to a new BajaExtendedDto by setting every public property from the
    ''' column with the same name. An empty table gives an empty list.
    ''' </summary>
    Public Shared Function DataTableToLista(ByVal tabla As DataTable) As List(Of BajaExtendedDto)
        Dim alumnos As New List(Of BajaExtendedDto)
        Dim alumno As BajaExtendedDto
        Dim tipo As Type
        For fila = 0 To tabla.Rows.Count - 1
            tipo = GetType(BajaExtendedDto)
            alumno = New BajaExtendedDto
            For Each propiedad As PropertyInfo In tipo.GetProperties
                ' The row indexer requires a column for each property name. DBNull values are
                ' replaced with an empty string by ValorDefault before assignment.
                propiedad.SetValue(alumno, ValorDefault(tabla.Rows(fila)(propiedad.Name)), Nothing)
            Next
            alumnos.Add(alumno)
        Next
        Return alumnos
    End Function

    ''' <summary>
    ''' Turns DBNull into an empty string and passes every other value through unchanged.
    ''' </summary>
    Private Shared Function ValorDefault(ByVal objeto As Object) As Object
        If objeto Is DBNull.Value Then
            Return ""
        Else
            Return objeto
        End If
    End Function

    ''' <summary>
    ''' Runs the branch chosen by accion. After a successful create or modify it re-queries the grid
    ''' and locks the edit group, while any early Exit Sub skips that refresh.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click

        If cbMotivoBaja.SelectedIndex = -1 Then
            MsgBox("Falta elegir el Motivo de Baja", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Create checks run in order: weekend confirmation, enrolment date, non-working day,
        ' pending attendance. Each one can stop before the create command runs.
        If (accion = "Baja") Then
            Dim dFechaDesdeMVS As Date = Convert.ToDateTime(dtBaja.Text)
            ' Weekend dates are only warned about, and answering Yes continues.
            If (dFechaDesdeMVS.DayOfWeek = DayOfWeek.Saturday) Or (dFechaDesdeMVS.DayOfWeek = DayOfWeek.Sunday) Then
                Dim resultadosabado As MsgBoxResult = MsgBox("Intenta registrar una baja en fin de semana. ¿Desea continuar?", MsgBoxStyle.YesNo, "Aviso")
                If resultadosabado = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Dates are compared without the time, so a withdrawal on or before the enrolment
            ' day is blocked.
            If Date.Parse(ninoDtoBaja.dFechaInscripcion.ToString()).Date >= dtBaja.Value.Date Then
                MsgBox("No se puede dar de baja al menor, ya que su fecha de inscripción es igual o posterior a la fecha de baja", MsgBoxStyle.Information, "BAJAS")
                Exit Sub
            End If

            Dim oBaja As New BajaDto
            Dim oCmdMAC As BajasCrearBajaCmd
            Dim oBajaResult As Integer
            ' StartNullDto runs before any field is assigned, so the values set below are the ones
            ' sent.
            oBaja.StartNullDto()

            ' A blank consecutive is sent as 0.
            If txtConsecutivo.Text = "" Then
                oBaja.iConsecutivo = 0
            Else
                oBaja.iConsecutivo = Convert.ToInt32(txtConsecutivo.Text)
            End If
            ' The short date string is converted back to a Date on assignment, which drops the
            ' time of day.
            oBaja.dFechaBaja = dtBaja.Value.ToShortDateString()
            oBaja.dFechaReingreso = dtReingreso.Value
            oBaja.sCURPNino = txtCurp.Text
            oBaja.sObservaciones = txtObservaciones.Text
            oBaja.sCveMotivoBaja = cbMotivoBaja.SelectedValue
            ' Both create and modify send withdrawal type "01" whatever the radio buttons show.
            oBaja.sCveTipoBaja = "01"

            Dim oDiaNoLaborable As New DiaNoLaborableDto
            Dim oCmdDiaNoLaborable As BELDETOR.Command.Placa.DiasNoLaborables.PlacaVerificarDiaNoLaborableCmd
            oDiaNoLaborable.dFechaProgramada = dtBaja.Value
            oCmdDiaNoLaborable = New BELDETOR.Command.Placa.DiasNoLaborables.PlacaVerificarDiaNoLaborableCmd(oDiaNoLaborable)
            ' Only fatal messages redirect here, and they stop the flow. Otherwise GetResultEsDia
            ' decides whether the date is refused.
            dc = oCmdDiaNoLaborable.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Variables Unidad", "- Variables Unidad :", dc)
                    Exit Sub
                End If
            End If

            If oCmdDiaNoLaborable.GetResultEsDia() Then
                MsgBox("Recuerde que en Días No Laborables no se permite registrar bajas." + Chr(13) + "Cambie la fecha de baja", MsgBoxStyle.Information, "Registro de Bajas")
                Exit Sub
            End If


            Dim oAsistenciaDto As New AsistenciaExtendedDto()
            Dim CmdBajasConsultarAsistencias As BajasConsultarAsistenciasCmd
            Dim _iResultRegistros As Integer

            oAsistenciaDto.sCURPNino = txtCurp.Text
            ' Builds the month key from the current clock as the year followed by a two-digit
            ' month, so month 3 of year Y gives Y followed by "03".
            oAsistenciaDto.sMesIngreso = DateTime.Now.Year.ToString + DateTime.Now.Month.ToString.PadLeft(2, "0"c)

            CmdBajasConsultarAsistencias = New BajasConsultarAsistenciasCmd(oAsistenciaDto)
            dc = CmdBajasConsultarAsistencias.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Registro Bajas", "- Crear Baja :", dc)
                Else
                    RedirectToValidationForm("Registro Bajas", "- Crear Baja :", dc)
                End If
                Exit Sub
            End If
            _iResultRegistros = CmdBajasConsultarAsistencias.GetResult()
            ' Any pending attendance count above zero for that month blocks the withdrawal.
            If _iResultRegistros > 0 Then
                MsgBox("No se puede dar de baja al menor, ya que tiene días con salidas pendientes, revise la alerta de niños que no han salido de la Guardería. ", MsgBoxStyle.Information, "BAJAS")
                Exit Sub
            End If

            oCmdMAC = New BajasCrearBajaCmd(oBaja)
            dc = oCmdMAC.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Registro Bajas", "- Crear Baja :", dc)
                Else
                    RedirectToValidationForm("Registro Bajas", "- Crear Baja :", dc)
                End If
                Exit Sub
            End If


            ' A positive result from the create command is passed as the survey identifier to the
            ' mail log command, which also takes the unit's constants.
            oBajaResult = oCmdMAC.GetResultRegistroEncuestaBajas()
            If oBajaResult > 0 Then
                Dim oCmdRegistrarEnvioCorreoBitacoraEncuestaBajas As RegistrarEnvioCorreoBitacoraEncuestaBajasCmd = New RegistrarEnvioCorreoBitacoraEncuestaBajasCmd(Constants.gsCveDelegacion, Constants.gsCveLocalidad, Constants.gsCveEsquema, Constants.gsCveNumeroUnidad, Constants.gsDescUnidad, oBajaResult)
                dc = oCmdRegistrarEnvioCorreoBitacoraEncuestaBajas.Execute()

                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        RedirectToErrorForm("Registro Bajas", "- Crear Baja :", dc)
                    Else
                        RedirectToValidationForm("Registro Bajas", "- Crear Baja :", dc)
                    End If
                    Exit Sub
                End If
                ' Survey sync messages are only shown. No Exit Sub follows, so the form still
                ' refreshes.
                Dim oCmdSincroEncuestaBajas As SincronizarEncuestaBajasCmd = New SincronizarEncuestaBajasCmd(Constants.gsServerBELDETORSync)
                dc = oCmdSincroEncuestaBajas.Execute()
                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        RedirectToErrorForm("S I A G ", "- Sincroniza Encuesta de bajas :", dc)
                    Else
                        RedirectToValidationForm("S I A G", "- Sincroniza Encuesta de bajas :", dc)
                    End If
                End If
            End If
        End If

        ' Modify runs only the applied-withdrawal lock, the consecutive check and the
        ' non-working-day check. The weekend, enrolment and attendance checks belong only to the
        ' create path.
        If (accion = "Modificar") Then
            ' Motives "04" and "07" cannot be changed once their withdrawal date is earlier than
            ' now. Because of Option Compare Text, the comparison ignores case.
            If ((sCveMotivoBajaActual = "04") Or (sCveMotivoBajaActual = "07")) Then
                If (dFechaBajaNino < DateTime.Now) Then
                    MsgBox("No es posible modificar una baja VOLUNTARIA o por POR FALTAS CONSECUTIVAS que ya fue aplicada.", MsgBoxStyle.Information, "Registro de Bajas")
                    Exit Sub
                End If

            End If
            Dim oBaja As New BajaDto
            Dim oCmdMAC As BajasModificarBajaCmd
            Dim oBajaResult As Integer
            oBaja.StartNullDto()
            ' Needs a selected row with a consecutive. A blank box stops here.
            If txtConsecutivo.Text = "" Then
                MsgBox("Necesitas seleccionar un registro", MsgBoxStyle.Information, "Registro de Bajas")
                Exit Sub
            End If
            ' Convert.ToInt32 needs the box to hold a number. SeleccionaRegistro only ever writes
            ' a consecutive or an empty string to it.
            oBaja.iConsecutivo = Convert.ToInt32(txtConsecutivo.Text)
            oBaja.dFechaBaja = dtBaja.Value
            oBaja.dFechaReingreso = dtReingreso.Value
            oBaja.sCURPNino = txtCurp.Text
            oBaja.sObservaciones = txtObservaciones.Text

            oBaja.sCveTipoBaja = "01"

            oBaja.sCveMotivoBaja = cbMotivoBaja.SelectedValue
            Dim oDiaNoLaborable As New DiaNoLaborableDto
            Dim oCmdDiaNoLaborable As BELDETOR.Command.Placa.DiasNoLaborables.PlacaVerificarDiaNoLaborableCmd
            oDiaNoLaborable.dFechaProgramada = dtBaja.Value
            oCmdDiaNoLaborable = New BELDETOR.Command.Placa.DiasNoLaborables.PlacaVerificarDiaNoLaborableCmd(oDiaNoLaborable)
            dc = oCmdDiaNoLaborable.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Variables Unidad", "- Variables Unidad :", dc)
                    Exit Sub
                End If
            End If

            If oCmdDiaNoLaborable.GetResultEsDia() Then
                MsgBox("Recuerde que en Días No Laborables no se permite registrar bajas." + Chr(13) + "Cambie la fecha de baja", MsgBoxStyle.Information, "Registro de Bajas")
                Exit Sub
            End If
            ' Sends the edited fields for the selected consecutive. The survey handling after it
            ' mirrors the create path.
            oCmdMAC = New BajasModificarBajaCmd(oBaja)
            dc = oCmdMAC.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Registro Bajas", "- Modificar Baja :", dc)
                Else
                    RedirectToValidationForm("Registro Bajas", "- Modificar Baja :", dc)
                End If
                Exit Sub
            End If


            oBajaResult = oCmdMAC.GetResultRegistroEncuestaBajas()
            If oBajaResult > 0 Then
                Dim oCmdRegistrarEnvioCorreoBitacoraEncuestaBajas As RegistrarEnvioCorreoBitacoraEncuestaBajasCmd = New RegistrarEnvioCorreoBitacoraEncuestaBajasCmd(Constants.gsCveDelegacion, Constants.gsCveLocalidad, Constants.gsCveEsquema, Constants.gsCveNumeroUnidad, Constants.gsDescUnidad, oBajaResult)
                dc = oCmdRegistrarEnvioCorreoBitacoraEncuestaBajas.Execute()

                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        RedirectToErrorForm("Registro Bajas", "- Modificar Baja :", dc)
                    Else
                        RedirectToValidationForm("Registro Bajas", "- Modificar Baja :", dc)
                    End If
                    Exit Sub
                End If
                Dim oCmdSincroEncuestaBajas As SincronizarEncuestaBajasCmd = New SincronizarEncuestaBajasCmd(Constants.gsServerBELDETORSync)
                dc = oCmdSincroEncuestaBajas.Execute()
                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        RedirectToErrorForm("S I A G ", "- Sincroniza Encuesta de bajas :", dc)
                    Else
                        RedirectToValidationForm("S I A G", "- Sincroniza Encuesta de bajas :", dc)
                    End If
                End If
            End If
        End If
        ' Reloads the grid and child data, so the form shows the saved state and reselects the
        ' current row.
        btnConsultar_Click(sender, e)
        gbRegistroBajas.Enabled = False
        btnAceptar.Text = "Aceptar"
        If btnConsultar.Text = "Consultar" Then
            btnAceptar.Text = "Aceptar"
        End If

    End Sub

    ''' <summary>
    ''' Keeps the edit fields in step with the grid's current row. It only acts after a query has
    ''' bound rows and cleared bLimpia.
    ''' </summary>
    Private Sub dgBajas_CurrentCellChanged(sender As System.Object, e As System.EventArgs) Handles dgBajas.CurrentCellChanged
        ' Mono raises the event while the empty grid is created; SeleccionaRegistro reads the bound rows.
        If Not bLimpia AndAlso dgBajas.DataSource IsNot Nothing Then
            SeleccionaRegistro(fechaInscripcion)
        End If

    End Sub
End Class
