Imports BELDETOR.Dto
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Command.Expediente

''' <summary>
''' A child's vaccination card (Consulta de Controles › Inmunizaciones): the child is picked with
''' frmBuscaNinoCurp (which fills txtCurp and lblNombreNino of its owner), the card is listed, and the
''' selected dose is rescheduled (frmReprogramaVacuna) or an additional dose is registered
''' (frmVacunaAdicional).
''' </summary>
Public Class frmVacunacion

    ''' <summary>
    ''' Scheme key of the last card that loaded without messages. It is 0 until a card has loaded,
    ''' is passed on to frmVacunaAdicional, and stays unchanged when a load fails.
    ''' </summary>
    Private iCveEsquemaVacunacion As Integer

    ''' <summary>
    ''' Looks the card up by the trimmed CURP. On any message it returns before touching the grid or
    ''' iCveEsquemaVacunacion, so the previous card stays on screen.
    ''' </summary>
    Private Sub CargarCartilla()
        Dim cartillaDto As New CartillaVacunacionDto
        cartillaDto.sCURPNino = txtCurp.Text.Trim

        Dim cmd As New ExpBuscarCartillaCmd(cartillaDto)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Cartilla de Vacunación", "- Buscar Cartilla :", dc)
            Else
                RedirectToValidationForm("Cartilla de Vacunación", "- Buscar Cartilla :", dc)
            End If
            Exit Sub
        End If
        iCveEsquemaVacunacion = cmd.GetResultEsquemaVacunacion()
        ' The grid shows only the designer's columns, each reading its DataPropertyName from the
        ' bound items.
        dgvCartilla.AutoGenerateColumns = False
        dgvCartilla.DataSource = cmd.GetResultCartillaVacunacion()
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        ' Using disposes the search dialog once ShowDialog returns. Owner is set before the dialog
        ' is shown.
        Using frmBusca As New frmBuscaNinoCurp
            frmBusca.Owner = Me
            frmBusca.ShowDialog()
        End Using
        ' A cancelled search leaves txtCurp as it was, so an earlier child's card is reloaded, and
        ' an empty box loads nothing.
        If txtCurp.Text.Trim <> "" Then CargarCartilla()
    End Sub

    Private Sub btnReprogramar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReprogramar.Click
        ' The bound row item must be a CartillaVacunacionExtendedDto for the cast below to
        ' succeed.
        If dgvCartilla.CurrentRow Is Nothing Then Exit Sub
        Dim dosis As CartillaVacunacionExtendedDto = CType(dgvCartilla.CurrentRow.DataBoundItem, CartillaVacunacionExtendedDto)
        Dim frm As New frmReprogramaVacuna
        frm.sNombreMenor = lblNombreNino.Text
        frm.sDescVacuna = dosis.sDescripcion
        frm.sDescDosis = dosis.sDescDosis
        frm.sCveVacuna = dosis.sCveVacuna
        frm.sCveDosis = dosis.sCveDosis
        frm.sCURPNino = txtCurp.Text.Trim
        frm.ShowDialog(Me)
        ' Reloads after the dialog closes, however it was closed, so the grid shows any new date.
        CargarCartilla()
    End Sub

    Private Sub btnVacunaAdicional_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVacunaAdicional.Click
        Dim frm As New frmVacunaAdicional
        frm.sNombreNino = lblNombreNino.Text
        frm.sCURPNino = txtCurp.Text.Trim
        frm.iCveEsquemaVacunacion = iCveEsquemaVacunacion
        frm.ShowDialog(Me)
        ' Reloads only when a CURP is present; with an empty box the grid keeps what it had.
        If txtCurp.Text.Trim <> "" Then CargarCartilla()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

End Class
