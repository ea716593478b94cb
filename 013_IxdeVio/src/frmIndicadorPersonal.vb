Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Command.Personal
Imports BELDETOR.Command.ControlPoblacion
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Biometria.Personal

''' <summary>
''' Staff attendance by fingerprint: HuellaPersonal identifies the print against the staff's stored
''' prints and writes its status ("code@description@score@id@hand@finger") into txtResultadoHuella;
''' an identified person is checked (PersonalValidarIndicadorHuellaCmd) and the mark recorded
''' (PersonalRegistrarIndicadorCmd) with a log entry under the user's name (snombrePersona).
''' </summary>
Public Class frmIndicadorPersonal

    ''' <summary>The user who has the session, for the log entry of each mark.</summary>
    Public snombrePersona As String

    Private frmHuella As HuellaPersonal

    Private Sub frmIndicadorPersonal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim forma As Form = Me
        frmHuella = New HuellaPersonal(forma, pbHuella, txtResultadoHuella, txtCURP)
        frmHuella.activate(HuellaPersonal.ProgramMode.Identificar)
        If frmHuella.DispositivoConectado() Then
            lblEstadoLector.Text = "Lector de huella activo."
        Else
            lblEstadoLector.Text = "Lector de huella no habilitado. " & txtResultadoHuella.Text
        End If
    End Sub

    Private Sub frmIndicadorPersonal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If frmHuella IsNot Nothing Then frmHuella.dispose()
    End Sub

    ''' <summary>
    ''' A status with code 0 (identified) and an id records the mark of that person; the other
    ''' statuses are shown as they come.
    ''' </summary>
    Private Sub txtResultadoHuella_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtResultadoHuella.TextChanged
        Dim partes() As String = txtResultadoHuella.Text.Split("@"c)
        If partes.Length < 4 Then
            lblMensaje.Text = txtResultadoHuella.Text
            Return
        End If
        If partes(0) = "0" And partes(3).Trim <> "" Then
            RegistrarIndicador(partes(3).Trim)
        Else
            lblMensaje.Text = partes(1)
        End If
    End Sub

    Private Sub RegistrarIndicador(ByVal sCurp As String)
        lblNombre.Text = ""
        lblHora.Text = ""
        lblMensaje.Text = ""

        Dim personalDto As New PersonalDto
        personalDto.sCurp = sCurp
        Dim validarCmd As New PersonalValidarIndicadorHuellaCmd(personalDto)
        dc = validarCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Indicadores de Personal", "- Validar Huella :", dc)
            Else
                RedirectToValidationForm("Indicadores de Personal", "- Validar Huella :", dc)
            End If
            Return
        End If
        ' A former staff member, or a mark before the person's start date, is refused with the
        ' command's message.
        If validarCmd.GetResultMensaje() <> "" Then
            lblMensaje.Text = validarCmd.GetResultMensaje()
            MsgBox(validarCmd.GetResultMensaje(), MsgBoxStyle.Exclamation, "Indicadores de Personal")
            Return
        End If

        Dim personal As PersonalDto = validarCmd.GetResultPersonal()
        Dim ahora As Date = Date.Now
        Dim indicadorDto As New IndicadorPersonalDto
        indicadorDto.sCurp = personal.sCurp
        indicadorDto.dFecha = ahora.Date
        indicadorDto.sHora = ahora.ToString("HH:mm:ss")
        indicadorDto.bEsManual = False

        Dim bitacoraDto As New BitacoraDto
        bitacoraDto.StartNullDto()
        bitacoraDto.sNombreUsuario = snombrePersona
        bitacoraDto.sTipo = "IndicadorPersonal"
        bitacoraDto.sDescripcion = personal.sCurp
        bitacoraDto.dFecha = ahora

        Dim registrarCmd As New PersonalRegistrarIndicadorCmd(indicadorDto, bitacoraDto)
        AddHandler registrarCmd.MandaMensaje, AddressOf Pregunta
        dc = registrarCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Indicadores de Personal", "- Registrar Indicador :", dc)
            Else
                RedirectToValidationForm("Indicadores de Personal", "- Registrar Indicador :", dc)
            End If
            Return
        End If

        lblNombre.Text = Trim(personal.sNombre) & " " & Trim(personal.sApellidoPaterno) & " " & Trim(personal.sApellidoMaterno)
        If registrarCmd.GetResultExito() Then
            lblHora.Text = indicadorDto.sHora
            lblMensaje.Text = If(registrarCmd.GetResultAsistencias() Mod 2 = 1, "Entrada registrada.", "Salida registrada.")
        Else
            lblMensaje.Text = "No se registró el indicador."
        End If
    End Sub

    ''' <summary>
    ''' The command's question (a mark on a weekend): the answer Yes is passed back as 1.
    ''' </summary>
    Private Sub Pregunta(ByVal mensaje As String, ByVal tipoMensaje As Boolean, ByVal opcion As MsgBoxStyle, ByRef respuesta As Integer)
        respuesta = If(MsgBox(mensaje, opcion, "Indicadores de Personal") = MsgBoxResult.Yes, 1, 0)
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

End Class
