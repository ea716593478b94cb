Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Dto.Personal
Imports BELDETOR.Command.Personal
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util

''' <summary>
''' The staff record: its catalogues, the search of a person (frmBuscaPersonalCurp or the list of
''' dgvPersonal) with the person's record and CV sections (PersonalBuscarPersonalDetalleCmd), and the
''' actions Agregar, Modificar and Eliminar of the general data, confirmed with Aceptar
''' (PersonalAceptarAgregarCmd, PersonalAceptarModificarCmd, PersonalAceptarEliminarCmd).
''' </summary>
Partial Public Class frmAccionesPersonal

    ''' <summary>
    ''' The person's CV sections as edited on this form. They hold the loaded entries and the new
    ''' ones, each with an iAccionRegistro mark, and are sent whole with Aceptar. The grids show
    ''' filtered copies built with FindAll.
    ''' </summary>
    Private listDatosAcademicos As New List(Of PersonalDatosAcademicosExtendedDto)
    Private listDatosComplementarios As New List(Of PersonalDatosComplementariosExtendedDto)
    Private listExperienciaProfesional As New List(Of PersonalExperienciaProfesionalExtendedDto)
    Private listIdiomas As New List(Of PersonalIdiomasExtendedDto)

    ''' <summary>
    ''' The catalogues are bound before any person can be loaded. With Estado blank,
    ''' HabilitaCaptura(False) disables the fields and Aceptar and leaves Agregar enabled.
    ''' </summary>
    Private Sub frmAccionesPersonal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargaCatalogos()
        Estado = ""
        HabilitaCaptura(False)
    End Sub

    ''' <summary>
    ''' Reports the messages of the last command, which every caller stores in the shared field dc
    ''' just before calling. With no messages it returns False and the caller goes on. Otherwise it
    ''' shows the error form, sorted by severity, when ErrorHandler finds fatal entries, or the
    ''' validation form when it does not. It then returns True so the caller stops. accion is the
    ''' label shown with the messages.
    ''' </summary>
    Private Function MuestraErrores(ByVal accion As String) As Boolean
        If dc.Count = 0 Then Return False
        If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Registro del Personal", accion, dc)
        Else
            RedirectToValidationForm("Registro del Personal", accion, dc)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each catalogue loads on its own. A failing command shows its messages and leaves that combo
    ''' unbound, but the next catalogue is still tried. ValueMember and DisplayMember are set before
    ''' DataSource, so each combo binds with its key property from the start.
    ''' </summary>
    Private Sub CargaCatalogos()
        CargaDocumentos()
        CargaIdiomas()
        Dim categoriasCmd As New PersonalBuscarCategoriasCmd(New CategoriasDto)
        dc = categoriasCmd.Execute()
        If Not MuestraErrores("- Cargar Categorías :") Then
            cbPCategoria.ValueMember = "siCveCategoria"
            cbPCategoria.DisplayMember = "sDescCategoria"
            cbPCategoria.DataSource = categoriasCmd.GetResult()
        End If

        Dim contratoCmd As New PersonalBuscarEstadoContratoCmd(New EstadoContratoDto)
        dc = contratoCmd.Execute()
        If Not MuestraErrores("- Cargar Estado de Contrato :") Then
            cbPEstadoContrato.ValueMember = "siCveEstadoContrato"
            cbPEstadoContrato.DisplayMember = "sDescripcion"
            cbPEstadoContrato.DataSource = contratoCmd.GetResult()
        End If

        Dim civilCmd As New InscripcionBuscarEstadoCivilCmd(New EstadoCivilDto)
        dc = civilCmd.Execute()
        If Not MuestraErrores("- Cargar Estado Civil :") Then
            cbPEstadoCivil.ValueMember = "sCveEstadoCivil"
            cbPEstadoCivil.DisplayMember = "sDescripcion"
            cbPEstadoCivil.DataSource = civilCmd.GetResult()
        End If

        Dim entidadCmd As New InscripcionBuscarEntidadFederativaCmd(New EntidadFederativaDto)
        dc = entidadCmd.Execute()
        If Not MuestraErrores("- Cargar Entidad Federativa :") Then
            cbPEntidadFederativa.ValueMember = "siCveEntidadFederativa"
            cbPEntidadFederativa.DisplayMember = "sDescripcion"
            cbPEntidadFederativa.DataSource = entidadCmd.GetResult()
        End If

        ' Rooms are filtered by the unit and delegation held in Constants, so only this unit's
        ' rooms are listed.
        Dim sala As New SalaExtendedDto
        sala.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        sala.sCveDelegacion = Constants.gsCveDelegacion
        Dim salaCmd As New InscripcionBuscarSalaCmd(sala)
        dc = salaCmd.Execute()
        If Not MuestraErrores("- Cargar Salas :") Then
            cbPSala.ValueMember = "sCveNumeroSala"
            cbPSala.DisplayMember = "sDescripcion"
            cbPSala.DataSource = salaCmd.GetResult()
        End If

        Dim turnoCmd As New InscripcionBuscarTurnoCmd(New TurnoDto)
        dc = turnoCmd.Execute()
        If Not MuestraErrores("- Cargar Turno :") Then
            cbPTurno.ValueMember = "sCveTurno"
            cbPTurno.DisplayMember = "sDescripcion"
            cbPTurno.DataSource = turnoCmd.GetResult()
        End If
    End Sub

    ''' <summary>The municipalities of the state chosen.</summary>
    Private Sub cbPEntidadFederativa_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPEntidadFederativa.SelectedIndexChanged
        ' The guard skips the calls where no numeric state key is selected, such as when
        ' SeleccionaValor sets -1. Each real change reloads the municipality list, so a
        ' municipality has to be selected after its state, as CargaPersonal does.
        If cbPEntidadFederativa.SelectedValue Is Nothing OrElse Not IsNumeric(cbPEntidadFederativa.SelectedValue) Then Return
        Dim municipio As New MunicipioDto
        municipio.siCveEntidadFederativa = CShort(cbPEntidadFederativa.SelectedValue)
        Dim cmd As New InscripcionBuscarMunicipioCmd(municipio)
        dc = cmd.Execute()
        If MuestraErrores("- Cargar Municipio :") Then Return
        cbPMunicipio.ValueMember = "siCveMunicipio"
        cbPMunicipio.DisplayMember = "sDescripcion"
        cbPMunicipio.DataSource = cmd.GetResult()
    End Sub

    ''' <summary>The general data can be typed only while an action (Agregar, Modificar) is open.</summary>
    Private Sub HabilitaCaptura(ByVal habilita As Boolean)
        gbPDatosPersonales.Enabled = habilita
        gbPDomicilio.Enabled = habilita
        gbOtrosDatos.Enabled = habilita
        ' The CURP is the record's key, so it can be typed only while adding. In Modificar and
        ' Eliminar it stays as loaded.
        txtPCURP.ReadOnly = (Estado <> "A")
        ' Estado is "" with no action open, or "A", "M" or "E". Aceptar works only while an action
        ' is open and Agregar only while none is. Modificar and Eliminar also need a loaded person
        ' in sCurpSel. For example, after Eliminar Estado is "E", so Aceptar is on and the other
        ' three are off.
        btnAceptar.Enabled = (Estado <> "")
        btnAgregar.Enabled = (Estado = "")
        btnModificar.Enabled = (Estado = "" And sCurpSel <> "")
        btnEliminar.Enabled = (Estado = "" And sCurpSel <> "")
        ' Fingerprints need a stored person, so this button follows sCurpSel only, whatever Estado
        ' is.
        btnAgregarHuella.Enabled = (sCurpSel <> "")
    End Sub

    ''' <summary>Shows valor, a stored value, in a bound list, blank where it is empty or not listed: under Mono the first -1
    ''' takes the list's position back to its first entry and selects it, and only a second -1 leaves it blank.</summary>
    Private Shared Sub SeleccionaValor(ByVal lista As ComboBox, ByVal valor As Object)
        lista.SelectedIndex = -1
        lista.SelectedIndex = -1
        If valor IsNot Nothing Then lista.SelectedValue = valor
    End Sub

    Private Sub Limpia()
        ' Clears the typed general data, the combos and the loaded person. Callers then call
        ' HabilitaCaptura, since clearing sCurpSel changes which buttons apply.
        For Each caja As TextBox In New TextBox() {txtPCURP, txtPNombre, txtPApellidoPaterno, txtPApellidoMaterno, txtPNSS, txtPCalle, txtPNumeroExterior,
                                                   txtPNumeroInterior, txtPCodigoPostal, txtPColonia, txtPTelefono, txtPTelefonoCelular, txtPEmail, txtPObservaciones}
            caja.Text = ""
        Next
        For Each lista As ComboBox In New ComboBox() {cbPEstadoCivil, cbPEstadoContrato, cbPCategoria, cbPEntidadFederativa, cbPMunicipio, cbPSala, cbPTurno}
            SeleccionaValor(lista, Nothing)
        Next
        txtCURP.Text = ""
        lblNombrePersonal.Text = ""
        sCurpSel = ""
        ' The fresh lists drop any pending CV changes (entries marked 1, 2 or 3). The two Muestra
        ' calls rebind the grids to the empty lists, so no stale row can be selected.
        listDatosAcademicos = New List(Of PersonalDatosAcademicosExtendedDto)
        listDatosComplementarios = New List(Of PersonalDatosComplementariosExtendedDto)
        listExperienciaProfesional = New List(Of PersonalExperienciaProfesionalExtendedDto)
        listIdiomas = New List(Of PersonalIdiomasExtendedDto)
        MuestraDatosAcademicos()
        MuestraTabs()
    End Sub

    ''' <summary>Loads the person of sCurp: the general data and the CV sections.</summary>
    Private Sub CargaPersonal(ByVal sCurp As String)
        ' One command returns the general record, the four CV lists and the prints.
        Dim dto As New PersonalDto
        dto.sCurp = sCurp
        Dim cmd As New PersonalBuscarPersonalDetalleCmd(dto)
        dc = cmd.Execute()
        If MuestraErrores("- Consultar :") Then Return
        Dim p As PersonalExtendedDto = cmd.GetResultDatosGenerales()
        ' When there is no error but also no record, the message is shown and the form keeps what
        ' it already showed.
        If p Is Nothing Then
            MsgBox("No se encontró al personal con la CURP " & sCurp & ".", MsgBoxStyle.Information, Me.Text)
            Return
        End If
        ' sCurpSel takes the stored CURP, trimmed, rather than the typed text. Modificar, Eliminar
        ' and the fingerprint actions all act on it.
        sCurpSel = Trim(p.sCurp)
        txtCURP.Text = sCurpSel
        lblNombrePersonal.Text = Trim(p.sNombre) & " " & Trim(p.sApellidoPaterno) & " " & Trim(p.sApellidoMaterno)
        txtPCURP.Text = sCurpSel
        txtPNombre.Text = Trim(p.sNombre)
        txtPApellidoPaterno.Text = Trim(p.sApellidoPaterno)
        txtPApellidoMaterno.Text = Trim(p.sApellidoMaterno)
        txtPNSS.Text = Trim(p.sNss)
        txtPCalle.Text = Trim(p.sCalle)
        txtPNumeroExterior.Text = Trim(p.sNumeroExterior)
        txtPNumeroInterior.Text = Trim(p.sNumeroInterior)
        txtPCodigoPostal.Text = Trim(p.sCodigoPostal)
        txtPColonia.Text = Trim(p.sColonia)
        txtPTelefono.Text = Trim(p.sTelefono)
        txtPTelefonoCelular.Text = Trim(p.sTelefonoCelular)
        txtPEmail.Text = Trim(p.sCorreoElectronico)
        txtPObservaciones.Text = Trim(p.sObservaciones)
        ' SeleccionaValor blanks each combo first, so a key missing from its list shows blank
        ' instead of the previous person's value. The state goes before the municipality because
        ' selecting the state reloads the municipality list.
        SeleccionaValor(cbPEstadoCivil, p.sCveEstadoCivil)
        SeleccionaValor(cbPEstadoContrato, p.siCveEstadoContrato)
        SeleccionaValor(cbPCategoria, p.siCveCategoria)
        SeleccionaValor(cbPEntidadFederativa, p.siCveEntidadFederativa)
        SeleccionaValor(cbPMunicipio, p.siCveMunicipio)
        ' The room and shift keys are text and are trimmed before they are matched against the
        ' combo values.
        SeleccionaValor(cbPSala, Trim(p.sCveNumeroSala))
        SeleccionaValor(cbPTurno, Trim(p.sCveTurno))

        ' A Nothing list from the command becomes an empty one, so FindAll in the Muestra methods
        ' and the later Entrada and EliminaEntrada calls have a list to work on.
        listDatosAcademicos = If(cmd.GetResultDatosAcademicos(), New List(Of PersonalDatosAcademicosExtendedDto))
        listDatosComplementarios = If(cmd.GetResultDatosComplementarios(), New List(Of PersonalDatosComplementariosExtendedDto))
        listExperienciaProfesional = If(cmd.GetResultExperienciaProfesional(), New List(Of PersonalExperienciaProfesionalExtendedDto))
        listIdiomas = If(cmd.GetResultIdiomas(), New List(Of PersonalIdiomasExtendedDto))
        MuestraDatosAcademicos()
        MuestraTabs()
        MuestraHuellas(cmd.GetResultHuellas())
        ' Ends with the fields disabled. The buttons follow the new sCurpSel and the current
        ' Estado.
        HabilitaCaptura(False)
    End Sub

    ''' <summary>The general data as typed, for the commands.</summary>
    Private Function DatosGenerales() As PersonalDto
        ' The CURP is upper-cased, the same way the CV entries store it.
        Dim p As New PersonalDto
        p.sCurp = txtPCURP.Text.Trim.ToUpper
        p.sNombre = txtPNombre.Text.Trim
        p.sApellidoPaterno = txtPApellidoPaterno.Text.Trim
        p.sApellidoMaterno = txtPApellidoMaterno.Text.Trim
        p.sNss = txtPNSS.Text.Trim
        ' Text keys (estado civil, sala, turno) go as CStr of SelectedValue without a check.
        ' Numeric keys are set only when their combo holds a numeric value, so an unselected combo
        ' leaves the DTO's default.
        p.sCveEstadoCivil = CStr(cbPEstadoCivil.SelectedValue)
        p.sCalle = txtPCalle.Text.Trim
        p.sNumeroExterior = txtPNumeroExterior.Text.Trim
        p.sNumeroInterior = txtPNumeroInterior.Text.Trim
        p.sCodigoPostal = txtPCodigoPostal.Text.Trim
        p.sColonia = txtPColonia.Text.Trim
        If IsNumeric(cbPEntidadFederativa.SelectedValue) Then p.siCveEntidadFederativa = CShort(cbPEntidadFederativa.SelectedValue)
        If IsNumeric(cbPMunicipio.SelectedValue) Then p.siCveMunicipio = CShort(cbPMunicipio.SelectedValue)
        p.sTelefono = txtPTelefono.Text.Trim
        p.sTelefonoCelular = txtPTelefonoCelular.Text.Trim
        p.sCorreoElectronico = txtPEmail.Text.Trim
        If IsNumeric(cbPEstadoContrato.SelectedValue) Then p.siCveEstadoContrato = CShort(cbPEstadoContrato.SelectedValue)
        ' siEstatus is 1 in every record built here, including the one sent with Eliminar.
        p.siEstatus = 1
        If IsNumeric(cbPCategoria.SelectedValue) Then p.siCveCategoria = CShort(cbPCategoria.SelectedValue)
        p.sCveNumeroSala = CStr(cbPSala.SelectedValue)
        p.sCveTurno = CStr(cbPTurno.SelectedValue)
        p.sObservaciones = txtPObservaciones.Text.Trim
        Return p
    End Function

    Private Sub btnBuscaFolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscaFolio.Click
        ' The search dialog gets this form as its Owner. After the dialog closes, a non-blank
        ' txtCURP is loaded; a blank one loads nothing.
        Dim frmBusca As New frmBuscaPersonalCurp
        frmBusca.Owner = Me
        frmBusca.ShowDialog()
        If txtCURP.Text.Trim <> "" Then CargaPersonal(txtCURP.Text.Trim)
    End Sub

    ''' <summary>The staff of the unit, in dgvPersonal.</summary>
    Private Sub btnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultar.Click
        ' An empty PersonalExtendedDto is the filter, so the grid lists whatever the command
        ' returns for it.
        Dim cmd As New PersonalBuscarPersonalCmd(New PersonalExtendedDto)
        dc = cmd.Execute()
        If MuestraErrores("- Consultar :") Then Return
        ' The grid uses its own columns mapped by DataPropertyName. Automatic columns would add
        ' one column per DTO property.
        dgvPersonal.AutoGenerateColumns = False
        sCURP.DataPropertyName = "sCurp"
        sNombre.DataPropertyName = "sNombre"
        sApellidoPaterno.DataPropertyName = "sApellidoPaterno"
        sApellidoMaterno.DataPropertyName = "sApellidoMaterno"
        Column18.DataPropertyName = "sNombreCompleto"
        sNSS.DataPropertyName = "sNss"
        sObservaciones.DataPropertyName = "sObservaciones"
        dgvPersonal.DataSource = cmd.GetResult()
    End Sub

    Private Sub dgvPersonal_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvPersonal.DoubleClick
        ' Ignored while an action is open, so the data being typed is not overwritten by another
        ' person.
        If dgvPersonal.CurrentRow Is Nothing OrElse Estado <> "" Then Return
        ' The CURP cell is read through the sCURP column's index, so the order of the grid's
        ' columns does not matter.
        CargaPersonal(Trim(CStr(dgvPersonal.CurrentRow.Cells(sCURP.Index).Value)))
    End Sub

    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        ' Clearing first keeps the last person's CV lists and sCurpSel out of the new record. The
        ' form then switches to the general data tab, where the CURP is now editable.
        Limpia()
        Estado = "A"
        HabilitaCaptura(True)
        tcAcciones.SelectedTab = tbDatosGenerales
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        ' Returns when no person is loaded.
        If sCurpSel = "" Then Return
        Estado = "M"
        HabilitaCaptura(True)
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        If sCurpSel = "" Then Return
        ' No fields are enabled for Eliminar. HabilitaCaptura(False) still turns Aceptar on,
        ' because Estado is now "E".
        Estado = "E"
        HabilitaCaptura(False)
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Select Case Estado
            Case "A", "M"
                ' These checks are shared by Agregar and Modificar. The CURP must have exactly 18
                ' characters after trimming, so 17 or 19 are refused, and the name and paternal
                ' surname are required.
                If txtPCURP.Text.Trim.Length <> 18 Then
                    MsgBox("La CURP debe tener 18 caracteres.", MsgBoxStyle.Exclamation, Me.Text)
                    Return
                End If
                If txtPNombre.Text.Trim = "" Or txtPApellidoPaterno.Text.Trim = "" Then
                    MsgBox("Capture el nombre y el apellido paterno.", MsgBoxStyle.Exclamation, Me.Text)
                    Return
                End If
                ' Both commands receive the general data and all four CV lists. Each entry carries
                ' its iAccionRegistro mark: 1 added, 2 deleted, 3 edited on this form.
                If Estado = "A" Then
                    dc = New PersonalAceptarAgregarCmd(DatosGenerales(), listDatosAcademicos, listDatosComplementarios, listExperienciaProfesional, listIdiomas).Execute()
                Else
                    dc = New PersonalAceptarModificarCmd(DatosGenerales(), listDatosAcademicos, listDatosComplementarios, listExperienciaProfesional, listIdiomas).Execute()
                End If
            Case "E"
                ' Only a Yes answer goes on. Any other answer returns with Estado still "E".
                If MsgBox("¿Desea dar de baja al personal " & lblNombrePersonal.Text & "?", MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then Return
                ' The room is sent too: the command closes the person's stay in it.
                Dim p As PersonalDto = DatosGenerales()
                ' The key sent is the loaded person's CURP, not the text in the field.
                p.sCurp = sCurpSel
                dc = New PersonalAceptarEliminarCmd(p).Execute()
            ' Aceptar with no action open does nothing.
            Case Else
                Return
        End Select
        ' On errors the action stays open with the data as typed, so it can be corrected and
        ' confirmed again.
        If MuestraErrores("- Aceptar :") Then Return

        ' The CURP is read before Limpia empties the field. After Agregar or Modificar the person
        ' is loaded again, so the grids show the stored entries with fresh marks. After Eliminar
        ' there is nothing to load, and only the buttons are reset.
        Dim curp As String = If(Estado = "E", "", txtPCURP.Text.Trim.ToUpper)
        MsgBox("La información del personal se guardó correctamente.", MsgBoxStyle.Information, Me.Text)
        ' Estado is cleared before the reload, so the HabilitaCaptura call inside CargaPersonal
        ' enables Agregar, Modificar and Eliminar.
        Estado = ""
        Limpia()
        If curp <> "" Then CargaPersonal(curp) Else HabilitaCaptura(False)
    End Sub

    Private Sub btnLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click
        ' Leaves any open action without saving. The typed data and the pending CV changes are
        ' discarded.
        Estado = ""
        Limpia()
        HabilitaCaptura(False)
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

#Region "Datos académicos"

    ''' <summary>The academic entry being captured (-1: a new one).</summary>
    Private iDatoAcademico As Integer = -1

    ''' <summary>
    ''' Each document combo needs its own list. Two combos bound to the same list object in one
    ''' BindingContext share a position, so a choice in one would move the other. The copy holds the
    ''' same DTOs.
    ''' </summary>
    Private Sub CargaDocumentos()
        Dim cmd As New PersonalBuscarDoctoCVCmd(New TipoDocumentoCurricularDto)
        dc = cmd.Execute()
        If MuestraErrores("- Cargar Documentos :") Then Return
        cbDADocumento.ValueMember = "iCveTipoDocumento"
        cbDADocumento.DisplayMember = "sDescripcion"
        cbDADocumento.DataSource = cmd.GetResult()
        cbDCDocumento.ValueMember = "iCveTipoDocumento"
        cbDCDocumento.DisplayMember = "sDescripcion"
        cbDCDocumento.DataSource = New List(Of TipoDocumentoCurricularDto)(cmd.GetResult())
    End Sub

    ''' <summary>The entries of the person not marked for deletion (iAccionRegistro 2).</summary>
    Private Sub MuestraDatosAcademicos()
        ' Rebinding to a new FindAll list is what refreshes the grid. Grid row indexes therefore
        ' count only the shown entries, not the ones in listDatosAcademicos. Disabling the group
        ' ends any edit in progress.
        dgvDatosAcademicos.AutoGenerateColumns = False
        Column12.DataPropertyName = "sPeriodo"
        dDesde.DataPropertyName = "dPeriodoDesde"
        dHasta.DataPropertyName = "dPeriodoHasta"
        sCarrera.DataPropertyName = "sCarrera"
        sInstitucion.DataPropertyName = "sInstitucion"
        dgvDatosAcademicos.DataSource = listDatosAcademicos.FindAll(Function(d) d.iAccionRegistro <> 2)
        gbDatosAcademicos.Enabled = False
    End Sub

    Private Function DatoAcademicoSeleccionado() As PersonalDatosAcademicosExtendedDto
        If dgvDatosAcademicos.CurrentRow Is Nothing Then Return Nothing
        ' The item comes from the grid's filtered list, but it is the same object as in
        ' listDatosAcademicos. Editing or marking it changes the entry that Aceptar sends.
        Return CType(dgvDatosAcademicos.DataSource, List(Of PersonalDatosAcademicosExtendedDto))(dgvDatosAcademicos.CurrentRow.Index)
    End Function

    Private Sub dgvDatosAcademicos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvDatosAcademicos.Click, dgvDatosAcademicos.DoubleClick
        Dim d As PersonalDatosAcademicosExtendedDto = DatoAcademicoSeleccionado()
        If d Is Nothing Then Return
        ' These dates are nullable. An unset one leaves the picker showing its last value.
        If d.dPeriodoDesde.HasValue Then dtDAPeriodoDesde.Value = d.dPeriodoDesde.Value
        If d.dPeriodoHasta.HasValue Then dtDAPeriodoHasta.Value = d.dPeriodoHasta.Value
        txtDACarrera.Text = Trim(d.sCarrera)
        txtDAInstitucion.Text = Trim(d.sInstitucion)
        SeleccionaValor(cbDADocumento, d.siCveTipoDocumento)
    End Sub

    Private Sub btnAgregarDatosAcademicos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarDatosAcademicos.Click
        iDatoAcademico = -1
        ' Only the texts are cleared; the dates and the document keep their last values.
        txtDACarrera.Text = ""
        txtDAInstitucion.Text = ""
        gbDatosAcademicos.Enabled = True
    End Sub

    Private Sub btnModificarDatosAcademicos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificarDatosAcademicos.Click
        Dim d As PersonalDatosAcademicosExtendedDto = DatoAcademicoSeleccionado()
        If d Is Nothing Then Return
        ' The fields are filled from the row first. The index is looked up in the full list
        ' because grid rows skip deleted entries. For example, with [A (marked 2), B] the grid
        ' shows B at row 0, but IndexOf returns 1, which is where btnAceptarDatosAcademicos
        ' writes.
        dgvDatosAcademicos_Click(sender, e)
        iDatoAcademico = listDatosAcademicos.IndexOf(d)
        gbDatosAcademicos.Enabled = True
    End Sub

    ''' <summary>A stored entry is marked for deletion (sent with Aceptar); a new one is dropped.</summary>
    Private Sub btnEliminarDatosAcademicos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarDatosAcademicos.Click
        Dim d As PersonalDatosAcademicosExtendedDto = DatoAcademicoSeleccionado()
        If d Is Nothing Then Return
        ' An entry added on this form (mark 1) is removed from the list outright. A loaded entry
        ' gets mark 2 and stays in the list, hidden by MuestraDatosAcademicos.
        If d.iAccionRegistro = 1 Then listDatosAcademicos.Remove(d) Else d.iAccionRegistro = 2
        MuestraDatosAcademicos()
    End Sub

    Private Sub btnAceptarDatosAcademicos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarDatosAcademicos.Click
        ' Career and institution are required. Dates are compared by day only, so an equal start
        ' and end pass, while a start of 10/03/2020 with an end of 01/03/2020 is refused.
        If txtDACarrera.Text.Trim = "" Or txtDAInstitucion.Text.Trim = "" Then
            MsgBox("Capture la carrera y la institución.", MsgBoxStyle.Exclamation, Me.Text)
            Return
        End If
        If dtDAPeriodoHasta.Value.Date < dtDAPeriodoDesde.Value.Date Then
            MsgBox("El periodo termina antes de empezar.", MsgBoxStyle.Exclamation, Me.Text)
            Return
        End If
        Dim d As PersonalDatosAcademicosExtendedDto
        ' A negative index means Agregar was used, so a new entry marked 1 is appended. Otherwise
        ' the edited entry keeps mark 1 if it was added on this form, so it is still inserted, and
        ' a stored entry becomes 3.
        If iDatoAcademico < 0 Then
            d = New PersonalDatosAcademicosExtendedDto
            d.iAccionRegistro = 1
            listDatosAcademicos.Add(d)
        Else
            d = listDatosAcademicos(iDatoAcademico)
            If d.iAccionRegistro <> 1 Then d.iAccionRegistro = 3
        End If
        ' The CURP is taken from the general data field, so the entries of a person being added
        ' get the CURP as typed.
        d.sCurp = txtPCURP.Text.Trim.ToUpper
        d.dPeriodoDesde = dtDAPeriodoDesde.Value.Date
        d.dPeriodoHasta = dtDAPeriodoHasta.Value.Date
        ' sPeriodo is the grid's display text. For example, 01/02/2019 to 30/06/2019 gives
        ' "01/02/2019 - 30/06/2019". The slash follows the culture's date separator.
        d.sPeriodo = String.Format("{0:dd/MM/yyyy} - {1:dd/MM/yyyy}", d.dPeriodoDesde, d.dPeriodoHasta)
        d.sCarrera = txtDACarrera.Text.Trim
        d.sInstitucion = txtDAInstitucion.Text.Trim
        ' The document key is set only when a numeric one is selected; otherwise the entry keeps
        ' its previous key.
        If IsNumeric(cbDADocumento.SelectedValue) Then d.siCveTipoDocumento = CShort(cbDADocumento.SelectedValue)
        d.siEstatus = 1
        ' Going back to "new" means the next confirmation adds an entry, unless Modificar is used
        ' again.
        iDatoAcademico = -1
        MuestraDatosAcademicos()
    End Sub

    Private Sub btnCancelarDatosAcademicos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelarDatosAcademicos.Click
        ' The values in the fields are discarded and the list is left unchanged.
        iDatoAcademico = -1
        gbDatosAcademicos.Enabled = False
    End Sub

#End Region

#Region "Huella digital"

    ''' <summary>
    ''' The fingerprint tab, with a person loaded, starts the reader to enrol (Huella); its status
    ''' goes to txtEstadoLector. Leaving the tab releases it.
    ''' </summary>
    Private Sub tcAcciones_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcAcciones.SelectedIndexChanged
        ' Any other tab releases the reader, and so does this tab when no person is loaded. And
        ' evaluates both sides.
        If tcAcciones.SelectedTab Is tbHuellaDigital And sCurpSel <> "" Then
            ActivarHuella()
        Else
            DesactivarHuella()
        End If
    End Sub

    Private Sub ActivarHuella()
        ' Any previous instance is released first, so only one reader object is held. The Huella
        ' object receives the picture box, the result box and the CURP field it works with.
        DesactivarHuella()
        Dim forma As Form = Me
        frmHuella = New BELDETOR.Biometria.Inscripcion.Huella(forma, pbHuella, txtResultadoHuella, txtPCURP, BiometricSubjectType.Tutor)
        frmHuella.activate(BELDETOR.Biometria.Inscripcion.Huella.ProgramMode.Enrolar)
        ' Image 1 of ilEstadoHuella shows a connected reader and image 0 a missing one. When the
        ' reader is missing, the text the Huella object left in txtResultadoHuella is appended to
        ' the status.
        pbEstadoHuella.Image = ilEstadoHuella.Images(If(frmHuella.DispositivoConectado(), 1, 0))
        If frmHuella.DispositivoConectado() Then
            txtEstadoLector.Text = "Lector de huella activo."
        Else
            txtEstadoLector.Text = "Lector de huella no habilitado. " & txtResultadoHuella.Text
        End If
    End Sub

    Private Sub DesactivarHuella()
        If frmHuella IsNot Nothing Then
            ' Capture is cancelled before disposal. The field is then set to Nothing, so the
            ' fingerprint buttons start the reader again when needed.
            frmHuella.CancelarCaptura()
            frmHuella.dispose()
            frmHuella = Nothing
        End If
    End Sub

    Private Sub frmAccionesPersonal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Releases the reader when the form closes, whichever tab is open.
        DesactivarHuella()
    End Sub

    ''' <summary>The prints of the person (PersonalBuscarPersonalDetalleCmd).</summary>
    Private Sub MuestraHuellas(ByVal huellas As List(Of PersonalHuellaDigitalExtendedDto))
        ' A Nothing list becomes an empty one, so the cast in HuellaSeleccionada finds a List.
        dgvHuella.AutoGenerateColumns = False
        DataGridViewTextBoxColumn34.DataPropertyName = "sDescMano"
        DataGridViewTextBoxColumn35.DataPropertyName = "sDescDedo"
        dgvHuella.DataSource = If(huellas, New List(Of PersonalHuellaDigitalExtendedDto))
    End Sub

    ''' <summary>The hand and finger chosen, as in frmAcciones: images 0-5 the right hand, 6-11 the left.</summary>
    Private Sub cbHMano_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbHMano.SelectedIndexChanged, cbHDedo.SelectedIndexChanged
        ' Handles both combos. Hand index 1 uses the finger index as is, and index 2 adds 6. For
        ' example, hand 2 and finger 3 show image 9. Hand index 0 hides the picture.
        If cbHMano.SelectedIndex > 0 And cbHDedo.SelectedIndex >= 0 Then
            pbDedoSeleccionado.Image = ilHuella.Images(cbHDedo.SelectedIndex + If(cbHMano.SelectedIndex = 2, 6, 0))
            pbDedoSeleccionado.Visible = True
        Else
            pbDedoSeleccionado.Visible = False
        End If
    End Sub

    ''' <summary>The stored print being captured again (Modificar), or Nothing for a new one.</summary>
    Private huellaModificada As PersonalHuellaDigitalExtendedDto

    Private Function HuellaSeleccionada() As PersonalHuellaDigitalExtendedDto
        ' The row index points into the bound list, so the returned DTO is the same object the
        ' grid shows.
        If dgvHuella.CurrentRow Is Nothing OrElse dgvHuella.DataSource Is Nothing Then Return Nothing
        Return CType(dgvHuella.DataSource, List(Of PersonalHuellaDigitalExtendedDto))(dgvHuella.CurrentRow.Index)
    End Function

    Private Sub dgvHuella_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvHuella.Click, dgvHuella.DoubleClick
        Dim d As PersonalHuellaDigitalExtendedDto = HuellaSeleccionada()
        If d Is Nothing Then Return
        ' The stored hand and finger keys are used as combo indexes. A key beyond the combo's
        ' items is skipped and leaves the combo as it was, since setting SelectedIndex out of
        ' range throws.
        If d.icveMano < cbHMano.Items.Count Then cbHMano.SelectedIndex = d.icveMano
        If d.icveDedo < cbHDedo.Items.Count Then cbHDedo.SelectedIndex = d.icveDedo
    End Sub

    Private Sub btnModificarHuella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificarHuella.Click
        ' Keeping the stored print makes btnAceptarHuella update it (mark 3) instead of adding a
        ' new one.
        huellaModificada = HuellaSeleccionada()
        If huellaModificada Is Nothing Then Return
        dgvHuella_Click(sender, e)
        gbHuella.Enabled = True
        ' The reader may be off, for example on another tab or after being released. It is started
        ' only when a person is loaded.
        If frmHuella Is Nothing And sCurpSel <> "" Then ActivarHuella()
    End Sub

    Private Sub btnAgregarHuella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarHuella.Click
        huellaModificada = Nothing
        ' Index 0 counts as no choice, and btnAceptarHuella refuses it.
        cbHMano.SelectedIndex = 0
        cbHDedo.SelectedIndex = 0
        gbHuella.Enabled = True
        If frmHuella Is Nothing And sCurpSel <> "" Then ActivarHuella()
    End Sub

    Private Sub btnAceptarHuella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarHuella.Click
        ' Hand and finger must be chosen (index above 0) and a person must be loaded. A template
        ' must then come from the reader, or nothing is saved.
        If cbHMano.SelectedIndex <= 0 Then
            MsgBox("Seleccione una mano. Gracias!")
            Return
        ElseIf cbHDedo.SelectedIndex <= 0 Then
            MsgBox("Seleccione un dedo. Gracias!")
            Return
        ElseIf sCurpSel = "" Then
            MsgBox("Deberá tener una CURP asociada a la huella. Gracias!")
            Return
        End If
        Dim template() As Byte = Nothing
        If frmHuella IsNot Nothing Then template = frmHuella.ObtenerTemplateHuella()
        If template Is Nothing OrElse template.Length = 0 Then
            MsgBox("Debera tener una imagen del dedo seleccionado. Gracias!")
            Return
        End If
        ' New prints are marked 1. With Modificar the stored DTO is reused and marked 3, keeping
        ' its other fields.
        Dim dto As New PersonalHuellaDigitalExtendedDto
        dto.iAccionRegistro = 1
        If huellaModificada IsNot Nothing Then
            dto = huellaModificada
            dto.iAccionRegistro = 3
        End If
        dto.sCurp = sCurpSel
        dto.bHuella = template
        dto.icveMano = cbHMano.SelectedIndex
        dto.icveDedo = cbHDedo.SelectedIndex
        ' Unlike the CV sections, a print is saved at once rather than with Aceptar. It is stamped
        ' with the current time.
        dto.dFechaRegistro = Date.Now
        dto.siEstatus = 1
        GuardaHuella(dto)
    End Sub

    Private Sub btnEliminarHuella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarHuella.Click
        If dgvHuella.CurrentRow Is Nothing Then Return
        ' The row's DTO is marked 2 and sent right away, with no confirmation question.
        Dim dto As PersonalHuellaDigitalExtendedDto = CType(dgvHuella.DataSource, List(Of PersonalHuellaDigitalExtendedDto))(dgvHuella.CurrentRow.Index)
        dto.iAccionRegistro = 2
        GuardaHuella(dto)
    End Sub

    ''' <summary>
    ''' After a successful save the person is loaded again to refresh the prints grid. That reload
    ''' also replaces the CV lists with the stored ones, so CV changes not yet confirmed with
    ''' Aceptar are dropped.
    ''' </summary>
    Private Sub GuardaHuella(ByVal dto As PersonalHuellaDigitalExtendedDto)
        dc = New PersonalGestionHuellaDigitalCmd(dto).Execute()
        If MuestraErrores("- Huella Digital :") Then Return
        MsgBox("La huella digital se actualizó correctamente.", MsgBoxStyle.Information, Me.Text)
        CargaPersonal(sCurpSel)
    End Sub

    Private Sub btnCancelarHuella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelarHuella.Click
        ' Forgets the print being edited, so the next capture adds a new one.
        huellaModificada = Nothing
        cbHMano.SelectedIndex = 0
        cbHDedo.SelectedIndex = 0
        gbHuella.Enabled = False
    End Sub

#End Region

#Region "Datos complementarios, experiencia profesional e idiomas"

    ''' <summary>The entry being captured in each tab (-1: a new one).</summary>
    Private iDatoComplementario As Integer = -1
    Private iExperiencia As Integer = -1
    Private iIdioma As Integer = -1

    ''' <summary>The entry of the grid's current row (the grid shows the list without deletions).</summary>
    Private Function Seleccionado(Of T)(ByVal grid As DataGridView) As T
        ' For the DTO types used here, Nothing is returned when there is no row or no data source.
        ' The cast works because MuestraTabs binds each grid to a List(Of T) from FindAll.
        If grid.CurrentRow Is Nothing OrElse grid.DataSource Is Nothing Then Return Nothing
        Return CType(grid.DataSource, List(Of T))(grid.CurrentRow.Index)
    End Function

    ''' <summary>A stored entry is marked for deletion (iAccionRegistro 2, sent with Aceptar); a new one is dropped.</summary>
    Private Sub EliminaEntrada(Of T)(ByVal lista As List(Of T), ByVal d As T)
        ' iAccionRegistro is reached by late binding through CObj, so T needs a public member of
        ' that name or the call fails at run time. An entry marked 1 (added on this form) is
        ' removed; any other gets 2 and is hidden by MuestraTabs.
        If d Is Nothing Then Return
        If CObj(d).iAccionRegistro = 1 Then lista.Remove(d) Else CObj(d).iAccionRegistro = 2
    End Sub

    ''' <summary>A new entry (iAccionRegistro 1) or the one edited (3 when it was stored).</summary>
    Private Function Entrada(Of T As New)(ByVal lista As List(Of T), ByVal indice As Integer) As T
        Dim d As T
        ' For example, indice -1 creates a T marked 1 and appends it. indice 4 returns lista(4),
        ' marked 3 unless it was added on this form. The caller then fills the fields of the
        ' returned object.
        If indice < 0 Then
            d = New T
            CObj(d).iAccionRegistro = 1
            lista.Add(d)
        Else
            d = lista(indice)
            If CObj(d).iAccionRegistro <> 1 Then CObj(d).iAccionRegistro = 3
        End If
        Return d
    End Function

    ''' <summary>
    ''' The three grids are rebound and all three groups disabled together. Confirming or deleting
    ''' in one tab therefore also ends an edit open in the other two.
    ''' </summary>
    Private Sub MuestraTabs()
        dgvDatosComplementarios.AutoGenerateColumns = False
        Column13.DataPropertyName = "sPeriodo"
        DataGridViewTextBoxColumn8.DataPropertyName = "sCurso"
        DataGridViewTextBoxColumn20.DataPropertyName = "sLugar"
        dgvExperienciaProfesional.AutoGenerateColumns = False
        Column14.DataPropertyName = "sPeriodo"
        DataGridViewTextBoxColumn22.DataPropertyName = "sCompania"
        dgvIdiomas.AutoGenerateColumns = False
        DataGridViewTextBoxColumn16.DataPropertyName = "sDescIdioma"
        DataGridViewTextBoxColumn17.DataPropertyName = "sCentroEstudios"
        dgvDatosComplementarios.DataSource = listDatosComplementarios.FindAll(Function(d) d.iAccionRegistro <> 2)
        dgvExperienciaProfesional.DataSource = listExperienciaProfesional.FindAll(Function(d) d.iAccionRegistro <> 2)
        dgvIdiomas.DataSource = listIdiomas.FindAll(Function(d) d.iAccionRegistro <> 2)
        gbDatosComplementarios.Enabled = False
        gbExperienciaProfesional.Enabled = False
        gbIdiomas.Enabled = False
    End Sub

    Private Sub CargaIdiomas()
        Dim cmd As New PersonalBuscarIdiomasCmd(New IdiomasDto)
        dc = cmd.Execute()
        ' On errors the language combo stays unbound.
        If MuestraErrores("- Cargar Idiomas :") Then Return
        cbIIdioma.ValueMember = "siCveIdioma"
        cbIIdioma.DisplayMember = "sDescripcion"
        cbIIdioma.DataSource = cmd.GetResult()
    End Sub

    ' ---- Datos complementarios ----
    Private Sub dgvDatosComplementarios_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvDatosComplementarios.Click, dgvDatosComplementarios.DoubleClick
        Dim d As PersonalDatosComplementariosExtendedDto = Seleccionado(Of PersonalDatosComplementariosExtendedDto)(dgvDatosComplementarios)
        If d Is Nothing Then Return
        ' These dates are not nullable. Date.MinValue marks an unset one, which leaves the picker
        ' as it is.
        If d.dPeriodoDesde > Date.MinValue Then dtDCPeriodoDesde.Value = d.dPeriodoDesde
        If d.dPeriodoHasta > Date.MinValue Then dtDCPeriodoHasta.Value = d.dPeriodoHasta
        txtDCCurso.Text = Trim(d.sCurso)
        txtDCLugar.Text = Trim(d.sLugar)
        ' Hours are nullable and show blank when unset.
        txtDCHoras.Text = If(d.siHoras.HasValue, d.siHoras.Value.ToString, "")
        SeleccionaValor(cbDCDocumento, d.siCveTipoDocumento)
    End Sub

    Private Sub btnAgregarDatosComplementarios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarDatosComplementarios.Click
        iDatoComplementario = -1
        txtDCCurso.Text = ""
        txtDCLugar.Text = ""
        txtDCHoras.Text = ""
        gbDatosComplementarios.Enabled = True
    End Sub

    Private Sub btnModificarDatosComplementarios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificarDatosComplementarios.Click
        Dim d As PersonalDatosComplementariosExtendedDto = Seleccionado(Of PersonalDatosComplementariosExtendedDto)(dgvDatosComplementarios)
        If d Is Nothing Then Return
        dgvDatosComplementarios_Click(sender, e)
        ' The index is taken in the full list, as for the academic data, because grid rows skip
        ' deleted entries.
        iDatoComplementario = listDatosComplementarios.IndexOf(d)
        gbDatosComplementarios.Enabled = True
    End Sub

    Private Sub btnEliminarDatosComplementarios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarDatosComplementarios.Click
        EliminaEntrada(listDatosComplementarios, Seleccionado(Of PersonalDatosComplementariosExtendedDto)(dgvDatosComplementarios))
        MuestraTabs()
    End Sub

    Private Sub btnAceptarDatosComplementarios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarDatosComplementarios.Click
        If txtDCCurso.Text.Trim = "" Or txtDCLugar.Text.Trim = "" Then
            MsgBox("Capture el curso y el lugar.", MsgBoxStyle.Exclamation, Me.Text)
            Return
        End If
        ' Hours are optional, but when typed they must be numeric.
        If txtDCHoras.Text.Trim <> "" And Not IsNumeric(txtDCHoras.Text) Then
            MsgBox("Las horas deben ser un número.", MsgBoxStyle.Exclamation, Me.Text)
            Return
        End If
        Dim d As PersonalDatosComplementariosExtendedDto = Entrada(listDatosComplementarios, iDatoComplementario)
        d.sCurp = txtPCURP.Text.Trim.ToUpper
        d.dPeriodoDesde = dtDCPeriodoDesde.Value.Date
        d.dPeriodoHasta = dtDCPeriodoHasta.Value.Date
        d.sPeriodo = String.Format("{0:dd/MM/yyyy} - {1:dd/MM/yyyy}", d.dPeriodoDesde, d.dPeriodoHasta)
        d.sCurso = txtDCCurso.Text.Trim
        d.sLugar = txtDCLugar.Text.Trim
        ' A blank box leaves siHoras as it was: Nothing for a new entry, the previous value for an
        ' edited one.
        If txtDCHoras.Text.Trim <> "" Then d.siHoras = CShort(txtDCHoras.Text)
        ' The document key follows the same rule: it is set only when a numeric key is selected.
        If IsNumeric(cbDCDocumento.SelectedValue) Then d.siCveTipoDocumento = CShort(cbDCDocumento.SelectedValue)
        d.siEstatus = 1
        iDatoComplementario = -1
        MuestraTabs()
    End Sub

    Private Sub btnCancelarDatosComplementarios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelarDatosComplementarios.Click
        iDatoComplementario = -1
        gbDatosComplementarios.Enabled = False
    End Sub

    ' ---- Experiencia profesional ----
    Private Sub dgvExperienciaProfesional_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvExperienciaProfesional.Click, dgvExperienciaProfesional.DoubleClick
        Dim d As PersonalExperienciaProfesionalExtendedDto = Seleccionado(Of PersonalExperienciaProfesionalExtendedDto)(dgvExperienciaProfesional)
        If d Is Nothing Then Return
        ' Same Date.MinValue rule as in the complementary data.
        If d.dPeriodoDesde > Date.MinValue Then dtEPPeriodoDesde.Value = d.dPeriodoDesde
        If d.dPeriodoHasta > Date.MinValue Then dtEPPeriodoHasta.Value = d.dPeriodoHasta
        txtEPCompania.Text = Trim(d.sCompania)
        txtEPPuesto.Text = Trim(d.sPuesto)
        txtEPFunciones.Text = Trim(d.sFunciones)
        txtEPReferencia.Text = Trim(d.sReferencia)
        txtEPTelefono.Text = Trim(d.sTelefono)
    End Sub

    Private Sub btnAgregarExperienciaProfesional_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarExperienciaProfesional.Click
        iExperiencia = -1
        ' Only the texts are cleared; the dates keep their last values.
        For Each caja As TextBox In New TextBox() {txtEPCompania, txtEPPuesto, txtEPFunciones, txtEPReferencia, txtEPTelefono}
            caja.Text = ""
        Next
        gbExperienciaProfesional.Enabled = True
    End Sub

    Private Sub btnModificarExperienciaProfesional_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificarExperienciaProfesional.Click
        Dim d As PersonalExperienciaProfesionalExtendedDto = Seleccionado(Of PersonalExperienciaProfesionalExtendedDto)(dgvExperienciaProfesional)
        If d Is Nothing Then Return
        dgvExperienciaProfesional_Click(sender, e)
        iExperiencia = listExperienciaProfesional.IndexOf(d)
        gbExperienciaProfesional.Enabled = True
    End Sub

    Private Sub btnEliminarExperienciaProfesional_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarExperienciaProfesional.Click
        EliminaEntrada(listExperienciaProfesional, Seleccionado(Of PersonalExperienciaProfesionalExtendedDto)(dgvExperienciaProfesional))
        MuestraTabs()
    End Sub

    Private Sub btnAceptarExperienciaProfesional_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarExperienciaProfesional.Click
        ' Company and post are required; the dates are taken as they stand.
        If txtEPCompania.Text.Trim = "" Or txtEPPuesto.Text.Trim = "" Then
            MsgBox("Capture la compañía y el puesto.", MsgBoxStyle.Exclamation, Me.Text)
            Return
        End If
        ' Entrada decides between appending a new entry and editing the one chosen with Modificar,
        ' and sets the mark.
        Dim d As PersonalExperienciaProfesionalExtendedDto = Entrada(listExperienciaProfesional, iExperiencia)
        d.sCurp = txtPCURP.Text.Trim.ToUpper
        d.dPeriodoDesde = dtEPPeriodoDesde.Value.Date
        d.dPeriodoHasta = dtEPPeriodoHasta.Value.Date
        d.sPeriodo = String.Format("{0:dd/MM/yyyy} - {1:dd/MM/yyyy}", d.dPeriodoDesde, d.dPeriodoHasta)
        d.sCompania = txtEPCompania.Text.Trim
        d.sPuesto = txtEPPuesto.Text.Trim
        d.sFunciones = txtEPFunciones.Text.Trim
        d.sReferencia = txtEPReferencia.Text.Trim
        d.sTelefono = txtEPTelefono.Text.Trim
        d.siEstatus = 1
        iExperiencia = -1
        MuestraTabs()
    End Sub

    Private Sub btnCancelarExperienciaProfesional_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelarExperienciaProfesional.Click
        iExperiencia = -1
        gbExperienciaProfesional.Enabled = False
    End Sub

    ' ---- Idiomas ----
    Private Sub dgvIdiomas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvIdiomas.Click, dgvIdiomas.DoubleClick
        Dim d As PersonalIdiomasExtendedDto = Seleccionado(Of PersonalIdiomasExtendedDto)(dgvIdiomas)
        If d Is Nothing Then Return
        SeleccionaValor(cbIIdioma, d.siCveIdioma)
        txtICentroEstudios.Text = Trim(d.sCentroEstudios)
        ' The four percentages are shown with CStr.
        txtIPHabla.Text = CStr(d.siHablado)
        txtIPLectura.Text = CStr(d.siLectura)
        txtIPEscritura.Text = CStr(d.siEscrito)
        txtIPComprension.Text = CStr(d.siComprension)
    End Sub

    Private Sub btnAgregarIdiomas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarIdiomas.Click
        iIdioma = -1
        ' The language combo keeps its last choice.
        For Each caja As TextBox In New TextBox() {txtICentroEstudios, txtIPHabla, txtIPLectura, txtIPEscritura, txtIPComprension}
            caja.Text = ""
        Next
        gbIdiomas.Enabled = True
    End Sub

    Private Sub btnModificarIdiomas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificarIdiomas.Click
        Dim d As PersonalIdiomasExtendedDto = Seleccionado(Of PersonalIdiomasExtendedDto)(dgvIdiomas)
        If d Is Nothing Then Return
        dgvIdiomas_Click(sender, e)
        iIdioma = listIdiomas.IndexOf(d)
        gbIdiomas.Enabled = True
    End Sub

    Private Sub btnEliminarIdiomas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarIdiomas.Click
        EliminaEntrada(listIdiomas, Seleccionado(Of PersonalIdiomasExtendedDto)(dgvIdiomas))
        MuestraTabs()
    End Sub

    Private Sub btnAceptarIdiomas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarIdiomas.Click
        For Each caja As TextBox In New TextBox() {txtIPHabla, txtIPLectura, txtIPEscritura, txtIPComprension}
            ' Each of the four percentages must be numeric and between 0 and 100 after CInt. For
            ' example, "85" passes, while "" and "120" are refused.
            If Not IsNumeric(caja.Text) OrElse CInt(caja.Text) < 0 OrElse CInt(caja.Text) > 100 Then
                MsgBox("Los porcentajes deben ser números de 0 a 100.", MsgBoxStyle.Exclamation, Me.Text)
                Return
            End If
        Next
        Dim d As PersonalIdiomasExtendedDto = Entrada(listIdiomas, iIdioma)
        d.sCurp = txtPCURP.Text.Trim.ToUpper
        If IsNumeric(cbIIdioma.SelectedValue) Then d.siCveIdioma = CShort(cbIIdioma.SelectedValue)
        ' The combo's text is stored as sDescIdioma, so the grid column can show the language name
        ' without a lookup.
        d.sDescIdioma = cbIIdioma.Text
        d.sCentroEstudios = txtICentroEstudios.Text.Trim
        ' The range check above keeps these values within Short.
        d.siHablado = CShort(txtIPHabla.Text)
        d.siLectura = CShort(txtIPLectura.Text)
        d.siEscrito = CShort(txtIPEscritura.Text)
        d.siComprension = CShort(txtIPComprension.Text)
        d.siEstatus = 1
        iIdioma = -1
        MuestraTabs()
    End Sub

    Private Sub btnCancelarIdiomas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelarIdiomas.Click
        iIdioma = -1
        gbIdiomas.Enabled = False
    End Sub

#End Region

End Class
