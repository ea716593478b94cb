' Fills the form's catalog combo boxes from lookup commands, with one loader per catalog. Each
' loader builds a filter DTO, runs its command, and stores the returned message collection in the
' shared field dc. Any message at all sends the user to the error form (fatal) or the validation
' form, and nothing is bound. Otherwise the result list is bound through ValueMember,
' DisplayMember and DataSource. The medical unit loader reads the selected delegación, so the
' delegación combo must be loaded first, and callers pass the state key for municipalities. Option
' Compare Text makes string comparisons here, such as the regime codes, ignore case.
Option Compare Text

Imports ControlesUsuario
Imports BELDETOR.Command
Imports BELDETOR.Command.Inscripcion
Imports BELDETOR.Dto
Imports BELDETOR.Framework
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util
Imports System.Data.SqlClient
Imports Neurotec
Imports Neurotec.Devices
Imports Neurotec.IO
Imports Neurotec.Media
Imports Neurotec.Biometrics
Imports Neurotec.Biometrics.Client
Imports Neurotec.Images
Imports Newtonsoft.Json
Imports BELDETOR.Command.Solicitudes

Partial Public Class frmAcciones
    Inherits AbstractForm

    Public WithEvents chkDiscapacidad As CheckBox
    Public WithEvents cbNSalaActual As ComboBox

    Public Sub setNomPersona(ByVal value As String)
        Me.nomPersona = value
        Return
    End Sub

    Public Sub setEstado(ByVal value As String)
        Me.Estado = value
    End Sub

    ''' <summary>
    ''' Loads the rooms for the unit and delegación held in global constants, then splits them by
    ''' regime code "01" and "02". Only the regular rooms are bound to cbNSalaActual. The special
    ''' rooms are kept in the salasEspeciales field for use elsewhere.
    ''' </summary>
    Public Sub CargarSalaCBox()
        Dim sala As New SalaExtendedDto
        Dim cmd As New InscripcionBuscarSalaCmd(sala)
        Dim Salas As List(Of SalaExtendedDto) = New List(Of SalaExtendedDto)()
        sala.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad
        sala.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion
        dc = cmd.Execute()

        ' A non-empty dc blocks binding even when none of its messages is fatal; those messages go
        ' to the validation form instead.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                ' Messages are sorted by severity before the error form shows them.
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cargar Salas :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cargar Salas :", dc)
            End If

        Else

            ' Rooms with any other regime code land in neither list.
            salasRegulares = cmd.GetResult().Where(Function(x) x.CveRegimen = "01").ToList()
            salasEspeciales = cmd.GetResult().Where(Function(x) x.CveRegimen = "02").ToList()
            ' A blank DTO at index 0 gives the special-room list an empty first entry.
            salasEspeciales.Insert(0, New SalaExtendedDto())

            ' The member names are set before DataSource, so the combo binds with these properties
            ' from the start and not with the objects' default text.
            cbNSalaActual.ValueMember = "sCveNumeroSala"
            cbNSalaActual.DisplayMember = "sDescripcion"
            cbNSalaActual.DataSource = salasRegulares
        End If
    End Sub

    Public Sub CargarTurnoCBox()
        Dim turno As New TurnoDto
        Dim cmd As New InscripcionBuscarTurnoCmd(turno)
        Dim Turnos As List(Of TurnoDto) = New List(Of TurnoDto)()
        dc = cmd.Execute()

        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cargar Turno :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cargar Turno :", dc)
            End If

        Else
            ' Turns are bound in the order the command returns them, with no placeholder, so the
            ' first turn starts selected.
            Turnos = cmd.GetResult()

            cbNTurno.ValueMember = "sCveTurno"
            cbNTurno.DisplayMember = "sDescripcion"
            cbNTurno.DataSource = Turnos
        End If
    End Sub

    Public Sub CargarDelegacionCBox()
        Dim delegacion As New DelegacionDto
        Dim cmd As New InscripcionBuscarDelegacionCmd(delegacion)
        Dim delegaciones As List(Of DelegacionDto) = New List(Of DelegacionDto)()
        dc = cmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cargar Delegación :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cargar Delegación :", dc)
            End If

        Else
            ' A placeholder with key 0 is appended and the list is sorted ascending by key. This
            ' puts "Seleccionar una opción" ahead of any larger delegación key, so it is the
            ' initial selection.
            delegaciones = cmd.GetResult()
            Dim delegacionDTO As New DelegacionDto
            delegacionDTO.sCveDelegacion = 0
            delegacionDTO.sDescripcion = "Seleccionar una opción"
            delegaciones.Add(delegacionDTO)
            delegaciones = delegaciones.OrderBy(Function(x) x.sCveDelegacion).ToList
            cbADelegacion.ValueMember = "sCveDelegacion"
            cbADelegacion.DisplayMember = "sDescripcion"
            cbADelegacion.DataSource = delegaciones
        End If
    End Sub

    ''' <summary>
    ''' The filter is taken from cbADelegacion.SelectedValue, so the result depends on the current
    ''' delegación choice. While the placeholder is selected, the query runs with key 0.
    ''' </summary>
    Public Sub CargarUnidadMedicaCBox()
        Dim unidadMedica As New UnidadMedicaDto
        Dim unidadesMedicas As New List(Of UnidadMedicaDto)
        unidadMedica.sCveDelegacion = cbADelegacion.SelectedValue
        Dim cmd As New InscripcionBuscarUnidadMedicaCmd(unidadMedica)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cargar Unidad Médica :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cargar Unidad Médica :", dc)
            End If

        Else
            ' Same placeholder-and-sort scheme as delegaciones, keyed on sCveUnidadMedica, so the
            ' placeholder goes first.
            unidadesMedicas = cmd.GetResult()
            Dim unidadMedicaDt As New UnidadMedicaDto
            unidadMedicaDt.sCveUnidadMedica = 0
            unidadMedicaDt.sNombre = "Seleccionar una opción"
            unidadesMedicas.Add(unidadMedicaDt)
            unidadesMedicas = unidadesMedicas.OrderBy(Function(x) x.sCveUnidadMedica).ToList
            cbAUnidadMedica.ValueMember = "sCveUnidadMedica"
            cbAUnidadMedica.DisplayMember = "sNombre"
            cbAUnidadMedica.DataSource = unidadesMedicas
        End If
    End Sub

    Public Sub CargarEntidadFederativaCBox()
        Dim entidadFederativa As New EntidadFederativaDto
        Dim cmd As New InscripcionBuscarEntidadFederativaCmd(entidadFederativa)
        Dim entidadesFederativas As New List(Of EntidadFederativaDto)
        dc = cmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cargar Entidad Federativa :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cargar Entidad Federativa :", dc)
            End If

        Else
            ' The states are bound to two combos. Handing both the same list would make them share
            ' one WinForms currency manager, so picking a state in one would move the other. The
            ' copied array gives cbEEntidadFederativa its own source.
            entidadesFederativas = cmd.GetResult()
            ' A VB array bound is the upper index, so Count - 1 gives one slot per state.
            Dim efArray(entidadesFederativas.Count - 1) As EntidadFederativaDto
            ' When no states come back, the bound is -1 and VB creates an empty array, so CopyTo
            ' and both bindings still succeed.
            entidadesFederativas.CopyTo(efArray)
            cbAEntidadFederativa.ValueMember = "siCveEntidadFederativa"
            cbAEntidadFederativa.DisplayMember = "sDescripcion"
            cbAEntidadFederativa.DataSource = entidadesFederativas

            cbEEntidadFederativa.ValueMember = "siCveEntidadFederativa"
            cbEEntidadFederativa.DisplayMember = "sDescripcion"
            cbEEntidadFederativa.DataSource = efArray
        End If
    End Sub

    Public Sub CargarEstadoCivilCBox()
        Dim estadoCivil As New EstadoCivilDto
        Dim cmd As New InscripcionBuscarEstadoCivilCmd(estadoCivil)
        Dim estadosCiviles As New List(Of EstadoCivilDto)
        dc = cmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cargar Estado Civil :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cargar Estado Civil :", dc)
            End If

        Else
            ' Marital statuses get no placeholder; the first returned item is selected when the
            ' combo binds.
            estadosCiviles = cmd.GetResult()
            cbAEstadoCivil.ValueMember = "sCveEstadoCivil"
            cbAEstadoCivil.DisplayMember = "sDescripcion"
            cbAEstadoCivil.DataSource = estadosCiviles
        End If
    End Sub

    Public Sub CargarParentescoCBox()
        Dim parentesco As New ParentescoDto
        Dim cmd As New InscripcionBuscarParentescoCmd(parentesco)
        Dim parentescos As New List(Of ParentescoDto)
        dc = cmd.Execute
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cargar Parentesco :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cargar Parentesco :", dc)
            End If

        Else
            ' The placeholder gets key 0 and the list is sorted by sCveParentesco, so "Seleccionar
            ' una opción" comes before the real relationships.
            parentescos = cmd.GetResult()
            Dim parentescoDTO As New ParentescoDto
            parentescoDTO.sCveParentesco = 0
            parentescoDTO.sDescripcion = "Seleccionar una opción"
            parentescos.Add(parentescoDTO)
            parentescos = parentescos.OrderBy(Function(x) x.sCveParentesco).ToList
            cbAParentesco.ValueMember = "sCveParentesco"
            cbAParentesco.DisplayMember = "sDescripcion"
            cbAParentesco.DataSource = parentescos
        End If
    End Sub

    ''' <summary>
    ''' Fills whichever combo the caller passes with the municipalities of the state whose key is
    ''' itemValue. The same loader can therefore serve more than one address section.
    ''' </summary>
    Public Sub CargarMunicipioCBox(ByVal Combo As ComboBox, ByVal itemValue As Integer)
        Dim municipio As New MunicipioDto
        Dim cmd As New InscripcionBuscarMunicipioCmd(municipio)
        Dim municipios As New List(Of MunicipioDto)
        ' The state key is narrowed to Short. A value outside -32768 to 32767 throws an
        ' OverflowException here, before the command runs.
        municipio.siCveEntidadFederativa = CType(itemValue, Short)
        dc = cmd.Execute()
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                dc.OrderBySeverity()
                RedirectToErrorForm("Solicitudes", "- Cargar Delegación :", dc)
            Else
                RedirectToValidationForm("Solicitudes", "- Cargar Delegación :", dc)
            End If

        Else
            ' Municipalities are bound without a placeholder, so the first one returned for the
            ' state starts selected.
            municipios = cmd.GetResult()
            Combo.ValueMember = "siCveMunicipio"
            Combo.DisplayMember = "sDescripcion"
            Combo.DataSource = municipios
        End If
    End Sub
End Class
