' Shows and edits one authorized person and manages that person's stored fingerprints. On load it
' looks the person up by sCvePersonaAutorizada, fills the text boxes, the state and municipality
' combos and the photo, and then lists the fingerprints stored under the CURP. Accept writes the
' edited fields back through one update/insert command. The fingerprint tab enrolls, replaces or
' deletes templates through a lazily created Huella reader session held in frmHuella, and
' btnCapturarHuella.Tag chooses between adding and replacing. Every command call stops at the
' first returned message and redirects to the error form (fatal) or the validation form, and
' Option Compare Text makes every string "=" here, including the Tag checks, case-insensitive.
Option Compare Text

Imports System
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports BELDETOR
Imports BELDETOR.Command
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Util.CommonUtils
Imports BELDETOR.Framework.Exceptions
Imports IxdeVio.AbstractForm
Imports BELDETOR.Framework.Exceptions.ErrorHandler
Imports BELDETOR.Biometria
Imports BELDETOR.Biometria.Inscripcion

Public Class frmDetalleAutorizado
  Inherits AbstractForm

  Private sMensajeVideo As String

  'Variable a nivel de formulario que indica que se modificó la foto del autorizado.  
  Public bModFotoAutorizado As Boolean = False

  ''' <summary>
  ''' Holds only the lookup key until Load replaces it with the record returned by the search
  ''' command.
  ''' </summary>
  Private dtoAutorizado As PersonaAutorizadaDto = New PersonaAutorizadaDto
  ''' <summary>
  ''' Kept apart from the loaded record and reset on every Accept, so btFoto is filled only when the
  ''' photo was actually changed.
  ''' </summary>
  Private dtoAutorizadoAceptar As PersonaAutorizadaDto = New PersonaAutorizadaDto

  Private myFoto As Byte()

  'Manejo de Huellas Digitales '
  Private iCveManoSel As Integer = 0
  ''' <summary>
  ''' Together with the hand field above, holds the hand and finger indices of the grid row last
  ''' clicked; 0 means no row is selected, and EliminarH refuses to act unless both are above 0.
  ''' </summary>
  Private iCveDedoSel As Integer = 0
  ''' <summary>
  ''' Must be set by the caller before the form loads; Load trims it and uses it as the lookup key.
  ''' </summary>
  Public sCvePersonaAutorizada As String = ""

  ''' <summary>
  ''' Nothing means no reader session; ActivarHuella creates it on demand and DesactivarLectorHuella
  ''' disposes it and sets it back to Nothing.
  ''' </summary>
  Private frmHuella As Huella

  ''' <summary>
  ''' Runs the state search with an empty filter DTO; if the command returns any message, the method
  ''' redirects and returns before binding, so the combo stays empty.
  ''' </summary>
  Sub CargarEntidadFederativaCBox()

    Dim dtoEntidadFederativa As EntidadFederativaDto = New EntidadFederativaDto
    Dim cmd As Command.Inscripcion.InscripcionBuscarEntidadFederativaCmd
    Dim lista As List(Of EntidadFederativaDto) = New List(Of EntidadFederativaDto)

    cmd = New Command.Inscripcion.InscripcionBuscarEntidadFederativaCmd(dtoEntidadFederativa)

    dc = cmd.Execute

    If dc.Count > 0 Then
      If ErrorHandler.HasFatalErrors(dc) Then
        dc.OrderBySeverity()
        RedirectToErrorForm("Solicitudes", "- Cargar Entidad Federativa :", dc)
        Return
      Else
        RedirectToValidationForm("Solicitudes", "- Cargar Entidad Federativa :", dc)
        Return
      End If
    End If

    lista = cmd.GetResult

    ' Display and value members are set before DataSource so the binding uses them at once;
    ' assigning DataSource normally selects the first item and raises SelectedIndexChanged, which
    ' loads the municipalities.
    cbEntidadFederativa.ValueMember = "siCveEntidadFederativa"
    cbEntidadFederativa.DisplayMember = "sDescripcion"
    cbEntidadFederativa.DataSource = lista

  End Sub

  ''' <summary>
  ''' Filters municipalities by the state currently selected, so it has to run again after every
  ''' state change, which the state combo's SelectedIndexChanged handler does.
  ''' </summary>
  Sub CargarMunicipioCBox()

    Dim dtoMunicipio As New MunicipioDto
    Dim cmd As Command.Inscripcion.InscripcionBuscarMunicipioCmd
    Dim lista As New List(Of MunicipioDto)

    dtoMunicipio.siCveEntidadFederativa = cbEntidadFederativa.SelectedValue
    cmd = New Command.Inscripcion.InscripcionBuscarMunicipioCmd(dtoMunicipio)

    dc = cmd.Execute

    If dc.Count > 0 Then
      If ErrorHandler.HasFatalErrors(dc) Then

        dc.OrderBySeverity()
        RedirectToErrorForm("Solicitudes", "- Cargar Delegación :", dc)
        Return
      Else
        RedirectToValidationForm("Solicitudes", "- Cargar Delegación :", dc)
        Return
      End If
    End If

    lista = cmd.GetResult

    cbMunicipio.ValueMember = "siCveMunicipio"
    cbMunicipio.DisplayMember = "sDescripcion"
    cbMunicipio.DataSource = lista

  End Sub

  ''' <summary>
  ''' Runs on every close path, including Me.Close after a successful Accept, so the forms disabled
  ''' by MostrarModal are re-enabled and the reader is released.
  ''' </summary>
  Private Sub frmDetalleAutorizado_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    OcultarModal()
    DesactivarLectorHuella()
  End Sub

  ''' <summary>
  ''' Order matters: states are bound before the record is read so their SelectedValue can be set,
  ''' and fingerprints load last because they are found by the CURP just shown. A returned message
  ''' ends Load early, skipping both the fill and CargarHuellas.
  ''' </summary>
  Private Sub frmDetalleAutorizados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim cmdBuscaAutorizado As Command.Expediente.ExpBuscarPersonaAutorizadaClaveCmd

    pbEstadoHuella.Image = ilEstadoHuella.Images(0)
    txtEstadoLector.Text = "Lector de huella no habilitado."
    cboMano.SelectedIndex = 0
    cboDedo.SelectedIndex = 0

    CargarEntidadFederativaCBox()

    dtoAutorizado.sCvePersonaAutorizada = sCvePersonaAutorizada.Trim

    cmdBuscaAutorizado = New Command.Expediente.ExpBuscarPersonaAutorizadaClaveCmd(dtoAutorizado)

    dc = cmdBuscaAutorizado.Execute
    If dc.Count > 0 Then
      If ErrorHandler.HasFatalErrors(dc) Then
        dc.OrderBySeverity()
        RedirectToErrorForm("Persona Autorizada", "- Cargar Autorizado :", dc)
        Return
      Else
        RedirectToValidationForm("Persona Autorizada", "- Cargar Autorizado :", dc)
        Return
      End If
    End If

    dtoAutorizado = cmdBuscaAutorizado.GetResultPersonaAutorizada

    If Not dtoAutorizado Is Nothing Then
      Me.txtCvePersonaAutorizada.Text = dtoAutorizado.sCvePersonaAutorizada
      Me.txtCurp.Text = dtoAutorizado.sCURP
      Me.txtApellidoPaterno.Text = dtoAutorizado.sApellidoPaterno
      Me.txtApellidoMaterno.Text = dtoAutorizado.sApellidoMaterno
      Me.txtNombre.Text = dtoAutorizado.sNombre
      Me.txtCalle.Text = dtoAutorizado.sCalle
      Me.txtNumExterior.Text = dtoAutorizado.sNumeroExterior
      Me.txtNumInterior.Text = dtoAutorizado.sNumeroInterior
      Me.txtColonia.Text = dtoAutorizado.sColonia
      Me.txtCP.Text = dtoAutorizado.sCodigoPostal
      Me.txtTelCasa.Text = dtoAutorizado.sTelefonoCasa
      Me.txtTelTrabajo.Text = dtoAutorizado.sTelefonoTrabajo
      Me.txtExtension.Text = dtoAutorizado.sExtension
      ' Setting the state raises SelectedIndexChanged, which reloads the municipality list for
      ' that state, so the municipality assignment below finds its item only because it comes
      ' second.
      Me.cbEntidadFederativa.SelectedValue = dtoAutorizado.siCveEntidadFederativa
      Me.cbMunicipio.SelectedValue = dtoAutorizado.siCveMunicipio

      ' The photo is decoded only when bytes exist. The stream is left open because a Bitmap built
      ' from a stream needs that stream for as long as the image lives.
      If Not dtoAutorizado.btFoto Is Nothing Then
        If dtoAutorizado.btFoto.Length > 0 Then
          Dim ms As New IO.MemoryStream(dtoAutorizado.btFoto)
          Dim bmp As New Bitmap(ms)
          Me.picAutorizado.Image = bmp
        End If
      End If

    End If

    ' If the search returned no record, txtCurp is still empty and the grid is filled from an
    ' empty-CURP search.
    CargarHuellas()
  End Sub

  Private Sub cbEntidadFederativa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEntidadFederativa.SelectedIndexChanged
    CargarMunicipioCBox()
  End Sub

  Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
    DesactivarLectorHuella()
    Me.Close()
  End Sub

  ''' <summary>
  ''' Opens the camera dialog modally with this form as Owner. This handler itself changes neither
  ''' picAutorizado nor bModFotoAutorizado.
  ''' </summary>
  Private Sub btnFotoAsegurado_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFotoAutorizado.Click
    Me.Cursor = Windows.Forms.Cursors.WaitCursor

    Dim frm As New frmCamara
    frm.Owner = Me
    frm.ShowDialog()

    Me.Cursor = Windows.Forms.Cursors.Default
  End Sub

  ''' <summary>
  ''' TextValidator returns the collected error text for the form; only a blank result lets the
  ''' fields be copied and saved, otherwise the text is shown and nothing is sent.
  ''' </summary>
  Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
    dtoAutorizadoAceptar.StartNullDto()
    Dim validator As TextValidator = New TextValidator
    Dim errores As String = validator.HayErrores(Me)

    Dim dto_recuperado As New PersonaAutorizadaDto

    If errores.Trim = "" Then

      dtoAutorizadoAceptar.sCvePersonaAutorizada = txtCvePersonaAutorizada.Text.Trim
      dtoAutorizadoAceptar.sCURP = txtCurp.Text.Trim
      dtoAutorizadoAceptar.sApellidoPaterno = txtApellidoPaterno.Text.Trim
      dtoAutorizadoAceptar.sApellidoMaterno = txtApellidoMaterno.Text.Trim
      dtoAutorizadoAceptar.sNombre = txtNombre.Text.Trim
      dtoAutorizadoAceptar.sCalle = txtCalle.Text.Trim
      dtoAutorizadoAceptar.sNumeroExterior = txtNumExterior.Text.Trim
      dtoAutorizadoAceptar.sNumeroInterior = txtNumInterior.Text.Trim
      dtoAutorizadoAceptar.sColonia = txtColonia.Text.Trim
      dtoAutorizadoAceptar.sCodigoPostal = txtCP.Text.Trim
      dtoAutorizadoAceptar.sTelefonoCasa = txtTelCasa.Text.Trim
      dtoAutorizadoAceptar.sTelefonoTrabajo = txtTelTrabajo.Text.Trim
      dtoAutorizadoAceptar.sExtension = txtExtension.Text.Trim
      dtoAutorizadoAceptar.siCveEntidadFederativa = Me.cbEntidadFederativa.SelectedValue
      dtoAutorizadoAceptar.siCveMunicipio = Me.cbMunicipio.SelectedValue

      ' The displayed image is re-encoded as JPEG only when the flag is set. picAutorizado.Image
      ' must then be non-null, and otherwise btFoto keeps whatever StartNullDto left.
      If Me.bModFotoAutorizado Then
        Dim ms As New IO.MemoryStream
        Me.picAutorizado.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
        dtoAutorizadoAceptar.btFoto = ms.ToArray
      End If

      ' The form closes only when the command returns no messages; with any message it stays open
      ' after the redirect so the user can correct and retry.
      Dim cmd As New Command.Expediente.ExpActInsPersonaAutorizadaCmd(dtoAutorizadoAceptar)
      dc = cmd.Execute()

      If dc.Count > 0 Then
        If ErrorHandler.HasFatalErrors(dc) Then
          dc.OrderBySeverity()
          RedirectToErrorForm("Persona Autorizada", "- Aceptar :", dc)
        Else
          RedirectToValidationForm("Persona Autorizada", "- Aceptar :", dc)
        End If
      Else
        Me.Close()
      End If

    Else
      MsgBox(errores)
    End If
  End Sub

#Region "Manejo de Huella Digital"

  ''' <summary>
  ''' Reuses the existing session or creates one bound to pbHuella, txtResultadoHuella and txtCurp.
  ''' The status indicator is first reset to "not enabled" and switched to "active" only when
  ''' DispositivoConectado reports a device. An AbstractException is only shown as an information
  ''' box.
  ''' </summary>
  Private Sub ActivarHuella(ByVal accion As Framework.Util.Constants.BiometricMode)
    Try
      If frmHuella Is Nothing Then
        frmHuella = New Huella(Me, pbHuella, txtResultadoHuella, txtCurp, Constants.BiometricSubjectType.Autorizado)
      End If

      frmHuella.activate(accion)
      lblMensajeHuella.Text = ""
      If Not frmHuella Is Nothing Then
        pbEstadoHuella.Image = ilEstadoHuella.Images(0)
        txtEstadoLector.Text = "Lector de huella no habilitado."
        If frmHuella.DispositivoConectado() Then
          pbEstadoHuella.Image = ilEstadoHuella.Images(1)
          txtEstadoLector.Text = "Lector de huella activo."
        End If
      Else
        dc.Add(New FatalException(txtResultadoHuella.Text))
        dc.OrderBySeverity()
        RedirectToErrorForm("Persona Autorizada", "- ActivarHuella :", dc)
      End If
    Catch ex As AbstractException
      MessageBox.Show(ex.Description, "Lector de Biométrico", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try
  End Sub

  ''' <summary>
  ''' ValidaCampos must pass first. The Tag written by btnEnrolar or btnModificar picks add or
  ''' replace, and after a successful replace the cancel handler is reused to return the controls to
  ''' idle.
  ''' </summary>
  Private Sub btnCapturarHuella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCapturarHuella.Click

    If ValidaCampos() Then

      If btnCapturarHuella.Tag = "Agregar" Then
        CapturaHuella()
      ElseIf btnCapturarHuella.Tag = "Modificar" Then
        If ModificarH() Then
          bntCancelar_Click(sender, e)
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Index 0 of both combos is the "nothing chosen" entry. Checks run in order and stop at the
  ''' first failure, and the last one requires a binarized image on pbHuella.Finger, which exists
  ''' only after a scan.
  ''' </summary>
  Function ValidaCampos() As Boolean
    If cboMano.SelectedIndex = 0 Then
      MsgBox("Seleccione una mano. Gracias!")
      Return False
    ElseIf cboDedo.SelectedIndex = 0 Then
      MsgBox("Seleccione un dedo. Gracias!")
      Return False
    ElseIf txtCurp.Text = "" Then
      MsgBox("Debera tener una CURP asociada a la huella. Gracias!")
      Return False
    ElseIf pbHuella.Finger Is Nothing OrElse pbHuella.Finger.BinarizedImage Is Nothing Then
      MsgBox("Debera tener una imagen del dedo seleccionado. Gracias!")
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' With no reader session open, a temporary Huella is built only to read the template and is
  ''' disposed at once, leaving frmHuella Nothing afterwards.
  ''' </summary>
  Private Sub CapturaHuella()
    If ValidarHuella() Then
      Try

        Dim nuevaHuella As New HuellaDigital.HDDigitalHuellaDto

        If frmHuella Is Nothing Then
          frmHuella = New Huella(Me, pbHuella, txtResultadoHuella, txtCurp, Constants.BiometricSubjectType.Tutor)
          Dim huellaCaptura As Byte()
          huellaCaptura = frmHuella.ObtenerTemplateHuella()
          frmHuella.dispose()
          frmHuella = Nothing
          nuevaHuella.bHuella = huellaCaptura
        Else
          nuevaHuella.bHuella = frmHuella.ObtenerTemplateHuella()
        End If

        nuevaHuella.sCURP = txtCurp.Text
        nuevaHuella.dFecRegistro = DateTime.Now
        nuevaHuella.bStatus = True
        nuevaHuella.iCveTipoPersona = 2
        ' Hand and finger are stored as the combo indices themselves, so reordering the combo
        ' items changes the stored codes; for example, hand entry 2 and finger entry 3 are saved
        ' as 2 and 3.
        nuevaHuella.iMano = cboMano.SelectedIndex
        nuevaHuella.iDedo = cboDedo.SelectedIndex

        ' The duplicate check scans only the rows currently loaded in the grid, so it is accurate
        ' only if CargarHuellas ran after the last change.
        If ExisteManoDedoRegistrado(nuevaHuella) Then
          MsgBox("Ya fue capturada la huella correspondiente a esta mano y dedo.")
        Else
          Dim cmd As New Command.Huella_Digital.HDAgregaHuellaCmd(nuevaHuella)
          dc = cmd.Execute()

          If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
              dc.OrderBySeverity()
              RedirectToErrorForm("Enrrolamiento huella", "- Enrrolamiento huella", dc)
              Return
            Else
              RedirectToValidationForm("Enrrolamiento huella", "- Enrrolamiento huella :", dc)
              Return
            End If
          End If

          MsgBox("Huella registrada correctamente a la Persona Autorizada: " & " " & Me.txtApellidoPaterno.Text & "  " & Me.txtApellidoMaterno.Text & "  " & Me.txtNombre.Text)

          ' Resetting before reloading returns the buttons to idle, and the reload makes the new
          ' row visible to the next duplicate check.
          LimpiaCamposHuella()
          CargarHuellas()
        End If


      Catch ex As Exception
        MsgBox("Error al enrrolar la huella " & ex.ToString())
      End Try

      ' Runs after every validated attempt, whether it succeeded, failed or was a duplicate, so no
      ' grid selection stays usable for delete or modify.
      btnEliminar.Enabled = False
      btnModificar.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Does nothing while CommonUtils.PantallaHuellaActiva reports an active fingerprint screen for
  ''' this form; otherwise it opens an enrollment session and tags the capture button for adding.
  ''' </summary>
  Private Sub btnEnrolar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnrolar.Click


    If Not BELDETOR.Framework.Util.CommonUtils.PantallaHuellaActiva(Me) Then

      ActivarHuella(Constants.BiometricMode.Enrollment)

      btnCapturarHuella.Visible = True
      btnCapturarHuella.Enabled = True
      bntCancelar.Enabled = True
      btnEliminar.Enabled = False
      btnModificar.Enabled = False
      btnEnrolar.Enabled = False

      Me.btnCapturarHuella.Tag = "Agregar"

    End If
  End Sub

  ''' <summary>
  ''' Clears the scanned image and cancels any capture in progress but keeps the reader session
  ''' open. Resetting the combos also runs their change handlers, which hide the finger picture.
  ''' </summary>
  Private Sub LimpiaCamposHuella()
    If Not pbHuella.Finger Is Nothing Then
      pbHuella.Finger.Image = Nothing
    End If
    If Not frmHuella Is Nothing Then
      frmHuella.CancelarCaptura()
    End If
    cboDedo.SelectedIndex = 0
    cboMano.SelectedIndex = 0
    lblMensajeHuella.Text = ""

    cboMano.SelectedIndex = 0
    cboDedo.SelectedIndex = 0
    btnCapturarHuella.Visible = True
    btnCapturarHuella.Enabled = False
    bntCancelar.Enabled = False
    btnEliminar.Enabled = False
    btnModificar.Enabled = False
    btnEnrolar.Enabled = True
  End Sub


  ''' <summary>
  ''' Picks the finger picture by index: the finger index, plus 6 when hand entry 2 is chosen. For
  ''' example, hand 2 and finger 3 show image 9, while hand 1 and finger 3 show image 3. With no
  ''' hand chosen the picture is hidden.
  ''' </summary>
  Private Sub MostrarMano()
    Dim pos As Integer = 0
    If cboMano.SelectedIndex > 0 Then
      pos = cboDedo.SelectedIndex
      If cboMano.SelectedIndex = 2 Then
        pos += 6
      End If

      pbDedoSeleccionado.Image = ilHuella.Images(pos)
      pbDedoSeleccionado.Visible = True
    Else
      pbDedoSeleccionado.Visible = False
    End If
  End Sub

  ''' <summary>
  ''' A new hand always restarts the finger choice; if the finger index really changes, its own
  ''' handler redraws the picture again before this call does.
  ''' </summary>
  Private Sub cboMano_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMano.SelectedIndexChanged
    lblMensajeHuella.Text = ""
    cboDedo.SelectedIndex = 0
    MostrarMano()
  End Sub

  Private Sub cboDedo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDedo.SelectedIndexChanged
    MostrarMano()
  End Sub

  ''' <summary>
  ''' The result text is split on "@". When there are at least two fields and the first is not
  ''' "100", the second field is shown as the message. Clearing the text shows the success message
  ''' instead.
  ''' </summary>
  Private Sub txtResultadoHuella_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtResultadoHuella.TextChanged
    If txtResultadoHuella.Text <> "" Then
      Dim array() As String
      array = Split(txtResultadoHuella.Text, "@")
      If array.Length > 1 Then
        If array(0).ToString <> "100" Then
          lblMensajeHuella.Text = array(1).ToString
        End If
      End If
    Else
      lblMensajeHuella.Text = "Huella digitalizada correctamente."
    End If
  End Sub

  ''' <summary>
  ''' Safe to call when no session exists; it disposes the reader, drops the reference and resets
  ''' the status indicator.
  ''' </summary>
  Private Sub DesactivarLectorHuella()
    If Not frmHuella Is Nothing Then
      frmHuella.dispose()
      frmHuella = Nothing
      pbEstadoHuella.Image = ilEstadoHuella.Images(0)
      txtEstadoLector.Text = "Lector de huella no habilitado."
    End If
  End Sub

  ''' <summary>
  ''' Tab 1 is the fingerprint tab. With 10 stored rows, both Accept and Enroll are disabled, and
  ''' with none, Enroll stays available. Leaving the tab releases the reader and re-enables Accept.
  ''' </summary>
  Private Sub TbControlPersonasA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbControlPersonasA.SelectedIndexChanged
    If TbControlPersonasA.SelectedIndex = 1 Then
      LimpiaCamposHuella()
      btnEliminar.Enabled = False
      btnModificar.Enabled = False
      If dgvHuella.RowCount = 10 Then
        btnAceptar.Enabled = False
        btnEnrolar.Enabled = False
      End If
      If dgvHuella.RowCount = 0 Then
        btnEliminar.Enabled = False
        btnModificar.Enabled = False
        btnEnrolar.Enabled = True
      End If
    Else
      DesactivarLectorHuella()
      btnAceptar.Enabled = True
    End If
  End Sub

  ''' <summary>
  ''' Searches fingerprints by the CURP currently in txtCurp. Columns are mapped by position with
  ''' auto-generation off, and other handlers read columns 2, 4 and 5 by index, so the column order
  ''' must not change.
  ''' </summary>
  Public Sub CargarHuellas()
    Dim huelladto As HuellaDigital.HDDigitalHuellaExtendedDto = New HuellaDigital.HDDigitalHuellaExtendedDto
    Dim lista As List(Of HuellaDigital.HDDigitalHuellaExtendedDto) = New List(Of HuellaDigital.HDDigitalHuellaExtendedDto)
    huelladto.sCURP = Me.txtCurp.Text

    Dim cmd As New Command.Huella_Digital.HDBuscarHuellaCurpCmd(huelladto)

    dc = cmd.Execute

    If dc.Count > 0 Then
      If ErrorHandler.HasFatalErrors(dc) Then
        dc.OrderBySeverity()
        RedirectToErrorForm("Solicitudes", "- Cargar Huellas :", dc)
        Return
      Else
        RedirectToValidationForm("Solicitudes", "- Cargar Huellas :", dc)
        Return
      End If
    End If

    lista = cmd.GetResultHuella
    dgvHuella.AutoGenerateColumns = False

    dgvHuella.Columns(0).DataPropertyName = "iAccionRegistro"
    dgvHuella.Columns(1).DataPropertyName = "cCURP"
    dgvHuella.Columns(2).DataPropertyName = "bHuella"
    dgvHuella.Columns(3).DataPropertyName = "dFecRegistro"
    dgvHuella.Columns(4).DataPropertyName = "iMano"
    dgvHuella.Columns(5).DataPropertyName = "iDedo"
    dgvHuella.Columns(6).DataPropertyName = "sDescMano"
    dgvHuella.Columns(7).DataPropertyName = "sDescDedo"
    dgvHuella.DataSource = lista

    dgvHuella.Refresh()
  End Sub

  ''' <summary>
  ''' Shows the first finger image decoded from the row's template (column 2) and copies the row's
  ''' hand and finger into the selection fields and combos. Locking the combos keeps a later delete
  ''' or modify on that same hand and finger.
  ''' </summary>
  Private Sub dgvHuella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvHuella.Click
    If dgvHuella.Rows.Count > 0 Then
      If dgvHuella.CurrentRow.Index >= 0 Then

        If Not pbHuella.Finger Is Nothing Then
          pbHuella.Finger.Image = Biometria.Utils.GetSubjectFromTemplate(dgvHuella.Item(2, dgvHuella.CurrentRow.Index).Value).Fingers.Item(0).Image
        End If
        iCveManoSel = dgvHuella.Item(4, dgvHuella.CurrentRow.Index).Value
        iCveDedoSel = dgvHuella.Item(5, dgvHuella.CurrentRow.Index).Value
        cboMano.SelectedIndex = iCveManoSel
        cboDedo.SelectedIndex = iCveDedoSel
        btnEliminar.Enabled = True
        btnModificar.Enabled = True

        cboMano.Enabled = False
        cboDedo.Enabled = False

        btnCapturarHuella.Enabled = False


      End If
    End If
  End Sub

  ''' <summary>
  ''' Also called after a successful modify or delete. Clears the selection fields to 0, unlocks the
  ''' combos, cancels any capture and leaves only Enroll enabled.
  ''' </summary>
  Private Sub bntCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntCancelar.Click
    btnAceptar.Tag = "Aceptar"

    cboDedo.Enabled = True
    cboMano.Enabled = True

    cboDedo.SelectedIndex = 0
    cboMano.SelectedIndex = 0
    iCveManoSel = 0
    iCveDedoSel = 0
    If Not frmHuella Is Nothing Then
      frmHuella.CancelarCaptura()
    End If
    If Not pbHuella.Finger Is Nothing Then
      pbHuella.Finger.Image = Nothing
    End If
    btnEliminar.Enabled = False
    btnModificar.Enabled = False
    btnCapturarHuella.Enabled = False
    bntCancelar.Enabled = False
    btnEnrolar.Enabled = True

  End Sub

  ''' <summary>
  ''' Requires both combos to be non-zero, which a grid click ensures. The delete itself uses the
  ''' stored selection fields rather than the combos.
  ''' </summary>
  Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
    If dgvHuella.RowCount > 0 Then
      If cboDedo.SelectedIndex <> 0 Then
        If cboMano.SelectedIndex <> 0 Then
          btnAceptar.Tag = "Eliminar"
          If EliminarH() Then
            bntCancelar_Click(sender, e)
          End If
          btnEliminar.Enabled = False
          btnModificar.Enabled = False
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Needs a selected row (both indices above 0) and a Yes in the confirmation box. With nothing
  ''' selected, the function ends without a Return and therefore yields False.
  ''' </summary>
  Private Function EliminarH() As Boolean
    If iCveManoSel > 0 And iCveDedoSel > 0 Then
      If MsgBox("¿Está seguro de querer eliminar la huella de la mano '" & cboMano.Text & "' y dedo '" & cboDedo.Text & "' ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Eliminar huella") = MsgBoxResult.No Then
        Return False
      End If
      Try

        Dim nuevaHuella As New HuellaDigital.HDDigitalHuellaDto

        nuevaHuella.sCURP = txtCurp.Text
        nuevaHuella.dFecRegistro = DateTime.Now
        nuevaHuella.bStatus = True
        nuevaHuella.iCveTipoPersona = 2
        nuevaHuella.iMano = iCveManoSel
        nuevaHuella.iDedo = iCveDedoSel

        Dim cmd As New Command.Huella_Digital.HDEliminarHuellaCmd(nuevaHuella)
        dc = cmd.Execute()

        If dc.Count > 0 Then
          If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Enrolamiento huella", "- Eliminar huella", dc)
            Return False
          Else
            RedirectToValidationForm("Enrolamiento huella", "- Eliminar huella :", dc)
            Return False
          End If
        End If

        MsgBox("Huella eliminada correctamente al Tutor:  " & txtApellidoPaterno.Text & "  " & txtApellidoMaterno.Text & "  " & txtNombre.Text)

        LimpiaCamposHuella()
        CargarHuellas()
        Return True
      Catch ex As Exception
        MsgBox("Error al eliminar la huella " & ex.ToString())
        Return False
      End Try
    Else

    End If
  End Function

  ''' <summary>
  ''' Switches the capture button to replace mode and opens an enrollment session. The combos stay
  ''' locked from the grid click, so the replacement targets the clicked hand and finger.
  ''' </summary>
  Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
    If dgvHuella.RowCount > 0 Then
      btnAceptar.Tag = "Modificar"
      Me.btnCapturarHuella.Tag = "Modificar"

      ActivarHuella(Constants.BiometricMode.Enrollment)

      btnCapturarHuella.Visible = True
      btnCapturarHuella.Enabled = True
      bntCancelar.Enabled = True
      btnEliminar.Enabled = False
      btnModificar.Enabled = False
      btnEnrolar.Enabled = False

    End If
  End Sub

  ''' <summary>
  ''' Follows the same path as CapturaHuella but sends the modify command and skips the duplicate
  ''' check, because the hand and finger already exist. Any exception is shown and reported as
  ''' False.
  ''' </summary>
  Private Function ModificarH() As Boolean
    If ValidarHuella() Then
      Try

        Dim nuevaHuella As New HuellaDigital.HDDigitalHuellaDto

        If frmHuella Is Nothing Then
          frmHuella = New Huella(Me, pbHuella, txtResultadoHuella, txtCurp, Constants.BiometricSubjectType.Autorizado)
          Dim huellaCaptura As Byte()
          huellaCaptura = frmHuella.ObtenerTemplateHuella()
          frmHuella.dispose()
          frmHuella = Nothing
          nuevaHuella.bHuella = huellaCaptura
        Else
          nuevaHuella.bHuella = frmHuella.ObtenerTemplateHuella()
        End If

        nuevaHuella.sCURP = txtCurp.Text
        nuevaHuella.dFecRegistro = DateTime.Now
        nuevaHuella.bStatus = True
        nuevaHuella.iCveTipoPersona = 2
        nuevaHuella.iMano = cboMano.SelectedIndex
        nuevaHuella.iDedo = cboDedo.SelectedIndex

        Dim cmd As New Command.Huella_Digital.HDModificarHuellaCmd(nuevaHuella)
        dc = cmd.Execute()

        If dc.Count > 0 Then
          If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Enrolamiento huella", "- Modificar huella", dc)
            Return False
          Else
            RedirectToValidationForm("Enrolamiento huella", "- Modificar huella :", dc)
            Return False
          End If
        End If

        MsgBox("Huella modificada correctamente al Tutor: " & " " & Me.txtApellidoPaterno.Text & "  " & Me.txtApellidoMaterno.Text & "  " & Me.txtNombre.Text)

        LimpiaCamposHuella()
        CargarHuellas()
        Return True
      Catch ex As Exception
        MsgBox("Error al modificar la huella " & ex.ToString())
        Return False
      Finally
      End Try

    End If
    Return False
  End Function

  ''' <summary>
  ''' Compares the new hand and finger with grid columns 4 and 5 using late-bound comparison, and
  ''' stops at the first row where both match.
  ''' </summary>
  Private Function ExisteManoDedoRegistrado(ByVal nuevaHuella As HuellaDigital.HDDigitalHuellaDto) As Boolean
    Dim bResult As Boolean = False
    Dim fila As Integer = 0

    If dgvHuella.Rows.Count > 0 Then
      For i As Integer = 0 To dgvHuella.Rows.Count - 1 Step 1
        If nuevaHuella.iMano = dgvHuella(4, i).Value And nuevaHuella.iDedo = dgvHuella(5, i).Value Then
          bResult = True
          Exit For
        End If
      Next
    End If

    Return bResult
  End Function

#End Region

  ''' <summary>
  ''' Disables every other open form except the one named frmmain (compared in lowercase); in that
  ''' form only the control named menumain1 is disabled. The form is then shown non-modally, and
  ''' OcultarModal undoes this on close.
  ''' </summary>
  Public Sub MostrarModal()
    Dim frm As Form
    For Each frm In Application.OpenForms
      If Not (Me.Name = frm.Name Or frm.Name.ToLower = "frmmain" Or (frm Is Nothing Or frm.IsDisposed = True)) Then
        frm.Enabled = False
      End If

      If frm.Name.ToLower = "frmmain" Then
        For Each conMenu As Control In frm.Controls
          If conMenu.Name.ToLower = "menumain1" Then
            conMenu.Enabled = False
            Exit For
          End If
        Next
      End If
    Next
    MyBase.Show()
  End Sub

  ''' <summary>
  ''' Mirror of MostrarModal: re-enables the same forms and the same menu control, and matches them
  ''' by the same names.
  ''' </summary>
  Public Sub OcultarModal()
    Dim frm As Form

    For Each frm In Application.OpenForms
      If Not (Me.Name = frm.Name Or frm.Name.ToLower = "frmmain" Or (frm Is Nothing Or frm.IsDisposed = True)) Then
        frm.Enabled = True
      End If

      If frm.Name.ToLower = "frmmain" Then
        For Each conMenu In frm.Controls
          If conMenu.Name.ToLower = "menumain1" Then
            conMenu.Enabled = True
            Exit For
          End If
        Next
      End If
    Next
  End Sub

  ''' <summary>
  ''' Returns True when the result text is empty or has no "@". A non-"100" code with no hand or
  ''' finger chosen fails. Code 103 is accepted only in replace mode when fields 3 to 5 equal the
  ''' current CURP, hand and finger; otherwise the user is warned and the reader is reactivated.
  ''' </summary>
  Private Function ValidarHuella() As Boolean

    If txtResultadoHuella.Text <> "" Then
      Dim array() As String
      array = Split(txtResultadoHuella.Text, "@")
      If array.Length > 1 Then
        If array(0).ToString <> "100" And (cboMano.SelectedIndex <= 0 Or cboDedo.SelectedIndex <= 0) Then
          Return False
        ElseIf array(0).ToString = 103 Then
          ' "And" evaluates every operand, so fields 3 to 5 are read even outside replace mode; a
          ' result text with code 103 must therefore have at least six fields.
          If Not (btnCapturarHuella.Tag = "Modificar" And (array(3) = txtCurp.Text And array(4) = cboMano.SelectedIndex.ToString And array(5) = cboDedo.SelectedIndex.ToString)) Then
            MsgBox("La huella ya esta registrada, favor de colocar otra huella diferente. Gracias!")
            ActivarHuella(Constants.BiometricMode.Enrollment)
            Return False
          End If
        End If
      End If
    End If
    Return True
  End Function

End Class
