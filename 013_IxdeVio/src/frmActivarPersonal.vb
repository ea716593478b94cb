Option Compare Text

Imports BELDETOR.Dto
Imports BELDETOR.Command.Personal
Imports BELDETOR.Framework.Exceptions

''' <summary>
''' Re-hire of a former staff member: the person is picked in frmBuscaPersonalBajaCurp (which
''' writes txtCURP, txtCategoria and txtSalaAtencion), and PersonalAceptarActivarCmd records the new
''' entry, reactivates the record and, when a room is chosen, assigns it.
''' </summary>
Public Class frmActivarPersonal

    Private Sub frmActivarPersonal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargarSalas()
    End Sub

    ''' <summary>
    ''' The rooms of the unit; the first entry (no room) leaves the person without one.
    ''' </summary>
    Private Sub CargarSalas()
        ' Rooms are looked up by the unit and delegation held in Constants, so the list shows only
        ' this unit's rooms.
        Dim salaDTO As New SalaExtendedDto
        salaDTO.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        salaDTO.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
        Dim buscarSalaCmd As New BELDETOR.Command.Inscripcion.InscripcionBuscarSalaCmd(salaDTO)
        dc = buscarSalaCmd.Execute()
        ' Any message in dc means the lookup failed. Fatal ones go to the error form sorted by
        ' severity, the rest to the validation form, and in both cases the combo is left with no
        ' data source.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reingreso de Personal", "- Cargar Salas :", dc)
            Else
                RedirectToValidationForm("Reingreso de Personal", "- Cargar Salas :", dc)
            End If
        Else
            Dim listSalas As List(Of SalaExtendedDto) = buscarSalaCmd.GetResult()
            ' This blank-key entry goes in at index 0, so it is the default selection and Aceptar
            ' sends an empty sCveNumeroSala unless the user picks a room.
            Dim ninguna As New SalaExtendedDto
            ninguna.sCveNumeroSala = ""
            ninguna.sDescripcion = "-- Sin sala --"
            listSalas.Insert(0, ninguna)
            cbSala.ValueMember = "sCveNumeroSala"
            cbSala.DisplayMember = "sDescripcion"
            cbSala.DataSource = listSalas
        End If
    End Sub

    Private Sub btnBuscaFolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscaFolio.Click
        ' The search runs modally, so Aceptar can only be clicked after it closes and its choice
        ' is in place.
        Dim frmBusca As New frmBuscaPersonalBajaCurp
        frmBusca.Owner = Me
        frmBusca.ShowDialog()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' A blank CURP means no person was picked, so nothing is sent.
        If txtCURP.Text.Trim = "" Then
            MsgBox("Seleccione al personal que reingresa.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        Dim personalDto As New PersonalDto
        personalDto.sCurp = txtCURP.Text.Trim
        ' CStr turns the combo's selected value into the room key; the no-room entry yields "".
        personalDto.sCveNumeroSala = CStr(cbSala.SelectedValue)

        Dim cmd As New PersonalAceptarActivarCmd(personalDto)
        dc = cmd.Execute()
        ' Errors are routed as in CargarSalas, and on failure the fields keep their values so the
        ' user can correct and retry.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Reingreso de Personal", "- Aceptar :", dc)
            Else
                RedirectToValidationForm("Reingreso de Personal", "- Aceptar :", dc)
            End If
        Else
            MsgBox("El personal fue reingresado.", MsgBoxStyle.Information, Me.Text)
            ' Clearing the CURP makes the next Aceptar stop at the blank check until another
            ' person is picked.
            txtCURP.Text = ""
            txtCategoria.Text = ""
            txtSalaAtencion.Text = ""
        End If
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

End Class
