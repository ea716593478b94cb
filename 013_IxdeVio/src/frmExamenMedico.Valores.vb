' Builds an ExamenMedicoDto from the medical exam form's controls, in two variants.
' ObtieneValoresExamenMedico reads every section: antecedents, perinatal history, vitals, physical
' exam, risk questions, diagnosis, disability and the examining doctor.
' ObtieneValoresParcialExamenMedico reads the same identification, antecedent and perinatal
' controls, but fills the later sections with fixed values: normal findings, empty text, Nothing
' and no doctor. Neither method validates or saves anything; each maps control state onto a new
' DTO, returns it, and wraps any failure in a new Exception. Option Compare Text makes the = tests
' on control text case-insensitive.
Option Compare Text

Imports BELDETOR.Dto

Partial Public Class frmExamenMedico
    Inherits IxdeVio.AbstractForm

#Region "Atributos"

#End Region

#Region "Obtencion de informacion"

    ''' <summary>
    ''' Maps the complete form onto a fresh DTO. Check boxes map straight to booleans. For Si/No
    ''' radio pairs only the Si button is read, so No and unanswered both give False, except where a
    ''' tri-state block below tests both buttons.
    ''' </summary>
    Private Function ObtieneValoresExamenMedico() As ExamenMedicoDto
        Dim _vExamen As New ExamenMedicoDto
        Try
            'Examen Medico
            _vExamen.sCURPNino = IIf(txtCURPNino.Text = "", Nothing, txtCURPNino.Text)
            _vExamen.dFechaEmision = dtpFechaEmision.Value

            _vExamen.bAlergias = chkAlergias.Checked
            _vExamen.bCardiopatia = chkCardiopatia.Checked
            _vExamen.bEndocrinos = chkEndocrinos.Checked
            _vExamen.bOncologicos = chkOncologicos.Checked
            _vExamen.bHemofilicos = chkHemofilicos.Checked
            _vExamen.bConvulsiones = chkConvulsiones.Checked
            _vExamen.bFimicos = chkFimicos.Checked
            _vExamen.bOtros = chkOtros.Checked
            ' When Otros is unchecked, sOtrosAntecedentes is not assigned at all and keeps
            ' whatever value a new ExamenMedicoDto starts with, so any text left in the box is
            ' ignored.
            If chkOtros.Checked = True Then
                _vExamen.sOtrosAntecedentes = IIf(txtOtrosAntecedentesFamiliares.Text = "", Nothing, txtOtrosAntecedentesFamiliares.Text)
            End If

            ' Text is assigned straight to these properties; Aceptar lets only numbers through for
            ' the numeric iEdadMadre and nPesoPerinatal.
            _vExamen.iEdadMadre = Me.txtMadreEdad.Text
            ' Unlike the IIf-guarded fields, these counts are copied as raw text, so a blank box
            ' stays an empty string instead of becoming Nothing.
            _vExamen.sG = Me.txtGestas.Text
            _vExamen.sP = Me.txtPartos.Text
            _vExamen.sC = Me.txtCesareas.Text
            _vExamen.sA = Me.txtAbotos.Text

            _vExamen.bControlPrenatal = Me.rbControlPrenatalSi.Checked
            _vExamen.sControlPrenatalComplicaciones = Me.txtComplicaciones.Text
            _vExamen.bVaginal = rbVaginal.Checked
            _vExamen.bAbdominal = rbAbdominal.Checked
            _vExamen.sMotivoCesarea = Me.txtMotivoCesarea.Text
            _vExamen.nPesoPerinatal = Me.txtPesoPerinatal.Text
            _vExamen.sTallaPerinatal = Me.txtTallaPerinatal.Text
            _vExamen.sApgar = Me.txtApgarAlNacer.Text
            _vExamen.sApgar5Minutos = IIf(Me.txtApgar5Minutos.Text = "", Nothing, txtApgar5Minutos.Text)
            _vExamen.bHipoxiaNeonatal = rbHipoxiaNeonatalSi.Checked
            ' Incubadora is stored as the string "1" or "0", not as a boolean. With neither radio
            ' selected it is "0", the same as No.
            _vExamen.sIncubadora = IIf(rbIncubadoraSi.Checked = True, "1", "0")
            _vExamen.bControlCrecimiento = rbControlNinoSanoSi.Checked
            _vExamen.bSenoMaterno = rbLactanciaMaternaSi.Checked
            _vExamen.bFormula = rbFormulaSi.Checked
            _vExamen.sAblactacion = txtAblactacion.Text
            _vExamen.sDestete = txtDestete.Text

            _vExamen.bInmunizaciones = rbEsquemaVacunacionSi.Checked
            _vExamen.sAntecedentesPersonales = txtAntecedentesPersonales.Text

            _vExamen.sPeso = txtPeso.Text
            _vExamen.sTalla = txtTalla.Text
            _vExamen.sPC = txtPC.Text
            _vExamen.sTemperatura = txtTemperatura.Text
            _vExamen.sFC = txtFC.Text
            _vExamen.sFR = txtFR.Text

            _vExamen.bCabeza = rbCabezaNormalSi.Checked
            _vExamen.bCavOral = rbCavidadOralNormalSi.Checked
            _vExamen.bTorax = rbToraxNormalSi.Checked
            _vExamen.bExtremidades = rbExtremidadesNormalSi.Checked
            _vExamen.bAno = rbAnoNormalSi.Checked
            _vExamen.bOsteomuscular = rbOsteomuscularNornalSi.Checked
            _vExamen.bCuello = rbCuelloNormalSi.Checked
            _vExamen.bAbdomen = rbAbdomenNormalSi.Checked
            _vExamen.bGenitales = rbGenitalesNormalSi.Checked
            _vExamen.bPiel = rbPielNormalSi.Checked
            _vExamen.bExpNeurologica = rbNeurologicoNormalSi.Checked
            _vExamen.bDesPsicomotor = rbDesarrolloPsicomotorNormalSi.Checked

            _vExamen.bRegurgitacionesOxigeno = rbRegurgitacionesOxigenoSi.Checked
            _vExamen.bAplicacionMedicamentos = rbAplicacionMedicamentosSi.Checked
            _vExamen.bEnfermedadCirculatorioCardiopatia = rbEnfermedadCirculatorioCardiopatiaSi.Checked
            _vExamen.bAlimentacionEnteral = rbAlimentacionEnteralSi.Checked
            _vExamen.bReposoInmovilizacion = rbReposoInmovilizacionSi.Checked
            _vExamen.bEnfermedadTransmisible = rbEnfermedadTransmisibleSi.Checked
            _vExamen.bPadecimientoNoControlado = rbPadecimientoNoControladoSi.Checked
            _vExamen.bValoracionEspecialista = rbValoracionEspecialistaSi.Checked
            _vExamen.bEstudiosLaboratorio = rbEstudiosLaboratorioSi.Checked
            _vExamen.bHeridaContinuidadTejido = rbHeridaContinuidadTejidoSi.Checked
            ' Tri-state answer: neither radio selected gives Nothing, Si gives True, and No gives
            ' False. Nothing leaves a non-nullable Boolean at False, so the unanswered case only
            ' differs from No if the DTO property is nullable.
            If rbCondicionesPermanentesSi.Checked = False And rbCondicionesPermanentesNo.Checked = False Then
                _vExamen.bCondicionesPermanentes = Nothing
            Else
                _vExamen.bCondicionesPermanentes = rbCondicionesPermanentesSi.Checked
            End If
            _vExamen.sDiagnostico = txtDiagnostico.Text

            _vExamen.bNuevoExamen = rbRequiereRevaloracionSi.Checked
            ' The next-review date is kept only when re-evaluation is Si. Otherwise Nothing goes
            ' in, which becomes null or the default Date depending on the property type.
            _vExamen.dFechaProximaRevaloracion = IIf(rbRequiereRevaloracionSi.Checked = True, dtpFechaProximaValoracion.Value, Nothing)
            _vExamen.sIndicacionesParaAtencion = IIf(txtsIndicacionesParaAtencion.Text = "", Nothing, txtsIndicacionesParaAtencion.Text)

            _vExamen.bValoracionOtraEspecialidad = rbValoracionOtraEspecialidadSi.Checked
            _vExamen.sEspecifiqueOtraEspecialidad = IIf(txtEspecifiqueOtraEspecialidad.Text = "", Nothing, txtEspecifiqueOtraEspecialidad.Text)

            _vExamen.bPresentaDiscapacidad = rbPresentaDiscapacidadSi.Checked
            ' The column choice is encoded as a letter: A selected gives "A", B selected gives
            ' "B", and neither gives Nothing.
            If rbReuneCondicionesColumnaA.Checked = False And rbReuneCondicionesColumnaB.Checked = False Then
                _vExamen.sReuneCondicionesColumna = Nothing
            Else
                If rbReuneCondicionesColumnaA.Checked = True Then
                    _vExamen.sReuneCondicionesColumna = "A"
                Else
                    _vExamen.sReuneCondicionesColumna = "B"
                End If
            End If
            _vExamen.bFisicaMotriz = chkFisicaMotriz.Checked
            _vExamen.bIntelectual = chkIntelectual.Checked
            _vExamen.bSensorial = chkSensorial.Checked
            _vExamen.bMentalPsicosocial = chkMentalPsicosocial.Checked
            ' Follows the same tri-state rule as bCondicionesPermanentes: both buttons unchecked
            ' means Nothing.
            If rbRequiereRehabilitacionSi.Checked = False And rbRequiereRehabilitacionNo.Checked = False Then
                _vExamen.bRequiereRehabilitacion = Nothing
            Else
                _vExamen.bRequiereRehabilitacion = rbRequiereRehabilitacionSi.Checked
            End If
            _vExamen.sEspecifiqueRehabilitacion = IIf(txtEspecifiqueRehabilitacion.Text = "", Nothing, txtEspecifiqueRehabilitacion.Text)
            _vExamen.dFechaExamen = dtpFechaExamen.Value

            ' The doctor's delegation key is taken from AseguradoDto, not from a control on this
            ' form, while the medical unit comes from the combo's SelectedValue.
            _vExamen.sMedicoCveDelegacion = AseguradoDto.sCveDelegacion
            _vExamen.sMedicoCveUnidadMedica = cboMedicoUnidadMedica.SelectedValue
            _vExamen.sNombreMedico = txtNombreMedico.Text
            _vExamen.sMedicoCedulaProfesional = IIf(txtsMedicoCedulaProfesional.Text = "", Nothing, txtsMedicoCedulaProfesional.Text)
            _vExamen.sMatricula = txtMatricula.Text
            ' bApto copies the form's _apto field as it stands when this runs, so it must already
            ' hold the fitness result. bSordera and bMixta are always False here, and
            ' cMotivoEdicion is always Nothing.
            _vExamen.bApto = _apto
            _vExamen.bSordera = False
            _vExamen.bMixta = False
            _vExamen.cMotivoEdicion = Nothing

            Return _vExamen
        Catch ex As Exception
            ' The caught exception's full text, stack trace included, becomes the message of a new
            ' plain Exception; the original object is not attached as InnerException. The partial
            ' builder uses the same message prefix.
            Throw New Exception("GetValoresExamenMedico: " + ex.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Builds a partial record. Identification, family antecedents, perinatal history, vaccination
    ''' and the exam date come from the controls exactly as in ObtieneValoresExamenMedico, so any
    ''' change to those mappings must be made in both methods. Everything after them is filled with
    ''' fixed values, regardless of what the controls show.
    ''' </summary>
    Private Function ObtieneValoresParcialExamenMedico() As ExamenMedicoDto
        Dim _vExamen As New ExamenMedicoDto
        Try
            'Examen Medico
            _vExamen.sCURPNino = IIf(txtCURPNino.Text = "", Nothing, txtCURPNino.Text)
            _vExamen.dFechaEmision = dtpFechaEmision.Value

            _vExamen.bAlergias = chkAlergias.Checked
            _vExamen.bCardiopatia = chkCardiopatia.Checked
            _vExamen.bEndocrinos = chkEndocrinos.Checked
            _vExamen.bOncologicos = chkOncologicos.Checked
            _vExamen.bHemofilicos = chkHemofilicos.Checked
            _vExamen.bConvulsiones = chkConvulsiones.Checked
            _vExamen.bFimicos = chkFimicos.Checked
            _vExamen.bOtros = chkOtros.Checked
            If chkOtros.Checked = True Then
                _vExamen.sOtrosAntecedentes = IIf(txtOtrosAntecedentesFamiliares.Text = "", Nothing, txtOtrosAntecedentesFamiliares.Text)
            End If

            _vExamen.iEdadMadre = Me.txtMadreEdad.Text
            _vExamen.sG = Me.txtGestas.Text
            _vExamen.sP = Me.txtPartos.Text
            _vExamen.sC = Me.txtCesareas.Text
            _vExamen.sA = Me.txtAbotos.Text

            _vExamen.bControlPrenatal = Me.rbControlPrenatalSi.Checked
            _vExamen.sControlPrenatalComplicaciones = Me.txtComplicaciones.Text
            _vExamen.bVaginal = rbVaginal.Checked
            _vExamen.bAbdominal = rbAbdominal.Checked
            _vExamen.sMotivoCesarea = Me.txtMotivoCesarea.Text
            _vExamen.nPesoPerinatal = Me.txtPesoPerinatal.Text
            _vExamen.sTallaPerinatal = Me.txtTallaPerinatal.Text
            _vExamen.sApgar = Me.txtApgarAlNacer.Text
            _vExamen.sApgar5Minutos = IIf(Me.txtApgar5Minutos.Text = "", Nothing, txtApgar5Minutos.Text)
            _vExamen.bHipoxiaNeonatal = rbHipoxiaNeonatalSi.Checked
            _vExamen.sIncubadora = IIf(rbIncubadoraSi.Checked = True, "1", "0")
            _vExamen.bControlCrecimiento = rbControlNinoSanoSi.Checked
            _vExamen.bSenoMaterno = rbLactanciaMaternaSi.Checked
            _vExamen.bFormula = rbFormulaSi.Checked
            _vExamen.sAblactacion = txtAblactacion.Text
            _vExamen.sDestete = txtDestete.Text

            _vExamen.bInmunizaciones = rbEsquemaVacunacionSi.Checked
            _vExamen.sAntecedentesPersonales = txtAntecedentesPersonales.Text

            ' Vitals are blanked with empty strings, not with Nothing.
            _vExamen.sPeso = String.Empty
            _vExamen.sTalla = String.Empty
            _vExamen.sPC = String.Empty
            _vExamen.sTemperatura = String.Empty
            _vExamen.sFC = String.Empty
            _vExamen.sFR = String.Empty


            ' All twelve physical-exam regions are recorded as normal, even if a No radio is
            ' selected on the form.
            _vExamen.bCabeza = True
            _vExamen.bCavOral = True
            _vExamen.bTorax = True
            _vExamen.bExtremidades = True
            _vExamen.bAno = True
            _vExamen.bOsteomuscular = True
            _vExamen.bCuello = True
            _vExamen.bAbdomen = True
            _vExamen.bGenitales = True
            _vExamen.bPiel = True
            _vExamen.bExpNeurologica = True
            _vExamen.bDesPsicomotor = True

            ' Risk questions, specialty referral and disability answers are set to Nothing; for
            ' non-nullable Boolean properties that stores False.
            _vExamen.bRegurgitacionesOxigeno = Nothing
            _vExamen.bAplicacionMedicamentos = Nothing
            _vExamen.bEnfermedadCirculatorioCardiopatia = Nothing
            _vExamen.bAlimentacionEnteral = Nothing
            _vExamen.bReposoInmovilizacion = Nothing
            _vExamen.bEnfermedadTransmisible = Nothing
            _vExamen.bPadecimientoNoControlado = Nothing
            _vExamen.bValoracionEspecialista = Nothing
            _vExamen.bEstudiosLaboratorio = Nothing
            _vExamen.bHeridaContinuidadTejido = Nothing

            _vExamen.bCondicionesPermanentes = Nothing

            _vExamen.sDiagnostico = String.Empty

            ' bNuevoExamen is True while dFechaProximaRevaloracion is Nothing. The full builder
            ' never produces this combination, because it takes the picker date whenever
            ' re-evaluation is Si.
            _vExamen.bNuevoExamen = True
            _vExamen.dFechaProximaRevaloracion = Nothing
            _vExamen.sIndicacionesParaAtencion = Nothing

            _vExamen.bValoracionOtraEspecialidad = Nothing
            _vExamen.sEspecifiqueOtraEspecialidad = Nothing

            _vExamen.bPresentaDiscapacidad = Nothing
            _vExamen.sReuneCondicionesColumna = Nothing

            _vExamen.bFisicaMotriz = Nothing
            _vExamen.bIntelectual = Nothing
            _vExamen.bSensorial = Nothing
            _vExamen.bMentalPsicosocial = Nothing

            _vExamen.bRequiereRehabilitacion = Nothing
            _vExamen.sEspecifiqueRehabilitacion = Nothing
            ' The exam date is the only value past the perinatal section that still comes from a
            ' control.
            _vExamen.dFechaExamen = dtpFechaExamen.Value

            ' No doctor is recorded: the keys and cédula are Nothing, the name and matrícula are
            ' empty, and bApto is False.
            _vExamen.sMedicoCveDelegacion = Nothing
            _vExamen.sMedicoCveUnidadMedica = Nothing
            _vExamen.sNombreMedico = String.Empty
            _vExamen.sMedicoCedulaProfesional = Nothing
            _vExamen.sMatricula = String.Empty
            _vExamen.bApto = False
            _vExamen.bSordera = False
            _vExamen.bMixta = False
            _vExamen.cMotivoEdicion = Nothing

            Return _vExamen
        Catch ex As Exception
            Throw New Exception("GetValoresExamenMedico: " + ex.ToString())
        End Try
    End Function

#End Region

End Class
