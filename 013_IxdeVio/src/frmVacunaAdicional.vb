' Records an extra dose of an additional vaccine in a child's vaccination card. The caller sets
' the child's name, CURP and scheme key before showing the form. Load fills the vaccine list and
' runs the selection handler, which sets the dose label and the nuevaDosis flag. The save button
' runs that handler again before it builds the dose and card objects and sends them, with the
' flag, to the insert command.
Option Compare Text

Imports BELDETOR.Framework
Imports BELDETOR.Command
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Facade
Imports BELDETOR.Command.Expediente

Public Class frmVacunaAdicional

    Public sNombreNino As String
    Public sCURPNino As String
    Public iCveEsquemaVacunacion As Integer
    ''' <summary>
    ''' Kept as text and turned into a number with CInt when the catalogue is filtered by vaccine
    ''' type.
    ''' </summary>
    Private eCveVacunaAdicional As String = "3"
    ''' <summary>
    ''' Written by the selection handler and passed unchanged to the insert command; it is True only
    ''' when the search finds no existing dose for the chosen vaccine.
    ''' </summary>
    Private nuevaDosis As Boolean = False

#Region " Métodos "

    ''' <summary>
    ''' If the search returns any messages, the combo is left unbound, so its SelectedValue stays
    ''' Nothing and Load closes the form.
    ''' </summary>
    Public Sub CargarVacunaPorTipoCBox()
        Dim vacuna As New VacunaDto
        Dim ListaVacunas As New List(Of VacunaDto)
        Dim resultCmd As ExpBuscarVacunaCmd

        vacuna.iCveTipoVacuna = CInt(eCveVacunaAdicional)
        resultCmd = New ExpBuscarVacunaCmd(vacuna)
        dc = resultCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Registro de dosis de vacunas adicionales", "- Cargar Vacuna por Tipo :", dc)
            Else
                RedirectToValidationForm("Registro de dosis de vacunas adicionales", "- Cargar Vacuna por Tipo :", dc)
            End If
        Else
            ListaVacunas = resultCmd.GetResultVacunas
            ' The value and display members are set before DataSource, so the binding uses the key
            ' and description columns from the start.
            Me.cbVacuna.ValueMember = "sCveVacuna"
            Me.cbVacuna.DisplayMember = "sDescripcion"
            Me.cbVacuna.DataSource = ListaVacunas
        End If
    End Sub

#End Region

#Region " Eventos "

    Private Sub frmVacunaAdicional_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A blank CURP closes the form at once, because every search and insert needs the child's
        ' CURP.
        If sCURPNino.Trim.Length > 0 Then
            lblNombreNino.Text = sNombreNino

            CargarVacunaPorTipoCBox()
            ' With no additional vaccine in the catalogue there is nothing to register.
            If cbVacuna.SelectedValue Is Nothing Then
                MsgBox("No hay vacunas adicionales en el catálogo.", MsgBoxStyle.Information, "Registro de dosis de vacunas adicionales")
                Me.Close()
                Return
            End If
            ' Called directly so the dose label and flag match the first item before the user
            ' changes anything.
            cbVacuna_SelectedIndexChanged(sender, e)
            ' Limits the application date to today or earlier.
            dtFechaAplicacion.MaxDate = Date.Now.Date
        Else
            Me.Close()
        End If
    End Sub

    Private Sub cbVacuna_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbVacuna.SelectedIndexChanged

        Dim cartilla As New CartillaVacunacionDto
        Dim resultCmd As ExpBuscarDosisVAdicionalCmd

        cartilla.sCURPNino = sCURPNino
        ' The vaccine key is trimmed, so stray padding does not affect the search.
        cartilla.sCveVacuna = cbVacuna.SelectedValue.ToString.Trim
        cartilla.iCveEsquemaVacunacion = iCveEsquemaVacunacion

        resultCmd = New ExpBuscarDosisVAdicionalCmd(cartilla)

        dc = resultCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Registro de dosis de vacunas adicionales", "- Selección de vacuna :", dc)
            Else
                RedirectToValidationForm("Registro de dosis de vacunas adicionales", "- Selección de vacuna :", dc)
            End If
        Else
            'Registrar unica dosis   
            If cartilla.sCveVacuna = 16 Then
                nuevaDosis = False
                lblDosis.Text = "4"
            ElseIf cartilla.sCveVacuna = 17 Then
                nuevaDosis = False
                lblDosis.Text = "2"
            Else
                If resultCmd.GetResultExisteDosis Then
                    nuevaDosis = False
                Else
                    nuevaDosis = True
                End If
                ' For the other vaccines the label shows the maximum dose number that the search
                ' returns.
                lblDosis.Text = resultCmd.GetResultNumMaxDosis.ToString()
            End If
        End If
    End Sub

    Private Sub btnGenerarDosis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerarDosis.Click

        Dim textValidator As New TextValidator
        Dim mensajeError As String

        ' Any validation message stops the save before the confirmation prompt is shown.
        mensajeError = textValidator.HayErrores(Me)

        If Not (mensajeError.Trim = "") Then
            Exit Sub
        End If

        If MsgBox("¿Está seguro de registrar la aplicación de la dosis de la vacuna seleccionada?", MsgBoxStyle.YesNo, "Registro de dosis de vacunas adicionales") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Runs the selection logic again, so the dose number and flag come from fresh data just
        ' before the insert.
        cbVacuna_SelectedIndexChanged(sender, e)

        Dim dosis As New DosisDto
        Dim cartilla As New CartillaVacunacionDto
        Dim resultCmd As ExpInsertarVAdicionalCmd

        ' Both objects are reset with StartNullDto, so any field left unset here goes out in its
        ' reset state.
        dosis.StartNullDto()
        cartilla.StartNullDto()
        dosis.sCveVacuna = cbVacuna.SelectedValue.ToString.Trim
        dosis.sCveDosis = lblDosis.Text
        ' Months are set to zero, because an additional dose has no age-based schedule.
        dosis.siMeses = 0
        dosis.iCveEsquemaVacunacion = iCveEsquemaVacunacion
        '
        cartilla.sCURPNino = sCURPNino
        cartilla.sCveVacuna = cbVacuna.SelectedValue.ToString
        cartilla.sCveDosis = lblDosis.Text
        ' The same date is used as both the scheduled and the applied date.
        cartilla.dFechaProg = dtFechaAplicacion.Value
        cartilla.dFechaAplic = dtFechaAplicacion.Value
        cartilla.sObservaciones = txtObservaciones.Text
        cartilla.iCveEsquemaVacunacion = iCveEsquemaVacunacion

        '
        resultCmd = New ExpInsertarVAdicionalCmd(dosis, cartilla, nuevaDosis)

        dc = resultCmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Registro de dosis de vacunas adicionales", "- Generar Dosis :", dc)
            Else
                RedirectToValidationForm("Registro de dosis de vacunas adicionales", "- Generar Dosis :", dc)
            End If
        Else
            MsgBox("La dosis fué creada satisfactoriamente en la cartilla de vacunación del niño seleccionado.", MsgBoxStyle.Information, "Registro de dosis de vacunas adicionales")
            ' The form closes only on success. When errors are found, it stays open after the
            ' redirect.
            Me.Close()
        End If

    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

#End Region

End Class
