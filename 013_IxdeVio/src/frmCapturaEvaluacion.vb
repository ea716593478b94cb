Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Dto.EvDesarrollo
Imports BELDETOR.Command.EvDesarrollo
Imports BELDETOR.Framework.Exceptions

''' <summary>
''' Capture of a child's development evaluation: the child (searched with frmBuscaNinoCurp, option
''' 4, which writes txtCurp and lblNombreNino), the evaluation due today (the one picked in
''' frmEvaluacionesEmpalmadas when several are) or, with none due, the next one, captured ahead of its
''' period (EvDCargaDatosCapturaCmd); its answers are saved, or changed
''' while the month is open (EvDInsertaRespuestaExamenCmd).
''' </summary>
Public Class frmCapturaEvaluacion

    ''' <summary>
    ''' The questions of the loaded evaluation, in grid order. Row i of dgvPreguntas belongs to item
    ''' i, and btnGuardar relies on that order.
    ''' </summary>
    Private lstPreguntas As New List(Of CargaCapturaEvaluacionDto)
    ''' <summary>
    ''' True when EvDCargaDatosCapturaCmd returned the next evaluation ahead of its period. It adds
    ''' "(adelantada)" to the label and is passed on when saving.
    ''' </summary>
    Private bEvaluacionAdelantada As Boolean

    Private Sub frmCapturaEvaluacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The answer catalogue is loaded once and bound to the combo column. The column's values
        ' are sCveRespuesta, so each cell holds an answer code.
        Dim respuestaCmd As New EvDRespuestaCmd(New EvDRespuestaDto)
        dc = respuestaCmd.Execute()
        If MuestraErrores("- Cargar Respuestas :") Then Return
        colRespuesta.ValueMember = "sCveRespuesta"
        colRespuesta.DisplayMember = "sDsRespuesta"
        colRespuesta.DataSource = respuestaCmd.GetResult()
    End Sub

    ''' <summary>
    ''' Shared by every command on the form; it reads the form-level dc set by the last Execute.
    ''' True means messages were shown and the caller must stop.
    ''' </summary>
    Private Function MuestraErrores(ByVal accion As String) As Boolean
        If dc.Count = 0 Then Return False
        If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Captura de Evaluación", accion, dc)
        Else
            RedirectToValidationForm("Captura de Evaluación", accion, dc)
        End If
        Return True
    End Function

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Dim frmBusca As New frmBuscaNinoCurp
        frmBusca.Owner = Me
        frmBusca.ShowDialog()
    End Sub

    ''' <summary>The search dialog writes the child's CURP here; the evaluation is loaded.</summary>
    Private Sub txtCurp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurp.TextChanged
        ' Fires on every change to the text, typed or written by the search. Each change reloads,
        ' and clearing the field empties the grid.
        CargaEvaluacion()
    End Sub

    Private Sub CargaEvaluacion()
        ' The state is reset before any lookup, so an early return leaves an empty form and
        ' btnGuardar refuses to save.
        lstPreguntas = New List(Of CargaCapturaEvaluacionDto)
        bEvaluacionAdelantada = False
        dgvPreguntas.Rows.Clear()
        lblEvaluacion.Text = ""
        If txtCurp.Text.Trim = "" Then Return

        ' With more than one evaluation due today, the user picks one in frmEvaluacionesEmpalmadas.
        Dim empalmadasDto As New CargaEvaluacionesEmpalmadasDto
        empalmadasDto.sCURPNino = txtCurp.Text.Trim
        Dim empalmadas As New EvDCargaEvaluacionesEmpalmadasCmd(empalmadasDto)
        dc = empalmadas.Execute()
        If MuestraErrores("- Cargar Evaluación :") Then Return

        Dim dto As New CargaCapturaEvaluacionDto
        dto.sCURPNino = txtCurp.Text.Trim
        ' With one evaluation due or none, EvDCargaDatosCapturaCmd decides. Only more than one
        ' opens the picker, and closing it without a choice leaves the form empty.
        If empalmadas.GetResult() IsNot Nothing AndAlso empalmadas.GetResult().Count > 1 Then
            Dim frmEmpalmadas As New frmEvaluacionesEmpalmadas
            frmEmpalmadas.sCURPNino = txtCurp.Text.Trim
            frmEmpalmadas.ShowDialog()
            If String.IsNullOrEmpty(frmEmpalmadas.sCveExamen) Then Return
            dto.iConsecutivo = frmEmpalmadas.iConsecutivo
            dto.iCveTipoEvaluacion = frmEmpalmadas.iCveTipoEvaluacion
            dto.sCveExamen = frmEmpalmadas.sCveExamen
            Dim elegidaCmd As New EvDCargaEvaluacionXTipoEvaluacionCmd(dto)
            dc = elegidaCmd.Execute()
            If MuestraErrores("- Cargar Evaluación :") Then Return
            If elegidaCmd.GetResult() IsNot Nothing Then lstPreguntas = elegidaCmd.GetResult()
        Else
            Dim cmd As New EvDCargaDatosCapturaCmd(dto)
            dc = cmd.Execute()
            If MuestraErrores("- Cargar Evaluación :") Then Return
            If cmd.GetResult() IsNot Nothing Then lstPreguntas = cmd.GetResult()
            ' Only set on this branch, so an evaluation picked among overlapping ones is never
            ' marked as ahead.
            bEvaluacionAdelantada = cmd.GetEvaluacionAdelantada()
        End If
        If lstPreguntas.Count = 0 Then
            MsgBox("El niño(a) no tiene evaluaciones por capturar.", MsgBoxStyle.Information, Me.Text)
            Return
        End If

        ' The heading is taken from the first question; every row is treated as part of that same
        ' evaluation.
        lblEvaluacion.Text = Trim(lstPreguntas(0).sDsTipoEvaluacion) & " - " & Trim(lstPreguntas(0).sConcatenado) & If(bEvaluacionAdelantada, " (adelantada)", "")
        For Each pregunta As CargaCapturaEvaluacionDto In lstPreguntas
            Dim i As Integer = dgvPreguntas.Rows.Add()
            dgvPreguntas.Rows(i).Cells(colArea.Index).Value = pregunta.sDsArea
            dgvPreguntas.Rows(i).Cells(colPregunta.Index).Value = pregunta.sDsPregunta
            ' A saved answer is preselected, so an evaluation already captured can be changed.
            If Trim(pregunta.sCveRespuestaCve) <> "" Then dgvPreguntas.Rows(i).Cells(colRespuesta.Index).Value = Trim(pregunta.sCveRespuestaCve)
            dgvPreguntas.Rows(i).Cells(colObservacion.Index).Value = pregunta.sObservaciones
        Next
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        If lstPreguntas.Count = 0 Then
            MsgBox("Seleccione al niño(a) a evaluar.", MsgBoxStyle.Information, Me.Text)
            Return
        End If
        ' Commits the cell still being edited, so its value is read below.
        dgvPreguntas.EndEdit()

        Dim respuestas As New List(Of EvDRespuestaExamenDto)
        For i As Integer = 0 To lstPreguntas.Count - 1
            ' Trim turns an empty combo cell into "", which counts as unanswered.
            Dim respuesta As String = Trim(CStr(dgvPreguntas.Rows(i).Cells(colRespuesta.Index).Value))
            If respuesta = "" Then
                MsgBox("Falta la respuesta de la pregunta: " & Trim(lstPreguntas(i).sDsPregunta), MsgBoxStyle.Exclamation, Me.Text)
                ' The first unanswered question gets the focus and nothing is saved; answers are
                ' only sent when all are filled.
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
            dto.sObservacion = CStr(dgvPreguntas.Rows(i).Cells(colObservacion.Index).Value)
            dto.bActivo = True
            respuestas.Add(dto)
        Next

        ' The scheduled evaluation is identified by the first question's consecutive number, exam
        ' and evaluation type.
        Dim programacion As New BELDETOR.Dto.Alarmas.EvDProgramacionNinoExamenExtendedDto
        programacion.iConsecutivo = CShort(lstPreguntas(0).iConsecutivo)
        programacion.sCveExamen = lstPreguntas(0).sCveExamen
        programacion.sCURPNino = txtCurp.Text.Trim
        programacion.iCveTipoEvaluacion = CShort(lstPreguntas(0).iCveTipoEvaluacion)
        programacion.bEvaluacionAdelantada = bEvaluacionAdelantada

        Dim cmd As New EvDInsertaRespuestaExamenCmd(respuestas, programacion)
        dc = cmd.Execute()
        If MuestraErrores("- Guardar :") Then Return
        MsgBox("La evaluación se guardó correctamente.", MsgBoxStyle.Information, Me.Text)
        ' Reloads after saving, which shows the saved answers or the next evaluation due, or the
        ' message that none remain.
        CargaEvaluacion()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

End Class
