Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Dto.EvDesarrollo
Imports BELDETOR.Command.EvDesarrollo
Imports BELDETOR.Framework.Exceptions

''' <summary>
''' Late capture of a development evaluation: for the month chosen, the child (searched with
''' frmBuscaNinoCurp, option 5, which writes txtCurp and lblNombreNino) and the earliest evaluation
''' whose period passed without capture (EvDCargaDatosCapturaAtrasadasCmd). Its answers are saved
''' (EvDInsertaRespuestaExamenCmd), or it is recorded as not applied with a reason
''' (EvDActualizaEvaluacionNoCapturadaCmd).
''' </summary>
Public Class frmCapturaEvaluacionAtrasadas

    ''' <summary>
    ''' Questions of the loaded evaluation, one per grid row in the same order. btnGuardar pairs
    ''' each one with dgvPreguntas row i, and Programacion reads element 0, so the two must stay in
    ''' step. An empty list means nothing is loaded.
    ''' </summary>
    Private lstPreguntas As New List(Of CargaCapturaEvaluacionDto)

    Private Sub frmCapturaEvaluacionAtrasadas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' No month after the current one can be chosen.
        dtMes.MaxDate = Date.Today
        CargaCatalogos()
    End Sub

    ''' <summary>The answers of the questions and the reasons of an evaluation not applied.</summary>
    Private Sub CargaCatalogos()
        ' Each Execute replaces dc. If the answers catalog reports anything, the Return skips the
        ' status catalog too, leaving both unbound.
        Dim respuestaCmd As New EvDRespuestaCmd(New EvDRespuestaDto)
        dc = respuestaCmd.Execute()
        If MuestraErrores("- Cargar Respuestas :") Then Return
        colRespuesta.ValueMember = "sCveRespuesta"
        colRespuesta.DisplayMember = "sDsRespuesta"
        colRespuesta.DataSource = respuestaCmd.GetResult()

        Dim estatusCmd As New EvDEstatusExamenCmd(New EvDEstatusExamenDto)
        dc = estatusCmd.Execute()
        If MuestraErrores("- Cargar Estatus :") Then Return
        cbEstatus.ValueMember = "sCveEstatus"
        cbEstatus.DisplayMember = "sDsEstatus"
        cbEstatus.DataSource = estatusCmd.GetResult()
        ' Starts with no reason chosen, which btnNoCapturada rejects through SelectedIndex < 0.
        cbEstatus.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Returns False only when dc is empty. Fatal errors, sorted by severity, go to the error form
    ''' and any other message to the validation form. Both return True, so callers stop even on
    ''' non-fatal messages.
    ''' </summary>
    Private Function MuestraErrores(ByVal accion As String) As Boolean
        If dc.Count = 0 Then Return False
        If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Captura de Evaluaciones Atrasadas", accion, dc)
        Else
            RedirectToValidationForm("Captura de Evaluaciones Atrasadas", accion, dc)
        End If
        Return True
    End Function

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Dim frmBusca As New frmBuscaNinoCurp
        ' The dialog writes txtCurp and lblNombreNino on this owner, and that triggers the load.
        frmBusca.Owner = Me
        ' The month and year of dtMes are passed so the search matches the month chosen here.
        frmBusca.mes = dtMes.Value.Month
        frmBusca.anio = dtMes.Value.Year
        frmBusca.ShowDialog()
    End Sub

    ''' <summary>The search dialog writes the child's CURP here; its late evaluation is loaded.</summary>
    Private Sub txtCurp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurp.TextChanged
        ' Any change, including clearing the box, reloads, and CargaEvaluacion clears the grid
        ' before anything else.
        CargaEvaluacion()
    End Sub

    Private Sub CargaEvaluacion()
        ' The reset comes first, so an empty CURP, an error or an empty result never leaves the
        ' previous child's questions on screen.
        lstPreguntas = New List(Of CargaCapturaEvaluacionDto)
        dgvPreguntas.Rows.Clear()
        lblEvaluacion.Text = ""
        If txtCurp.Text.Trim = "" Then Return

        Dim dto As New CargaCapturaEvaluacionDto
        dto.sCURPNino = txtCurp.Text.Trim
        ' Four-digit year plus two-digit month, e.g. month 3 ends in "03"; the day of dtMes is
        ' ignored.
        dto.sFechaMesAtrasado = dtMes.Value.ToString("yyyyMM")
        Dim cmd As New EvDCargaDatosCapturaAtrasadasCmd(dto)
        dc = cmd.Execute()
        If MuestraErrores("- Cargar Evaluación :") Then Return
        If cmd.GetResult() IsNot Nothing Then lstPreguntas = cmd.GetResult()
        If lstPreguntas.Count = 0 Then
            MsgBox("El niño(a) no tiene evaluaciones atrasadas en el mes seleccionado.", MsgBoxStyle.Information, Me.Text)
            Return
        End If

        ' The header comes from element 0 only, so every question is taken to belong to that
        ' element's evaluation.
        lblEvaluacion.Text = Trim(lstPreguntas(0).sDsTipoEvaluacion) & " - " & Trim(lstPreguntas(0).sConcatenado)
        For Each pregunta As CargaCapturaEvaluacionDto In lstPreguntas
            Dim i As Integer = dgvPreguntas.Rows.Add()
            dgvPreguntas.Rows(i).Cells(colArea.Index).Value = pregunta.sDsArea
            dgvPreguntas.Rows(i).Cells(colPregunta.Index).Value = pregunta.sDsPregunta
            ' A blank key leaves the cell empty, so btnGuardar flags that question. A stored key
            ' prefills the answer.
            If Trim(pregunta.sCveRespuestaCve) <> "" Then dgvPreguntas.Rows(i).Cells(colRespuesta.Index).Value = Trim(pregunta.sCveRespuestaCve)
            dgvPreguntas.Rows(i).Cells(colObservacion.Index).Value = pregunta.sObservaciones
        Next
    End Sub

    ''' <summary>The scheduled evaluation the questions belong to.</summary>
    Private Function Programacion() As BELDETOR.Dto.Alarmas.EvDProgramacionNinoExamenExtendedDto
        Dim dto As New BELDETOR.Dto.Alarmas.EvDProgramacionNinoExamenExtendedDto
        ' CShort throws OverflowException for a value above 32767. Callers check Count first,
        ' because element 0 must exist.
        dto.iConsecutivo = CShort(lstPreguntas(0).iConsecutivo)
        dto.sCveExamen = lstPreguntas(0).sCveExamen
        dto.sCURPNino = txtCurp.Text.Trim
        dto.iCveTipoEvaluacion = CShort(lstPreguntas(0).iCveTipoEvaluacion)
        dto.bEvaluacionAdelantada = False
        Return dto
    End Function

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        If lstPreguntas.Count = 0 Then
            MsgBox("Seleccione al niño(a) con evaluación atrasada.", MsgBoxStyle.Information, Me.Text)
            Return
        End If
        ' Commits the cell being edited, so a value chosen but not yet committed is read below.
        dgvPreguntas.EndEdit()

        Dim respuestas As New List(Of EvDRespuestaExamenDto)
        For i As Integer = 0 To lstPreguntas.Count - 1
            ' Trim of an empty cell gives "", so unanswered rows are caught. The loop stops at the
            ' first one and nothing is sent until all are answered.
            Dim respuesta As String = Trim(CStr(dgvPreguntas.Rows(i).Cells(colRespuesta.Index).Value))
            If respuesta = "" Then
                MsgBox("Falta la respuesta de la pregunta: " & Trim(lstPreguntas(i).sDsPregunta), MsgBoxStyle.Exclamation, Me.Text)
                ' Moves the focus to the missing answer.
                dgvPreguntas.CurrentCell = dgvPreguntas.Rows(i).Cells(colRespuesta.Index)
                Return
            End If
            Dim dto As New EvDRespuestaExamenDto
            dto.iConsecutivo = CShort(lstPreguntas(i).iConsecutivo)
            dto.sCveExamen = lstPreguntas(i).sCveExamen
            dto.sCURPNino = txtCurp.Text.Trim
            dto.sCvePregunta = lstPreguntas(i).sCvePregunta
            dto.sCveRespuesta = respuesta
            dto.iCveTipoEvaluacion = CShort(lstPreguntas(i).iCveTipoEvaluacion)
            ' The observation is stored untrimmed and may be Nothing when the cell was left empty.
            dto.sObservacion = CStr(dgvPreguntas.Rows(i).Cells(colObservacion.Index).Value)
            dto.bActivo = True
            respuestas.Add(dto)
        Next

        ' All answers travel in one command together with their scheduled evaluation.
        Dim cmd As New EvDInsertaRespuestaExamenCmd(respuestas, Programacion())
        dc = cmd.Execute()
        If MuestraErrores("- Guardar :") Then Return
        MsgBox("La evaluación se guardó correctamente.", MsgBoxStyle.Information, Me.Text)
        ' Reloads for the same child and month, showing whatever the command now returns, or the
        ' no-evaluations message.
        CargaEvaluacion()
    End Sub

    Private Sub btnNoCapturada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNoCapturada.Click
        If lstPreguntas.Count = 0 Then
            MsgBox("Seleccione al niño(a) con evaluación atrasada.", MsgBoxStyle.Information, Me.Text)
            Return
        End If
        If cbEstatus.SelectedIndex < 0 Then
            MsgBox("Seleccione el motivo por el que no se aplicó la evaluación.", MsgBoxStyle.Exclamation, Me.Text)
            Return
        End If

        Dim dto As BELDETOR.Dto.Alarmas.EvDProgramacionNinoExamenExtendedDto = Programacion()
        ' SelectedValue is the sCveEstatus key of the chosen reason.
        dto.sCveEstatus = CStr(cbEstatus.SelectedValue)
        dto.sObservacion = txtObservacion.Text.Trim
        Dim cmd As New EvDActualizaEvaluacionNoCapturadaCmd(dto)
        dc = cmd.Execute()
        If MuestraErrores("- Evaluación no aplicada :") Then Return
        MsgBox("La evaluación quedó registrada como no aplicada.", MsgBoxStyle.Information, Me.Text)
        ' The note is cleared so it does not carry over to the next evaluation.
        txtObservacion.Text = ""
        CargaEvaluacion()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

End Class
