' Form for changing a staff member's CURP. The Modificar button runs the field validator, rejects
' a new CURP equal to the current one, checks that the new CURP is not already registered, and
' then runs the change command. Both command calls store their message collection in the shared dc
' field, and the button handler reads dc after ExisteCURP returns. Any messages from either
' command send the user to the error form or the validation form. Option Compare Text makes the
' string comparisons here case-insensitive.
Option Compare Text
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Aplicacion.Presentation
Imports BELDETOR.Framework.Security
Imports System.Net.WebRequestMethods
Imports System.Windows.Forms
Imports BELDETOR.Dto
Imports BELDETOR.Command.Transaccion

Public Class frmCambiaCurpPersonal
    Inherits AbstractForm
    Private Sub btnLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click
        Call limpiar()
        btnLookUpCURP.Focus()
    End Sub


    ''' <summary>
    ''' Resets both CURP boxes and the name label. It runs from the Limpiar button and after a
    ''' successful change.
    ''' </summary>
    Private Sub limpiar()
        txtCURP.Text = ""
        txtCURPNuevo.Text = ""
        lblNombrePersonal.Text = ""
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Dim tv As New TextValidator
        Dim strError As String = tv.HayErrores(Me)
        If strError.Trim = "" Then
            ' Because of Option Compare Text, values such as "abc" and "ABC" count as the same
            ' here and are rejected.
            If txtCURP.Text = txtCURPNuevo.Text Then
                MsgBox("El CURP es el mismo a modificar, deben de ser diferentes los valores", vbInformation, "Modifica CURP Personal")
            Else
                ' ExisteCURP also returns True when its command reported messages, and in that
                ' case it has already redirected. An empty dc therefore means the CURP truly
                ' belongs to someone else.
                If ExisteCURP(txtCURPNuevo.Text) Then
                    If dc Is Nothing OrElse dc.Count = 0 Then
                        MsgBox("El CURP ya está registrado a otra persona, no puede asignarse a dos personas diferentes", vbInformation, "Modifica CURP Personal")
                    End If
                Else
                    Me.Cursor = Cursors.WaitCursor
                    Dim PersonalDto As New BELDETOR.Dto.Personal.PersonalExtendedDto
                    ' sCurp carries the current CURP and sCURPPersonal carries the new one.
                    PersonalDto.sCurp = txtCURP.Text
                    PersonalDto.sCURPPersonal = txtCURPNuevo.Text
                    Dim PersonalCmd As New BELDETOR.Command.Personal.PersonalCambiarCURPCmd(PersonalDto)
                    dc = PersonalCmd.Execute
                    ' A non-empty dc means the change did not go through. The inputs stay on the
                    ' form and the cursor is restored before leaving.
                    If dc.Count > 0 Then
                        If ErrorHandler.HasFatalErrors(dc) Then
                            'Redirect to Error Form
                            dc.OrderBySeverity()
                            RedirectToErrorForm("Modifica CURP Personal", "- Cambiar CURP Personal:", dc)
                        Else
                            'Redirect to Validation Form
                            RedirectToValidationForm("Modifica CURP Personal", "- Cambiar CURP Personal:", dc)
                        End If
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    Else
                        Me.Cursor = Cursors.Default
                        ' Fields are cleared only on success, so the user can correct input after
                        ' a failure.
                        limpiar()
                        MsgBox("Cambio realizado con éxito", vbInformation, "Modifica CURP")
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub txtCURPNuevo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCURPNuevo.TextChanged

    End Sub

    Private Sub btnLookUpCURP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLookUpCURP.Click
        ' The search dialog is shown modally with this form as its owner. Focus moves to txtCURP
        ' only after it closes.
        Dim frm As New frmBuscaPersonalCurp()
        frm.Owner = Me
        frm.ShowDialog()
        txtCURP.Focus()
    End Sub
    Private Function ExisteCURP(ByVal curp As String) As Boolean
        Dim PersonalDto As New BELDETOR.Dto.PersonalDto
        Dim strCurpPersonal As String = String.Empty

        PersonalDto.sNss = "-"
        PersonalDto.sCurp = curp
        Dim PersonalExisteCurpCmd As New BELDETOR.Command.Personal.PersonalExisteCURPCmd(PersonalDto)
        dc = PersonalExisteCurpCmd.Execute
        If dc.Count > 0 Then
            ExisteCURP = True
            If ErrorHandler.HasFatalErrors(dc) Then
                'Redirect to Error Form
                dc.OrderBySeverity()
                RedirectToErrorForm("Modifica CURP Personal", "- Existe CURP Personal:", dc)
            Else
                'Redirect to Validation Form
                RedirectToValidationForm("Modifica CURP Personal", "- Existe CURP Personal:", dc)
            End If
        Else
            ' An empty result string means no one holds this CURP. Any non-empty value means it is
            ' already registered.
            strCurpPersonal = PersonalExisteCurpCmd.GetResult
            If strCurpPersonal.Length = 0 Then
                ExisteCURP = False
            Else
                ExisteCURP = True
            End If
        End If
    End Function

End Class
