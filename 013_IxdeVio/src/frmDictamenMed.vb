''' <summary>
''' Captures a medical assessment for a child (review date, one of seven weight and seven height
''' ratings chosen by radio buttons, observations and an optional revaluation date) and saves it
''' through an insert command. On Accept, ValidaCampos runs first, and only when it returns False
''' does InsertDictamenMedico build the DTO, converting the radio selections to codes 1 to 7 through
''' RegresaTalla and RegresaPeso. CargaDatosDictamenMedico does the reverse, filling the controls
''' from a loaded DTO through AsignaValorPeso and AsignaValorTalla, so both pairs must keep the same
''' code order. Command results go into the shared dc collection, which sends the user to an error
''' or validation form when it holds messages. Load fixes the window size, and Resize then enforces
''' it.
''' </summary>
Public Class frmDictamenMed

    ''' <summary>
    ''' Height and width set in Load, which Resize restores whenever the window is in Normal state.
    ''' </summary>
    Dim iH As Integer
    Dim iW As Integer
    ''' <summary>
    ''' Set to 1 at the end of Load; until then Resize does nothing, so resize events raised before
    ''' Load finishes are not forced to iH and iW.
    ''' </summary>
    Dim t As Integer = 0
    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' DateDiff with Month counts month boundaries crossed, not full months: a birth on the 31st of
    ''' one month and dtFecha on the 1st of the next gives 1. The number is implicitly converted to
    ''' text.
    ''' </summary>
    Private Sub setMesesDeVida()
        lblMesesNacidoServer.Text = DateDiff(DateInterval.Month, dtFechaNacimiento.Value, dtFecha.Value)
    End Sub
    ''' <summary>
    ''' Builds the DTO from the controls and runs the add command. Any message in dc sends the user
    ''' to the error form (fatal ones are sorted by severity first) or to the validation form, and
    ''' this form stays open. An empty dc means success, and the form closes. Exceptions are shown
    ''' in a message box with their full text.
    ''' </summary>
    Private Sub InsertDictamenMedico()
        Dim dtoDictaMed As New BELDETOR.Dto.DictamenMedicoDto

        Try

            dtoDictaMed.sCURPNino = Me.lblCURPServer.Text.Trim

            dtoDictaMed.dFechaRevisionMedica = Me.dtFechaDicta.Value

            dtoDictaMed.iCveIndTalla = RegresaTalla()

            dtoDictaMed.iCveIndPeso = RegresaPeso()
            dtoDictaMed.sObservaciones = txtObservaciones.Text.Trim

            ' The revaluation date is sent only when the box is checked; otherwise the field gets
            ' Nothing, so a date left in the disabled picker is ignored.
            dtoDictaMed.bRequiereRevaloracion = chkRevaloracion.Checked
            If chkRevaloracion.Checked = True Then
                dtoDictaMed.dFechaRevaloracion = dtRevaloracion.Value
            Else
                dtoDictaMed.dFechaRevaloracion = Nothing
            End If

            Dim cmdDictaMed As New BELDETOR.Command.Expediente.PesoTalla.ExpPesoTallaAgregaDictamenMedicoCmd(dtoDictaMed)
            dc = cmdDictaMed.Execute

            If dc.Count > 0 Then
                If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Dictamen Médico - ", "- Inserta Dictamen Médico: ", dc)
                Else
                    RedirectToValidationForm("Dictamen Médico - ", "- Inserta Dictamen Médico: ", dc)
                End If
            Else
                MsgBox("Se registro satisfactoriamente el Dictamen Médico.")
                Me.Close()
            End If

        Catch ex As Exception
            MsgBox("Error al insertar el Dictamen Médico: " + ex.ToString())

        End Try
    End Sub
#Region "Funciones"

    ''' <summary>
    ''' Maps the checked height radio button to its code, from 1 for rbTallaAlta3 down to 7 for
    ''' rbTallaBajaSevera_3. It returns 0 when none is checked, which ValidaCampos rules out before
    ''' insertion. AsignaValorTalla depends on this same mapping.
    ''' </summary>
    Private Function RegresaTalla() As Int16
        RegresaTalla = Nothing

        If rbTallaAlta3.Checked = True Then
            RegresaTalla = 1
        ElseIf rbTallaNormal2.Checked = True Then
            RegresaTalla = 2
        ElseIf rbTallaNormal1.Checked = True Then
            RegresaTalla = 3
        ElseIf rbTallaIdeal0.Checked = True Then
            RegresaTalla = 4
        ElseIf rbTallaNormal_1.Checked = True Then
            RegresaTalla = 5
        ElseIf rbTallaBaja_2.Checked = True Then
            RegresaTalla = 6
        ElseIf rbTallaBajaSevera_3.Checked = True Then
            RegresaTalla = 7
        End If


    End Function

    ''' <summary>
    ''' Same scheme for weight: rbPesoObesidad3 gives 1 through rbPesoEmaciacionSevera_3 giving 7,
    ''' and 0 if none is checked. It must stay in step with AsignaValorPeso.
    ''' </summary>
    Private Function RegresaPeso() As Int16
        RegresaPeso = Nothing

        If rbPesoObesidad3.Checked = True Then
            RegresaPeso = 1
        ElseIf rbPesoSobrepeso2.Checked = True Then
            RegresaPeso = 2
        ElseIf rbPesoPesoNormalConPosible1.Checked = True Then
            RegresaPeso = 3
        ElseIf rbPesoIdeal0.Checked = True Then
            RegresaPeso = 4
        ElseIf rbPesoPesoNormal_1.Checked = True Then
            RegresaPeso = 5
        ElseIf rbPesoEmaciacion_2.Checked = True Then
            RegresaPeso = 6
        ElseIf rbPesoEmaciacionSevera_3.Checked = True Then
            RegresaPeso = 7
        End If

    End Function

    ''' <summary>
    ''' Returns True when a check failed, after showing its message, and False when the form may be
    ''' saved. Checks stop at the first failure, in this order: date, revaluation date, weight,
    ''' height.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        ValidaCampos = False

        Dim bPeso As Boolean = False
        Dim bTalla As Boolean = False

        '1 Revisa la Fecha
        If IsDate(Me.dtFechaDicta.Value) = False Then
            MsgBox("Falta indicar la fecha de la valoración", , _
              "Inserta Dictamen Médico")

            Me.dtFechaDicta.Focus()
            ValidaCampos = True
        Else

            If Me.chkRevaloracion.Checked = True Then
                'Se realiza la Revaloracion
                If Not (CDate(Me.dtRevaloracion.Value.ToShortDateString()) > CDate(DateTime.Today.ToShortDateString())) Then
                    MsgBox("La fecha de Revaloracion, no debe ser menor a la fecha actual", _
                    MsgBoxStyle.Critical)
                    Return True
                End If

            End If

            '2 La fecha de la valoracion, puede variar desde la revision hasta la edad del nino

            bPeso = revisaPeso()

            If bPeso = True Then
                Return True
            End If

            bTalla = revisaTalla()

            If bTalla = True Then
                Return True
            End If

        End If


    End Function
#End Region

#Region "DatosPrevios"
    ''' <summary>
    ''' Runs the load command with the given DTO as its criteria and, if no messages come back,
    ''' copies the result into the controls. Dates are assigned only when the loaded values are set;
    ''' otherwise the pickers keep their current values.
    ''' </summary>
    Private Sub CargaDatosDictamenMedico(ByVal dto As BELDETOR.Dto.DictamenMedicoDto)
        Dim dtoDicta As New BELDETOR.Dto.DictamenMedicoDto

        Dim cmdCargaDicta As _
        New BELDETOR.Command.Expediente.PesoTalla.ExpPesoTallaCargaDicMedMenorFecDicCmd(dto)

        dc = cmdCargaDicta.Execute
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Dictamen Médico - ", "- Carga datos Dictamen Médico: ", dc)
            Else
                RedirectToValidationForm("Dictamen Médico - ", "- Carga datos Dictamen Médico: ", dc)
            End If
        Else
            dtoDicta = cmdCargaDicta.GetResult

            If dtoDicta.dFechaRevisionMedica <> Nothing Then
                Me.dtFechaDicta.Value = dtoDicta.dFechaRevisionMedica
            End If

            Me.chkRevaloracion.Checked = dtoDicta.bRequiereRevaloracion
            If dtoDicta.dFechaRevaloracion <> Nothing Then
                Me.dtRevaloracion.Value = dtoDicta.dFechaRevaloracion
            End If


            Me.txtObservaciones.Text = dtoDicta.sObservaciones

            AsignaValorPeso(dtoDicta.iCveIndPeso)

            AsignaValorTalla(dtoDicta.iCveIndTalla)

        End If
    End Sub

    ''' <summary>
    ''' Reverse of RegresaPeso: for example, 3 checks rbPesoPesoNormalConPosible1. A value outside 1
    ''' to 7 leaves the radio buttons unchanged.
    ''' </summary>
    Private Sub AsignaValorPeso(ByVal iPeso As Long)
        If iPeso = 1 Then
            rbPesoObesidad3.Checked = True
        ElseIf iPeso = 2 Then
            rbPesoSobrepeso2.Checked = True
        ElseIf iPeso = 3 Then
            rbPesoPesoNormalConPosible1.Checked = True
        ElseIf iPeso = 4 Then
            rbPesoIdeal0.Checked = True
        ElseIf iPeso = 5 Then
            rbPesoPesoNormal_1.Checked = True
        ElseIf iPeso = 6 Then
            rbPesoEmaciacion_2.Checked = True
        ElseIf iPeso = 7 Then
            rbPesoEmaciacionSevera_3.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Reverse of RegresaTalla: for example, 6 checks rbTallaBaja_2. Values outside 1 to 7 change
    ''' nothing.
    ''' </summary>
    Private Sub AsignaValorTalla(ByVal iTalla As Long)
        If iTalla = 1 Then
            rbTallaAlta3.Checked = True
        ElseIf iTalla = 2 Then
            rbTallaNormal2.Checked = True
        ElseIf iTalla = 3 Then
            rbTallaNormal1.Checked = True
        ElseIf iTalla = 4 Then
            rbTallaIdeal0.Checked = True
        ElseIf iTalla = 5 Then
            rbTallaNormal_1.Checked = True
        ElseIf iTalla = 6 Then
            rbTallaBaja_2.Checked = True
        ElseIf iTalla = 7 Then
            rbTallaBajaSevera_3.Checked = True
        End If

    End Sub
#End Region

    Private Sub frmDictamenMed_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iH = 568
        iW = 470

        Me.WindowState = FormWindowState.Normal

        setMesesDeVida()

        ' The revaluation picker starts disabled, and only chkRevaloracion_CheckedChanged enables
        ' it.
        Me.dtRevaloracion.Enabled = False

        If t = 0 Then t = 1

    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies only in Normal state after Load. Maximizing or minimizing is left alone, and
    ''' restoring snaps the window back to 470 wide by 568 high.
    ''' </summary>
    Private Sub frmDictamenMed_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If t = 1 Then
            If (Me.WindowState = FormWindowState.Normal) Then
                'Restauramos el tamaño original.
                If Me.Height <> iH Then Me.Height = iH
                If Me.Width <> iW Then Me.Width = iW
            End If
        End If
    End Sub

    Private Sub chkRevaloracion_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRevaloracion.CheckedChanged
        If chkRevaloracion.Checked = True Then
            Me.dtRevaloracion.Enabled = True
        Else
            Me.dtRevaloracion.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' ValidaCampos uses True for failure, so the insert happens only on False.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If ValidaCampos() = False Then
            ' Se insertan el peso
            InsertDictamenMedico()
        End If
    End Sub

    ''' <summary>
    ''' Raises a flag if any weight radio button is checked. It returns True, with a message, when
    ''' none is, matching the True-means-failure convention of ValidaCampos.
    ''' </summary>
    Private Function revisaPeso() As Boolean
        Dim iSeleccionado As Int16 = 0

        If rbPesoObesidad3.Checked = True Then
            iSeleccionado = 1
        End If
        If rbPesoSobrepeso2.Checked = True Then
            iSeleccionado = 1
        End If
        If rbPesoPesoNormalConPosible1.Checked = True Then
            iSeleccionado = 1
        End If
        If rbPesoIdeal0.Checked = True Then
            iSeleccionado = 1
        End If
        If rbPesoPesoNormal_1.Checked = True Then
            iSeleccionado = 1
        End If
        If rbPesoEmaciacion_2.Checked = True Then
            iSeleccionado = 1
        End If
        If rbPesoEmaciacionSevera_3.Checked = True Then
            iSeleccionado = 1
        End If

        If iSeleccionado = 0 Then
            MsgBox("No ha seleccionado una evaluación para el Peso", MsgBoxStyle.Critical)

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Same check for the height group, with its own message.
    ''' </summary>
    Private Function revisaTalla() As Boolean
        Dim iSeleccionado As Int16 = 0

        If rbTallaAlta3.Checked = True Then
            iSeleccionado = 1
        End If
        If rbTallaNormal2.Checked = True Then
            iSeleccionado = 1
        End If
        If rbTallaNormal1.Checked = True Then
            iSeleccionado = 1
        End If
        If rbTallaIdeal0.Checked = True Then
            iSeleccionado = 1
        End If
        If rbTallaNormal_1.Checked = True Then
            iSeleccionado = 1
        End If
        If rbTallaBaja_2.Checked = True Then
            iSeleccionado = 1
        End If
        If rbTallaBajaSevera_3.Checked = True Then
            iSeleccionado = 1
        End If

        If iSeleccionado = 0 Then
            MsgBox("No ha seleccionado una evaluación para la Talla", MsgBoxStyle.Critical)

            Return True
        End If

        Return False
    End Function


End Class
