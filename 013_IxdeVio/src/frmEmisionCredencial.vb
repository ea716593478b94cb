' Looks up a child by CURP, lists the credentials returned for that child in a grid, and lets the
' user create, cancel or print the credential of a selected row. CargarCredenciales runs the
' search command, fills the child labels and binds the credential list to the grid through a
' DataTable, and ActivarBotones then sets the buttons from the status of the current row. Curp,
' listCredenciales and reng are shared state: every action uses the CURP captured at the last load
' and the list entry at index reng, so grid rows must stay in list order. Create and cancel reload
' the list afterwards and reselect the same row index. Any message returned by a command sends the
' user to the error or validation form and ends the action.
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Dto.Expediente
Imports IxdeVio.web.Service

Public Class frmEmisionCredencial


    ''' <summary>
    ''' CURP captured at the last successful load; editing the text box does not change it until the
    ''' next load.
    ''' </summary>
    Private Curp As String
    Private nomPersona As String
    ''' <summary>
    ''' Credentials from the last search; a grid row index equals the index into this list because
    ''' the grid is bound to a table built from it.
    ''' </summary>
    Private listCredenciales As New List(Of CredencialExtendedDto)
    ''' <summary>
    ''' Scratch index reassigned by each handler before it is read.
    ''' </summary>
    Private Indice As Integer
    ''' <summary>
    ''' Row last selected by the user. Create and print read the credential from this row rather than
    ''' from CurrentRow.
    ''' </summary>
    Private reng As Integer

    ''' <summary>
    ''' Stored name is written as the user in the creation log entry and passed on to the print
    ''' form.
    ''' </summary>
    Public Sub setNomPersona(value As String)

        nomPersona = value

    End Sub

    ''' <summary>
    ''' Status 6 or 7 hides create and shows cancel, with print shown only when bPuedeImprimirse is
    ''' True; BAJA or 0 shows only create; any other status leaves the buttons as they were.
    ''' Example: status 7 with bPuedeImprimirse False leaves only cancel visible.
    ''' </summary>
    Private Sub ActivarBotones()

        If dgvCredenciales.CurrentRow IsNot Nothing Then

            Indice = dgvCredenciales.CurrentRow.Index
            If listCredenciales(Indice).iCveEstatus = 6 OrElse listCredenciales(Indice).iCveEstatus = 7 Then

                btnCrearCredencial.Visible = False
                btnCancelarCredencial.Visible = True
                If listCredenciales(Indice).bPuedeImprimirse = True Then

                    btnImprimir.Visible = True

                Else

                    btnImprimir.Visible = False

                End If

            End If

            If listCredenciales(Indice).iCveEstatus = ECredencial.BAJA OrElse listCredenciales(Indice).iCveEstatus = 0 Then

                btnCrearCredencial.Visible = True
                btnCancelarCredencial.Visible = False
                btnImprimir.Visible = False

            End If

        End If

    End Sub

    Public Sub CargarCredenciales()

        ' An empty text box does nothing, so grid and labels keep their current state.
        If txtCurp.Text.Length > 0 Then
            Curp = txtCurp.Text.Trim
            Dim ninoDto As New NinoDto
            Dim expNinoDto As New NinoExtendedDto

            ninoDto.sCURPNino = Curp
            Dim buscarCredenciales As New ExpBuscarCredencialesCmd(ninoDto)
            dc = buscarCredenciales.Execute
            ' Any message, fatal or not, ends the load; fatal ones are sorted by severity before
            ' display.
            If (dc.Count > 0) Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Emisión de Credencial", "- Cargar Credenciales :", dc)
                Else
                    RedirectToValidationForm("Emisión de Credencial", "- Cargar Credenciales :", dc)
                End If
                Exit Sub
            Else
                expNinoDto = buscarCredenciales.GetResultNino

                ' Only child status 3 or 5 shows credentials. Otherwise clearing txtCurp also
                ' fires TextChanged, which resets reng and unbinds the grid.
                If expNinoDto.siCveEstatus = 3 OrElse expNinoDto.siCveEstatus = 5 Then

                    lblNNombre.Text = expNinoDto.sApellidoPaterno.Trim & " " & expNinoDto.sApellidoMaterno.Trim & " " & expNinoDto.sNombre.Trim
                    lblNEstatus.Text = expNinoDto.sDescEstatus.Trim
                    lblNSala.Text = expNinoDto.sDescSala.Trim
                    ' dFechaNacimiento is read through Value, so the child must have a birth date
                    ' here.
                    lblNFechaNacimiento.Text = expNinoDto.dFechaNacimiento.Value.ToString("dd/MM/yyyy")

                    listCredenciales = buscarCredenciales.GetResultCredenciales


                    Dim TipoDatos As DataTable = ListToTable(Of CredencialExtendedDto).ListToDatatable(listCredenciales)
                    ' Columns are mapped by position, so the grid's first four columns must stay
                    ' in this order.
                    dgvCredenciales.Columns.Item(0).DataPropertyName = "sNombreAsegurado"
                    dgvCredenciales.Columns.Item(1).DataPropertyName = "sParentesco"
                    dgvCredenciales.Columns.Item(2).DataPropertyName = "sDescEstatus"
                    dgvCredenciales.Columns.Item(3).DataPropertyName = "sFolio"
                    dgvCredenciales.DataSource = TipoDatos

                    dgvCredenciales.Refresh()
                    dgvCredenciales.ReadOnly = True
                    ' Run after binding so the buttons reflect whichever row became current.
                    ActivarBotones()

                Else

                    MsgBox("No se pueden mostrar credenciales. El CURP pertenece a un menor no inscrito", MsgBoxStyle.Information, "Emisión de Credencial")
                    txtCurp.Text = ""
                    btnCrearCredencial.Visible = False
                    btnCancelarCredencial.Visible = False
                    btnImprimir.Visible = False
                    lblNNombre.Text = ""
                    lblNEstatus.Text = ""

                End If

            End If

        Else

        End If

    End Sub

    Private Sub frmEmisionCredencial_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        btnCrearCredencial.Visible = False
        btnCancelarCredencial.Visible = False
        btnImprimir.Visible = False

    End Sub

    Private Sub btnBuscarNino_Click(sender As Object, e As EventArgs) Handles btnBuscarNino.Click
        ' The grid is emptied before the search dialog; afterwards the reload reads whatever
        ' txtCurp holds once the dialog closes.
        dgvCredenciales.DataSource = Nothing
        dgvCredenciales.Refresh()
        Dim frmBuscaNino As New frmBuscaNinoCurp
        frmBuscaNino.Owner = Me
        frmBuscaNino.ShowDialog()
        btnVerCredencial_Click(sender, e)
    End Sub

    Private Sub btnVerCredencial_Click(sender As Object, e As EventArgs) Handles btnVerCredencial.Click

        CargarCredenciales()

    End Sub

    Private Sub txtCurp_TextChanged(sender As Object, e As EventArgs) Handles txtCurp.TextChanged

        ' Any edit resets the stored row and unbinds the grid, so no stale row stays selectable
        ' against new text.
        reng = 0
        dgvCredenciales.DataSource = Nothing
        dgvCredenciales.Refresh()

    End Sub

    Private Sub btnCancelarCredencial_Click(sender As Object, e As EventArgs) Handles btnCancelarCredencial.Click
        Dim respuesta As MsgBoxResult
        respuesta = MsgBox("Se cancelará la credencial, ¿está seguro que desea continuar?", MsgBoxStyle.YesNo, "¿Cancelar credencial?")

        If respuesta = MsgBoxResult.Yes Then

            ' The credential comes from the stored row, not CurrentRow.
            Indice = reng
            Dim fila As Integer = reng

            Dim credencialDto As New CredencialDto
            ' The credential is identified by CURP and folio and marked BAJA and not printable.
            credencialDto.StartNullDto()
            credencialDto.sCURPNino = Curp
            credencialDto.siFolio = listCredenciales(Indice).siFolio
            credencialDto.iCveEstatus = ECredencial.BAJA
            credencialDto.bPuedeImprimirse = False

            Dim cancelar As New ExpCancelarCredencialCmd(credencialDto)
            dc = cancelar.Execute
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    RedirectToErrorForm("Emisión de Credencial", "- Cancelar Credenciales :", dc)
                Else
                    RedirectToValidationForm("Emisión de Credencial", "- Cancelar Credenciales :", dc)
                End If
                Exit Sub
            Else

                ' fila is kept because reloading rebinds the grid, and CurrentCellChanged can move
                ' reng to the new current row; setting CurrentCell to fila restores reng through
                ' that handler. Row 0 is deselected because rebinding selects it.
                CargarCredenciales()
                dgvCredenciales.CurrentCell = dgvCredenciales.Rows(fila).Cells(0)
                dgvCredenciales.Rows(0).Selected = False
                dgvCredenciales.Rows(reng).Selected = True
                ' A successful cancel is followed at once by creating a replacement credential for
                ' the same row.
                btnCrearCredencial_Click(sender, e)
                ActivarBotones()

            End If

        End If

    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click

        Me.Close()

    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Try

            Dim frmImprimir As New frmImpresionCredencial
            Dim opcampos As MsgBoxStyle
            opcampos = MsgBoxStyle.YesNo Or MsgBoxStyle.Information

            Dim resp As MsgBoxResult
            ' Answering No leaves before any state is touched.
            resp = MsgBox("Antes de continuar verifique que tenga una impresora instalada y activa, de no ser así no podrá volver a imprimir esta credencial. ¿Desea continuar?", opcampos)


            If resp = MsgBoxResult.No Then
                Exit Sub
            End If
            ' Prints the stored row, not CurrentRow.
            Indice = reng

            With frmImprimir
                .Curp = Curp
                .CveTipoPersona = listCredenciales(Indice).iCveTipoPersona
                .NSSCvePersonaAutorizada = listCredenciales(Indice).sNSSCvePersonaAutorizada.Trim
                .Folio = listCredenciales(Indice).siFolio
                .setNomPersona(nomPersona)
                .Owner = Me
                .ShowDialog()
            End With

            ' Restores the highlighted row after the print dialog closes.
            dgvCredenciales.Rows(0).Selected = False
            dgvCredenciales.Rows(reng).Selected = True

        Catch ex As Exception

            ' Any failure, including a null authorised-person NSS at Trim, is rethrown with this
            ' prefix and the full exception text.
            Throw New Exception("ImprimirClick :" & ex.ToString)

        End Try

    End Sub

    Private Sub dgvCredenciales_CurrentCellChanged(sender As Object, e As EventArgs) Handles dgvCredenciales.CurrentCellChanged

        If dgvCredenciales.CurrentRow IsNot Nothing Then
            ' Keeps reng in step with keyboard or programmatic moves; the Click handler below
            ' covers clicks that leave the current cell unchanged.
            reng = dgvCredenciales.CurrentRow.Index
        End If

        ActivarBotones()

    End Sub

    Private Sub dgvCredenciales_Click(sender As Object, e As EventArgs) Handles dgvCredenciales.Click

        If dgvCredenciales.CurrentRow IsNot Nothing Then
            reng = dgvCredenciales.CurrentRow.Index
        End If

        ActivarBotones()

    End Sub

    Private Sub btnCrearCredencial_Click(sender As Object, e As EventArgs) Handles btnCrearCredencial.Click
        ' Requires a current row, because CurrentRow is dereferenced before reng replaces it.
        Indice = dgvCredenciales.CurrentRow.Index
        ' The value from CurrentRow is replaced; the credential comes from the stored row.
        Indice = reng
        Dim fila As Integer = reng

        Dim credencialDto As New CredencialExtendedDto
        Dim BitacoraDto As New BitacoraDto
        BitacoraDto.StartNullDto()


        credencialDto.sCURPNino = Curp
        credencialDto.iCveTipoPersona = listCredenciales(Indice).iCveTipoPersona
        credencialDto.sCvePersonaAutorizada = listCredenciales(Indice).sCvePersonaAutorizada
        ' A new credential is created with status 7 and printable, which ActivarBotones shows as
        ' cancel plus print.
        credencialDto.iCveEstatus = 7
        credencialDto.bPuedeImprimirse = True


        BitacoraDto.sNombreUsuario = nomPersona
        BitacoraDto.sTipo = "CreacionDeCredencial"
        ' Log text joins CURP, person type and authorised-person key with hyphens; type 2 and key
        ' P1 give CURP-2-P1.
        BitacoraDto.sDescripcion = Curp & "-" & listCredenciales(Indice).iCveTipoPersona.ToString & "-" & listCredenciales(Indice).sCvePersonaAutorizada

        Dim crear As New ExpCrearCredencialCmd(credencialDto, BitacoraDto)

        dc = crear.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Emisión de Credencial", "- Crear Credencial :", dc)
            Else
                RedirectToValidationForm("Emisión de Credencial", "- Crear Credencial :", dc)
            End If
            Exit Sub
        Else

            CargarCredenciales()
            ' Same reselection as after cancel: the reload can move reng, and setting CurrentCell
            ' to fila brings it back.
            dgvCredenciales.CurrentCell = dgvCredenciales.Rows(fila).Cells(0)
            dgvCredenciales.Rows(0).Selected = False
            dgvCredenciales.Rows(reng).Selected = True
            ' Print is shown directly because the new credential was created printable.
            btnImprimir.Visible = True

        End If
    End Sub
End Class
