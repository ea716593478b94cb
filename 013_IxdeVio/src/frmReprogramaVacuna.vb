' Reschedules one vaccine dose for a child. The caller fills the public fields before showing the
' form, and Load copies the name and descriptions into labels. The Reprogramar button validates
' the input, then builds a CartillaVacunacionDto from the picked day, the trimmed observations and
' the stored keys, and runs ExpReprogramaVacunacionCmd. On success the fields are reset and the
' form closes; Salir does the same without saving.
Option Compare Text

Imports BELDETOR.Framework
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Dto


Public Class frmReprogramaVacuna

    ''' <summary>
    ''' The caller sets these before the form is shown. The three description fields only feed the
    ''' labels, while the CURP and the two keys identify the dose to update.
    ''' </summary>
    Public sNombreMenor As String
    Public sDescVacuna As String
    Public sDescDosis As String
    Public sCveVacuna As String
    Public sCveDosis As String
    Public sCURPNino As String


    Private Sub CargaValoresInicio()
        lblNombreMenor.Text = sNombreMenor
        lblDescVacuna.Text = sDescVacuna
        lblDescDosis.Text = sDescDosis
    End Sub

    Private Sub LimpiaVariables()
        sNombreMenor = ""
        sDescVacuna = ""
        sDescDosis = ""
        sCveVacuna = ""
        sCveDosis = ""
        sCURPNino = ""
    End Sub

    Private Sub UpdateReprogramaVacuna()
        Try

            Dim cartillaDto As New CartillaVacunacionDto

            ' Only the day, dropping the time.
            cartillaDto.dFechaProg = dtFechaAplicacion.Value.Date
            cartillaDto.sObservaciones = txtObservaciones.Text.Trim()
            cartillaDto.sCURPNino = sCURPNino
            cartillaDto.sCveVacuna = sCveVacuna
            cartillaDto.sCveDosis = sCveDosis

            Dim updReprogramaVacuna As New ExpReprogramaVacunacionCmd(cartillaDto)

            dc = updReprogramaVacuna.Execute()
            ' Any returned entry stops the save. Fatal entries are sorted by severity and sent to
            ' the error form; otherwise they go to the validation form. In both cases the form
            ' stays open.
            If (dc.Count > 0) Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Reprograma Vacunación ", "- Reprograma Vacunación :", dc)
                Else
                    RedirectToValidationForm("Reprograma Vacunación ", "- Reprograma Vacunación :", dc)
                End If
                Exit Sub
            End If
            MsgBox("Se reprogramo satisfactoriamente la vacuna.", MsgBoxStyle.Information, "Reprogramar Vacunas")

            LimpiaVariables()
            Me.Close()
        Catch ex As Exception
            ' Any exception while building or running the command is shown in full, and the form
            ' stays open with its fields intact.
            MsgBox("Error al reprogramar la vacuna. " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when a check fails, after showing a message and, for the date and observations,
    ''' focusing that control. Reaching the end returns the default False, which is the only case
    ''' where the caller saves.
    ''' </summary>
    Public Function ValidaCampos() As Boolean
        If sCURPNino = "" Then
            MsgBox("Falta menor por seleccionar", MsgBoxStyle.OkOnly, "Reprograma Vacunas")
            Return True
        End If

        If IsDate(dtFechaAplicacion.Value) = False Then
            MsgBox("Falta fecha por asignar", MsgBoxStyle.OkOnly, "Reprograma Vacunas")
            dtFechaAplicacion.Focus()
            Return True
        End If

        If txtObservaciones.Text = "" Then
            MsgBox("Falta observaciones por capturar", MsgBoxStyle.OkOnly, "Reprograma Vacunas")
            txtObservaciones.Focus()
            Return True
        End If


    End Function

    Private Sub frmReprogramaVacuna_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargaValoresInicio()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        LimpiaVariables()
        Me.Close()
    End Sub

    Private Sub btnReprogramar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReprogramar.Click
        If ValidaCampos() = False Then
            UpdateReprogramaVacuna()
        End If
    End Sub
End Class
