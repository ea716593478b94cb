Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Dto.ControlPoblacion
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Command.ControlPoblacion

''' <summary>
''' Registro Manual/Código de Barras: the credential's code (the child's CURP followed by the
''' credential folio), typed or read by the bar-code reader (which ends with Enter), checked with
''' CtrlPobValidarCredAManualCmd and registered as the child's next entry or exit with who brings
''' or takes it (CtrlPobRegistrarAsistenciaCmd). Without the credential at hand (Registro por
''' Emergencia), the child and the person are chosen in frmBuscaMenor, which writes the same code
''' into txtCveCredencial.
''' </summary>
Public Class frmAsistenciaManual

    ''' <summary>The user who registers, for the log of manual movements (set by frmMain).</summary>
    Public snombrePersona As String = ""

    ''' <summary>Registro por Emergencia: the child is chosen in frmBuscaMenor when the form opens.</summary>
    Public bEmergencia As Boolean

    Private Sub Limpia()
        lblNombreNino.Text = ""
        lblSala.Text = ""
        lblResponsable.Text = ""
        lblMovimiento.Text = ""
    End Sub

    Private Sub Registrar()
        Dim codigo As String = Trim(txtCveCredencial.Text)
        Limpia()
        If codigo.Length < 19 OrElse Not IsNumeric(codigo.Substring(18)) Then
            MsgBox("Capture el código de la credencial: el CURP del niño seguido del folio.", MsgBoxStyle.Information, "Registro de Asistencia")
            txtCveCredencial.Focus()
            Return
        End If

        Dim ahora As Date = Date.Now
        Dim dto As New AsistenciaExtendedDto
        dto.sCURPNino = codigo.Substring(0, 18)
        dto.siFolioCredencial = CShort(codigo.Substring(18))
        dto.sMesIngreso = Format(ahora, "yyyyMM")
        dto.dFecha = ahora.Date

        Dim validaCmd As New CtrlPobValidarCredAManualCmd(dto)
        dc = validaCmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Registro de Asistencia", "- Validar Credencial :", dc)
            Else
                Me.RedirectToValidationForm("Registro de Asistencia", "- Validar Credencial :", dc)
            End If
            Return
        End If
        If validaCmd.GetResultMensaje <> "" Then
            MsgBox(validaCmd.GetResultMensaje, MsgBoxStyle.Information, "Registro de Asistencia")
            Return
        End If

        Select Case validaCmd.GetResultEstatusCredencial
            Case 4
                MsgBox("El niño se encuentra dado de baja.", MsgBoxStyle.Information, "Registro de Asistencia")
                Return
            Case 0
                MsgBox("La credencial no existe.", MsgBoxStyle.Information, "Registro de Asistencia")
                Return
            Case 2
                MsgBox("El niño aún no inicia su servicio en la guardería.", MsgBoxStyle.Information, "Registro de Asistencia")
                Return
            Case 6
            Case Else
                MsgBox("La credencial no está vigente.", MsgBoxStyle.Information, "Registro de Asistencia")
                Return
        End Select

        Dim credencial As CredencialExtendedDto = validaCmd.GetResultCredencial
        lblNombreNino.Text = credencial.sNombreNino
        lblSala.Text = Trim(credencial.sDescSala) & " " & Trim(credencial.sDescTurno)
        lblResponsable.Text = If(credencial.iCveTipoPersona = 2, credencial.sNombreResponsable, credencial.sNombreAsegurado)

        ' Weekend: with fewer than three movements in the unit today the user confirms the movement.
        If (ahora.DayOfWeek = DayOfWeek.Saturday Or ahora.DayOfWeek = DayOfWeek.Sunday) And credencial.iTotalES < 3 Then
            Constants.gnMsgConfirmaAsistencia = 0
            Using confirma As New frmMsgConfirmaAsistencia
                confirma.ShowDialog()
            End Using
            If Constants.gnMsgConfirmaAsistencia <> 1 Then Return
        End If

        dto.iEsManual = 1
        dto.sHora = ahora.ToString("HH:mm:ss")
        dto.iCveTipoPersona = credencial.iCveTipoPersona

        Dim bitacora As New BitacoraDto
        bitacora.StartNullDto()
        bitacora.sNombreUsuario = snombrePersona
        bitacora.sTipo = "Asistencia"
        bitacora.sDescripcion = dto.sCURPNino
        bitacora.dFecha = ahora

        Dim registraCmd As New CtrlPobRegistrarAsistenciaCmd(dto, bitacora, credencial.sCvePersonaAutorizada)
        dc = registraCmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                Me.RedirectToErrorForm("Registro de Asistencia", "- Registrar Asistencia :", dc)
            Else
                Me.RedirectToValidationForm("Registro de Asistencia", "- Registrar Asistencia :", dc)
            End If
            Return
        End If

        ' A child's movements of a day alternate: odd numbers are entries, even numbers exits.
        lblMovimiento.Text = If(registraCmd.GetResultOIDClave Mod 2 = 1, "Entrada", "Salida") & " " & dto.sHora
        txtCveCredencial.Clear()
        txtCveCredencial.Focus()
    End Sub

    ''' <summary>The child and who brings or takes it, chosen from the lists; Registrar follows.</summary>
    Private Sub BuscarMenor()
        txtCveCredencial.Clear()
        Using frm As New frmBuscaMenor
            frm.Owner = Me
            frm.ShowDialog()
        End Using
        If txtCveCredencial.Text <> "" Then Registrar()
    End Sub

    Private Sub frmAsistenciaManual_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpia()
    End Sub

    Private Sub frmAsistenciaManual_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If bEmergencia Then BuscarMenor()
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        BuscarMenor()
    End Sub

    Private Sub btnRegistrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegistrar.Click
        Registrar()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
