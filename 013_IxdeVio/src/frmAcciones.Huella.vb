' Manages the child-care request form's launchers for related dialogs (medical exam, delivered
' documents, authorized persons, disabilities) and enrolls, updates and deletes the tutor's
' fingerprints. The Add and Modify buttons set btnAceptarHuella.Tag and start a reader session
' through ActivarHuella. The Accept button then dispatches on that tag to CapturaHuella or
' ModificarHuella. Each of these builds an HDDigitalHuellaDto, runs a command into the shared dc
' message collection, and either routes the messages to an error or validation form or clears the
' panel and reloads the grid. Shared state is the reader session frmHuella and the hand and finger
' codes iCveManoSel/iCveDedoSel, which a grid click sets and which Modify and Delete require. With
' Option Compare Text, every string comparison here (tags, result codes) ignores case.
Option Compare Text

Imports BELDETOR.Framework.Util.Constants
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Resources
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Util
Imports BELDETOR.Command.Referencia
Imports BELDETOR.Command.ValidacionCampos

Imports Neurotec.Biometrics.Client
Imports Neurotec.Biometrics
Imports Neurotec.Devices
Imports BELDETOR.Command
Imports BELDETOR.Dto.Referencia
Imports BELDETOR.Framework.Util.Constants.BundleNames
Imports BELDETOR.Framework.Util.Constants.BiometricMode
Imports BELDETOR.Framework.Util.Constants.BiometricSubjectType
Imports BELDETOR.Command.Huella_Digital
Imports BELDETOR.Dto.HuellaDigital
Imports System.Drawing.Imaging
Imports BELDETOR.Biometria


Partial Public Class frmAcciones
    Inherits AbstractForm

#Region "Constantes Privadas"

#End Region

#Region "Formularios"

    Private Sub btnNFormatoExamenMedico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNFormatoExamenMedico.Click

        ' Nothing happens unless ChecarFolio returns True. OpenOffice is tested first, so when
        ' both suites are present the OpenOffice report is produced. Any exception from the check
        ' or the report is shown in a message box instead of propagating.
        If ChecarFolio() Then
            Try

                If (OOoTools.IsAppInstalled("OpenOffice.org.doc")) Then
                    ReporteExamenMedico_OO()
                ElseIf (OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx")) Then
                    FormatoExamenMedico()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
            End Try
        End If
    End Sub


    Private Sub txtERegistroPatronal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtERegistroPatronal.LostFocus
        ' LostFocus fires on every exit from the field, even with unchanged text, so both lookups
        ' rerun each time.
        ObtenerModalidad()
        ObtenerRegPatronalDRARONO()
    End Sub


    Private Sub txtANSS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtANSS.Leave
        ' In VB, And does not short-circuit, so ExisteAsegurado() always runs. The insured data
        ' and the fingerprint grid are reloaded only in add mode.
        If ExisteAsegurado() And btnAceptar.Tag = "Agregar" Then
            ObtenerAsegurado(txtANSS.Text)
            CargarHuellas()
        End If
    End Sub


    Private Sub btnNDocsEntregados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNDocsEntregados.Click

        If (ChecarFolio()) Then

            Dim frmDocEnt As frmDocumentosEntregados
            frmDocEnt = New frmDocumentosEntregados()
            frmDocEnt.Curp = txtNCURP.Text
            frmDocEnt.Discapacidad = chkDiscapacidad.Checked
            ' The dialog's group mirrors gbNino.Enabled, so a read-only request opens a read-only
            ' document list.
            frmDocEnt.gbDocEntregados.Enabled = gbNino.Enabled
            frmDocEnt.ShowDialog()

        End If

    End Sub


    Private Sub btnNExamenMedico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNExamenMedico.Click

        ' The literal includes the accelerator ampersand of the state button's caption. When
        ' bajaMenorA30dias is False and the user answers No, ExamenNoRequisitado runs and the exam
        ' dialog is never opened.
        If btnCambioEstado.Text = "&Inscribir" And btnAceptar.Tag = "Modificar" Then
            If Not bajaMenorA30dias Then

                If (MsgBox("¿El formato de Solicitud de examen médico de admisión entregado por el tutor cuenta con el registro de todos los campos obligatorios y los datos son consistentes?", MsgBoxStyle.YesNo, "") = MsgBoxResult.No) Then
                    ExamenNoRequisitado()
                    Exit Sub
                End If
            End If
        End If

        Dim frmExamMed As frmExamenMedico
        frmExamMed = New frmExamenMedico()
        frmExamMed.txtCURPNino.Text = txtNCURP.Text
        frmExamMed.SolicitudDto.iCveEstatus = 0
        frmExamMed.SolicitudDto.siAnio = Anio
        ' The stored no-requisition date is reused only when all five conditions hold. Otherwise
        ' the emission date is parsed from txtSFechaEmision with CDate, which raises
        ' InvalidCastException for text that is not a date.
        If btnAceptar.Tag = "Modificar" And Estado = 2 And bTieneExamenMedico And Not (bajaMenorA30dias) And FechaExamenNoRequisitado.HasValue Then
            frmExamMed.SolicitudDto.dFechaEmision = FechaExamenNoRequisitado
        Else
            frmExamMed.SolicitudDto.dFechaEmision = CDate(txtSFechaEmision.Text)
        End If


        frmExamMed.SolicitudDto.dFechaProbableInscripcion = dtSFechaLimite.Value
        frmExamMed.SolicitudDto.dFechaOrientacionInicial = CDate(dtSFechaPlatica.Text)
        frmExamMed.SolicitudDto.dcFolio = Folio
        frmExamMed.SolicitudDto.sCURPNino = txtNCURP.Text
        frmExamMed.SolicitudDto.iRedictaminacion = 0
        frmExamMed.SolicitudDto.dFechaTramite = dtnFechaTramite.Value
        ' These cancellation values are for a child found not fit: the exam form cancels the
        ' request with them, and clears them for a fit child.
        frmExamMed.SolicitudDto.dFechaCancelacion = Date.Now
        frmExamMed.SolicitudDto.iIdMotivoCancelacion = 6
        frmExamMed.SolicitudDto.iIdMedioCancelacion = 2
        frmExamMed.SolicitudDto.iCveEstatusAlCancelar = EstatusAsegurado
        frmExamMed.SolicitudDto.dFechaExamenNoRequisitado = FechaExamenNoRequisitado

        frmExamMed.SolicitudDto.bDiscapacidad = chkDiscapacidad.Checked
        frmExamMed.NinoDto = obtieneNinoModificar()

        frmExamMed.BitacoraDto.sNombreUsuario = nomPersona
        frmExamMed.BitacoraDto.sTipo = ""
        ' Year and folio are each padded to four digits and joined, e.g. Anio 7 and Folio 315 give
        ' "00070315".
        frmExamMed.BitacoraDto.sDescripcion = Anio.ToString("0000") + Folio.ToString("0000")
        frmExamMed.BitacoraDto.dFecha = Date.Now

        ' This must come after NinoDto is assigned, because it reads the child's NSS from it. The
        ' delegation and unit are set on the dialog's AseguradoDto only after this call.
        ObtenerAsegurado(frmExamMed.NinoDto.sNSS)
        frmExamMed.AseguradoDto.sCveDelegacion = cbADelegacion.SelectedValue
        frmExamMed.AseguradoDto.sCveUnidadMedica = cbAUnidadMedica.SelectedValue
        ' State 1 sends no room. Every other state takes the room from the current item of
        ' cbNSalaActual, plus the unit and delegation from Constants.
        If Estado <> 1 Then
            With frmExamMed.SalaExtendedDto
                .sCveNumeroSala = CType(cbNSalaActual.SelectedItem, SalaExtendedDto).sCveNumeroSala
                .sCveNumeroUnidad = Constants.gsCveNumeroUnidad
                .sCveDelegacion = Constants.gsCveDelegacion
            End With
        Else
            frmExamMed.SalaExtendedDto = Nothing
        End If

        ' In state 2, an existing exam with bajaMenorA30dias set and no disability opens the
        ' dialog as state 3 with Accept and all seven tabs disabled; otherwise it follows
        ' gbNino.Enabled. State 3 is always read-only. Any other state keeps the dialog's own
        ' defaults.
        If Estado = 2 Then
            If bTieneExamenMedico And bajaMenorA30dias And Not chkDiscapacidad.Checked Then
                frmExamMed.EstadoFormularioAcciones = 3
                frmExamMed.btnAcepatar.Enabled = False
                frmExamMed.TabPage1.Enabled = False
                frmExamMed.TabPage2.Enabled = False
                frmExamMed.TabPage3.Enabled = False
                frmExamMed.TabPage4.Enabled = False
                frmExamMed.TabPage5.Enabled = False
                frmExamMed.TabPage6.Enabled = False
                frmExamMed.TabPage7.Enabled = False
            Else
                frmExamMed.EstadoFormularioAcciones = Estado
                frmExamMed.btnAcepatar.Enabled = gbNino.Enabled
                frmExamMed.TabPage1.Enabled = gbNino.Enabled
                frmExamMed.TabPage2.Enabled = gbNino.Enabled
                frmExamMed.TabPage3.Enabled = gbNino.Enabled
                frmExamMed.TabPage4.Enabled = gbNino.Enabled
                frmExamMed.TabPage5.Enabled = gbNino.Enabled
                frmExamMed.TabPage6.Enabled = gbNino.Enabled
                frmExamMed.TabPage7.Enabled = gbNino.Enabled
            End If

        ElseIf Estado = 3 Then
            frmExamMed.EstadoFormularioAcciones = 3
            frmExamMed.btnAcepatar.Enabled = False
            frmExamMed.TabPage1.Enabled = False
            frmExamMed.TabPage2.Enabled = False
            frmExamMed.TabPage3.Enabled = False
            frmExamMed.TabPage4.Enabled = False
            frmExamMed.TabPage5.Enabled = False
            frmExamMed.TabPage6.Enabled = False
            frmExamMed.TabPage7.Enabled = False
        End If

        ' Owner is set before the modal ShowDialog so the dialog can refer back to this form.
        frmExamMed.Owner = Me
        frmExamMed.ShowDialog()
    End Sub


    Private Sub btnNPersonasAutorizadas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNPersonasAutorizadas.Click

        If ChecarFolio() Then

            Dim frmListaAuth As frmListaAutorizadosMenor
            frmListaAuth = New frmListaAutorizadosMenor()
            frmListaAuth.sCURPMenor = txtNCURP.Text
            ' The child's name is composed as paternal surname, maternal surname and given name,
            ' separated by single spaces.
            frmListaAuth.sNombreMenor = txtNApellidoPaterno.Text + " " + txtNApellidoMaterno.Text + " " + txtNNombre.Text
            frmListaAuth.gbAutorizados.Enabled = True
            frmListaAuth.btnAgregar.Enabled = gbNino.Enabled
            frmListaAuth.btnEliminar.Enabled = gbNino.Enabled
            frmListaAuth.btnModificar.Enabled = gbNino.Enabled

            'SE GUARDA EL ID PARENTESCO DEL TUTOR
            frmListaAuth.sParentescoNinoSeleccionado = cbAParentesco.SelectedValue.ToString
            frmListaAuth.ShowDialog()

        End If
    End Sub


    Private Sub btnNDiscapacidades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNDiscapacidades.Click

        If ChecarFolio() Then

            Dim frmDiscap As frmDiscapacidades
            frmDiscap = New frmDiscapacidades()
            frmDiscap.Curp = txtNCURP.Text
            ' Editing in the disabilities dialog follows gbNino.Enabled, as in the other
            ' launchers.
            frmDiscap.gbDiscapacidades.Enabled = gbNino.Enabled
            frmDiscap.ShowDialog()

        End If
    End Sub


#End Region

#Region " Eventos "
    'Carga en pantalla los datos del niño cuando es seleccionado

    Private Sub dgvSSolicitudes_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvSSolicitudes.SelectionChanged

        Dim txtVal As New TextValidator
        ' Validation marks on the whole form are cleared on every selection change, before any row
        ' is loaded.
        txtVal.LimpiaErrores(Me)

        If dgvSSolicitudes.Rows.Count > 0 Then
            ' The Index guard covers a grid with rows but no valid current row.
            If Not dgvSSolicitudes.CurrentRow.Index < 0 Then
                ' Column 0 of the requests grid holds the folio. The fingerprint panel is then
                ' reset so a previous child's hand, finger and image do not carry over.
                Me.txtFolio.Text = dgvSSolicitudes.Item(0, dgvSSolicitudes.CurrentRow.Index).Value
                LimpiaCamposHuella()
            End If
        End If
    End Sub


#End Region

#Region " Biometria "
    ''' <summary>
    ''' Metodo para activar el lector Biometrico
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function ActivarHuella(ByVal accion As BiometricMode) As Boolean

        ' A reader session bound to pbHuella, txtResultadoHuella and txtACURP as a Tutor subject
        ' is created only when none exists; otherwise the existing one is reactivated in the given
        ' mode. The status icon and text start at "not enabled" (image 0) and switch to image 1
        ' only when a device is connected. Only AbstractException is caught and shown, returning
        ' False; other exceptions propagate to the caller.
        Dim status As Boolean
        Try

            If (frmHuella Is Nothing) Then

                frmHuella = New Inscripcion.Huella(Me, Me.pbHuella, Me.txtResultadoHuella, Me.txtACURP, BiometricSubjectType.Tutor)

            End If
            frmHuella.activate(accion)
            Me.lblMensajeHuella.Text = ""

            If Not (frmHuella Is Nothing) Then

                Me.pbEstadoHuella.Image = ilEstadoHuella.Images(0)
                txtEstadoLector.Text = "Lector de huella no habilitado."

                If frmHuella.DispositivoConectado() Then

                    Me.pbEstadoHuella.Image = ilEstadoHuella.Images(1)
                    txtEstadoLector.Text = "Lector de huella activo."

                Else

                    ' With no device, any reader message is appended after a space, e.g. "Lector
                    ' de huella no habilitado. " followed by the text from txtResultadoHuella.
                    If (Me.txtResultadoHuella.Text.Trim.Length > 0) Then
                        txtEstadoLector.Text = txtEstadoLector.Text + " " + Me.txtResultadoHuella.Text
                    End If

                End If

            End If

            status = True

        Catch ex As AbstractException

            MessageBox.Show(ex.Description, "Lector de Biométrico", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            status = False

        End Try

        Return status

    End Function

    ''' <summary>
    ''' Verifica que se haya capturado correctamente los datos de la huella
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Function ValidaCampos() As Boolean
        ' Index 0 of each combo is the no-selection entry. The checks run in order (hand, finger,
        ' CURP, image), and only the first failure is reported before returning False.
        If cboMano.SelectedIndex = 0 Then
            MsgBox("Seleccione una mano. Gracias!")
            Return False
        ElseIf cboDedo.SelectedIndex = 0 Then
            MsgBox("Seleccione un dedo. Gracias!")
            Return False
        ElseIf txtACURP.Text = "" Then
            MsgBox("Deberá tener una CURP asociada a la huella. Gracias!")
            Return False
        ElseIf (pbHuella.Finger Is Nothing) OrElse (pbHuella.Finger.BinarizedImage Is Nothing) Then
            MsgBox("Debera tener una imagen del dedo seleccionado. Gracias!")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Método que agrega el enrolamiento de la huella digital
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function CapturaHuella() As Boolean
        ' This is gated by ValidarHuella, in addition to the ValidaCampos check the caller already
        ' made. Without an active session, a temporary one is created only to read the template
        ' and is disposed at once, leaving frmHuella Nothing. With an active session, the template
        ' is read from it and the session is kept.
        If ValidarHuella() Then
            Try
                Dim oHuella As HDDigitalHuellaDto
                oHuella = New HDDigitalHuellaDto
                If (frmHuella Is Nothing) Then
                    frmHuella = New Inscripcion.Huella(Me, Me.pbHuella, Me.txtResultadoHuella, Me.txtACURP, BiometricSubjectType.Tutor)
                    Dim template() As Byte = frmHuella.ObtenerTemplateHuella()
                    frmHuella.dispose()
                    frmHuella = Nothing
                    oHuella.sCURP = txtACURP.Text
                    oHuella.bHuella = template
                Else
                    oHuella.sCURP = txtACURP.Text
                    oHuella.bHuella = frmHuella.ObtenerTemplateHuella()
                End If

                oHuella.dFecRegistro = Date.Now
                oHuella.bStatus = True
                ' The same person type 1 is set by CapturaHuella, ModificarHuella and
                ' EliminarHuella, so the three commands address records of the same kind.
                oHuella.iCveTipoPersona = 1
                ' Hand and finger are stored as raw combo indexes, e.g. hand index 2 and finger
                ' index 3 are saved as 2 and 3. dgvHuella_Click reverses this by assigning the
                ' grid values back to SelectedIndex.
                oHuella.iMano = cboMano.SelectedIndex
                oHuella.iDedo = cboDedo.SelectedIndex
                Dim huellasRegistradas As List(Of HDDigitalHuellaExtendedDto) = New List(Of HDDigitalHuellaExtendedDto)
                Dim contadorE As Integer = 0
                ' The grid's DataSource is read as a List(Of HDDigitalHuellaExtendedDto). Any row
                ' with the same hand and finger stops the add before the command runs.
                huellasRegistradas = Me.dgvHuella.DataSource
                If dgvHuella.Rows.Count > 0 Then
                    For Each dto As HDDigitalHuellaExtendedDto In huellasRegistradas
                        If oHuella.iMano = dto.iMano And oHuella.iDedo = dto.iDedo Then
                            contadorE = contadorE + 1
                        End If
                    Next
                    If contadorE > 0 Then
                        MsgBox("Ya fue capturada la huella correspondiente a esta mano y dedo.")
                        ' Exit Function returns the default False, so the Accept handler does not
                        ' reset the buttons and capture mode stays open for another choice.
                        Exit Function
                    End If
                End If

                Dim regCmd As HDAgregaHuellaCmd = New HDAgregaHuellaCmd(oHuella)
                ' dc is a shared field, and any message in it means the command did not succeed.
                ' Fatal messages are sorted by severity and sent to the error form; non-fatal ones
                ' go to the validation form. Either way the function returns False.
                dc = regCmd.Execute()

                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        Me.RedirectToErrorForm("Enrolamiento huella", "- Enrolamiento huella", dc)
                    Else
                        Me.RedirectToValidationForm("Enrolamiento huella", "- Enrolamiento huella :", dc)
                    End If
                    Exit Function
                End If

                MsgBox("Huella registrada correctamente al Tutor:  " + txtAApellidoPaterno.Text + "  " + txtAApellidoMaterno.Text + "  " + txtANombre.Text)
                ' Reloading the grid after success lets the next duplicate check see the new
                ' record. Returning True makes btnAceptarHuella_Click reset the buttons.
                LimpiaCamposHuella()
                CargarHuellas()
                Return True

            Catch ex As Exception
                ' The full exception text, including the stack trace, is shown, and the function
                ' returns False.
                MsgBox("Error al enrolar l huella " & ex.ToString)
                Exit Function
            Finally
            End Try
        End If
    End Function

    ''' <summary>
    ''' Método que modifica el enrolamiento de la huella digital
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function ModificarHuella() As Boolean
        ' There is no duplicate check here. btnModificarHuella_Click locks both combos, so the
        ' hand and finger sent are those of the record loaded from the grid, and the new template
        ' replaces its data. The template is obtained the same way as in CapturaHuella.
        If ValidarHuella() Then
            Try
                Dim oHuella As New HDDigitalHuellaDto
                If (frmHuella Is Nothing) Then
                    frmHuella = New Inscripcion.Huella(Me, Me.pbHuella, Me.txtResultadoHuella, Me.txtACURP, BiometricSubjectType.Tutor)
                    Dim template() As Byte = frmHuella.ObtenerTemplateHuella()
                    frmHuella.dispose()
                    frmHuella = Nothing
                    oHuella.sCURP = txtACURP.Text
                    oHuella.bHuella = template
                Else
                    oHuella.sCURP = txtACURP.Text
                    oHuella.bHuella = frmHuella.ObtenerTemplateHuella()
                End If

                oHuella.dFecRegistro = Date.Now()
                oHuella.bStatus = True
                oHuella.iCveTipoPersona = 1
                oHuella.iMano = cboMano.SelectedIndex
                oHuella.iDedo = cboDedo.SelectedIndex
                Dim modCmd As HDModificarHuellaCmd = New HDModificarHuellaCmd(oHuella)
                ' Error routing matches CapturaHuella: any message in dc means failure and returns
                ' False.
                dc = modCmd.Execute()
                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        Me.RedirectToErrorForm("Enrolamiento huella", "- Modificar huella", dc)
                    Else
                        Me.RedirectToValidationForm("Enrolamiento huella", "- Modificar huella :", dc)
                    End If
                Else
                    MsgBox("Huella modificada correctamente al Tutor:  " + txtAApellidoPaterno.Text + "  " + txtAApellidoMaterno.Text + "  " + txtANombre.Text)
                    LimpiaCamposHuella()
                    CargarHuellas()
                    Return True
                End If
            Catch ex As Exception
                MsgBox("Error al modificar la huella " + ex.ToString())
                Return False
            Finally
            End Try
        End If
    End Function

    ''' <summary>
    ''' Método que elimina el enrolamiento de la huella digital
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function EliminarHuella() As Boolean
        ' The record is identified by iCveManoSel and iCveDedoSel from the last grid click, not by
        ' the combos; both must be above 0. The combos' display text is used only in the
        ' confirmation prompt. No template is sent. A missing selection returns the default False.
        If iCveManoSel > 0 And iCveDedoSel > 0 Then

            If MsgBox("¿Está seguro de querer eliminar la huella de la mano '" & cboMano.Text & "' y dedo '" & cboDedo.Text & "' ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Eliminar huella") = MsgBoxResult.No Then
                Return False
            End If

            Try
                Dim oHuella As HDDigitalHuellaDto
                oHuella = New HDDigitalHuellaDto
                oHuella.sCURP = txtACURP.Text
                oHuella.dFecRegistro = Date.Now
                oHuella.bStatus = True
                oHuella.iCveTipoPersona = 1
                oHuella.iMano = iCveManoSel
                oHuella.iDedo = iCveDedoSel

                Dim delCmd As HDEliminarHuellaCmd = New HDEliminarHuellaCmd(oHuella)
                ' With messages in dc the function returns False. On success, the panel is cleared
                ' and the grid is reloaded.
                dc = delCmd.Execute()
                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        Me.RedirectToErrorForm("Enrolamiento huella", "- Eliminar huella", dc)
                    Else
                        Me.RedirectToValidationForm("Enrolamiento huella", "- Eliminar huella :", dc)
                    End If
                Else
                    MsgBox("Huella eliminada correctamente al Tutor:  " + txtAApellidoPaterno.Text + "  " + txtAApellidoMaterno.Text + "  " + txtANombre.Text)
                    LimpiaCamposHuella()
                    CargarHuellas()
                    Return True
                End If

            Catch ex As Exception
                MsgBox("Error al eliminar la huella " + ex.ToString())
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Método que limpia las validaciones de la huella digital
    ''' </summary>
    Private Sub LimpiaCamposHuella()
        ' The finger image is cleared only when a Finger object exists. Changing the combo indexes
        ' raises their SelectedIndexChanged handlers, which hide the hand picture through
        ' MostrarMano.
        If Not pbHuella.Finger Is Nothing Then
            pbHuella.Finger.Image = Nothing
        End If
        cboDedo.SelectedIndex = 0
        cboMano.SelectedIndex = 0
        lblMensajeHuella.Text = ""
    End Sub

    ''' <summary>
    ''' Muestra cual mano y dedo se seleccionó. La imagen mano y dedo se cargan en el control picture box.
    ''' </summary>
    Private Sub MostrarMano()
        ' The image index is the finger index, shifted by 6 for hand index 2. For example, hand 2
        ' with finger 3 shows image 9, while hand 1 with finger 3 shows image 3. Hand index 0
        ' hides the picture.
        Dim i As Integer = 0
        If Me.cboMano.SelectedIndex > 0 Then
            i = cboDedo.SelectedIndex
            If cboMano.SelectedIndex = 2 Then
                i = i + 6 'Para pasar los 6 iconos de la mano derecha.
            End If
            pbDedoSeleccionado.Image = ilHuella.Images(i)
            Me.pbDedoSeleccionado.Visible = True
        Else
            Me.pbDedoSeleccionado.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Muestra la mano seleccionada por el usuario.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cboMano_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMano.SelectedIndexChanged
        lblMensajeHuella.Text = ""
        ' Resetting the finger on every hand change keeps a finger choice from carrying over to
        ' the other hand.
        cboDedo.SelectedIndex = 0
        MostrarMano()
    End Sub

    ''' <summary>
    ''' Muestra el dedo seleccionado por el usuario.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cboDedo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDedo.SelectedIndexChanged
        MostrarMano()
    End Sub

    ''' <summary>
    ''' Valida si la huella fue digitalizada correctamente
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtResultadoHuella_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtResultadoHuella.TextChanged

        If txtResultadoHuella.Text <> "" Then
            ' The reader reports results as "code@message". A code other than "100" shows the
            ' message part; "100" leaves the label as it is. Text without "@" changes nothing, and
            ' empty text shows the success message.
            Dim resultado() As String = Split(txtResultadoHuella.Text, "@")
            If resultado.Length > 1 Then
                If resultado(0).ToString <> 100.ToString Then
                    lblMensajeHuella.Text = resultado(1).ToString
                End If
            End If
        Else
            lblMensajeHuella.Text = "Huella digitalizada correctamente."
        End If

    End Sub

    ''' <summary>
    ''' Metodo que permite desactivar el lector de Biométrico
    ''' </summary>
    Private Sub DesactivarLectorHuella()
        ' This does nothing when no session exists. Otherwise it disposes the session and resets
        ' the icon and text to the not-enabled state.
        If (Not frmHuella Is Nothing) Then

            frmHuella.dispose()
            frmHuella = Nothing

            Me.pbEstadoHuella.Image = Me.ilEstadoHuella.Images(0)

            txtEstadoLector.Text = "Lector de huella no habilitado."


        End If

    End Sub

    ''' <summary>
    ''' Carga el detalle de la huella. Agrega la imagen del dedo en el control picturebox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgvHuella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvHuella.Click

        If dgvHuella.Rows.Count > 0 Then
            If Not dgvHuella.CurrentRow.Index < 0 Then
                If Not pbHuella.Finger Is Nothing Then
                    ' Column 2 holds the template bytes. They are decoded with
                    ' Utils.GetSubjectFromTemplate, and the first finger's image is shown.
                    pbHuella.Finger.Image = Utils.GetSubjectFromTemplate(CType(dgvHuella.Item(2, dgvHuella.CurrentRow.Index).Value, Byte())).Fingers(0).Image
                End If
                ' Columns 4 and 5 hold the hand and finger codes. The hand is set first because
                ' its handler resets the finger combo to 0; setting the finger afterwards keeps
                ' the stored value.
                iCveManoSel = dgvHuella.Item(4, dgvHuella.CurrentRow.Index).Value
                iCveDedoSel = dgvHuella.Item(5, dgvHuella.CurrentRow.Index).Value
                cboMano.SelectedIndex = iCveManoSel
                cboDedo.SelectedIndex = iCveDedoSel
                ' The panel switches to a view of the selected record: Modify and Delete are
                ' enabled, while Accept, Cancel and the capture group are locked.
                btnAceptarHuella.Enabled = False
                btnEliminarHuella.Enabled = True
                btnModificarHuella.Enabled = True
                btnCancelarHuella.Enabled = False
                gbHuellaDigital.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mìetodo que activa la Biométrica para poder modificarla
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnModificarHuella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificarHuella.Click
        ' A record must be selected, and nothing happens when CommonUtils.PantallaHuellaActiva
        ' returns True. The combos and grid are locked so the hand and finger stay those of the
        ' selected record. Tag "Modificar" routes Accept to ModificarHuella, and any existing
        ' session is reused by ActivarHuella.
        If iCveManoSel > 0 And iCveDedoSel > 0 Then
            If CommonUtils.PantallaHuellaActiva(Me) Then
                Exit Sub
            End If
            Me.btnModificarHuella.Enabled = False
            Me.btnAgregarHuella.Enabled = False
            Me.btnEliminarHuella.Enabled = False
            Me.btnAceptarHuella.Enabled = True
            Me.btnCancelarHuella.Enabled = True
            Me.cboMano.Enabled = False
            Me.cboDedo.Enabled = False
            Me.dgvHuella.Enabled = False
            btnAceptarHuella.Tag = "Modificar"
            ActivarHuella(BiometricMode.Enroll)
        End If
    End Sub

    ''' <summary>
    ''' Método que activa la Biométrica para agregarla
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnAgregarHuella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarHuella.Click
        ' Any existing session is disposed before activation, so ActivarHuella always builds a
        ' fresh one for a new capture. The combos are enabled so a new hand and finger can be
        ' picked.
        If CommonUtils.PantallaHuellaActiva(Me) Then
            Exit Sub
        End If
        LimpiaCamposHuella()
        btnModificarHuella.Enabled = False
        btnAgregarHuella.Enabled = False
        btnEliminarHuella.Enabled = False
        btnAceptarHuella.Enabled = True
        btnCancelarHuella.Enabled = True
        btnAceptarHuella.Tag = "Agregar"
        gbHuellaDigital.Enabled = True
        cboMano.Enabled = True
        cboDedo.Enabled = True
        dgvHuella.Enabled = False
        If Not frmHuella Is Nothing Then
            frmHuella.dispose()
            frmHuella = Nothing
        End If
        Dim encendido As Boolean = ActivarHuella(BiometricMode.Enroll)
    End Sub

    ''' <summary>
    ''' Elimina el enrolamiento de la Huella Digital
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnEliminarHuella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarHuella.Click
        ' The controls are locked and the tag is set to "Eliminar" before the delete runs, so
        ' Accept cannot be dispatched to add or modify during the confirmation.
        If iCveManoSel > 0 And iCveDedoSel > 0 Then
            dgvHuella.Enabled = False
            cboMano.Enabled = False
            cboDedo.Enabled = False
            btnAceptarHuella.Enabled = False
            btnCancelarHuella.Enabled = False

            Me.btnAceptarHuella.Tag = "Eliminar"
            bEsEliminar = True

            EliminarHuella()
            ' The cancel handler is reused to reset the buttons after the delete attempt,
            ' whatever its outcome.
            btnCancelarHuella_Click(sender, e)

        End If
    End Sub

    ''' <summary>
    ''' Método que verifica si se va a agregar ó modificar la huella segùn el estado del butón
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnAceptarHuella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarHuella.Click

        ' Accept first runs ValidaCampos and then dispatches on the tag. A tag such as "Eliminar",
        ' or a failed operation, leaves aceptaH False. In that case the capture controls stay as
        ' they are so the user can retry or cancel.
        Dim aceptaH As Boolean
        aceptaH = False


        If ValidaCampos() Then
            If btnAceptarHuella.Tag = "Agregar" Then
                aceptaH = CapturaHuella()
            ElseIf btnAceptarHuella.Tag = "Modificar" Then
                aceptaH = ModificarHuella()
            End If
        End If
        If aceptaH Then
            btnCancelarHuella_Click(sender, e)
        End If
    End Sub


#End Region

End Class
