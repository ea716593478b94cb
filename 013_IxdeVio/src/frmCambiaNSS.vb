' Replaces an insured person's NSS with a new one. The modify button validates the form's text
' fields and rejects identical values. It then runs a lookup command for the new NSS, and runs the
' change command only if that lookup returned no messages and found no insured person. Messages
' from either command go to the error form when any are fatal, and otherwise to the validation
' form.
Option Compare Text

Imports BELDETOR.Framework
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Command
Imports BELDETOR.Dto
Imports BELDETOR.Dto.WebServices

Public Class frmCambiaNSS
    Inherits AbstractForm

#Region "Limpiar campos"
    ''' <summary>
    ''' Called by the clear button and after a successful change, so the form is ready for the next
    ''' NSS.
    ''' </summary>
    Private Sub Limpiar()
        Me.txtNSSAnterior.Text = ""
        Me.txtNSSNuevo.Text = ""
        Me.lblNombreAsegurado.Text = ""
    End Sub

#End Region
    Private Sub btnLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click
        Limpiar()
        Me.btnBuscarAseg.Focus()

    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()

    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click

        Dim validador As New TextValidator
        ' An empty or whitespace-only result means no field errors; otherwise the click ends with
        ' no further action.
        Dim error_message As String = validador.HayErrores(Me)
        If error_message.Trim() = "" Then
            ' Option Compare Text makes this equality ignore case, so "ab1" and "AB1" count as the
            ' same value.
            If Me.txtNSSAnterior.Text = Me.txtNSSNuevo.Text Then
                MsgBox("El NSS es el mismo a modificar, deben de ser diferentes los valores", MsgBoxStyle.Information, "Modifica NSS")
                Exit Sub
            End If

            Dim dtoAsegurado As New BELDETOR.Dto.AseguradoDto
            Dim novoAsegurado As New BELDETOR.Dto.AseguradoDto

            dtoAsegurado.sNSS = Me.txtNSSAnterior.Text
            dtoAsegurado.sCURP = Me.txtNSSNuevo.Text
            novoAsegurado.sNSS = Me.txtNSSNuevo.Text

            ' The change command is built here but runs only after the lookup confirms no insured
            ' person already has the new NSS.
            Dim Cmd As New BELDETOR.Command.Expediente.ExpCambiarNSSAseguradoCmd(dtoAsegurado)
            Dim CmdBuscExis As New BELDETOR.Command.Expediente.ExpBuscarAseguradosNSSCmd(novoAsegurado)
            Dim aseg_bus As New List(Of AseguradoExtendedDto)
            dc = CmdBuscExis.Execute()

            ' Any message from the lookup stops the change; fatal messages are sorted by severity
            ' before going to the error form.
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Expediente", "- Buscar y Cambiar NSS :", dc)
                Else
                    RedirectToValidationForm("Expediente", "- Buscar y Cambiar  NSS :", dc)
                End If
            Else
                aseg_bus = CmdBuscExis.GetResultAseguardos()
                If (aseg_bus.Count > 0) Then

                    MsgBox("El NSS  " + Me.txtNSSNuevo.Text + ", ya esta registrado en el sistema", MsgBoxStyle.Information, "Aviso")
                    aseg_bus = Nothing
                    Exit Sub
                End If

                dc = Cmd.Execute()
                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        RedirectToErrorForm("Expediente", "- Cambiar NSS :", dc)
                    Else
                        RedirectToValidationForm("Expediente", "- Cambiar NSS :", dc)
                    End If
                Else
                    ' The fields are cleared only when the change command returned no messages.
                    Limpiar()
                    MsgBox("Cambio realizado con éxito", MsgBoxStyle.Information, "Modifica NSS")
                End If
            End If
        End If

    End Sub

    Private Sub btnBuscarAseg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarAseg.Click
        Dim f1 As New frmBuscaAsegurado()
        f1.Owner = Me
        ' ShowDialog blocks until the search form closes; focus then moves to the old NSS field.
        f1.ShowDialog()
        Me.txtNSSAnterior.Focus()
    End Sub

End Class
