' Shows reference tables in two grids. The T grid is loaded by sex code only. The P grid is loaded
' by sex code plus a measurement type picked from the age radio buttons. Both loaders run a
' command and store its messages in the shared dc collection. If there are messages, they redirect
' to an error or validation form; otherwise they bind the command result. Each radio handler
' reloads only when its button becomes checked, and reads the partner button group for the other
' argument.
Option Compare Text
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command
Imports BELDETOR.Command.Expediente.PesoTalla
Imports BELDETOR.Dto.Expediente.PesoTalla.ExpPesoTallaGUIDto
Public Class frmTablasOMS

    Private iH As Integer
    Private iW As Integer
    Dim t As Integer = 0

    Private Sub frmTablasOMS_Load(sender As Object, e As EventArgs) Handles Me.Load
        CargarTablasT("H")
        CargarTablasP("H", "Longitud")
        ' Checking the default buttons after the initial loads raises CheckedChanged for any
        ' button whose state changes, so a grid may be loaded twice with the same arguments.
        rbNinosT.Checked = True
        rbNinosP.Checked = True
        rb0AnniosP.Checked = True
        iH = 666
        iW = 1092

        If t = 0 Then
            t = 1
        End If

    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

#Region "Metodos o funciones"
    ''' <summary>
    ''' Any message returned in dc skips rebinding, so the grid keeps whatever it showed before.
    ''' Fatal messages are sorted by severity before going to the error form.
    ''' </summary>
    Private Sub CargarTablasT(ByVal genero As String)
        Dim cmd As New ExpPesoTallaCargarTaOMSCmd(genero)

        dc = cmd.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Evaluación del Desarrollo ", _
                                    "- Buscar Evaluación :", dc)
            Else
                RedirectToValidationForm("Evaluación del Desarrollo ", _
                                    "- Buscar Evaluación :", dc)
            End If
        Else
            ' With column generation off, only designer-defined columns appear and each binds
            ' through its own data property name.
            dgTablaT.AutoGenerateColumns = False
            dgTablaT.DataSource = cmd.GetResult()
            dgTablaT.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' tipoMedicion chooses both the data the command returns and the header of the first column.
    ''' </summary>
    Private Sub CargarTablasP(ByVal genero As String, ByVal tipoMedicion As String)
        Dim cmd As New ExpPesoTallaCargarPeOMSCmd(genero, tipoMedicion)

        dc = cmd.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Evaluación del Desarrollo ", _
                                    "- Buscar Evaluación :", dc)
            Else
                RedirectToValidationForm("Evaluación del Desarrollo ", _
                                    "- Buscar Evaluación :", dc)
            End If
        Else
            dgTablaP.AutoGenerateColumns = False
            dgTablaP.DataSource = cmd.GetResult()

            ' Option Compare Text makes these comparisons case-insensitive. A value matching none
            ' of them leaves the previous header in place, while "Estatura", like "Longitud", sets
            ' "cm".
            If tipoMedicion = "Longitud" Then
                dgTablaP.Columns(0).HeaderText = "cm"
            ElseIf tipoMedicion = "Estatura" Then
                dgTablaP.Columns(0).HeaderText = "cm"
            ElseIf tipoMedicion = "Meses" Then
                dgTablaP.Columns(0).HeaderText = "Meses"
            End If

            dgTablaP.Refresh()

        End If
    End Sub


#End Region

    ''' <summary>
    ''' Switching sex raises CheckedChanged on both buttons, but only the newly checked one reloads,
    ''' giving one load per switch.
    ''' </summary>
    Private Sub rbNinosT_CheckedChanged(sender As Object, e As EventArgs) Handles rbNinosT.CheckedChanged
        If rbNinosT.Checked = True Then
            CargarTablasT("H")
        End If
    End Sub

    Private Sub rbNinasT_CheckedChanged(sender As Object, e As EventArgs) Handles rbNinasT.CheckedChanged
        If rbNinasT.Checked = True Then
            CargarTablasT("M")
        End If
    End Sub

    Private Sub rb0MesesT_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub rb61MesesT_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Age buttons map to types as rb0AnniosP to Longitud, rb2AnniosP to Estatura and rb5AnniosP to
    ''' Meses, with sex code "H" here.
    ''' </summary>
    Private Sub rbNinosP_CheckedChanged(sender As Object, e As EventArgs) Handles rbNinosP.CheckedChanged
        If rbNinosP.Checked = True Then
            If rb0AnniosP.Checked = True Then
                CargarTablasP("H", "Longitud")
            End If
            If rb2AnniosP.Checked = True Then
                CargarTablasP("H", "Estatura")
            End If
            If rb5AnniosP.Checked = True Then
                CargarTablasP("H", "Meses")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as the handler above, but loads with sex code "M".
    ''' </summary>
    Private Sub rbNinasP_CheckedChanged(sender As Object, e As EventArgs) Handles rbNinasP.CheckedChanged
        If rbNinasP.Checked = True Then
            If rb0AnniosP.Checked = True Then
                CargarTablasP("M", "Longitud")
            End If
            If rb2AnniosP.Checked = True Then
                CargarTablasP("M", "Estatura")
            End If
            If rb5AnniosP.Checked = True Then
                CargarTablasP("M", "Meses")
            End If
        End If
    End Sub

    ''' <summary>
    ''' An age change keeps the current sex; with rbNinasP checked, this loads ("M", "Longitud").
    ''' </summary>
    Private Sub rb0AniosP_CheckedChanged(sender As Object, e As EventArgs) Handles rb0AnniosP.CheckedChanged
        If rb0AnniosP.Checked = True Then
            If rbNinosP.Checked = True Then
                CargarTablasP("H", "Longitud")
            End If
            If rbNinasP.Checked = True Then
                CargarTablasP("M", "Longitud")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Example: with rbNinosP checked, selecting this button loads ("H", "Estatura").
    ''' </summary>
    Private Sub rb2AnniosP_CheckedChanged(sender As Object, e As EventArgs) Handles rb2AnniosP.CheckedChanged
        If rb2AnniosP.Checked = True Then
            If rbNinosP.Checked = True Then
                CargarTablasP("H", "Estatura")
            End If
            If rbNinasP.Checked = True Then
                CargarTablasP("M", "Estatura")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Meses type also relabels the first P column as "Meses" instead of "cm".
    ''' </summary>
    Private Sub rb5AnniosP_CheckedChanged(sender As Object, e As EventArgs) Handles rb5AnniosP.CheckedChanged
        If rb5AnniosP.Checked = True Then
            If rbNinosP.Checked = True Then
                CargarTablasP("H", "Meses")
            End If
            If rbNinasP.Checked = True Then
                CargarTablasP("M", "Meses")
            End If
        End If
    End Sub
End Class
