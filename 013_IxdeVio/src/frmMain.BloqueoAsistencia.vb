' Decides whether attendance registration is locked for the current month by asking a command
' object. Any messages the command returns are routed to the form's error or validation screens.
' BloquearFechaAsistencia builds a year-month key from the system clock, wraps it in a
' BitacoraEnviosDto and runs CtrlPobBloqueoInscripcionCmd, keeping the messages in the form-level
' DC field. The lock result is read from the command only when Execute returned no messages.
Imports System.Data.SqlClient
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Command.ControlPoblacion
Imports BELDETOR.Biometria

Partial Public Class frmMain
    Inherits IxdeVio.AbstractForm

    ''' <summary>
    ''' Menu items and alarm pictures are declared WithEvents so handlers elsewhere in the partial
    ''' frmMain class can attach to them through Handles clauses.
    ''' </summary>
    Friend WithEvents opcPersRegistroBloque As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSisteSelecLectorBiometrico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPersReingreso As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picAlarmaEstimulacion As System.Windows.Forms.PictureBox
    Friend WithEvents opcCtrlPobCambioSala As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPersModificarCURP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcEvDImprimirEvDPreescolares As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlaca As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaPlaneacion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaDiasNoLaborables As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaConcentradoRacionesServ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaReportes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaRptMinutasRDS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConcentradoYCensoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaRptConcentradoYCenso As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picAlarmaStock As System.Windows.Forms.PictureBox
    Friend WithEvents opcPcaStock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaIngresoStock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaValeStock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaRptStock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaGenerarOrdenCompra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaRptOrdenCompra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaRptConcentradoRaciones As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaAdminMinDesarrolladas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPcaCalcularFormulasLacteas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcCtrlPobAutorizaDisponibilidadDeLugares As ToolStripMenuItem
    Friend WithEvents ReportesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents picAlarmaSolicitudesTramite As System.Windows.Forms.PictureBox
    Friend WithEvents opcExpCambioTipoTutor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ContinuidadDelServicioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents picAlarmaProximosACumplirCuatro As PictureBox
    Friend WithEvents CambioDeSalaAreaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents PicAlarmaEncuestaBajas As PictureBox

#Region "  Instancia de Comandos SMART  (BLoques)"

    ''' <summary>
    ''' Returns True only when the command runs without any messages and reports a lock. Any
    ''' returned message, fatal or not, yields False after a form is shown.
    ''' </summary>
    Public Function BloquearFechaAsistencia() As Boolean
        Dim resultBloqueo As Boolean
        Dim sFechaActual As String
        ' The key is the four-digit year followed by a two-digit month, so month 3 contributes
        ' "03" and month 11 contributes "11", giving six characters.
        sFechaActual = Date.Now.Year.ToString()
        ' Months 1 to 9 render as a single character, so a leading zero keeps the key six
        ' characters long.
        If DateTime.Now.Month.ToString().Length < 2 Then
            sFechaActual += "0" + Date.Now.Month.ToString()
        Else
            sFechaActual += Date.Now.Month.ToString()
        End If

        Dim BitacoraEnviosDTO As New BitacoraEnviosDto
        BitacoraEnviosDTO.sMesInfo = sFechaActual

        Dim CtrlPobBloqueoInscripcionCmd As New CtrlPobBloqueoInscripcionCmd(BitacoraEnviosDTO)
        ' DC is a form-level field, so this call overwrites whatever messages an earlier command
        ' left there.
        DC = CtrlPobBloqueoInscripcionCmd.Execute()
        If (Not DC.Count <= 0) Then
            ' Fatal messages are sorted by severity before they reach the error form; other
            ' messages go to the validation form unsorted.
            If (ErrorHandler.HasFatalErrors(DC)) Then
                DC.OrderBySeverity()
                RedirectToErrorForm("Registro de Asistencia", "- Bloquear Fecha Asistencia :", DC)
            Else
                RedirectToValidationForm("Registro de Asistencia", "- Bloquear Fecha Asistencia :", DC)
            End If
        Else
            ' The command is queried for its lock result only on the path where Execute returned
            ' no messages.
            resultBloqueo = CtrlPobBloqueoInscripcionCmd.GetResultBloqueoInscipcion()
        End If
        ' resultBloqueo is never assigned on the message paths, so it keeps its Boolean default of
        ' False.
        Return resultBloqueo
    End Function

#End Region

End Class
