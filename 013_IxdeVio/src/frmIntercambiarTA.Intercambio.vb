' Drives the meal-time swap screen for the developed menu plan (minuta desarrollada) selected in
' the grid. btnGuardarCambiosTA checks the locked menu's calorie label against the chosen meal
' time's range. If it fits, it stages a pending swap in one of three form fields: Desayuno, Comida
' or Merienda. Each staged swap holds the row ID, the meal time and the locked menu number.
' btnGuardarCambiosMD runs the staged swaps as commands and then writes exchange status 1, while
' btnGuardarSinIntercambio writes status 2 without swapping, and both reload the grid and then
' reset the screen through btnLimpiar_Click. Every command wrapper stores its errors in the shared
' _listaErrores, opens the error or validation form when there are any, and then returns Nothing,
' so callers check either that list or the returned value. Other handlers read grid cells by
' column position, so they depend on the column order built in
' LlenarDataGridViewMinutasDesarrolladas.
Option Compare Text

Imports BELDETOR.Command.Placa.IntercambiarTiemposAlimentacion
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Dto

Partial Public Class frmIntercambiarTA
    Inherits AbstractForm

    ''' <summary>
    ''' Checks and stages one swap for the currently locked menu and selected meal time; nothing is
    ''' written to the server here, only the pending field for that meal time and the state of the
    ''' buttons.
    ''' </summary>
    Private Sub btnGuardarCambiosTA_Click(sender As Object, e As EventArgs) Handles btnGuardarCambiosTA.Click

        ' Column 4 is the hidden F.A column (bFrutaAsignada), so a plan that already has fruit
        ' assigned is refused before any calorie check.
        If dgvMinutasDesarrolladas.SelectedRows(0).Cells(4).Value = False Then
            Dim idHorarioAlimentacion As Int32 = cbxTiemposAlimentacion.SelectedValue


            ' _listaHorariosAlimentacionRegimen must hold exactly one entry for the selected meal
            ' time; Single throws if there is none or more than one, and the lookup runs twice,
            ' once for each bound.
            Dim rango As Int32 = _listaHorariosAlimentacionRegimen.Single(Function(x) x.iCveHorarioAlimentacion = idHorarioAlimentacion).iKilocaloriasMinimo
            Dim rangoMaximo As Int32 = _listaHorariosAlimentacionRegimen.Single(Function(x) x.iCveHorarioAlimentacion = idHorarioAlimentacion).iKilocaloriasMaximo

            ' Searches nested controls of tlpMenus for the label whose name is the prefix plus the
            ' locked menu number, for example the prefix followed by 3 for menu 3; Single requires
            ' exactly one such label.
            Dim strKilocaloriasMenu As String = tlpMenus.Controls.Find(NombreLblKilocaloriasMenu & _numeroActualMenuBloqueado, True).Single.Text
            ' Strips the label prefix and parses the rest, so "Kilocalorías: 550.5" gives 550.5;
            ' Convert.ToDecimal uses the current culture and throws FormatException if what
            ' remains is not a number.
            Dim kilocaloriasMenu As Decimal = Convert.ToDecimal(strKilocaloriasMenu.Replace("Kilocalorías: ", String.Empty))

            ' The accepted calorie total is the meal time's minimum to maximum, with both ends included.
            ' A meal time with no limits set (0 to 0, such as TOMA) keeps the range 0 to 10000.
            If rango = 0 And rangoMaximo = 0 Then rangoMaximo = 10000
            ' Example: with minimum 400 and maximum 600, a menu of 550 is accepted and one of 620
            ' goes to the rejection branch; with limits 0 and 0 any value from 0 to 10000 passes.
            If kilocaloriasMenu >= rango And kilocaloriasMenu <= rangoMaximo Then
                ' Locking the grid and the diet combo keeps every staged swap tied to this plan
                ' row and diet until btnLimpiar_Click or a save enables them again.
                dgvMinutasDesarrolladas.Enabled = False
                cbxRegimenes.Enabled = False

                Dim iCveMinutaDesarrollada = CInt(dgvMinutasDesarrolladas.SelectedRows(0).Cells(0).Value)
                Dim iCveHorarioAlimentacion As Integer = cbxTiemposAlimentacion.SelectedValue
                ' The text of the chosen combo item decides which pending field is filled; the
                ' cast requires the combo's items to be Pca_BaseDto(Of Integer).
                Dim strHorarioAlimentacion = DirectCast(cbxTiemposAlimentacion.SelectedItem, Pca_BaseDto(Of Integer)).Descripcion

                ' Option Compare Text makes these matches case-insensitive; any other description
                ' stages nothing, yet the menu is still marked and the save button is still
                ' enabled below.
                Select Case strHorarioAlimentacion
                    Case "Desayuno"
                        ' A new object replaces any earlier one, so staging the same meal time
                        ' twice keeps only the latest menu choice.
                        _intercambioTiempoAlimentacionDesayuno = New Pca_IntercambioTiempoAlimentacionDto()
                        _intercambioTiempoAlimentacionDesayuno.iCveMinutaDesarrollada = iCveMinutaDesarrollada
                        _intercambioTiempoAlimentacionDesayuno.iCveHorarioAlimentacion = iCveHorarioAlimentacion
                        _intercambioTiempoAlimentacionDesayuno.Pca_MenuDto = New Pca_MenuDto()
                        _intercambioTiempoAlimentacionDesayuno.Pca_MenuDto.iConsecutivo = Me._numeroActualMenuBloqueado
                    Case "Comida"
                        _intercambioTiempoAlimentacionComida = New Pca_IntercambioTiempoAlimentacionDto()
                        _intercambioTiempoAlimentacionComida.iCveMinutaDesarrollada = iCveMinutaDesarrollada
                        _intercambioTiempoAlimentacionComida.iCveHorarioAlimentacion = iCveHorarioAlimentacion
                        _intercambioTiempoAlimentacionComida.Pca_MenuDto = New Pca_MenuDto()
                        _intercambioTiempoAlimentacionComida.Pca_MenuDto.iConsecutivo = Me._numeroActualMenuBloqueado
                    Case "Merienda"
                        _intercambioTiempoAlimentacionMerienda = New Pca_IntercambioTiempoAlimentacionDto()
                        _intercambioTiempoAlimentacionMerienda.iCveMinutaDesarrollada = iCveMinutaDesarrollada
                        _intercambioTiempoAlimentacionMerienda.iCveHorarioAlimentacion = iCveHorarioAlimentacion
                        _intercambioTiempoAlimentacionMerienda.Pca_MenuDto = New Pca_MenuDto()
                        _intercambioTiempoAlimentacionMerienda.Pca_MenuDto.iConsecutivo = Me._numeroActualMenuBloqueado
                End Select

                ' Marks the chosen meal time of the locked menu against the selected plan on
                ' screen; btnLimpiar_Click reverses this for all three meal times.
                MarcarMenuIntercambioMinutaDesarrollada(Me._numeroActualMinutaSeleccionada, strHorarioAlimentacion, Me._numeroActualMenuBloqueado)

                ' Saving and clearing become possible only after at least one staging has passed
                ' the calorie check.
                btnGuardarCambiosMD.Enabled = True
                btnLimpiar.Enabled = True
            Else

                MsgBox("No es posible guardar los cambios debido a que el aporte calórico no corresponde, por favor realice los ajustes necesarios", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)

                ' Makes the same call on the locked menu that btnLimpiar_Click makes, but leaves
                ' _numeroActualMenuBloqueado set.
                BloquearDesbloquearMenu(Me._numeroActualMenuBloqueado, True)

                ' Loads the menus served in the previous planning for the selected meal time; the
                ' wrapper returns Nothing when the command reports errors, which is why the result
                ' is checked before use.
                Dim objetoMenusServidosPlaneacionAnterior = ObtenerMenusServidosPlaneacionAnteriorl(cbxTiemposAlimentacion.SelectedValue)

                If objetoMenusServidosPlaneacionAnterior IsNot Nothing Then
                ' Menus from both the sequence list and the non-sequence list get the same call
                ' with False, one per consecutive number.
                Dim listaMenusServidosPlaneacionAnteriorSecuencia = objetoMenusServidosPlaneacionAnterior.GetResultMenusServidosPlaneacionInmediataAnteriorSecuencia()
                For Each mn As Pca_MenuDto In listaMenusServidosPlaneacionAnteriorSecuencia
                    BloquearDesbloquearMenu(mn.iConsecutivo, False)
                Next


                Dim listaMenusServidosPlaneacionAnteriorNoSecuencia = objetoMenusServidosPlaneacionAnterior.GetResultMenusServidosPlaneacionInmediataAnteriorNoSecuencia()
                For Each mn As Pca_MenuDto In listaMenusServidosPlaneacionAnteriorNoSecuencia
                    BloquearDesbloquearMenu(mn.iConsecutivo, False)
                Next
                End If

                ' Staging stays disabled after a failed calorie check until something else enables
                ' this button again.
                btnGuardarCambiosTA.Enabled = False
            End If
        Else
            MsgBox("No es posible intercambiar tiempos de alimentación en la Minuta Desarrollada Seleccionada debido a que esta ya cuenta con frutas asignadas para agua y platillo.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End If

        ' Focus goes back to the menu panel whatever branch ran.
        tlpMenus.Select()
        tlpMenus.Focus()
    End Sub

    ''' <summary>
    ''' Resets the screen: drops every staged swap, undoes the markings and restores the enabled
    ''' state of the controls; both save handlers call it after a successful save.
    ''' </summary>
    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs) Handles btnLimpiar.Click
        ' A value of 0 means no menu is locked, so the call and the reset run only when one is.
        If Me._numeroActualMenuBloqueado > 0 Then
            BloquearDesbloquearMenu(Me._numeroActualMenuBloqueado, True)
            Me._numeroActualMenuBloqueado = 0
        End If

        ' All three meal times are unmarked regardless of which were staged;
        ' _numeroActualMinutaSeleccionada itself is left unchanged.
        If Me._numeroActualMinutaSeleccionada > 0 Then
            DesmarcarMenuIntercambioMinutaDesarrollada(Me._numeroActualMinutaSeleccionada, "Desayuno")
            DesmarcarMenuIntercambioMinutaDesarrollada(Me._numeroActualMinutaSeleccionada, "Comida")
            DesmarcarMenuIntercambioMinutaDesarrollada(Me._numeroActualMinutaSeleccionada, "Merienda")
            Me._intercambioTiempoAlimentacionDesayuno = Nothing
            Me._intercambioTiempoAlimentacionComida = Nothing
            Me._intercambioTiempoAlimentacionMerienda = Nothing
        End If

        dgvMinutasDesarrolladas.Enabled = True
        cbxRegimenes.Enabled = True
        btnGuardarCambiosTA.Enabled = False
        btnGuardarCambiosMD.Enabled = False

        tlpMenus.Select()
        tlpMenus.Focus()
    End Sub

    ''' <summary>
    ''' Opens the preview for the selected diet over the plans listed in the grid, as a modal dialog
    ''' owned by this form.
    ''' </summary>
    Private Sub btnVistaPrevia_Click(sender As Object, e As EventArgs) Handles btnVistaPrevia.Click
        ' Value 0 is the "Seleccionar..." placeholder inserted by
        ' LlenarComboBoxRegimenesAlimenticios, so the preview needs a real diet.
        If CInt(cbxRegimenes.SelectedValue) > 0 Then
            Dim frmPreviewMenuMod = New frmPreviewMenuModificado()
            frmPreviewMenuMod.RegimenAlimenticio = CInt(cbxRegimenes.SelectedValue)
            ' The range is the hidden ID (column 0) of the first and last rows in the grid's
            ' current order.
            frmPreviewMenuMod.MinutaInicial = dgvMinutasDesarrolladas.Rows(0).Cells(0).Value
            frmPreviewMenuMod.MinutalFinal = dgvMinutasDesarrolladas.Rows(dgvMinutasDesarrolladas.Rows.Count - 1).Cells(0).Value
            frmPreviewMenuMod.Owner = Me
            frmPreviewMenuMod.ShowDialog()
        Else
            MsgBox("Seleccione un Régimen Alimenticio Valido.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End If
    End Sub

    ''' <summary>
    ''' Any change of selected plan sends the diet combo back to its first item, the placeholder, so
    ''' a diet must be chosen again for each plan.
    ''' </summary>
    Private Sub dgvMinutasDesarrolladas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvMinutasDesarrolladas.SelectionChanged
        If dgvMinutasDesarrolladas.SelectedRows.Count > 0 Then
            If cbxRegimenes.Items.Count > 0 Then
                cbxRegimenes.SelectedIndex = 0
            End If

        End If
    End Sub

    ''' <summary>
    ''' Records the selected plan as saved without swaps (status 2) after a confirmation that lists
    ''' any staged swaps, which are then discarded by btnLimpiar_Click.
    ''' </summary>
    Private Sub btnGuardarSinIntercambio_Click(sender As Object, e As EventArgs) Handles btnGuardarSinIntercambio.Click

        If dgvMinutasDesarrolladas.SelectedRows(0).Cells(4).Value = False Then
            ' Column 5 is E.I; the comparison sits inside CStr, whose "True" or "False" text the
            ' If converts back to Boolean, so only a plan already shown as "C.I" is refused and
            ' one with "S.I" or a blank status can be saved again.
            If CStr(dgvMinutasDesarrolladas.SelectedRows(0).Cells(5).Value <> "C.I") Then
                Dim mensaje As String = String.Empty
                ' The staged swaps are only listed so the user sees what will be lost; none of
                ' them is executed on this path.
                If _intercambioTiempoAlimentacionDesayuno IsNot Nothing Or _intercambioTiempoAlimentacionComida IsNot Nothing Or _intercambioTiempoAlimentacionMerienda IsNot Nothing Then
                    mensaje = "La minuta desarrollada seleccionada le ha indicado los siguientes intercambios:" + Environment.NewLine

                    If _intercambioTiempoAlimentacionDesayuno IsNot Nothing Then
                        mensaje += " Desayuno del Menú: " & _intercambioTiempoAlimentacionDesayuno.Pca_MenuDto.iConsecutivo & Environment.NewLine
                    End If
                    If _intercambioTiempoAlimentacionComida IsNot Nothing Then
                        mensaje += " Comida del Menú: " & _intercambioTiempoAlimentacionComida.Pca_MenuDto.iConsecutivo & Environment.NewLine
                    End If
                    If _intercambioTiempoAlimentacionMerienda IsNot Nothing Then
                        mensaje += " Merienda del Menú: " & _intercambioTiempoAlimentacionMerienda.Pca_MenuDto.iConsecutivo & Environment.NewLine
                    End If
                End If
                mensaje += "La minuta desarrollada seleccionada se guardara sin intercambios de tiempos de alimentación. ¿Desea continuar? "

                Dim resp = (MessageBox.Show(mensaje, "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1))

                If resp = DialogResult.Yes Then
                    ' The row index is captured before the grid is refilled, because the refill
                    ' replaces every row and the selection.
                    Dim selectedIndex As Int32 = dgvMinutasDesarrolladas.SelectedRows(0).Index
                    Dim iCveMinutaDesarrollada = CInt(dgvMinutasDesarrolladas.SelectedRows(0).Cells(0).Value)
                    ' Status 2 is shown as "S.I" in the refilled grid.
                    Dim minutasDesarrolladas = ActualizarMinutaSinIntercambio(iCveMinutaDesarrollada, 2)
                    ' Nothing means the wrapper already opened the error or validation form, so
                    ' the screen is left as it was.
                    If minutasDesarrolladas Is Nothing Then Exit Sub

                    LlenarDataGridViewMinutasDesarrolladas(minutasDesarrolladas)

                    ' Calls BloquearDesbloquearMenu with False for the N° value (column 1) of
                    ' every refilled row.
                    For Each item As DataGridViewRow In dgvMinutasDesarrolladas.Rows
                        Dim numeroMenu As String = CStr(item.Cells(1).Value)
                        BloquearDesbloquearMenu(numeroMenu, False)
                    Next

                    ' Clearing runs after the refill so that the grid and the diet combo are
                    ' enabled again and the pending fields are emptied.
                    btnLimpiar_Click(sender, e)
                    ' Reselects the row at the same position, which assumes the refilled list
                    ' keeps the same order and count; the selection change also resets the diet
                    ' combo.
                    dgvMinutasDesarrolladas.Rows(selectedIndex).Selected = True

                    MsgBox("Los cambios se guardaron satisfactoriamente", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)

                End If

            Else
                MsgBox("No es posible realizar la operación, debido a que la minuta desarrollada seleccionada ya cuenta con intercambios de tiempos de alimentación.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            End If
        Else
            MsgBox("No es posible intercambiar tiempos de alimentación en la Minuta Desarrollada Seleccionada debido a que esta ya cuenta con frutas asignadas para agua y platillo.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End If

        tlpMenus.Select()
        tlpMenus.Focus()
    End Sub

    ''' <summary>
    ''' Commits the staged swaps after a confirmation, then marks the plan with status 1 and
    ''' rebuilds the screen while keeping the same row, diet and meal time selected.
    ''' </summary>
    Private Sub btnGuardarCambiosMD_Click(sender As Object, e As EventArgs) Handles btnGuardarCambiosMD.Click
        Dim mensaje As String = String.Empty

        ' When nothing is staged the confirmation is only "¿Desea continuar?" and a Yes still
        ' writes status 1.
        If _intercambioTiempoAlimentacionDesayuno IsNot Nothing Or _intercambioTiempoAlimentacionComida IsNot Nothing Or _intercambioTiempoAlimentacionMerienda IsNot Nothing Then
            mensaje = "La minuta desarrollada seleccionada le ha indicado los siguientes intercambios:" + Environment.NewLine

            If _intercambioTiempoAlimentacionDesayuno IsNot Nothing Then
                mensaje += " Desayuno del Menú: " & _intercambioTiempoAlimentacionDesayuno.Pca_MenuDto.iConsecutivo & Environment.NewLine
            End If
            If _intercambioTiempoAlimentacionComida IsNot Nothing Then
                mensaje += " Comida del Menú: " & _intercambioTiempoAlimentacionComida.Pca_MenuDto.iConsecutivo & Environment.NewLine
            End If
            If _intercambioTiempoAlimentacionMerienda IsNot Nothing Then
                mensaje += " Merienda del Menú: " & _intercambioTiempoAlimentacionMerienda.Pca_MenuDto.iConsecutivo & Environment.NewLine
            End If
        End If
        mensaje += "¿Desea continuar? "

        Dim resp = (MessageBox.Show(mensaje, "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1))

        If resp = DialogResult.Yes Then
            Me.Cursor = Cursors.WaitCursor

            ' Row and combo positions are captured before anything changes, since the refill and
            ' btnLimpiar_Click disturb all three.
            Dim selectedIndex As Int32 = dgvMinutasDesarrolladas.SelectedRows(0).Index
            Dim selectedIndexComboBoxRegimen As Int32 = cbxRegimenes.SelectedIndex
            Dim selectedIndexComboBoxHorarioAlimentacion As Int32 = cbxTiemposAlimentacion.SelectedIndex
            Dim iCveMinutaDesarrollada = CInt(dgvMinutasDesarrolladas.SelectedRows(0).Cells(0).Value)
            ' Swaps run in the fixed order breakfast, lunch, snack; each one reads the IDs stored
            ' when it was staged, not the current selection.
            If _intercambioTiempoAlimentacionDesayuno IsNot Nothing Then
                IntercambiarTiempoAlimentacion(_intercambioTiempoAlimentacionDesayuno.iCveMinutaDesarrollada, _intercambioTiempoAlimentacionDesayuno.iCveHorarioAlimentacion, _intercambioTiempoAlimentacionDesayuno.Pca_MenuDto.iConsecutivo)
                ' In a one-line If the colon puts both statements under Then, so the cursor is
                ' restored and the handler stops only on errors; swaps that already ran before the
                ' failing one stay applied.
                If Me._listaErrores.Count > 0 Then Me.Cursor = Cursors.Default : Exit Sub
            End If
            If _intercambioTiempoAlimentacionComida IsNot Nothing Then
                IntercambiarTiempoAlimentacion(_intercambioTiempoAlimentacionComida.iCveMinutaDesarrollada, _intercambioTiempoAlimentacionComida.iCveHorarioAlimentacion, _intercambioTiempoAlimentacionComida.Pca_MenuDto.iConsecutivo)
                If Me._listaErrores.Count > 0 Then Me.Cursor = Cursors.Default : Exit Sub
            End If
            If _intercambioTiempoAlimentacionMerienda IsNot Nothing Then
                IntercambiarTiempoAlimentacion(_intercambioTiempoAlimentacionMerienda.iCveMinutaDesarrollada, _intercambioTiempoAlimentacionMerienda.iCveHorarioAlimentacion, _intercambioTiempoAlimentacionMerienda.Pca_MenuDto.iConsecutivo)
                If Me._listaErrores.Count > 0 Then Me.Cursor = Cursors.Default : Exit Sub
            End If

            ' Status 1 is shown as "C.I". It is written after the swap commands run.
            Dim minutasDesarrolladas = ActualizarMinutaSinIntercambio(iCveMinutaDesarrollada, 1)
            If minutasDesarrolladas Is Nothing Then Me.Cursor = Cursors.Default : Exit Sub

            ' The grid is refilled here. The swaps above use the IDs stored in the pending
            ' objects, not the grid.
            LlenarDataGridViewMinutasDesarrolladas(minutasDesarrolladas)


            ' Calls BloquearDesbloquearMenu with False for the N° value of every refilled row, as
            ' the save-without-swap path does.
            For Each item As DataGridViewRow In dgvMinutasDesarrolladas.Rows
                Dim numeroMenu As String = CStr(item.Cells(1).Value)
                BloquearDesbloquearMenu(numeroMenu, False)
            Next

            btnLimpiar_Click(sender, e)
            dgvMinutasDesarrolladas.Rows(selectedIndex).Selected = True

            ' This comes after reselecting the row, because SelectionChanged has just reset the
            ' diet combo to the placeholder; restoring it afterwards brings the previous diet and
            ' meal time back.
            cbxRegimenes.SelectedIndex = selectedIndexComboBoxRegimen
            cbxTiemposAlimentacion.SelectedIndex = selectedIndexComboBoxHorarioAlimentacion

            Me.Cursor = Cursors.Default

            MsgBox("Los cambios se guardaron satisfactoriamente", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)

        End If
    End Sub

    ''' <summary>
    ''' Runs the command that loads the plans and diets for this screen; it returns the command so
    ''' the caller can read its results, or Nothing after showing the errors.
    ''' </summary>
    Private Function ObtenerCmdInformacionInicial() As PlacaObtenerMinutasDesarrolladasRegimenesIntTieAliCmd
        Dim cmd As New PlacaObtenerMinutasDesarrolladasRegimenesIntTieAliCmd()
        Me._listaErrores = cmd.Execute
        If Me._listaErrores.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(Me._listaErrores) Then
                '-------------------------------------------------------------------------------------- 
                '- Si existen errores fatales es necesario sacar a la persona de la ventana (a la que 
                '- se haya enviado) y llevarlo a la ventana de errores o mensajes.
                '-------------------------------------------------------------------------------------- 
                '- Primero se ordenan los errores para que la ventana de errores los muestre 
                '- adecuadamente.
                Me._listaErrores.OrderBySeverity()
                ' Fatal errors go to the error form; any other non-empty list goes to the
                ' validation form.
                RedirectToErrorForm("Intercambio de tiempos de alimentación",
                                    "- Obtiene las minutas Desarrolladas para el Intercambio de tiempos de alimentación :",
                                    Me._listaErrores)
            Else
                RedirectToValidationForm("Intercambio de tiempos de alimentación",
                                         "- Obtiene las minutas Desarrolladas para el Intercambio de tiempos de alimentación :",
                                         Me._listaErrores)
            End If
        Else
            '- Si no existe ningún error se regresa el comando con la información
            Return cmd
        End If
    End Function

    ''' <summary>
    ''' Runs the command that loads the schedules, menus and swaps for one diet and returns it, or
    ''' Nothing after redirecting on errors.
    ''' </summary>
    Private Function ObtenerCmdHorariosMenusIntercambiosRegimenAlimenticio(ByVal iCveCatRegimenAlimenticio As Integer) As PlacaObtenerHorariosMenusIntercambiosRegimenCmd
        ' CType to Int16 throws OverflowException for a diet ID above 32767 or below -32768.
        Dim cmd As New PlacaObtenerHorariosMenusIntercambiosRegimenCmd(CType(iCveCatRegimenAlimenticio, Int16))

        Me._listaErrores = cmd.Execute
        If Me._listaErrores.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(Me._listaErrores) Then
                '-------------------------------------------------------------------------------------- 
                '- Si existen errores fatales es necesario sacar a la persona de la ventana (a la que 
                '- se haya enviado) y llevarlo a la ventana de errores o mensajes.
                '-------------------------------------------------------------------------------------- 
                '- Primero se ordenan los errores para que la ventana de errores los muestre 
                '- adecuadamente.
                Me._listaErrores.OrderBySeverity()
                RedirectToErrorForm("Intercambio de tiempos de alimentación",
                                    "- Obtiene las minutas Desarrolladas para el Intercambio de tiempos de alimentación :",
                                    Me._listaErrores)
            Else
                RedirectToValidationForm("Intercambio de tiempos de alimentación",
                                         "- Obtiene las minutas Desarrolladas para el Intercambio de tiempos de alimentación :",
                                         Me._listaErrores)
            End If
        Else
            '- Si no existe ningún error se regresa el comando con la información
            Return cmd
        End If
    End Function

    ''' <summary>
    ''' Writes an exchange status for one plan and returns the refreshed plan list from the command;
    ''' both status 1 (after swaps) and status 2 (without swaps) go through here. It returns Nothing
    ''' on errors.
    ''' </summary>
    Private Function ActualizarMinutaSinIntercambio(ByVal iCveMinutaDesarrollada As Int32, ByVal iEstatusIntercambio As Integer) As List(Of Pca_MinutaDesarrolladaDto)
        ' The status is passed as given: 1 shows as "C.I" and 2 as "S.I" when the grid is rebuilt.
        Dim cmd As New PlacaActualizarMinutaSinIntercambioCmd(iCveMinutaDesarrollada, iEstatusIntercambio)

        Me._listaErrores = cmd.Execute
        If Me._listaErrores.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(Me._listaErrores) Then

                Me._listaErrores.OrderBySeverity()
                RedirectToErrorForm("Intercambio de tiempos de alimentación",
                                    "- Actualizar el estatus de intercambio de la Minuta Desarrollada sin intercanbio de Tiempo de alimentación. :",
                                    Me._listaErrores)
            Else
                RedirectToValidationForm("Intercambio de tiempos de alimentación",
                                         "- Actualizar el estatus de intercambio de la Minuta Desarrollada sin intercanbio de Tiempo de alimentación. :",
                                         Me._listaErrores)

            End If
        Else
            '- Si no existe ningún error se regresa el resultado
            Return cmd.GetResult
        End If
    End Function

    ''' <summary>
    ''' Runs the command that loads the menus served in the previous planning for one meal time and
    ''' returns it, so the caller can read its sequence and non-sequence lists; it returns Nothing
    ''' on errors.
    ''' </summary>
    Private Function ObtenerMenusServidosPlaneacionAnteriorl(ByVal iCveHorarioAlimentacion As Int32) As PlacaObtenerMenusServidosPlaneacionAnteriorCmd
        Dim cmd As New PlacaObtenerMenusServidosPlaneacionAnteriorCmd(iCveHorarioAlimentacion)

        Me._listaErrores = cmd.Execute
        If Me._listaErrores.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(Me._listaErrores) Then

                '-------------------------------------------------------------------------------------- 
                '- Si existen errores fatales es necesario sacar a la persona de la ventana (a la que 
                '- se haya enviado) y llevarlo a la ventana de errores o mensajes.
                '-------------------------------------------------------------------------------------- 
                '- Primero se ordenan los errores para que la ventana de errores los muestre 
                '- adecuadamente.
                Me._listaErrores.OrderBySeverity()
                RedirectToErrorForm("Intercambio de tiempos de alimentación",
                                    "- Obtener los Intercambios de Tiempos de Alimentación de la Planeación Actual y los menús servidos en la planeación inmediata anterior. :",
                                    Me._listaErrores)
            Else
                RedirectToValidationForm("Intercambio de tiempos de alimentación",
                                         "- Obtener los Intercambios de Tiempos de Alimentación de la Planeación Actual y los menús servidos en la planeación inmediata anterior. :",
                                         Me._listaErrores)
            End If
        Else
            '- Si no existe ningún error se regresa el comando con la información
            Return cmd
        End If
    End Function

    ''' <summary>
    ''' Runs one swap command for a plan, meal time and menu number and returns nothing, so callers
    ''' must read _listaErrores right after each call to detect failure.
    ''' </summary>
    Private Sub IntercambiarTiempoAlimentacion(ByVal iCveMinutaDesarrollada As Object, ByVal iCveHorarioAlimentacion As Object, ByVal iConsecutivo As Object)
        ' The Object arguments are converted with CType, so each must convert to Int32 or the call
        ' throws before the command runs.
        Dim cmd As New PlacaIntercambiarTiempoAlimentacionCmd(CType(iCveMinutaDesarrollada, Int32), CType(iCveHorarioAlimentacion, Int32), CType(iConsecutivo, Int32))

        Me._listaErrores = cmd.Execute
        If Me._listaErrores.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(Me._listaErrores) Then
                '-------------------------------------------------------------------------------------- 
                '- Si existen errores fatales es necesario sacar a la persona de la ventana (a la que 
                '- se haya enviado) y llevarlo a la ventana de errores o mensajes.
                '-------------------------------------------------------------------------------------- 
                '- Primero se ordenan los errores para que la ventana de errores los muestre 
                '- adecuadamente.
                Me._listaErrores.OrderBySeverity()
                RedirectToErrorForm("Intercambio de tiempos de alimentación",
                                    "- Intercambia los platillos de un horario alimenticio en una minuta desarrollada. :",
                                    Me._listaErrores)
            Else
                RedirectToValidationForm("Intercambio de tiempos de alimentación",
                                         "- Intercambia los platillos de un horario alimenticio en una minuta desarrollada. :",
                                         Me._listaErrores)
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from a plan list through a new DataTable bound as the DataSource; the
    ''' column order ID, N°, Día, Fec. Aplicación, F.A, E.I fixes the positions 0 to 5 used by
    ''' Cells(n) elsewhere.
    ''' </summary>
    Private Sub LlenarDataGridViewMinutasDesarrolladas(ByVal minutasDesarrolladas As List(Of Pca_MinutaDesarrolladaDto))
        Dim table As New DataTable

        ' ID stays in the table, hidden, because the handlers read it from column 0 as the plan
        ' key.
        Dim columnaId As New DataColumn("ID")
        columnaId.DataType = Type.GetType("System.String")
        table.Columns.Add(columnaId)

        Dim columnaNumMinuta As New DataColumn("N°")
        columnaNumMinuta.DataType = Type.GetType("System.String")
        table.Columns.Add(columnaNumMinuta)

        Dim columnaDiaSemana As New DataColumn("Día")
        columnaDiaSemana.DataType = Type.GetType("System.String")
        table.Columns.Add(columnaDiaSemana)

        Dim columnaFechaAplicacion As New DataColumn("Fec. Aplicación")
        columnaFechaAplicacion.DataType = Type.GetType("System.String")
        table.Columns.Add(columnaFechaAplicacion)

        Dim columnaEstatusFrutaAsignada As New DataColumn("F.A")
        columnaFechaAplicacion.DataType = Type.GetType("System.String")
        table.Columns.Add(columnaEstatusFrutaAsignada)

        Dim columnaEstatusIntercambio As New DataColumn("E.I")
        columnaNumMinuta.DataType = Type.GetType("System.String")
        table.Columns.Add(columnaEstatusIntercambio)

        For Each _minutaDesarrollada As Pca_MinutaDesarrolladaDto In minutasDesarrolladas
            Dim _fila As DataRow
            _fila = table.NewRow()
            _fila.Item("ID") = _minutaDesarrollada.iCveMinutaDesarrollada
            _fila.Item("N°") = _minutaDesarrollada.iNumeroMinuta

            ' dFechaAplicacion must have a value or .Value throws; only Monday to Friday get a
            ' name, so a weekend date leaves Día empty.
            Select Case _minutaDesarrollada.dFechaAplicacion.Value.DayOfWeek
                Case DayOfWeek.Monday
                    _fila.Item("Día") = "Lunes"
                Case DayOfWeek.Tuesday
                    _fila.Item("Día") = "Martes"
                Case DayOfWeek.Wednesday
                    _fila.Item("Día") = "Miércoles"
                Case DayOfWeek.Thursday
                    _fila.Item("Día") = "Jueves"
                Case DayOfWeek.Friday
                    _fila.Item("Día") = "Viernes"
            End Select

            ' F.A is hidden below but still read as Cells(4) to block plans that already have
            ' fruit assigned.
            _fila.Item("F.A") = _minutaDesarrollada.bFrutaAsignada
            _fila.Item("Fec. Aplicación") = _minutaDesarrollada.dFechaAplicacion.Value.ToShortDateString()

            ' Status 0 shows blank, 1 "C.I" (with swaps) and 2 "S.I" (without swaps); any other
            ' value leaves the cell empty.
            Select Case _minutaDesarrollada.iEstatusIntercambio
                Case 0
                    _fila.Item("E.I") = String.Empty
                Case 1
                    _fila.Item("E.I") = "C.I"
                Case 2
                    _fila.Item("E.I") = "S.I"
            End Select

            table.Rows.Add(_fila)

        Next

        ' Assigning the DataSource regenerates the grid columns, so the widths and styles below
        ' must be set again after every refill.
        dgvMinutasDesarrolladas.DataSource = table

        dgvMinutasDesarrolladas.Columns(0).Width = 40
        ' Hidden columns keep their position, so index 4 is still F.A and index 5 still E.I.
        dgvMinutasDesarrolladas.Columns(0).Visible = False

        dgvMinutasDesarrolladas.Columns(1).Width = 24
        dgvMinutasDesarrolladas.Columns(2).Width = 54
        dgvMinutasDesarrolladas.Columns(3).Width = 95
        dgvMinutasDesarrolladas.Columns(4).Width = 28

        dgvMinutasDesarrolladas.Columns(4).Visible = False

        dgvMinutasDesarrolladas.Columns(5).Width = 28
        dgvMinutasDesarrolladas.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        dgvMinutasDesarrolladas.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvMinutasDesarrolladas.Columns(4).ToolTipText = "Estado de Asignación de Frutas."

        dgvMinutasDesarrolladas.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvMinutasDesarrolladas.Columns(5).ToolTipText = "Estado de intercambio de tiempos de alimentación."

    End Sub


    ''' <summary>
    ''' Binds the diet combo with a "Seleccionar..." entry of ID 0 in front; the other handlers
    ''' treat index 0 or value 0 as no diet chosen.
    ''' </summary>
    Private Sub LlenarComboBoxRegimenesAlimenticios(ByVal regimenesAlimenticios As List(Of Pca_CatRegimenAlimenticioDto))

        Dim selectCompetenciasDto As New Pca_CatRegimenAlimenticioDto()
        selectCompetenciasDto.iCveCatRegimenAlimenticio = 0
        selectCompetenciasDto.cDescripcion = "Seleccionar..."

        ' Inserts into the caller's own list, which then also holds the placeholder at index 0.
        regimenesAlimenticios.Insert(0, selectCompetenciasDto)

        Me.cbxRegimenes.DataSource = regimenesAlimenticios
        Me.cbxRegimenes.DisplayMember = "cDescripcion"
        Me.cbxRegimenes.ValueMember = "iCveCatRegimenAlimenticio"

    End Sub

End Class
