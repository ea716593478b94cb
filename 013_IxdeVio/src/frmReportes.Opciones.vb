' These handlers keep the report-type radio buttons mutually exclusive and reshape the period,
' room and option panels to fit the chosen report. Each CheckedChanged handler acts only when its
' own button becomes checked. It then unchecks the other report buttons, whose handlers fire in
' turn but do nothing, because each tests its own Checked flag first. A handler sets only some
' control properties, so any control it leaves alone keeps whatever state the previously selected
' report gave it.
Option Compare Text

Imports BELDETOR.Framework.Ventanas
Imports BELDETOR.Framework.Common.Extension
Imports System.Windows.Forms
Imports BELDETOR.Framework.Common.WinForm
Imports BELDETOR.Framework.Common
Imports BELDETOR.Dto

Partial Public Class frmReportes
    Inherits AbstractForm

    ''' <summary>
    ''' The nutrition report needs neither a period nor a room, so it only disables those two
    ''' groups. Its date pickers stay visible or hidden exactly as the last report left them.
    ''' </summary>
    Private Sub rbNutricion_CheckedChanged(sender As Object, e As EventArgs) Handles rbNutricion.CheckedChanged
        If Me.rbNutricion.Checked = True Then
            gbPeriodo.Enabled = False
            gbSala.Enabled = False
            rbIndicadores.Checked = False
            rbMadresDRARONO.Checked = False
            rbAsistencia.Checked = False
            rbRecogenNinos.Checked = False
            rbEstadistico.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The attendance report is filtered by month, room and shift. It shows the month picker and
    ''' both combos and hides the date-range and week pickers along with their labels.
    ''' </summary>
    Private Sub rbAsistencia_CheckedChanged(sender As Object, e As EventArgs) Handles rbAsistencia.CheckedChanged
        If rbAsistencia.Checked = True Then
            rbIndicadores.Checked = False
            rbMadresDRARONO.Checked = False
            rbNutricion.Checked = False
            rbNuevoIngreso.Checked = False
            rbRecogenNinos.Checked = False
            rbEstadistico.Checked = False

            gbSala.Enabled = True
            ' SendToBack on gbSala and BringToFront on gbOpciones change the z-order, so the
            ' options group draws on top wherever the two group boxes overlap.
            gbSala.SendToBack()
            gbSala.Enabled = True
            gbOpciones.Enabled = True
            gbOpciones.BringToFront()
            gbOpciones.Enabled = True
            gbPeriodo.Enabled = True
            gbPeriodo.Visible = True
            dtMes.Visible = True
            dtMes.Enabled = True
            lblDiaSemana.Visible = False
            lblFechaFinal.Visible = False
            lblFechaInicial.Visible = False
            lblSala.Visible = True
            lblTurno.Visible = True
            dtIni.Visible = False
            dtFin.Visible = False
            lblDiaSemana.Visible = False
            dtSemana.Visible = False
            cbSala.Enabled = True
            cbSala.Visible = True
            cbturno.Enabled = True
            cbturno.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' The statistical report is chosen by month alone. The period group is enabled and shows only
    ''' the month picker, while the room group is disabled.
    ''' </summary>
    Private Sub rbEstadistico_CheckedChanged(sender As Object, e As EventArgs) Handles rbEstadistico.CheckedChanged
        If rbEstadistico.Checked = True Then
            gbPeriodo.Enabled = True
            gbPeriodo.Visible = True
            gbSala.Enabled = False
            dtMes.Visible = True
            dtMes.Enabled = True
            dtIni.Visible = False
            dtFin.Visible = False
            lblFechaFinal.Visible = False
            lblFechaInicial.Visible = False
            rbMadresDRARONO.Checked = False
            rbRecogenNinos.Checked = False
            rbAsistencia.Checked = False
            rbIndicadores.Checked = False
            rbNutricion.Checked = False
            rbNuevoIngreso.Checked = False

            lblDiaSemana.Visible = False
            dtSemana.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' The pickup report takes no date input, so the whole period group is hidden as well as
    ''' disabled, and the room group is disabled too.
    ''' </summary>
    Private Sub rbRecogenNinos_CheckedChanged(sender As Object, e As EventArgs) Handles rbRecogenNinos.CheckedChanged
        If rbRecogenNinos.Checked = True Then
            gbPeriodo.Enabled = False
            gbPeriodo.Visible = False
            gbSala.Enabled = False
            rbIndicadores.Checked = False
            rbMadresDRARONO.Checked = False
            rbNutricion.Checked = False
            rbNuevoIngreso.Checked = False
            rbAsistencia.Checked = False
            rbEstadistico.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The new-intake report is chosen by week and room. The week picker and its label are shown,
    ''' the month and range pickers are hidden, and the room combo is enabled.
    ''' </summary>
    Private Sub rbNuevoIngreso_CheckedChanged(sender As Object, e As EventArgs) Handles rbNuevoIngreso.CheckedChanged
        If rbNuevoIngreso.Checked = True Then
            gbOpciones.Enabled = True
            gbSala.Enabled = True
            gbPeriodo.Enabled = True
            gbPeriodo.Visible = True
            rbIndicadores.Checked = False
            rbMadresDRARONO.Checked = False
            rbAsistencia.Checked = False
            rbRecogenNinos.Checked = False
            rbEstadistico.Checked = False
            dtIni.Visible = False
            dtFin.Visible = False
            dtMes.Visible = False
            lblFechaFinal.Visible = False
            lblFechaInicial.Visible = False
            lblDiaSemana.Visible = True
            dtSemana.Visible = True
            dtSemana.Enabled = True
            cbSala.Enabled = True
            cbSala.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The indicators report uses the same month-only layout as the statistical report. It also
    ''' enables the options group, which the statistical handler leaves unchanged.
    ''' </summary>
    Private Sub rbIndicadores_CheckedChanged(sender As Object, e As EventArgs) Handles rbIndicadores.CheckedChanged
        If rbIndicadores.Checked = True Then
            gbOpciones.Enabled = True
            gbPeriodo.Enabled = True
            gbPeriodo.Visible = True
            gbSala.Enabled = False
            dtMes.Visible = True
            dtMes.Enabled = True
            dtIni.Visible = False
            dtFin.Visible = False
            lblFechaFinal.Visible = False
            lblFechaInicial.Visible = False
            rbMadresDRARONO.Checked = False
            rbRecogenNinos.Checked = False
            rbAsistencia.Checked = False
            rbNutricion.Checked = False
            rbNuevoIngreso.Checked = False
            rbEstadistico.Checked = False

            lblDiaSemana.Visible = False
            dtSemana.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Sets up a date-range layout: start and end pickers visible but disabled, month and week
    ''' pickers hidden, and room and shift combos visible but disabled. Group boxes are not touched,
    ''' so their enabled state carries over from the previous selection.
    ''' </summary>
    Private Sub CargaObjetoInicio()
        cbSala.Enabled = False
        cbturno.Enabled = False
        cbSala.Visible = True
        cbturno.Visible = True
        dtSemana.Visible = False
        dtIni.Enabled = False
        dtIni.Visible = True
        dtFin.Enabled = False
        dtFin.Visible = True
        dtMes.Enabled = False
        dtMes.Visible = False
        lblDiaSemana.Visible = False
    End Sub
    ''' <summary>
    ''' The mothers report applies the shared date-range layout from CargaObjetoInicio.
    ''' </summary>
    Private Sub rbMadresDRARONO_CheckedChanged(sender As Object, e As EventArgs) Handles rbMadresDRARONO.CheckedChanged
        If rbMadresDRARONO.Checked = True Then
            CargaObjetoInicio()
        End If
    End Sub
    ''' <summary>
    ''' Follows the same layout as CargaObjetoInicio, except that the month picker is visible and
    ''' enabled and the week picker is also explicitly disabled.
    ''' </summary>
    Private Sub CargaObjetoInicioDiscaapacidad()
        cbSala.Enabled = False
        cbturno.Enabled = False

        cbSala.Visible = True
        cbturno.Visible = True
        dtSemana.Visible = False
        dtSemana.Enabled = False
        dtIni.Enabled = False
        dtIni.Visible = True
        dtFin.Enabled = False
        dtFin.Visible = True
        dtMes.Enabled = True
        dtMes.Visible = True
        lblDiaSemana.Visible = False
    End Sub
End Class
