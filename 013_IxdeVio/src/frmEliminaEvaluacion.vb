' Windows form for deleting a child's evaluation. The child is chosen by CURP through a search
' dialog, and that child's deletable evaluations are listed in a grid. The selected evaluation is
' deleted only after a reason is entered. The search fills the grid by binding a DataTable built
' from command results. Deletion turns that table back into DTOs, sends the selected row's key
' fields to the delete command and reloads the grid. Both commands report problems through the dc
' collection, which sends fatal errors and validation messages to separate forms.
Option Compare Text
Imports System.Reflection
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Alarmas
Imports BELDETOR.Framework.Business.Exceptions
Imports BELDETOR.Framework.Dto
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Web
Imports IxdeVio.WebService
Imports BELDETOR.Command.EvDesarrollo
Public Class frmEliminaEvaluacion
    Inherits AbstractForm

    ''' <summary>
    ''' Clears the binding and the reason box but leaves btnEliminar as it is. Only CargaGrid
    ''' disables it, when the result is empty.
    ''' </summary>
    Private Sub LimpiaGrid()
        dgvEliminaEvaluacion.DataSource = Nothing
        dgvEliminaEvaluacion.Refresh()
        txtObservaciones.Text = ""
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        Try
            ' An exactly empty reason stops the delete before the confirmation prompt. Text made
            ' only of spaces is not rejected.
            If txtObservaciones.Text = "" Then
                MsgBox("Para eliminar la evaluación es necesario registrar su motivo. Gracias!")
                txtObservaciones.Focus()
                Exit Sub
            End If
            If MsgBox("¿Está seguro de que desea eliminar la evaluación?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim eval As New EvDProgramacionNinoExamenDto
                Dim evalDto As New EvDProgramacionNinoExamenDto
                Dim lstNino As New List(Of EvDProgramacionNinoExamenExtendedDto)

                ' Rebuilds a DTO for every row of the bound table. The list index therefore lines
                ' up with the DataTable row index used on the next line.
                lstNino = DataTableToLista(dgvEliminaEvaluacion.DataSource)
                ' The selected row's position in the DataTable is used as the position in the list,
                ' which DataTableToLista builds in DataTable row order.
                eval = lstNino(CType(dgvEliminaEvaluacion.DataSource, DataTable).Rows.IndexOf(CType(dgvEliminaEvaluacion.CurrentRow.DataBoundItem, DataRowView).Row))
                ' Sends a fresh DTO built from the selected row's keys. The CURP comes from the
                ' text box rather than from the row, and the reason text is added.
                With evalDto
                    .sCURPNino = txtCurp.Text
                    .sCveExamen = eval.sCveExamen
                    .dProgarmadoDel = eval.dProgarmadoDel
                    .dProgramadoAl = eval.dProgramadoAl
                    .iCveTipoEvaluacion = eval.iCveTipoEvaluacion
                    .iConsecutivo = eval.iConsecutivo
                    .dFechaAplicacion = eval.dFechaAplicacion
                    .bAplicado = 3
                    .sObservacionEliminada = txtObservaciones.Text
                End With

                Dim cmd As New EvDEliminarEvaluacionCmd(evalDto)
                dc = cmd.Execute()
                ' Any entry in dc, fatal or not, skips the success path, so the grid is left
                ' unchanged.
                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        RedirectToErrorForm("Eliminar Evaluación", "- Eliminar Evaluaciones :", dc)
                    Else
                        RedirectToValidationForm("Eliminar Evaluación", "- Eliminar Evaluaciones :", dc)
                    End If
                Else
                    ' Reloads with muestraMensaje False. Deleting the last evaluation then shows
                    ' no "no evaluation" popup, and CargaGrid disables the button.
                    LimpiaGrid()
                    MsgBox("Se ha eliminado la evaluación", vbInformation, "Elimina evaluación")
                    CargaGrid(False)
                End If
            End If

        Catch ex As Exception
            MsgBox("Error al eliminar: " + ex.ToString(), MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enables deletion once a real row is current. It never disables the button itself.
    ''' </summary>
    Private Sub dgvEliminaEvaluacion_CurrentCellChanged(sender As Object, e As EventArgs) Handles dgvEliminaEvaluacion.CurrentCellChanged
        If dgvEliminaEvaluacion.DataSource IsNot Nothing Then
            If dgvEliminaEvaluacion.CurrentRow IsNot Nothing Then
                If dgvEliminaEvaluacion.CurrentRow.Index >= 0 Then
                    btnEliminar.Enabled = True
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' muestraMensaje only decides whether an empty result shows a message box. The grid is cleared
    ''' and the button disabled either way.
    ''' </summary>
    Private Sub CargaGrid(muestraMensaje As Boolean)
        LimpiaGrid()

        Dim lstEvDPNinoExtDto As New List(Of EvDProgramacionNinoExamenExtendedDto)
        Dim evalDto As New EvDProgramacionNinoExamenDto
        evalDto.sCURPNino = txtCurp.Text
        Dim cmd As New EvDBuscarEvaluacionesEliminarCmd(evalDto)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Eliminar Evaluación", "- Carga Evaluaciones :", dc)
            Else
                RedirectToValidationForm("Eliminar Evaluación", "- Carga Evaluaciones :", dc)
            End If
        Else
            ' The command result is read only when no messages were returned.
            lstEvDPNinoExtDto = cmd.GetResult

            If lstEvDPNinoExtDto.Count <= 0 Then
                LimpiaGrid()
                If muestraMensaje = True Then
                    MsgBox("El menor no cuenta con la evaluación aplicada", vbOKOnly, "Elimina Evaluación")
                End If
                btnEliminar.Enabled = False
            Else
                ' Binds by name onto the designer's first five columns, which must exist. The
                ' other DataTable columns are not shown but stay in the table, where
                ' DataTableToLista needs them.
                dgvEliminaEvaluacion.AutoGenerateColumns = False
                Dim dt As DataTable = ListToTable(Of EvDProgramacionNinoExamenExtendedDto).ListToDatatable(lstEvDPNinoExtDto)
                dgvEliminaEvaluacion.Columns(0).DataPropertyName = "sDsTipoEvaluacion"
                dgvEliminaEvaluacion.Columns(1).DataPropertyName = "sDescripcionExamen"
                dgvEliminaEvaluacion.Columns(2).DataPropertyName = "dProgarmadoDel"
                dgvEliminaEvaluacion.Columns(3).DataPropertyName = "dProgramadoAl"
                dgvEliminaEvaluacion.Columns(4).DataPropertyName = "dFechaAplicacion"
                dgvEliminaEvaluacion.DataSource = dt
                dgvEliminaEvaluacion.Refresh()
            End If
        End If
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Try
            Dim frmCurp As New frmBuscaNinoCurp
            frmCurp.Owner = Me
            frmCurp.ShowDialog()
            ' The grid is reloaded only if txtCurp holds text after the dialog closes.
            If txtCurp.Text <> "" Then
                CargaGrid(True)
            End If

        Catch ex As Exception
            MsgBox("Error: " + ex.ToString(), MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Fills every public property of the DTO from the table column with the same name. A property
    ''' without a matching column makes DataRow.Item throw. Rows keep their table order, so list
    ''' item i comes from row i.
    ''' </summary>
    Public Shared Function DataTableToLista(ByVal tabla As DataTable) As List(Of EvDProgramacionNinoExamenExtendedDto)
        Dim lista As New List(Of EvDProgramacionNinoExamenExtendedDto)
        Dim objeto As EvDProgramacionNinoExamenExtendedDto
        For i As Integer = 0 To tabla.Rows.Count - 1
            Dim dtoType As Type = GetType(EvDProgramacionNinoExamenExtendedDto)
            objeto = New EvDProgramacionNinoExamenExtendedDto
            For Each prop As PropertyInfo In dtoType.GetProperties()
                prop.SetValue(objeto, ValorDefault(tabla.Rows(i).Item(prop.Name)), Nothing)
            Next
            lista.Add(objeto)
        Next
        Return lista
    End Function

    ''' <summary>
    ''' Turns DBNull into an empty string and passes any other value through unchanged.
    ''' </summary>
    Private Shared Function ValorDefault(ByVal objeto As Object) As Object
        If objeto Is DBNull.Value Then
            Return ""
        Else
            Return objeto
        End If
    End Function

End Class
