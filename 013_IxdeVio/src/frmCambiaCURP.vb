' Replaces a child's registered CURP with a new one. The old CURP is entered directly or through a
' modal lookup dialog. Once the new CURP reaches 18 characters, the old CURP is looked up and its
' birth-date segment is copied into the new value. On Modificar, the form checks lengths,
' difference, birth-date segment and uniqueness in that order, then runs the change command. Every
' command writes its messages into the shared dc field, which chooses between the error form and
' the validation form. Option Compare Text makes the = and <> string comparisons below
' case-insensitive.
Option Compare Text

Public Class frmCambiaCURP

    Private Sub btnLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click
        limpiar()
        ' Focus goes back to the lookup button so the next change starts by choosing a child.
        btnLookUpCURP.Focus()
    End Sub

    Private Sub limpiar()
        Me.txtCurp.Text = ""
        Me.txtCURPNuevo.Text = ""

        Me.lblNombreNino.Text = ""


    End Sub


    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Dim validadorDeCampos As New TextValidator
        Dim errorCamposMesg As String

        ' A blank or whitespace-only message means the form's fields passed validation; any other
        ' message skips the whole change.
        errorCamposMesg = validadorDeCampos.HayErrores(Me)
        If errorCamposMesg.Trim = "" Then
            If Me.txtCurp.TextLength <> 18 Then
                MsgBox("El CURP anterior no está correcto", MsgBoxStyle.Information, "Modifica CURP")
                Exit Sub
            Else
                If Me.txtCURPNuevo.TextLength <> 18 Then
                    MsgBox("El CURP nuevo no está correcto", MsgBoxStyle.Information, "Modifica CURP")
                    Exit Sub
                Else
                    ' Because of Option Compare Text, values that differ only in letter case count
                    ' as equal and are rejected here.
                    If Me.txtCurp.Text = Me.txtCURPNuevo.Text Then
                        MsgBox("El CURP es el mismo a modificar, deben de ser diferentes los valores", MsgBoxStyle.Information, "Modifica CURP")
                        Exit Sub
                    Else
                        ' Characters at index 4 to 9 are the CURP's birth-date segment; for
                        ' example "ABCD900115HDFXYZ01" yields "900115", and both values must share
                        ' it.
                        If (Me.txtCurp.Text.Substring(4, 6) <> Me.txtCURPNuevo.Text.Substring(4, 6)) Then
                            MsgBox("Los datos de fecha de nacimiento no se pueden modificar", MsgBoxStyle.Information, "Modifica CURP")
                            Exit Sub
                        Else
                            If (ExisteCURP(Me.txtCURPNuevo.Text) = True) Then
                                ' ExisteCURP also returns True when its lookup failed and already
                                ' showed its messages, so this message is shown only when dc is
                                ' empty, meaning a child really holds the new CURP.
                                If Me.dc.Count = 0 Then
                                    MsgBox("El CURP ya está registrado a otro niño, no puede asignarse a dos niños diferentes", MsgBoxStyle.Information, "Modifica CURP")
                                End If
                                Exit Sub
                            Else
                                Dim NinoDto As New BELDETOR.Dto.Inscripcion.NinoExtendedDto
                                NinoDto.sCURP = Me.txtCurp.Text
                                NinoDto.sCURPNino = Me.txtCURPNuevo.Text


                                Dim expCambiarCurp As New BELDETOR.Command.Expediente.ExpCambiarCURPNinoCmd(NinoDto)
                                ' An empty message collection from the command is treated as
                                ' success; any entry stops the flow before the form is cleared.
                                dc = expCambiarCurp.Execute()
                                If dc.Count > 0 Then
                                    If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                                        ' Messages are sorted by severity before the error form
                                        ' shows them.
                                        Me.dc.OrderBySeverity()
                                        Me.RedirectToErrorForm("Expediente", "- Cambiar CURP :", dc)
                                        Return
                                    Else
                                        Me.RedirectToValidationForm("Expediente", "- Cambiar CURP :", dc)
                                        Return
                                    End If
                                Else
                                    Me.limpiar()
                                    MsgBox("Cambio realizado con éxito", MsgBoxStyle.Information, "Modifica CURP")
                                End If

                            End If
                        End If
                    End If

                End If
            End If
        End If
    End Sub

    Private Sub txtCURPNuevo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCURPNuevo.TextChanged
        ' This runs on every keystroke but acts only at exactly 18 characters.
        If Me.txtCURPNuevo.TextLength = 18 Then
            Dim NinoDto As New BELDETOR.Dto.NinoDto
            ' The search uses the old CURP, not the one being typed.
            NinoDto.sCURPNino = Me.txtCurp.Text

            Dim expBuscarNino As New BELDETOR.Command.Expediente.ExpBuscarNinoCmd(NinoDto)
            Me.dc = expBuscarNino.Execute()
            If Me.dc.Count() > 0 Then
                If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(Me.dc) Then
                    Me.dc.OrderBySeverity()
                    Me.RedirectToErrorForm("Expediente", "- Cambiar CURP :", Me.dc)
                    Exit Sub
                Else
                    Me.RedirectToValidationForm("Expediente", "- Cambiar CURP :", Me.dc)
                    Exit Sub
                End If
            Else
                NinoDto = expBuscarNino.GetResult

                If Me.txtCurp.TextLength = 18 Then
                    ' The new value keeps its own first 4 and last 8 characters and takes the old
                    ' birth date; for example, new "WXYZ010203HDFABC09" with old
                    ' "ABCD900115HDFXYZ01" becomes "WXYZ900115HDFABC09". Setting Text raises this
                    ' handler again.
                    Me.txtCURPNuevo.Text = Me.txtCURPNuevo.Text.Substring(0, 4) & Me.txtCurp.Text.Substring(4, 6) & Me.txtCURPNuevo.Text.Substring(10, 8)
                End If

            End If
        End If

    End Sub

    Private Sub btnLookUpCURP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLookUpCURP.Click
        Dim buscarNiniCURP As New frmBuscaNinoCurp
        buscarNiniCURP.Owner = Me
        ' The dialog is modal, so focus moves to txtCurp only after it closes.
        buscarNiniCURP.ShowDialog()
        txtCurp.Focus()
    End Sub

    ''' <summary>
    ''' Returns True when the lookup finds a child with this CURP, or when the lookup fails (its
    ''' messages are then shown and left in dc).
    ''' </summary>
    Private Function ExisteCURP(ByVal curp As String) As Boolean
        Dim NinoDto As New BELDETOR.Dto.NinoDto
        NinoDto.sCURPNino = curp

        Dim expBuscarNino As New BELDETOR.Command.Expediente.ExpBuscarNinoCmd(NinoDto)
        Me.dc = expBuscarNino.Execute()
        If Me.dc.Count() > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(Me.dc) Then
                Me.dc.OrderBySeverity()
                Me.RedirectToErrorForm("Expediente", "- Cambiar CURP :", Me.dc)
                ExisteCURP = True
                Exit Function
            Else
                Me.RedirectToValidationForm("Expediente", "- Cambiar CURP :", Me.dc)
                ExisteCURP = True
                Exit Function
            End If
        Else

            NinoDto = expBuscarNino.GetResult

            ' A successful lookup that returns no object means no child holds this CURP.
            If NinoDto Is Nothing Then
                ExisteCURP = False
            Else
                ExisteCURP = True
            End If

        End If


    End Function

End Class
