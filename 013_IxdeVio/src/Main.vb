Imports BELDETOR.Dto
Imports BELDETOR.Command.Inicio
Imports BELDETOR.Framework.Exceptions

''' <summary>
''' The program's start and its log-in window: Sub Main opens frmMain, whose Load shows this window
''' to check the user and password against Identidad (InicioLoginCmd). It also holds the daily
''' attendance average the statistical reports call as Main.Promedio_Diario_de_Asistencia.
''' </summary>
Public Class Main

    Private identidadDto As IdentidadDto
    Private listPersonaDto As List(Of PersonaDto) = New List(Of PersonaDto)

    <STAThread()> _
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New frmMain())
    End Sub

    ''' <summary>
    ''' The identity that logged in; Nothing until the log-in succeeds.
    ''' </summary>
    Public ReadOnly Property Identidad() As IdentidadDto
        Get
            Return identidadDto
        End Get
    End Property

    Public ReadOnly Property Personas() As List(Of PersonaDto)
        Get
            Return listPersonaDto
        End Get
    End Property

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If IniciaSesion() Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Looks the user and password up in Identidad. A pair that is not there is refused with a
    ''' message and the window stays open.
    ''' </summary>
    Public Function IniciaSesion() As Boolean
        Dim dto As New IdentidadDto
        dto.sLogin = txtUsuario.Text.Trim()
        dto.sPwd = txtContrasena.Text

        Dim loginCmd As New InicioLoginCmd(dto)
        dc = loginCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Inicio de Sesión", "- Login :", dc)
            Else
                RedirectToValidationForm("Inicio de Sesión", "- Login :", dc)
            End If
            Return False
        End If

        If loginCmd.GetByLogin() Is Nothing Then
            MessageBox.Show("El usuario o la contraseña no son correctos.", "Inicio de Sesión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtContrasena.Clear()
            txtContrasena.Focus()
            Return False
        End If

        identidadDto = loginCmd.GetByLogin()
        listPersonaDto = loginCmd.GetByOIDPersona()
        Return True
    End Function

    ''' <summary>
    ''' Average daily attendance of each room: its attendances of the month divided by the days
    ''' worked (DL), rounded. Eleven rooms in the order the reports pass them; 0 when no day was
    ''' worked.
    ''' </summary>
    Public Function Promedio_Diario_de_Asistencia(ByVal MLA As Long, ByVal MLB As Long, ByVal MLC As Long, ByVal MMA As Long, ByVal MMB1 As Long, ByVal MMB2 As Long, ByVal MMC1 As Long, ByVal MMC2 As Long, ByVal MPA As Long, ByVal MPB As Long, ByVal MPC As Long, ByVal DL As Long) As Integer()
        Dim asistencias() As Long = {MLA, MLB, MLC, MMA, MMB1, MMB2, MMC1, MMC2, MPA, MPB, MPC}
        Dim promedios(asistencias.Length - 1) As Integer
        For i As Integer = 0 To asistencias.Length - 1
            If DL > 0 Then
                promedios(i) = CInt(Math.Round(asistencias(i) / DL, MidpointRounding.AwayFromZero))
            End If
        Next
        Return promedios
    End Function

End Class
