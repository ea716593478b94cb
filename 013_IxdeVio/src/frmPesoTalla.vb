Imports BELDETOR.Dto
Imports BELDETOR.Dto.Expediente
Imports BELDETOR.Command.Expediente

''' <summary>
''' A child's weight and height (Consulta de Controles › Peso y Talla): the child is picked with
''' frmBuscaNinoCurp (which fills txtCurp and lblNombreNino of its owner), its measurements are
''' listed, and the medical verdict is recorded (frmDictamenMed, today, with the child's birth date).
''' The WHO tables (frmTablasOMS) open from here.
''' </summary>
Public Class frmPesoTalla

    Private ninoDto As NinoExtendedDto

    Private Sub CargarPesoTalla()
        Dim pesoTallaDto As New NinoTallaPesoDto
        pesoTallaDto.sCURPNino = txtCurp.Text.Trim

        Dim cmd As New ExpBuscarNinoTallaPesoCmd(pesoTallaDto)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            If BELDETOR.Framework.Exceptions.ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Peso y Talla", "- Buscar Peso y Talla :", dc)
            Else
                RedirectToValidationForm("Peso y Talla", "- Buscar Peso y Talla :", dc)
            End If
            Exit Sub
        End If
        ninoDto = cmd.GetResultDatosNino()
        dgvPesoTalla.AutoGenerateColumns = False
        dgvPesoTalla.DataSource = cmd.GetResult()
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Using frmBusca As New frmBuscaNinoCurp
            frmBusca.Owner = Me
            frmBusca.ShowDialog()
        End Using
        If txtCurp.Text.Trim <> "" Then CargarPesoTalla()
    End Sub

    Private Sub btnDictamen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDictamen.Click
        If ninoDto Is Nothing Then
            MsgBox("Falta menor por seleccionar", MsgBoxStyle.OkOnly, "Dictamen Médico")
            Exit Sub
        End If
        Dim frm As New frmDictamenMed
        frm.lblCURPServer.Text = ninoDto.sCURPNino
        frm.lblNombreServer.Text = lblNombreNino.Text
        frm.dtFechaNacimiento.Value = ninoDto.dFechaNacimiento.Value
        frm.dtFecha.Value = Date.Today
        frm.ShowDialog(Me)
    End Sub

    Private Sub btnTablasOMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTablasOMS.Click
        Dim frm As New frmTablasOMS
        frm.MdiParent = Me.MdiParent
        frm.Show()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

End Class
