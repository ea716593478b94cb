' Runs add, update and delete of a person record from this form. Each button handler fills a new
' PersonaDto from the text boxes and builds a command around it. It then calls Execute and stores
' the result in dc. An empty result means success, so the user gets a message and the fields are
' cleared. Otherwise results with fatal errors are sorted by severity and sent to the error form,
' and the rest go to the validation form.
Option Compare Text

Imports System.Windows.Forms
Imports BELDETOR.Command

Public Class frmPersona

    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click

        Dim dto As BELDETOR.Dto.PersonaDto = New BELDETOR.Dto.PersonaDto
        Dim cmd As AccesoComun.AccesoComunInsertarPersonaCmd = New AccesoComun.AccesoComunInsertarPersonaCmd(dto)

        ' An empty OID is sent for a new person, so the identifier is not taken from the form on
        ' insert.
        dto.sOIDPersona = ""
        dto.sNombre = txtNombrePersona.Text
        dto.sAp_pat = txtAPaternoPersona.Text
        dto.sAp_mat = txtAMaternoPersona.Text
        dto.sEMail = txtEmailPersona.Text
        ' CDate parses the picker text under the current culture and throws InvalidCastException
        ' if the text is not a valid date.
        dto.dFechaAlta = CDate(dtFechaAltaPersona.Text)
        
        dc = cmd.Execute()
        ' Any entry at all counts as failure; only a count of zero reaches the success branch.
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                ' Sorting happens only on the fatal path, just before the entries are handed to
                ' the error form.
                dc.OrderBySeverity()
                RedirectToErrorForm("Agregar Personas", "- Agregar Persona :", dc)
            Else
                RedirectToValidationForm("Agregar Personas", "- Agregar Persona :", dc)
            End If
        Else
            MsgBox("Se agregó a " & txtNombrePersona.Text & " con éxito", MsgBoxStyle.Information, "Agregar Personas")
            LimpiaPersonas()
        End If
    End Sub

    ''' <summary>
    ''' Only the text boxes are reset; dtFechaAltaPersona keeps its value for the next entry.
    ''' </summary>
    Private Sub LimpiaPersonas()
        txtOIDPersona.Text = ""
        txtNombrePersona.Text = ""
        txtAPaternoPersona.Text = ""
        txtAMaternoPersona.Text = ""
        txtEmailPersona.Text = ""
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        Dim dto As BELDETOR.Dto.PersonaDto = New BELDETOR.Dto.PersonaDto
        Dim cmd As AccesoComun.AccesoComunEliminarPersonaCmd = New AccesoComun.AccesoComunEliminarPersonaCmd(dto)

        ' Deletion needs an OID already in the form; this check stops an empty key from reaching
        ' the command.
        If txtOIDPersona.Text = String.Empty Then
            MsgBox("Seleccione una persona existente para eliminar", MsgBoxStyle.Information, "Agregar Persona")
        Else
            dto.sOIDPersona = txtOIDPersona.Text
            dc = cmd.Execute()

            If dc.Count > 0 Then
                If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Agregar Personas", "- Eliminar Persona :", dc)
                Else
                    RedirectToValidationForm("Agregar Personas", "- Eliminar Persona :", dc)
                End If
            Else
                ' The name is read before LimpiaPersonas clears it, so the message still shows it.
                MsgBox(txtNombrePersona.Text & " ha sido eliminado", MsgBoxStyle.Information, "Agregar Persona")
                LimpiaPersonas()
            End If

        End If
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Dim dto As BELDETOR.Dto.PersonaDto = New BELDETOR.Dto.PersonaDto
        Dim cmd As AccesoComun.AccesoComunActualizarPersonaCmd = New AccesoComun.AccesoComunActualizarPersonaCmd(dto)

        ' The OID is taken as it is, with no empty check, unlike the delete handler.
        dto.sOIDPersona = txtOIDPersona.Text
        dto.sNombre = txtNombrePersona.Text
        dto.sAp_pat = txtAPaternoPersona.Text
        dto.sAp_mat = txtAMaternoPersona.Text
        dto.sEMail = txtEmailPersona.Text
        dto.dFechaAlta = CDate(dtFechaAltaPersona.Text)

        dc = cmd.Execute()
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Agregar Personas", "- Modificar Persona :", dc)
            Else
                RedirectToValidationForm("Agregar Personas", "- Modificar Persona :", dc)
            End If
        Else
            MsgBox("Se modificaron los datos de " & txtNombrePersona.Text & " con éxito", MsgBoxStyle.Information, "Agregar Persona")
            LimpiaPersonas()
        End If
    End Sub
End Class
