' Resets the medical-exam form, keeps one dependent group box in step with its checkbox, and asks
' whether a child already has a stored medical exam. ClearForm blanks or unchecks each input,
' hides the required-field markers and renumbers the tab order in one sequence. It ends by calling
' formState, the chkOtros.CheckedChanged handler, so the family-history group matches the cleared
' checkbox. ExisteExamenMedico sends the CURP typed into txtCURPNino to a command. It stores the
' command's messages in the form's dc collection and either opens an error or validation form or
' returns how many exam records came back.
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Dto.Expediente

Partial Public Class frmExamenMedico
    Inherits AbstractForm

    ''' <summary>
    ''' Puts the form back to an empty state and rebuilds the tab order. After it runs, every Si/No
    ''' radio pair has neither button checked except the other-specialty pair, which starts on No.
    ''' The text boxes and checkboxes are empty or unchecked, and both date pickers that are blanked
    ''' show nothing.
    ''' </summary>
    Private Sub ClearForm()
        txtNombreAsegurado.Text = ""
        txtNSSAsegurado.Text = ""
        txtNombreMenor.Text = ""
        ' A DateTimePicker cannot hold an empty value, so the issue date is reset to the current
        ' moment instead of being blanked like the text fields.
        dtpFechaEmision.Value = DateTime.Now
        lblGuarderiaNumeroNombre.Text = ""
        lblDirectoraNombre.Text = ""
        lblAseguradoNombre.Text = ""
        lblUnidadMedicaNumero.Text = ""
        lblAseguradoNSS.Text = ""
        lblNinoNombre.Text = ""
        lblNinoGenero.Text = ""
        lblNinoFechaNacimiento.Text = ""
        lblNinoEdad.Text = ""
        lblNinoCURP.Text = ""
        chkAlergias.Checked = False
        chkCardiopatia.Checked = False
        chkEndocrinos.Checked = False
        chkOncologicos.Checked = False
        chkHemofilicos.Checked = False
        chkConvulsiones.Checked = False
        chkFimicos.Checked = False
        chkOtros.Checked = False
        txtOtrosAntecedentesFamiliares.Text = ""
        txtMadreEdad.Text = ""
        txtGestas.Text = ""
        txtPartos.Text = ""
        txtCesareas.Text = ""
        txtAbotos.Text = ""
        rbControlPrenatalSi.Checked = False
        rbControlPrenatalNo.Checked = False
        txtComplicaciones.Text = ""
        rbVaginal.Checked = False
        rbAbdominal.Checked = False
        txtMotivoCesarea.Text = ""
        txtPesoPerinatal.Text = ""
        txtTallaPerinatal.Text = ""
        txtApgarAlNacer.Text = ""
        txtApgar5Minutos.Text = ""
        rbHipoxiaNeonatalSi.Checked = False
        rbHipoxiaNeonatalNo.Checked = False
        rbIncubadoraSi.Checked = False
        rbIncubadoraNo.Checked = False
        rbControlNinoSanoSi.Checked = False
        rbControlNinoSanoNo.Checked = False
        rbLactanciaMaternaSi.Checked = False
        rbLactanciaMaternaNo.Checked = False
        rbFormulaSi.Checked = False
        rbFormulaNo.Checked = False
        txtAblactacion.Text = ""
        txtDestete.Text = ""
        rbEsquemaVacunacionSi.Checked = False
        rbEsquemaVacunacionNo.Checked = False
        txtAntecedentesPersonales.Text = ""
        txtPeso.Text = ""
        txtTalla.Text = ""
        txtPC.Text = ""
        txtTemperatura.Text = ""
        txtFC.Text = ""
        txtFR.Text = ""
        rbCabezaNormalSi.Checked = False
        rbCabezaNormalNo.Checked = False
        rbCavidadOralNormalSi.Checked = False
        rbCavidadOralNormalNo.Checked = False
        rbToraxNormalSi.Checked = False
        rbToraxNormalNo.Checked = False
        rbExtremidadesNormalSi.Checked = False
        rbExtremidadesNormalNo.Checked = False
        rbAnoNormalSi.Checked = False
        rbAnoNormalNo.Checked = False
        rbOsteomuscularNornalSi.Checked = False
        rbOsteomuscularNornalNo.Checked = False
        rbCuelloNormalSi.Checked = False
        rbCuelloNormalNo.Checked = False
        rbAbdomenNormalSi.Checked = False
        rbAbdomenNormalNo.Checked = False
        rbGenitalesNormalSi.Checked = False
        rbGenitalesNormalNo.Checked = False
        rbPielNormalSi.Checked = False
        rbPielNormalNo.Checked = False
        rbNeurologicoNormalSi.Checked = False
        rbNeurologicoNormalNo.Checked = False
        rbDesarrolloPsicomotorNormalSi.Checked = False
        rbDesarrolloPsicomotorNormalNo.Checked = False
        rbRegurgitacionesOxigenoSi.Checked = False
        rbRegurgitacionesOxigenoNo.Checked = False
        rbAplicacionMedicamentosSi.Checked = False
        rbAplicacionMedicamentosNo.Checked = False
        rbEnfermedadCirculatorioCardiopatiaSi.Checked = False
        rbEnfermedadCirculatorioCardiopatiaNo.Checked = False
        rbAlimentacionEnteralSi.Checked = False
        rbAlimentacionEnteralNo.Checked = False
        rbReposoInmovilizacionSi.Checked = False
        rbReposoInmovilizacionNo.Checked = False
        rbEnfermedadTransmisibleSi.Checked = False
        rbEnfermedadTransmisibleNo.Checked = False
        rbPadecimientoNoControladoSi.Checked = False
        rbPadecimientoNoControladoNo.Checked = False
        rbValoracionEspecialistaSi.Checked = False
        rbValoracionEspecialistaNo.Checked = False
        rbEstudiosLaboratorioSi.Checked = False
        rbEstudiosLaboratorioNo.Checked = False
        rbHeridaContinuidadTejidoSi.Checked = False
        rbHeridaContinuidadTejidoNo.Checked = False
        ' The permanent-conditions group starts disabled on reset, so its Si/No buttons cannot be
        ' chosen until the group is enabled again.
        grbCondicionesPermanentes.Enabled = False
        rbCondicionesPermanentesSi.Checked = False
        rbCondicionesPermanentesNo.Checked = False
        txtDiagnostico.Text = ""
        rbRequiereRevaloracionSi.Checked = False
        rbRequiereRevaloracionNo.Checked = False
        ' A single-space custom format makes the picker display nothing while its Value still
        ' holds a date. Code reading this picker therefore cannot use Value alone to tell whether
        ' the user picked a date.
        dtpFechaProximaValoracion.CustomFormat = " "
        dtpFechaProximaValoracion.Format = DateTimePickerFormat.Custom
        txtsIndicacionesParaAtencion.Text = ""
        rbValoracionOtraEspecialidadSi.Checked = False
        ' This is the only radio button the reset turns on. Choosing No here fits with disabling
        ' the specify-other-specialty box on the next two lines, so that box stays off until Si is
        ' selected.
        rbValoracionOtraEspecialidadNo.Checked = True
        txtEspecifiqueOtraEspecialidad.Text = ""
        txtEspecifiqueOtraEspecialidad.Enabled = False
        rbPresentaDiscapacidadSi.Checked = False
        rbPresentaDiscapacidadNo.Checked = False
        rbReuneCondicionesColumnaA.Checked = False
        rbReuneCondicionesColumnaB.Checked = False
        chkFisicaMotriz.Checked = False
        chkIntelectual.Checked = False
        chkSensorial.Checked = False
        chkMentalPsicosocial.Checked = False
        rbRequiereRehabilitacionSi.Checked = False
        rbRequiereRehabilitacionNo.Checked = False
        ' The rehabilitation detail box starts disabled, because neither rehabilitation answer is
        ' selected after the reset.
        txtEspecifiqueRehabilitacion.Enabled = False
        txtEspecifiqueRehabilitacion.Text = ""
        ' The exam date is blanked the same way as the next-assessment date: it shows a
        ' single-space custom format, but the picker's Value is not cleared.
        dtpFechaExamen.CustomFormat = " "
        dtpFechaExamen.Format = DateTimePickerFormat.Custom
        ' Instead of clearing the unit combo, the reset selects the medical-unit key from
        ' AseguradoDto, so the doctor's unit defaults to the insured person's unit.
        cboMedicoUnidadMedica.SelectedValue = AseguradoDto.sCveUnidadMedica
        txtNombreMedico.Text = ""
        txtsMedicoCedulaProfesional.Text = ""
        txtMatricula.Text = ""
        ' All required-field markers are hidden, so a reset form shows no warnings left over from
        ' an earlier fill-in. They must be hidden again here because clearing the fields does not
        ' hide them.
        lblRequerido_OtrosAntecedentesFamiliares.Visible = False
        lblRequerido_TipoDeParto.Visible = False
        lblRequerido_PesoPerinatal.Visible = False
        lblRequerido_HipoxiaNeonatal.Visible = False
        lblRequerido_Incubadora.Visible = False
        lblRequerido_ControlNinoSano.Visible = False
        lblRequerido_LactanciaMaterna.Visible = False
        lblRequerido_Formula.Visible = False
        lblRequerido_EsquemaVacunacion.Visible = False
        lblRequerido_CabezaNormal.Visible = False
        lblRequerido_CavidadOralNormal.Visible = False
        lblRequerido_ToraxNormal.Visible = False
        lblRequerido_ExtremidadesNormal.Visible = False
        lblRequerido_AnoNormal.Visible = False
        lblRequerido_OsteomuscularNornal.Visible = False
        lblRequerido_CuelloNormal.Visible = False
        lblRequerido_AbdomenNormal.Visible = False
        lblRequerido_GenitalesNormal.Visible = False
        lblRequerido_PielNormal.Visible = False
        lblRequerido_Neurologico.Visible = False
        lblRequerido_DesarrolloPsicomotorNormal.Visible = False
        lblRequerido_RegurgitacionesOxigeno.Visible = False
        lblRequerido_AplicacionMedicamentos.Visible = False
        lblRequerido_EnfermedadCirculatorioCardiopatia.Visible = False
        lblRequerido_AlimentacionEnteral.Visible = False
        lblRequerido_ReposoInmovilizacion.Visible = False
        lblRequerido_EnfermedadTransmisible.Visible = False
        lblRequerido_PadecimientoNoControlado.Visible = False
        lblRequerido_ValoracionEspecialista.Visible = False
        lblRequerido_EstudiosLaboratorio.Visible = False
        lblRequerido_HeridaContinuidadTejido.Visible = False
        lblRequerido_CondicionesPermanentes.Visible = False
        lblRequerido_RequiereRevaloracion.Visible = False
        lblRequerido_FechaProximaValoracion.Visible = False
        lblRequerido_ValoracionOtraEspecialidad.Visible = False
        lblRequerido_EspecifiqueOtraEspecialidad.Visible = False
        lblRequerido_PresentaDiscapacidad.Visible = False
        lblRequerido_ReuneCondicionesColumna.Visible = False
        lblRequerido_TipoDiscapacidad.Visible = False
        lblRequerido_RequiereRehabilitacion.Visible = False
        lblRequerido_EspecifiqueRehabilitacion.Visible = False
        lblRequerido_FechaExamen.Visible = False
        lblRequerido_MedicoUnidadMedica.Visible = False
        lblRequerido_NombreMedico.Visible = False
        lblRequerido_MedicoCedulaProfesional.Visible = False
        lblRequerido_Matricula.Visible = False

        ' The local TabIndex hides the form's own TabIndex property inside this method, so each
        ' statement below reads and bumps the counter, not the form. The counter gives each
        ' control the next number, for example txtNombreAsegurado 0, txtNSSAsegurado 1,
        ' txtNombreMenor 2, txtCURPNino 3. WinForms compares tab indexes only between controls
        ' with the same parent, so these numbers order siblings within each container.
        Dim TabIndex As Integer = 0
        txtNombreAsegurado.TabIndex = TabIndex : TabIndex += 1
        txtNSSAsegurado.TabIndex = TabIndex : TabIndex += 1
        txtNombreMenor.TabIndex = TabIndex : TabIndex += 1
        ' txtCURPNino gets a place in the tab order, but its text is not among the fields blanked
        ' above, so the CURP used by ExisteExamenMedico survives a reset.
        txtCURPNino.TabIndex = TabIndex : TabIndex += 1
        dtpFechaEmision.TabIndex = TabIndex : TabIndex += 1
        ' Labels get tab indexes too. Labels cannot take focus, so these numbers only shift the
        ' positions of the focusable controls that follow.
        lblGuarderiaNumeroNombre.TabIndex = TabIndex : TabIndex += 1
        lblDirectoraNombre.TabIndex = TabIndex : TabIndex += 1
        lblAseguradoNombre.TabIndex = TabIndex : TabIndex += 1
        lblUnidadMedicaNumero.TabIndex = TabIndex : TabIndex += 1
        lblAseguradoNSS.TabIndex = TabIndex : TabIndex += 1
        lblNinoNombre.TabIndex = TabIndex : TabIndex += 1
        lblNinoGenero.TabIndex = TabIndex : TabIndex += 1
        lblNinoFechaNacimiento.TabIndex = TabIndex : TabIndex += 1
        lblNinoEdad.TabIndex = TabIndex : TabIndex += 1
        lblNinoCURP.TabIndex = TabIndex : TabIndex += 1
        chkAlergias.TabIndex = TabIndex : TabIndex += 1
        chkCardiopatia.TabIndex = TabIndex : TabIndex += 1
        chkEndocrinos.TabIndex = TabIndex : TabIndex += 1
        chkOncologicos.TabIndex = TabIndex : TabIndex += 1
        chkHemofilicos.TabIndex = TabIndex : TabIndex += 1
        chkConvulsiones.TabIndex = TabIndex : TabIndex += 1
        chkFimicos.TabIndex = TabIndex : TabIndex += 1
        chkOtros.TabIndex = TabIndex : TabIndex += 1
        txtOtrosAntecedentesFamiliares.TabIndex = TabIndex : TabIndex += 1
        txtMadreEdad.TabIndex = TabIndex : TabIndex += 1
        txtGestas.TabIndex = TabIndex : TabIndex += 1
        txtPartos.TabIndex = TabIndex : TabIndex += 1
        txtCesareas.TabIndex = TabIndex : TabIndex += 1
        txtAbotos.TabIndex = TabIndex : TabIndex += 1
        ' Each Si/No question is numbered group box first, then its two radio buttons. Here
        ' grbControlPrenatal gets 29 and rbControlPrenatalSi and No get 30 and 31. Inside the box,
        ' Si still comes before No.
        grbControlPrenatal.TabIndex = TabIndex : TabIndex += 1
        rbControlPrenatalSi.TabIndex = TabIndex : TabIndex += 1
        rbControlPrenatalNo.TabIndex = TabIndex : TabIndex += 1
        grbComplicaciones.TabIndex = TabIndex : TabIndex += 1
        txtComplicaciones.TabIndex = TabIndex : TabIndex += 1
        grbTipoDeParto.TabIndex = TabIndex : TabIndex += 1
        ' The delivery-type buttons get the fixed values 0 and 1 instead of the counter, but the
        ' counter still goes up twice. grbTipoDeParto is 34, the two buttons are 0 and 1, and
        ' grbMotivoCesarea then gets 37. Their order inside the group is the same as the counter
        ' would have given.
        rbVaginal.TabIndex = 0 : TabIndex += 1
        rbAbdominal.TabIndex = 1 : TabIndex += 1
        grbMotivoCesarea.TabIndex = TabIndex : TabIndex += 1
        txtMotivoCesarea.TabIndex = TabIndex : TabIndex += 1
        txtPesoPerinatal.TabIndex = TabIndex : TabIndex += 1
        txtTallaPerinatal.TabIndex = TabIndex : TabIndex += 1
        txtApgarAlNacer.TabIndex = TabIndex : TabIndex += 1
        txtApgar5Minutos.TabIndex = TabIndex : TabIndex += 1
        grbHipoxiaNeonatal.TabIndex = TabIndex : TabIndex += 1
        rbHipoxiaNeonatalSi.TabIndex = TabIndex : TabIndex += 1
        rbHipoxiaNeonatalNo.TabIndex = TabIndex : TabIndex += 1
        grbIncubadora.TabIndex = TabIndex : TabIndex += 1
        rbIncubadoraSi.TabIndex = TabIndex : TabIndex += 1
        rbIncubadoraNo.TabIndex = TabIndex : TabIndex += 1
        grbControlDelNinoSano.TabIndex = TabIndex : TabIndex += 1
        rbControlNinoSanoSi.TabIndex = TabIndex : TabIndex += 1
        rbControlNinoSanoNo.TabIndex = TabIndex : TabIndex += 1
        grbLactanciaMaterna.TabIndex = TabIndex : TabIndex += 1
        rbLactanciaMaternaSi.TabIndex = TabIndex : TabIndex += 1
        rbLactanciaMaternaNo.TabIndex = TabIndex : TabIndex += 1
        grbFormula.TabIndex = TabIndex : TabIndex += 1
        rbFormulaSi.TabIndex = TabIndex : TabIndex += 1
        rbFormulaNo.TabIndex = TabIndex : TabIndex += 1
        txtAblactacion.TabIndex = TabIndex : TabIndex += 1
        txtDestete.TabIndex = TabIndex : TabIndex += 1
        grbEsquemaVacunacion.TabIndex = TabIndex : TabIndex += 1
        rbEsquemaVacunacionSi.TabIndex = TabIndex : TabIndex += 1
        rbEsquemaVacunacionNo.TabIndex = TabIndex : TabIndex += 1
        txtAntecedentesPersonales.TabIndex = TabIndex : TabIndex += 1
        grbPeso.TabIndex = TabIndex : TabIndex += 1
        txtPeso.TabIndex = TabIndex : TabIndex += 1
        grbTalla.TabIndex = TabIndex : TabIndex += 1
        txtTalla.TabIndex = TabIndex : TabIndex += 1
        grbPC.TabIndex = TabIndex : TabIndex += 1
        txtPC.TabIndex = TabIndex : TabIndex += 1
        grbTemperatura.TabIndex = TabIndex : TabIndex += 1
        txtTemperatura.TabIndex = TabIndex : TabIndex += 1
        grbFC.TabIndex = TabIndex : TabIndex += 1
        txtFC.TabIndex = TabIndex : TabIndex += 1
        grbFR.TabIndex = TabIndex : TabIndex += 1
        txtFR.TabIndex = TabIndex : TabIndex += 1
        grbCabezaNormal.TabIndex = TabIndex : TabIndex += 1
        rbCabezaNormalSi.TabIndex = TabIndex : TabIndex += 1
        rbCabezaNormalNo.TabIndex = TabIndex : TabIndex += 1
        grbCavidadOralNormal.TabIndex = TabIndex : TabIndex += 1
        rbCavidadOralNormalSi.TabIndex = TabIndex : TabIndex += 1
        rbCavidadOralNormalNo.TabIndex = TabIndex : TabIndex += 1
        grbToraxNormal.TabIndex = TabIndex : TabIndex += 1
        rbToraxNormalSi.TabIndex = TabIndex : TabIndex += 1
        rbToraxNormalNo.TabIndex = TabIndex : TabIndex += 1
        grbExtremidadesNormal.TabIndex = TabIndex : TabIndex += 1
        rbExtremidadesNormalSi.TabIndex = TabIndex : TabIndex += 1
        rbExtremidadesNormalNo.TabIndex = TabIndex : TabIndex += 1
        grbAnoNormal.TabIndex = TabIndex : TabIndex += 1
        rbAnoNormalSi.TabIndex = TabIndex : TabIndex += 1
        rbAnoNormalNo.TabIndex = TabIndex : TabIndex += 1
        grbOsteomuscularNornal.TabIndex = TabIndex : TabIndex += 1
        rbOsteomuscularNornalSi.TabIndex = TabIndex : TabIndex += 1
        rbOsteomuscularNornalNo.TabIndex = TabIndex : TabIndex += 1
        grbCuelloNormal.TabIndex = TabIndex : TabIndex += 1
        rbCuelloNormalSi.TabIndex = TabIndex : TabIndex += 1
        rbCuelloNormalNo.TabIndex = TabIndex : TabIndex += 1
        grbAbdomenNormal.TabIndex = TabIndex : TabIndex += 1
        rbAbdomenNormalSi.TabIndex = TabIndex : TabIndex += 1
        rbAbdomenNormalNo.TabIndex = TabIndex : TabIndex += 1
        grbGenitalesNormal.TabIndex = TabIndex : TabIndex += 1
        rbGenitalesNormalSi.TabIndex = TabIndex : TabIndex += 1
        rbGenitalesNormalNo.TabIndex = TabIndex : TabIndex += 1
        grbPielNormal.TabIndex = TabIndex : TabIndex += 1
        rbPielNormalSi.TabIndex = TabIndex : TabIndex += 1
        rbPielNormalNo.TabIndex = TabIndex : TabIndex += 1
        grbNeurologicoNormal.TabIndex = TabIndex : TabIndex += 1
        rbNeurologicoNormalSi.TabIndex = TabIndex : TabIndex += 1
        rbNeurologicoNormalNo.TabIndex = TabIndex : TabIndex += 1
        grbDesarrolloPsicomotorNormal.TabIndex = TabIndex : TabIndex += 1
        rbDesarrolloPsicomotorNormalSi.TabIndex = TabIndex : TabIndex += 1
        rbDesarrolloPsicomotorNormalNo.TabIndex = TabIndex : TabIndex += 1
        grbRegurgitacionesOxigeno.TabIndex = TabIndex : TabIndex += 1
        rbRegurgitacionesOxigenoSi.TabIndex = TabIndex : TabIndex += 1
        rbRegurgitacionesOxigenoNo.TabIndex = TabIndex : TabIndex += 1
        grbAplicacionMedicamentos.TabIndex = TabIndex : TabIndex += 1
        rbAplicacionMedicamentosSi.TabIndex = TabIndex : TabIndex += 1
        rbAplicacionMedicamentosNo.TabIndex = TabIndex : TabIndex += 1
        grbEnfermedadCirculatorioCardiopatia.TabIndex = TabIndex : TabIndex += 1
        rbEnfermedadCirculatorioCardiopatiaSi.TabIndex = TabIndex : TabIndex += 1
        rbEnfermedadCirculatorioCardiopatiaNo.TabIndex = TabIndex : TabIndex += 1
        grbAlimentacionEnteral.TabIndex = TabIndex : TabIndex += 1
        rbAlimentacionEnteralSi.TabIndex = TabIndex : TabIndex += 1
        rbAlimentacionEnteralNo.TabIndex = TabIndex : TabIndex += 1
        grbReposoInmovilizacion.TabIndex = TabIndex : TabIndex += 1
        rbReposoInmovilizacionSi.TabIndex = TabIndex : TabIndex += 1
        rbReposoInmovilizacionNo.TabIndex = TabIndex : TabIndex += 1
        grbEnfermedadTransmisible.TabIndex = TabIndex : TabIndex += 1
        rbEnfermedadTransmisibleSi.TabIndex = TabIndex : TabIndex += 1
        rbEnfermedadTransmisibleNo.TabIndex = TabIndex : TabIndex += 1
        grbPadecimientoNoControlado.TabIndex = TabIndex : TabIndex += 1
        rbPadecimientoNoControladoSi.TabIndex = TabIndex : TabIndex += 1
        rbPadecimientoNoControladoNo.TabIndex = TabIndex : TabIndex += 1
        grbValoracionEspecialista.TabIndex = TabIndex : TabIndex += 1
        rbValoracionEspecialistaSi.TabIndex = TabIndex : TabIndex += 1
        rbValoracionEspecialistaNo.TabIndex = TabIndex : TabIndex += 1
        grbEstudiosLaboratorio.TabIndex = TabIndex : TabIndex += 1
        rbEstudiosLaboratorioSi.TabIndex = TabIndex : TabIndex += 1
        rbEstudiosLaboratorioNo.TabIndex = TabIndex : TabIndex += 1
        grbHeridaContinuidadTejido.TabIndex = TabIndex : TabIndex += 1
        rbHeridaContinuidadTejidoSi.TabIndex = TabIndex : TabIndex += 1
        rbHeridaContinuidadTejidoNo.TabIndex = TabIndex : TabIndex += 1
        ' The permanent-conditions group gets its tab place even though the reset disabled it.
        ' Disabled controls are skipped by Tab until they are enabled again.
        grbCondicionesPermanentes.TabIndex = TabIndex : TabIndex += 1
        rbCondicionesPermanentesSi.TabIndex = TabIndex : TabIndex += 1
        rbCondicionesPermanentesNo.TabIndex = TabIndex : TabIndex += 1
        grbDiagnostico.TabIndex = TabIndex : TabIndex += 1
        txtDiagnostico.TabIndex = TabIndex : TabIndex += 1
        grbRequiereRevaloracion.TabIndex = TabIndex : TabIndex += 1
        rbRequiereRevaloracionSi.TabIndex = TabIndex : TabIndex += 1
        rbRequiereRevaloracionNo.TabIndex = TabIndex : TabIndex += 1
        ' The next-assessment date picker follows the revaluation radio pair directly, without a
        ' group box of its own in this sequence.
        dtpFechaProximaValoracion.TabIndex = TabIndex : TabIndex += 1
        grbIndicacionesParaAtencion.TabIndex = TabIndex : TabIndex += 1
        txtsIndicacionesParaAtencion.TabIndex = TabIndex : TabIndex += 1
        grbValoracionOtraEspecialidad.TabIndex = TabIndex : TabIndex += 1
        rbValoracionOtraEspecialidadSi.TabIndex = TabIndex : TabIndex += 1
        rbValoracionOtraEspecialidadNo.TabIndex = TabIndex : TabIndex += 1
        grbEspecifiqueOtraEspecialidad.TabIndex = TabIndex : TabIndex += 1
        txtEspecifiqueOtraEspecialidad.TabIndex = TabIndex : TabIndex += 1
        grbPresentaDiscapacidad.TabIndex = TabIndex : TabIndex += 1
        rbPresentaDiscapacidadSi.TabIndex = TabIndex : TabIndex += 1
        rbPresentaDiscapacidadNo.TabIndex = TabIndex : TabIndex += 1
        grbReuneCondicionesColumna.TabIndex = TabIndex : TabIndex += 1
        rbReuneCondicionesColumnaA.TabIndex = TabIndex : TabIndex += 1
        rbReuneCondicionesColumnaB.TabIndex = TabIndex : TabIndex += 1
        ' The four disability-type checkboxes come after their group box in the same order they
        ' are unchecked above.
        grbTipoDiscapacidad.TabIndex = TabIndex : TabIndex += 1
        chkFisicaMotriz.TabIndex = TabIndex : TabIndex += 1
        chkIntelectual.TabIndex = TabIndex : TabIndex += 1
        chkSensorial.TabIndex = TabIndex : TabIndex += 1
        chkMentalPsicosocial.TabIndex = TabIndex : TabIndex += 1
        grbRequiereRehabilitacion.TabIndex = TabIndex : TabIndex += 1
        rbRequiereRehabilitacionSi.TabIndex = TabIndex : TabIndex += 1
        rbRequiereRehabilitacionNo.TabIndex = TabIndex : TabIndex += 1
        grbEspecifiqueRehabilitacion.TabIndex = TabIndex : TabIndex += 1
        txtEspecifiqueRehabilitacion.TabIndex = TabIndex : TabIndex += 1
        grbDatosMedico.TabIndex = TabIndex : TabIndex += 1
        dtpFechaExamen.TabIndex = TabIndex : TabIndex += 1
        cboMedicoUnidadMedica.TabIndex = TabIndex : TabIndex += 1
        txtNombreMedico.TabIndex = TabIndex : TabIndex += 1
        txtsMedicoCedulaProfesional.TabIndex = TabIndex : TabIndex += 1
        ' The last control takes the counter without incrementing it. With one step per line from
        ' 0, txtMatricula ends with tab index 179.
        txtMatricula.TabIndex = TabIndex

        ' The handler is called directly with Nothing for sender and args, which it does not use.
        ' Setting chkOtros.Checked to False raises CheckedChanged only when the value actually
        ' changes, so without this call the family-history group could stay enabled if the box was
        ' already unchecked.
        formState(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Enables the other-family-history group box whenever chkOtros is checked and disables it when
    ''' unchecked. ClearForm also calls it to apply the unchecked state.
    ''' </summary>
    Private Sub formState(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOtros.CheckedChanged
        gbOtrosAntecedentesFamiliares.Enabled = chkOtros.Checked
    End Sub

    ''' <summary>
    ''' Returns how many medical-exam records the command finds for the child's CURP. When the
    ''' command reports any message, the function never assigns its name. A VB Integer function then
    ''' returns 0, so a caller sees the same 0 for "none found" and for an error, and only the
    ''' redirect shows the difference.
    ''' </summary>
    Public Function ExisteExamenMedico() As Integer
        Dim datosExamenMedico As New ExamenMedicoDto
        ' This empty list is replaced by the command's result on the success path. On the message
        ' path it is never used.
        Dim listaDataExamenMedico As New List(Of ExamenMedicoExtendedDto)

        ' Only the CURP is set on the DTO. It is taken from the text box exactly as typed, with no
        ' trimming or case change.
        datosExamenMedico.sCURPNino = txtCURPNino.Text
        Dim n As Integer
        Dim command As New ExpExisteExamenMedicoCmd(datosExamenMedico)
        ' The command's messages overwrite the form's dc collection. Any messages left there from
        ' an earlier call are gone after this line.
        dc = command.Execute()
        ' An empty message collection is the success signal. Any message, fatal or not, stops the
        ' result from being read.
        If dc.Count > 0 Then
            ' Fatal messages are sorted by severity before the error form shows them. Non-fatal
            ' ones go to the validation form unsorted, with the same title and prefix text.
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Examen Medico", "- Examen Medico :", dc)
            Else
                RedirectToValidationForm("Examen Medico", "- Examen Medico :", dc)
            End If
        Else
            ' The result list is read only when the command returned no messages, so the count
            ' reflects a clean run.
            listaDataExamenMedico = command.GetResult()
            n = listaDataExamenMedico.Count
            ' Assigning to the function's name sets its return value. This is the only path that
            ' returns the real record count.
            ExisteExamenMedico = n
        End If
    End Function


End Class
