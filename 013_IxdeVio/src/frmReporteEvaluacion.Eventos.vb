Option Compare Text

Imports BELDETOR.Dto.EvDesarrollo
Imports BELDETOR.Command.EvDesarrollo
Imports BELDETOR.Framework.Exceptions

''' <summary>
''' The evaluation types (iCveTipoEvaluacion) as the reports place them.
''' </summary>
Public Enum TipoEvaluacionEnum
    EvaluacionInicial = 1
    EvaluacionIntermedia = 2
    CambioSalagrupo = 3
    Revaloracion = 4
    EvaluacionFinal = 6
End Enum

Partial Public Class frmReporteEvaluacion

    ''' <summary>
    ''' Fills listValores with the percentage of each area of the evaluation in dto.
    ''' </summary>
    Private Sub CargaValoresCalculados(ByVal dto As CargaCapturaEvaluacionDto)
        ' The command takes the whole capture dto and returns its computed values. A null result
        ' becomes an empty list, so code reading listValores can loop without a null check.
        Dim cmd As New EvDCalculaEvaluacionCmd(dto)
        cmd.Execute()
        listValores = cmd.GetResultCalculaEvaluacion()
        If listValores Is Nothing Then listValores = New List(Of CargaCapturaEvaluacionDto)
    End Sub

    ''' <summary>
    ''' The general room list is loaded first because it does not depend on any child. Checking
    ''' rbEvAnteriores raises CheckedChanged only when it was unchecked before, so
    ''' HabilitaParametros is also called directly to set the groups when the button was already
    ''' checked.
    ''' </summary>
    Private Sub frmReporteEvaluacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargaSalaGral()
        rbEvAnteriores.Checked = True
        HabilitaParametros()
    End Sub

    ''' <summary>
    ''' Every room, for the reports by room (cmbSalaGral).
    ''' </summary>
    Private Sub CargaSalaGral()
        Dim cmd As New EvDBuscarSalaGralCmd(New BELDETOR.Dto.SalaDto)
        dc = cmd.Execute()
        ' Stops before binding if the command reported anything, which leaves the previous list in
        ' the combo.
        If MuestraErrores("- Cargar Salas :") Then Return
        cmbSalaGral.ValueMember = "sCveNumeroSala"
        cmbSalaGral.DisplayMember = "sDescripcion"
        cmbSalaGral.DataSource = cmd.GetResultSalasGral()
    End Sub

    ''' <summary>
    ''' The rooms in which the child chosen (txtCurp) was evaluated.
    ''' </summary>
    Private Sub CargaSala()
        Dim dto As New BELDETOR.Dto.SalaNinoDto
        dto.sCURPNino = txtCurp.Text
        Dim cmd As New EvDBuscarSalaCmd(dto)
        dc = cmd.Execute()
        If MuestraErrores("- Cargar Salas :") Then Return
        cmbSala.ValueMember = "sCveNumeroSala"
        cmbSala.DisplayMember = "sDescripcion"
        cmbSala.DataSource = cmd.GetResultSalas()
        ' Binding the DataSource selects the first room, so the evaluations are reloaded here for
        ' that room. A later choice by the user goes through cmbSala_SelectionChangeCommitted.
        CargaTipoEvaluacion()
    End Sub

    ''' <summary>
    ''' The evaluations of the child in the room chosen.
    ''' </summary>
    Private Sub CargaTipoEvaluacion()
        Dim dto As New BELDETOR.Dto.Sistema.EvDTipoEvaluacionExtendedDto
        dto.sCURPNino = txtCurp.Text
        ' SelectedValue is the sCveNumeroSala of the room shown in cmbSala, as set by ValueMember
        ' in CargaSala.
        dto.sCveNumeroSala = CStr(cmbSala.SelectedValue)
        Dim cmd As New EvDCargaDatosTipoEvaluacionCmd(dto)
        dc = cmd.Execute()
        If MuestraErrores("- Cargar Tipos de Evaluación :") Then Return
        cmbTipoEvaluacion.ValueMember = "iCveTipoEvaluacion"
        cmbTipoEvaluacion.DisplayMember = "sDsTipoEvaluacion"
        cmbTipoEvaluacion.DataSource = cmd.GetResult()
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted is raised only by a user choice, not when CargaSala rebinds the
    ''' list, so one rebinding does not load the evaluations twice.
    ''' </summary>
    Private Sub cmbSala_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSala.SelectionChangeCommitted
        CargaTipoEvaluacion()
    End Sub

    ''' <summary>
    ''' Returns True when the command left any message in dc, after showing it, so callers stop.
    ''' Fatal errors are sorted by severity and sent to the error form, and the rest go to the
    ''' validation form. An empty dc returns False and shows nothing.
    ''' </summary>
    Private Function MuestraErrores(ByVal accion As String) As Boolean
        If dc.Count = 0 Then Return False
        If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Reporte Evaluación ", accion, dc)
        Else
            RedirectToValidationForm("Reporte Evaluación ", accion, dc)
        End If
        Return True
    End Function

    ''' <summary>
    ''' frmBuscaNinoCurp (option 3 for this form) writes the CURP into txtCurpBk, the box it reaches
    ''' on this tab; the child's name, rooms and evaluations follow from it.
    ''' </summary>
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Dim frmCurp As New frmBuscaNinoCurp
        frmCurp.Owner = Me
        frmCurp.ShowDialog()
        ' An empty box means the search closed without a choice, so nothing is reloaded. The three
        ' name parts are trimmed and joined with single spaces. When the command finds no child,
        ' the name box keeps its previous text while the rooms still reload.
        If txtCurpBk.Text <> "" Then
            txtCurp.Text = txtCurpBk.Text
            Dim nino As New BELDETOR.Dto.NinoDto
            nino.sCURPNino = txtCurp.Text
            Dim cmd As New EvDObtenerNombreMenorCmd(nino)
            dc = cmd.Execute()
            If MuestraErrores("- Buscar Niño :") Then Return
            If cmd.GetResult() IsNot Nothing Then
                txtNombreCompleto.Text = Trim(cmd.GetResult().sNombre) & " " & Trim(cmd.GetResult().sApellidoPaterno) & " " & Trim(cmd.GetResult().sApellidoMaterno)
            End If
            CargaSala()
        End If
    End Sub

    ''' <summary>
    ''' Each report asks for its own parameters: the child, room and evaluation for the earlier
    ''' evaluations; the month and the room for the others.
    ''' </summary>
    Private Sub HabilitaParametros()
        ' Only rbEvAnteriores decides. Every other report button shares the month and general room
        ' groups, which are enabled whenever the first three are disabled.
        gbCurp.Enabled = rbEvAnteriores.Checked
        gbSala.Enabled = rbEvAnteriores.Checked
        gbTipoEvaluacion.Enabled = rbEvAnteriores.Checked
        gbMes.Enabled = Not rbEvAnteriores.Checked
        gbSalaGral.Enabled = Not rbEvAnteriores.Checked
    End Sub

    Private Sub rbReporte_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEvAnteriores.CheckedChanged, rbMenorNoEvaluado.CheckedChanged, rbMenoresCambioSala.CheckedChanged, rbResultadosEvaluacion.CheckedChanged
        HabilitaParametros()
    End Sub

    Private Sub btnVistaPrevia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVistaPrevia.Click
        ' The child and an evaluation type are checked before any office program is probed.
        ' OpenOffice is tried first, then Excel through either check, so a machine with both uses
        ' OpenOffice.
        If rbEvAnteriores.Checked Then
            If txtCurp.Text = "" Then
                MsgBox("Seleccione al niño(a).", MsgBoxStyle.Information, "Reporte Evaluación")
                Exit Sub
            End If
            If cmbTipoEvaluacion.SelectedIndex < 0 Then
                MsgBox("Seleccione el tipo de evaluación.", MsgBoxStyle.Information, "Reporte Evaluación")
                Exit Sub
            End If
            If OOoTools.IsAppInstalled("OpenOffice.org.xls") Then
                GeneraReporteEvaluacionesAnteriores_OO()
            ElseIf OOoTools.IsAppInstalled("Excel.Application") Or OOoTools.IsAppInstalled(".xlsx") Then
                GeneraReporteEvaluacionesAnteriores()
            Else
                MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, "Reporte Evaluación")
            End If
        ElseIf rbMenorNoEvaluado.Checked Then
            ' The list reports do their own empty-data and office checks in GeneraListado.
            ReporteMenoresNoEvaluados()
        ElseIf rbMenoresCambioSala.Checked Then
            ReporteCambioSala()
        ElseIf rbResultadosEvaluacion.Checked Then
            ReporteMenoresEvaluados()
        ElseIf rbEvaluacionEliminada.Checked Then
            ReporteEvaluacionesEliminadas()
        ElseIf rbMenoresAEvaluar.Checked Then
            ReporteMenoresAEvaluar()
        Else
            MsgBox("Falta seleccionar tipo de reporte", MsgBoxStyle.Information, "Reporte Evaluación")
        End If
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

End Class
