' Builds the DTOs that the form's save paths use, by copying the current values of its text boxes,
' date pickers, combo boxes, radio buttons and pictures into new objects. The "Agregar" builders
' start from StartNullDto and fill their fields from the screen. The request and insured-person
' "Modificar" builders call the matching "Agregar" builder first and then overwrite a few fields,
' so a change to an add builder also reaches the modify result. The shared Estado value decides
' which date fields are copied and which status is written. Photos are encoded only when the
' matching bModFoto flag is set.
Option Compare Text

Imports System.IO
Imports System.Deployment.Application
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Command
Imports BELDETOR.Framework.Util
Imports IxdeVio.BELDETOR.Command
Imports IxdeVio.BELDETOR.Framework.Util
Imports IxdeVio.BELDETOR.Framework.Base.Util
Imports IxdeVio.BELDETOR.Framework.Tipos
Imports IxdeVio.BELDETOR.Framework.Base.Tipos

Partial Public Class frmAcciones
    Inherits AbstractForm

#Region "Method Form"

    '' acciones

#End Region

#Region "Method Object"

    ''' <summary>
    ''' The exam key is set only when iSalaRegistradaProgEvD is positive. Zero or a negative value
    ''' leaves sCveExamen at whatever the new DTO holds by default.
    ''' </summary>
    Private Function ObtieneProgramaEvaluacionNino() As EvDProgramacionNinoExamenDto
        Dim progEvDDto As New EvDProgramacionNinoExamenDto
        progEvDDto.sCURPNino = txtNCURP.Text
        If iSalaRegistradaProgEvD > 0 Then
            progEvDDto.sCveExamen = CStr(iSalaRegistradaProgEvD)
        End If
        Return progEvDDto
    End Function

    Private Function obtieneSolicitudModificar() As SolicitudDto
        Dim solicitud As New SolicitudDto

        ' Reuses the full add result, then puts back the stored Anio and Folio. It clears the
        ' emission date that the add builder stamped with the current time, clears the procedure
        ' date, and forces iRedictaminacion to 0.
        solicitud = obtieneSolicitudAgregar()
        solicitud.siAnio = CShort(Anio)
        solicitud.dcFolio = Folio
        solicitud.dFechaEmision = Nothing
        solicitud.dFechaTramite = Nothing
        solicitud.iRedictaminacion = 0
        Return solicitud
    End Function

    Private Function obtieneSolicitudAgregar() As SolicitudDto

        Dim solicitud As New SolicitudDto
        solicitud.StartNullDto()
        ' The year comes from today's date, not from any picker. obtieneSolicitudModificar
        ' replaces it with Anio.
        solicitud.siAnio = CShort(DateTime.Today.Year)
        solicitud.sCURPNino = txtNCURP.Text

        solicitud.dFechaEmision = DateTime.Now
        ' When Estado is 1, the three scheduling dates are not copied and keep whatever
        ' StartNullDto left in them.
        If Not Estado = 1 Then
            solicitud.dFechaProbableInscripcion = dtSFechaLimite.Value
            solicitud.dFechaOrientacionInicial = dtSFechaPlatica.Value
            solicitud.dFechaInscripcion = dtSFechaInscripcion.Value
        End If
        solicitud.sObservaciones = txtSObservaciones.Text
        solicitud.iCveEstatus = CShort(Estado)
        solicitud.iRedictaminacion = 0

        solicitud.bDiscapacidad = chkDiscapacidad.Checked
        If solicitud.bDiscapacidad Then
            ' An empty selection stores Nothing rather than an empty key. The disability room is
            ' also Nothing whenever the disability box is unchecked.
            If cbNSalaActual.SelectedValue <> "" Then
                solicitud.sCveNumeroSalaDiscapacidad = CStr(cbNSalaActual.SelectedValue)
            Else
                solicitud.sCveNumeroSalaDiscapacidad = Nothing
            End If
        Else
            solicitud.sCveNumeroSalaDiscapacidad = Nothing
        End If

        Return solicitud
    End Function

    Private Function obtieneEmpresaAseguradoAgregar() As EmpresaAseguradoDto
        Dim empresa As New EmpresaAseguradoDto
        empresa.StartNullDto()
        empresa.sNSS = txtANSS.Text
        empresa.sRegistroPatronal = txtERegistroPatronal.Text
        empresa.sPuesto = txtEPuesto.Text
        empresa.sRazonSocial = txtERazonSocial.Text
        empresa.sCalle = txtECalle.Text
        empresa.sNumeroExterior = txtENumeroExterior.Text
        empresa.sNumeroInterior = txtENumeroInterior.Text
        empresa.sColonia = txtEColonia.Text
        empresa.sCodigoPostal = txtECodigoPostal.Text
        empresa.sHorarioTrabajoInicio = txtEHorarioInicio.Text
        empresa.sHorarioTrabajoFin = txtEHorarioFin.Text
        empresa.sTelefono = txtETelefono.Text
        empresa.sExts = txtEExtension.Text
        empresa.sMatricula = txtEMatricula.Text
        ' The modality key is two characters taken three from the end, skipping the last one. For
        ' example, "A1234567108" (length 11) gives Substring(8, 2) = "10". Values of three
        ' characters or fewer fall back to "10".
        If txtERegistroPatronal.Text.Length > 3 Then
            empresa.sCveModalidad = txtERegistroPatronal.Text.Substring(txtERegistroPatronal.Text.Length - 3, 2)
        Else
            empresa.sCveModalidad = "10"
        End If
        empresa.siCveMunicipio = cbEMunicipio.SelectedValue
        empresa.siCveEntidadFederativa = cbEEntidadFederativa.SelectedValue
        empresa.sHorarioObservaciones = txtEHorarioObservaciones.Text
        Return empresa
    End Function

    ''' <summary>
    ''' Unlike the add builder, this one does not call StartNullDto, so any field it does not set
    ''' keeps the extended DTO's own default.
    ''' </summary>
    Private Function obtieneNinoModificar() As NinoExtendedInscripcionDto

        Dim nino As New NinoExtendedInscripcionDto
        nino.sCURPNino = txtNCURP.Text
        nino.sApellidoPaterno = txtNApellidoPaterno.Text
        nino.sApellidoMaterno = txtNApellidoMaterno.Text
        nino.sNombre = txtNNombre.Text
        nino.dFechaNacimiento = dtNFechaNacimiento.Value

        If Not Estado = 1 Then
            nino.dFechaInscripcion = dtSFechaInscripcion.Value
        End If
        nino.sNSS = txtANSS.Text
        ' The female radio yields "M" and anything else yields "H". obtieneNinoAgregar tests the
        ' male radio instead, so with neither radio checked the two builders produce different
        ' codes.
        If rbNFemenino.Checked Then
            nino.sGenero = "M"
        Else
            nino.sGenero = "H"
        End If

        nino.siCveEstatus = CShort(Estado)
        nino.iNumeroModificacion = 0
        nino.dFechaInscripcion = dtSFechaInscripcion.Value
        ' Estado 3 always turns off the initial-room flag. In every other state the flag follows
        ' whether the initial-room combo is enabled on screen.
        If Estado = 3 Then
            nino.bEnableCboSalaInicial = False
        Else
            nino.bEnableCboSalaInicial = cbNSalaInicial.Enabled
        End If

        nino.sCveNumeroSala = CStr(cbNSalaActual.SelectedValue)

        ' The photo bytes are filled only when bModFotoNino is set, and this needs picNino to hold
        ' an image. Otherwise btFoto keeps its default.
        If bModFotoNino Then
            Dim ms2 As New MemoryStream
            picNino.Image.Save(ms2, Drawing.Imaging.ImageFormat.Jpeg)
            nino.btFoto = ms2.ToArray()
        End If

        Return nino

    End Function
    ''' <summary>
    ''' New-child DTO. It copies the inscription date only outside Estado 1, and it derives the
    ''' gender from the male radio.
    ''' </summary>
    Private Function obtieneNinoAgregar() As NinoDto

        Dim nino As New NinoDto
        nino.StartNullDto()
        nino.sCURPNino = txtNCURP.Text
        nino.sApellidoPaterno = txtNApellidoPaterno.Text
        nino.sApellidoMaterno = txtNApellidoMaterno.Text
        nino.sNombre = txtNNombre.Text
        nino.dFechaNacimiento = dtNFechaNacimiento.Value
        If Not Estado = 1 Then
            nino.dFechaInscripcion = dtSFechaInscripcion.Value
        End If
        nino.sNSS = txtANSS.Text
        If rbNMasculino.Checked Then
            nino.sGenero = "H"
        Else
            nino.sGenero = "M"
        End If
        nino.siCveEstatus = CShort(Estado)
        nino.iNumeroModificacion = 0

        If bModFotoNino Then
            Dim ms2 As New MemoryStream
            picNino.Image.Save(ms2, Drawing.Imaging.ImageFormat.Jpeg)
            nino.btFoto = ms2.ToArray()
        End If

        Return nino
    End Function

    Private Function obtieneAseguradoModificar() As AseguradoDto
        Dim asegurado As New AseguradoDto
        ' Starts from the add result, so every add-time field carries over and only the
        ' status-dependent fields below are changed.
        asegurado = obtieneAseguradoAgregar()
        ' Only in Estado 3 does the record get a SINDO leave date, and bPuedeDarBaja is True only
        ' when the SINDO "Si" radio is also checked. In every other state it stays False.
        If Estado = 3 Then
            asegurado.dFechaBajaSINDO = dtEFechaBajaSINDO.Value
            If rbESINDOSi.Checked Then
                asegurado.bPuedeDarBaja = True
            Else
                asegurado.bPuedeDarBaja = False
            End If
        Else
            asegurado.bPuedeDarBaja = False
        End If
        asegurado.sCveEstadoCivil = CStr(cbAEstadoCivil.SelectedValue)

        ' Replaces the unconditional True set by obtieneAseguradoAgregar with the form's
        ' VerificarDerecho value.
        If VerificarDerecho Then
            asegurado.bVerificarDerecho = True
        Else
            asegurado.bVerificarDerecho = False
        End If
        Return asegurado
    End Function

    Private Function obtieneSalaNinoDto() As SalaNinoDto
        Dim salanino As New SalaNinoDto

        salanino.sCURPNino = txtNCURP.Text
        salanino.sCveTurno = CStr(cbNTurno.SelectedValue)
        ' The entry month is the four-digit year followed by a zero-padded two-digit month, so
        ' month 3 contributes "03". It is read from the picker's Value.
        salanino.sMesIngreso = dtSFechaInscripcion.Value.Year.ToString + Format(dtSFechaInscripcion.Value.Month, "00")
        salanino.sCveNumeroSala = CStr(cbNSalaActual.SelectedValue)
        Return salanino
    End Function
    ''' <summary>
    ''' The status comes from the EstatusAsegurado member, and the movement key always starts at 0.
    ''' </summary>
    Private Function obtieneAseguradoAgregar() As AseguradoDto
        Dim asegurado As New AseguradoDto
        asegurado.StartNullDto()
        asegurado.sApellidoPaterno = txtAApellidoPaterno.Text
        asegurado.sNSS = txtANSS.Text
        asegurado.sApellidoMaterno = txtAApellidoMaterno.Text
        asegurado.sNombre = txtANombre.Text
        asegurado.sCalle = txtACalle.Text
        asegurado.sNumeroExterior = txtANumeroExterior.Text
        asegurado.sNumeroInterior = txtANumeroInterior.Text
        asegurado.sColonia = txtAColonia.Text
        asegurado.sCodigoPostal = txtACodigoPostal.Text
        asegurado.sCURP = txtACURP.Text
        asegurado.sTelefono = txtATelefono.Text
        If rbAFemenino.Checked Then
            asegurado.sGenero = "M"
        Else
            asegurado.sGenero = "H"
        End If
        asegurado.bPuedeDarBaja = False
        asegurado.sAdscripcion = txtECveAdscripcion.Text
        asegurado.sCorreoElectronico = txtAEmail.Text
        asegurado.sCveEstadoCivil = CStr(cbAEstadoCivil.SelectedValue)
        asegurado.sCveUnidadMedica = CStr(cbAUnidadMedica.SelectedValue)
        asegurado.sCveParentesco = CStr(cbAParentesco.SelectedValue)
        asegurado.sCveDelegacion = CStr(cbADelegacion.SelectedValue)
        asegurado.siCveEstatus = EstatusAsegurado
        asegurado.siCveMovimiento = 0
        asegurado.siCveMunicipio = cbAMunicipio.SelectedValue
        asegurado.siCveEntidadFederativa = cbAEntidadFederativa.SelectedValue
        asegurado.bVerificarDerecho = True
        If chkNPeriodoAdaptacion.Checked Then
            asegurado.bAdaptacion = True
        Else
            asegurado.bAdaptacion = False
        End If
        ' Tutor type is 1 for the insured-person radio and 2 for the scholarship radio. If neither
        ' radio is checked, iIdCatTipoTutor keeps whatever StartNullDto left.
        If rbTipoTutorAsegurado.Checked Then
            asegurado.iIdCatTipoTutor = 1
        Else
            If rbTipoTutorBecarioDRARONO.Checked Then
                asegurado.iIdCatTipoTutor = 2
            End If
        End If

        ' The insured person's photo is re-encoded as JPEG only when bModFotoAseg is set, and this
        ' needs picAsegurado to hold an image.
        If bModFotoAseg Then
            Dim ms2 As New MemoryStream
            picAsegurado.Image.Save(ms2, Drawing.Imaging.ImageFormat.Jpeg)
            asegurado.btFoto = ms2.ToArray()
        End If

        Return asegurado

    End Function

    '-----------------sala nino--------------------
    Private Function obtieneSalaNinoModificar() As SalaNinoDto

        Dim sala As New SalaNinoDto

        ' The date is parsed from the picker's Text with CDate, which depends on the current
        ' culture and throws on text it cannot read. obtieneSalaNinoDto uses the picker's Value
        ' instead.
        Dim FechaIngreso As Date = CDate(dtSFechaInscripcion.Text)
        sala.StartNullDto()
        sala.sCURPNino = txtNCURP.Text
        ' Builds the same year-plus-two-digit-month key as obtieneSalaNinoDto, here by string
        ' concatenation.
        sala.sMesIngreso = FechaIngreso.Year & FechaIngreso.Month.ToString("00")
        sala.sCveTurno = CStr(cbNTurno.SelectedValue)
        sala.sCveNumeroSala = CStr(cbNSalaActual.SelectedValue)
        ' The unit and delegation keys come from the global Constants values rather than from the
        ' form, and the registration time is stamped with the current time.
        sala.sCveNumeroUnidad = Constants.gsCveNumeroUnidad
        sala.sCveDelegacion = Constants.gsCveDelegacion
        sala.dFechaRegistro = DateTime.Now

        Return sala
    End Function

    ''' <summary>
    ''' Returns the form to its request-list state. It clears the fields, disables Limpiar and
    ''' Aceptar, resets Aceptar's Tag to "Aceptar", reloads the requests, applies HabilitarControles
    ''' mode 0 and disables the tabs, in that order.
    ''' </summary>
    Public Sub LimpiarFormaSolicitudes()
        LimpiarForma()
        btnLimpiar.Enabled = False
        btnAceptar.Enabled = False
        btnAceptar.Tag = "Aceptar"
        CargarSolicitudes()
        HabilitarControles(0)
        TabEnabled(False)
    End Sub

#End Region

End Class
