' Handles the button, grid, combo and text-field events of the request-actions form. It loads a
' request by folio for viewing, editing or cancelling, or prepares a blank form for a new one.
' Child and insured photos are fetched through command objects, and any exceptions they return are
' sent to an error or validation form. The handlers share form state: the collection dc,
' btnAceptar.Tag as the marker of the pending action, Estado, and the cancellation controls, which
' each handler shows or hides first. Option Compare Text makes every string comparison here
' case-insensitive, including the Tag check, the CURP sex letter and Select Case on the closing
' month.
Option Compare Text

Imports System.Deployment.Application
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Security.Permissions
Imports System.ServiceProcess
Imports BELDETOR.Command
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util
Imports IxdeVio.Web.Service
Imports IxdeVio.Web.Service.Proxy.Inscripcion
Imports Neurotec.Images.WinForms
Imports Neurotec.Images

Partial Public Class frmAcciones
    Inherits AbstractForm

    ''' <summary>
    ''' Shows a request read-only: after ChecarFolio succeeds it applies HabilitarControles(1),
    ''' disables the tabs, refreshes the age, clears both pictures and reloads them from the photo
    ''' command.
    ''' </summary>
    Private Sub btnConsultar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConsultar.Click
        lblObservaCancela.Visible = False
        txtObservaCancela.Visible = False
        lblMotivoCancelacion.Visible = False
        cmbMotivoCancelacion.Visible = False

        If ChecarFolio() Then
            tcAcciones.SelectedTab = tbNino
            HabilitarControles(1)
            TabEnabled(False)
            CambiarEdad()
            picNino.Image = Nothing
            picAsegurado.Image = Nothing

            Dim ConsultaNino As New NinoDto
            Dim ConsultaAsegurado As New AseguradoDto

            ConsultaNino.sCURPNino = txtNCURP.Text
            ConsultaNino.sNSS = txtANSS.Text
            Dim foliocmd As New InscripcionBuscarFotoCmd(ConsultaNino)
            ' dc is replaced by the command's result, so its earlier contents are dropped; any
            ' entry at all means the photos are not shown.
            dc = foliocmd.Execute()

            If dc.Count > 0 Then
                ' Fatal entries are sorted by severity and sent to the error form; otherwise every
                ' entry is shown as a validation message.
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    Me.RedirectToErrorForm("Solicitudes", "- Consultar :", dc)
                Else
                    Me.RedirectToValidationForm("Solicitudes", "- Consultar :", dc)
                End If
            Else

                ConsultaNino = foliocmd.GetResultNino()

                ' A photo is shown only when its byte array exists and is non-empty; New Bitmap
                ' throws if the bytes are not a readable image, and nothing here catches it.
                If Not ConsultaNino.btFoto Is Nothing Then
                    If ConsultaNino.btFoto.Length > 0 Then
                        Dim ms As New MemoryStream(ConsultaNino.btFoto)
                        Dim bm As Bitmap
                        bm = New Bitmap(ms)
                        picNino.Image = bm
                    End If
                End If

                ConsultaAsegurado = foliocmd.GetResultAsegurado()
                If Not ConsultaAsegurado.btFoto Is Nothing Then
                    If ConsultaAsegurado.btFoto.Length > 0 Then
                        Dim ms As New MemoryStream(ConsultaAsegurado.btFoto)
                        Dim bm As Bitmap
                        bm = New Bitmap(ms)
                        picAsegurado.Image = bm
                    End If
                End If


                ' Calls the fingerprint-cancel handler directly so its reset also runs after each
                ' successful load.
                Me.btnCancelarHuella_Click(sender, e)

                ' If Constants.iCveEstatus is 5 or 1 the status-change button is disabled; for any
                ' other value the button keeps its current state and is not re-enabled.
                Dim listaEstatus As Int32() = {5, 1}
                If listaEstatus.Contains(Constants.iCveEstatus) Then
                    btnCambioEstado.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The fingerprint reader is turned off before the form closes.
    ''' </summary>
    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalir.Click
        DesactivarLectorHuella()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the first cell of the current row into txtFolio; the Rows.Count guard keeps
    ''' CurrentRow from being read on an empty grid.
    ''' </summary>
    Private Sub dgvSSolicitudes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dgvSSolicitudes.Click
        If dgvSSolicitudes.Rows.Count > 0 Then
            If dgvSSolicitudes.CurrentRow.Index >= 0 Then
                txtFolio.Text = CStr(dgvSSolicitudes.Item(0, dgvSSolicitudes.CurrentRow.Index).Value)
            End If
        End If
    End Sub

    Private Sub cbADelegacion_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbADelegacion.SelectedIndexChanged
        CargarUnidadMedicaCBox()
    End Sub

    ''' <summary>
    ''' After the user confirms, shows the reason and remarks controls with the remarks cleared and
    ''' the first reason selected, then marks btnAceptar with Tag "Cancelar". SelectedIndex 0 needs
    ''' the combo to hold at least one item.
    ''' </summary>
    Private Sub btnEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEliminar.Click

        If MsgBox("¿Está seguro de cancelar la solicitud seleccionada?", MsgBoxStyle.YesNo, "") = MsgBoxResult.Yes Then

            lblObservaCancela.Visible = True
            txtObservaCancela.Visible = True
            txtObservaCancela.Text = ""
            lblMotivoCancelacion.Visible = True
            cmbMotivoCancelacion.Visible = True
            cmbMotivoCancelacion.SelectedIndex = 0

            If ChecarFolio() Then
                tcAcciones.SelectedTab = tbNino
                CambiarEdad()
                btnAceptar.Tag = "Cancelar"
                btnAceptar.Enabled = True
            End If
        End If
    End Sub

    Private Sub btnLimpiar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLimpiar.Click
        LimpiarForma()
    End Sub

    ''' <summary>
    ''' Sets up a new request: EstatusAsegurado is taken from Estado through CShort, which throws if
    ''' Estado is not numeric. The NSS, CURP and tutor-type fields are unlocked here, while
    ''' Modificar locks them.
    ''' </summary>
    Private Sub btnAgregar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgregar.Click

        lblObservaCancela.Visible = False
        txtObservaCancela.Visible = False
        lblMotivoCancelacion.Visible = False
        cmbMotivoCancelacion.Visible = False

        EstatusAsegurado = CShort(Estado)
        txtANSS.Enabled = True
        txtNCURP.Enabled = True
        gbTipoTutor.Enabled = True
        TabEnabled(True)
        tcAcciones.SelectedTab = tbNino
        LimpiarForma()
        HabilitarControles(0)
        btnAceptar.Tag = "Agregar"
        btnAceptar.Enabled = True
        btnLimpiar.Enabled = True

        picNino.Image = Nothing
        picAsegurado.Image = Nothing

    End Sub

    Function ExisteConexion() As Boolean

        Dim req As HttpWebRequest
        req = WebRequest.Create(Constants.gsServerInscripcion)
        Try
            ' GetResponse throws for many failure statuses and for an unreachable server; the
            ' Catch turns every one into False, so True means only an HTTP 200 answer.
            req = WebRequest.Create(Constants.gsServerInscripcion)
            Dim resp As HttpWebResponse = req.GetResponse
            req.Abort()
            If resp.StatusCode = HttpStatusCode.OK Then
                Return (True)
            Else
                Return (False)
            End If

        Catch ex As Exception
            Return (False)
        End Try

    End Function

    ''' <summary>
    ''' Runs the download command and adds its exceptions to dc. If dc then has entries they go to
    ''' the error or validation form; otherwise the list of correctly processed requests, if not
    ''' empty, is shown in a modal dialog. Any other exception is shown in a message box.
    ''' </summary>
    Public Sub DescargaSolicitudes(ByVal asegDto As AseguradoDto, ByVal ninDto As NinoDto, ByVal empAseguradoDto As EmpresaAseguradoDto, ByVal solDto As SolicitudDto)

        Try
            Dim lstExceptions As New BELDETOR.Framework.Exceptions.ExceptionList
            Dim cmd As New DescargaSolicitudesCmd(asegDto, ninDto, empAseguradoDto, solDto)
            lstExceptions = cmd.Execute()

            ' Entries are appended, not replaced, so anything still in dc from an earlier handler
            ' is reported along with them.
            For Each ex As BELDETOR.Framework.Exceptions.AbstractException In lstExceptions
                dc.Add(ex)
            Next

            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    Me.RedirectToErrorForm("S I A G ", "- Descarga solicitudes :", dc)
                Else
                    Me.RedirectToValidationForm("S I A G", "- Descarga solicitudes :", dc)
                End If
            ElseIf cmd.GetListaCorrectas().Count > 0 Then
                Dim frmProcesadas As New frmListaSolicitudesProcesadas(cmd.GetListaCorrectas())
                frmProcesadas.ShowDialog(Me)
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
        End Try

    End Sub


    ''' <summary>
    ''' Opens a request for editing. It validates it through the modify command, limits the
    ''' inscription date, locks the identity fields and then reloads the photos as Consultar does.
    ''' </summary>
    Private Sub btnModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnModificar.Click

        lblObservaCancela.Visible = False
        txtObservaCancela.Visible = False
        lblMotivoCancelacion.Visible = False
        cmbMotivoCancelacion.Visible = False

        If ChecarFolio() Then

            HabilitarControles(1)
            tcAcciones.SelectedTab = tbNino
            btnAceptar.Tag = "Modificar"
            btnAceptar.Enabled = True
            TabEnabled(True)

            Dim ninoCmd As New NinoDto
            Dim solCmd As New SolicitudExtendedDto
            ninoCmd.sCURPNino = txtNCURP.Text
            solCmd.iRedictaminacion = 0
            Dim folioCmd As New InscripcionModificarSolicitudCmd(ninoCmd)
            dc = folioCmd.Execute()

            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    Me.RedirectToErrorForm("Solicitudes", "- Modificar :", dc)
                Else
                    Me.RedirectToValidationForm("Solicitudes", "- Modificar :", dc)
                End If
            Else 'No hubo validaciones
                'Si tiene estado de validado no se permita modificar la fecha de solicitud
                If CDbl(Estado) = 3 Then
                    dtSFechaInscripcion.Enabled = False
                End If

                ninoCmd = folioCmd.GetResultNino()
                If btnAceptar.Tag = "Modificar" Then
                    ' The child's birth date becomes the earliest selectable inscription date.
                    ' dFechaNacimiento is nullable, so .Value throws when it is empty, and this
                    ' line is outside the Try below.
                    Me.dtSFechaInscripcion.MinDate = ninoCmd.dFechaNacimiento.Value
                    Me.gbSFechaSolicitud.Enabled = True
                End If


                solCmd = folioCmd.GetResultSolicitudExtended()

                '20120529 validar fechas de inscripcion
                ' aplica hasta que se cierre la unidad
                Try
                    ' Date limits apply only when a closing month, an inscription date, a room
                    ' count above zero and a last inscribed month are all present; otherwise the
                    ' date group stays enabled. And is not short-circuit, so every condition is
                    ' evaluated.
                    If solCmd.sMesCierre <> "" And Not IsDBNull(ninoCmd.dFechaInscripcion) And solCmd.iCountSalas > 0 And solCmd.sUltimoMesInscrito <> "" And Not IsDBNull(ninoCmd.dFechaNacimiento) Then

                        Dim Cadena As String = (solCmd.sMesCierre)
                        ' sMesCierre is read as yyyyMM: the first four characters give the year,
                        ' the rest give the month, and the day is that month's last. For example,
                        ' "200702" becomes 28 Feb 2007. A malformed string throws and is caught
                        ' below.
                        Dim dtMesCierre As New Date(Integer.Parse(Cadena.Substring(0, 4)), Integer.Parse(Cadena.Substring(4)), Date.DaysInMonth(Integer.Parse(Cadena.Substring(0, 4)), Integer.Parse(Cadena.Substring(4))))

                        Dim dFechaInscripcion As Date = ninoCmd.dFechaInscripcion
                        Dim dFechaNacimiento As Date = ninoCmd.dFechaNacimiento
                        Dim iContador As Integer = solCmd.iCountSalas
                        Dim sUltimoMesInscrito As String = solCmd.sUltimoMesInscrito

                        ' Three closing months call validaFechasInscripcion with the first day of
                        ' the next month and its yyyyMM text, plus 1 Mar 2007 in every case. For
                        ' example, "200701" passes 1 Feb 2007 and "200702". In those three cases
                        ' gbSFechaSolicitud keeps the state set above unless that routine changes
                        ' it.
                        Select Case Cadena
                            Case "200702"
                                validaFechasInscripcion(dFechaInscripcion, iContador, sUltimoMesInscrito, dtMesCierre, dFechaNacimiento, New Date(2007, 3, 1), "200703", New Date(2007, 3, 1))

                            Case "200701"
                                validaFechasInscripcion(dFechaInscripcion, iContador, sUltimoMesInscrito, dtMesCierre, dFechaNacimiento, New Date(2007, 2, 1), "200702", New Date(2007, 3, 1))

                            Case "200612"
                                validaFechasInscripcion(dFechaInscripcion, iContador, sUltimoMesInscrito, dtMesCierre, dFechaNacimiento, New Date(2007, 1, 1), "200701", New Date(2007, 3, 1))

                            Case Else
                                ' For every other month, the Boolean returned by
                                ' validaFechaInscripcionConCierre enables or disables the date
                                ' group.
                                gbSFechaSolicitud.Enabled = validaFechaInscripcionConCierre(dFechaInscripcion, dtMesCierre, dFechaNacimiento)

                        End Select

                    Else
                        gbSFechaSolicitud.Enabled = True
                    End If
                Catch ex As Exception
                    ' On a parse or validation failure the message is shown and the handler goes
                    ' on, so the date group keeps whatever state it had.
                    MsgBox("Error en validacion de Fechas de inscripcion: " & ex.Message, MsgBoxStyle.OkOnly, "Solicitudes")

                End Try
                ' fin de validar fechas de inscripcion
                txtANSS.Enabled = False
                ' The child's identity (NSS, CURP, tutor type) cannot change once a request
                ' exists.
                txtNCURP.Enabled = False
                gbTipoTutor.Enabled = False

                ' Estado 3, the validated state in the comment above, also freezes the birth date;
                ' CDbl throws if Estado is not numeric.
                If CDbl(Estado) = 3 Then
                    dtNFechaNacimiento.Enabled = False
                End If

                CambiarEdad()

                picNino.Image = Nothing
                picAsegurado.Image = Nothing

                Dim ConsultaNino As New NinoDto
                Dim ConsultaAsegurado As New AseguradoDto

                ConsultaNino.sCURPNino = txtNCURP.Text
                ConsultaNino.sNSS = txtANSS.Text
                Dim fotoCmd As New InscripcionBuscarFotoCmd(ConsultaNino)
                ' dc is overwritten again, which loses nothing because this branch runs only when
                ' the modify command returned no entries.
                dc = fotoCmd.Execute()

                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        Me.RedirectToErrorForm("Solicitudes", "- Modificar :", dc)
                    Else
                        Me.RedirectToValidationForm("Solicitudes", "- Modificar :", dc)
                    End If
                Else

                    ConsultaNino = fotoCmd.GetResultNino()

                    If Not ConsultaNino.btFoto Is Nothing Then
                        If ConsultaNino.btFoto.Length > 0 Then
                            Dim ms As New MemoryStream(ConsultaNino.btFoto)
                            Dim bm As Bitmap
                            bm = New Bitmap(ms)
                            picNino.Image = bm
                        End If
                    End If

                    ConsultaAsegurado = fotoCmd.GetResultAsegurado()
                    If Not ConsultaAsegurado.btFoto Is Nothing Then
                        If ConsultaAsegurado.btFoto.Length > 0 Then
                            Dim ms As New MemoryStream(ConsultaAsegurado.btFoto)
                            Dim bm As Bitmap
                            bm = New Bitmap(ms)
                            picAsegurado.Image = bm
                        End If
                    End If

                    Me.btnCancelarHuella_Click(sender, e)
                End If
            End If
        End If
    End Sub

    Private Sub btnNSolicitudInsc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNSolicitudInsc.Click

        If ChecarFolio() Then
            Try
                ' OpenOffice is preferred for the requirements report, with Word or a .docx
                ' handler as the fallback; Or evaluates both Word checks even when the first
                ' already succeeds.
                If OOoTools.IsAppInstalled("OpenOffice.org.doc") Then
                    ReporteRequisitos_OO()
                ElseIf OOoTools.IsAppInstalled("Word.Application") Or OOoTools.IsAppInstalled(".docx") Then
                    ReporteRequisitos()
                Else
                    MsgBox("No cuenta con Office u OpenOffice Instalado", MsgBoxStyle.Critical, Text)
                End If

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
            End Try
        End If

    End Sub

    Private Sub cbAEntidadFederativa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAEntidadFederativa.SelectedIndexChanged
        ' Reloads the insured's municipalities for the selected state; CInt turns a Nothing
        ' SelectedValue into 0 and throws on a non-numeric one.
        CargarMunicipioCBox(cbAMunicipio, CInt(cbAEntidadFederativa.SelectedValue))
    End Sub
    Private Sub cbEEntidadFederativa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEEntidadFederativa.SelectedIndexChanged
        CargarMunicipioCBox(cbEMunicipio, CInt(cbEEntidadFederativa.SelectedValue))
    End Sub

    Private Sub dgvSSolicitudes_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgvSSolicitudes.DoubleClick
        ' Clearing the Tag leaves no pending accept action before the request is shown read-only
        ' and the fingerprint fields are cleared.
        btnAceptar.Tag = Nothing

        If dgvSSolicitudes.Rows.Count > 0 Then
            If dgvSSolicitudes.CurrentRow.Index >= 0 Then
                txtFolio.Text = CStr(dgvSSolicitudes.Item(0, dgvSSolicitudes.CurrentRow.Index).Value)
                btnConsultar_Click(sender, e)
                Me.LimpiaCamposHuella()
            End If
        End If
    End Sub

    Private Sub txtNCURP_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtNCURP.LostFocus
        Try
            ' Needs at least 11 characters because index 10, the eleventh, holds the sex letter H
            ' or M; any other letter clears both options.
            If txtNCURP.Text.Length >= 11 Then
                If txtNCURP.Text.Substring(10, 1) = "H" Then
                    rbNMasculino.Checked = True
                ElseIf txtNCURP.Text.Substring(10, 1) = "M" Then
                    rbNFemenino.Checked = True
                Else
                    rbNMasculino.Checked = False
                    rbNFemenino.Checked = False
                End If

                ' Builds "dd/mm/yy" from the trimmed CURP's characters 9–10, 7–8 and 5–6. For
                ' example, "050314" in positions 5–10 gives "14/03/05". How that text becomes a
                ' date depends on the current culture, and a string that is not a valid date falls
                ' into the Catch.
                dtNFechaNacimiento.Value = Mid(Trim(txtNCURP.Text), 9, 2) & "/" & Mid(Trim(txtNCURP.Text), 7, 2) & "/" & Mid(Trim(txtNCURP.Text), 5, 2)
            End If
        Catch ex As Exception
            MsgBox("El formato del CURP es incorrecto, favor de verificar.")
        End Try

    End Sub

    Private Sub txtACURP_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtACURP.LostFocus
        ' Same sex-letter rule for the insured, with no birth date and no Try, because the length
        ' guard already keeps Substring in range.
        If txtACURP.Text.Length >= 11 Then
            If txtACURP.Text.Substring(10, 1) = "H" Then
                rbAMasculino.Checked = True
            ElseIf txtACURP.Text.Substring(10, 1) = "M" Then
                rbAFemenino.Checked = True
            Else
                rbAMasculino.Checked = False
                rbAFemenino.Checked = False
            End If
        End If
    End Sub

    Private Sub txtEHorarioInicio_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtEHorarioInicio.Leave
        ' sender is used late-bound, so this line compiles only with Option Strict off;
        ' FormatoHora rewrites the typed time in place.
        sender.Text = FormatoHora(sender.Text)
    End Sub

    Private Sub txtEHorarioFin_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtEHorarioFin.Leave
        sender.Text = FormatoHora(sender.Text)
    End Sub

    Private Sub dtNFechaNacimiento_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles dtNFechaNacimiento.Leave
        ' The age is recomputed both when the field loses focus and on every value change,
        ' including changes made in code by the CURP handler.
        CambiarEdad()
    End Sub

    Private Sub dtNFechaNacimiento_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtNFechaNacimiento.ValueChanged
        CambiarEdad()
    End Sub
End Class
