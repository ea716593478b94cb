' Declares the fields of a designer-generated partial form class that derives from AbstractForm:
' the controls (menu strip and its option items, status strip, alarm picture boxes, labels,
' context menus, tooltip and timer) and the private state the form keeps. It contains no methods,
' so every behaviour tied to these fields must come from event handlers or other members of the
' same partial class. Because the controls are declared WithEvents, handlers can attach to them
' through Handles clauses. The state fields start as Nothing or False until some other member
' assigns them.
Imports IxdeVio.BELDETOR.Framework
Imports IxdeVio.BELDETOR.Dto
Imports IxdeVio.BELDETOR.Command
Imports System.Threading
Imports BELDETOR.Biometria
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports RS232
Imports Neurotec.Biometrics.Client
Imports Neurotec.Devices
Imports IDAutomation.Windows.Forms.LinearBarCode
Imports BELDETOR.Framework.Enums
Imports System.Deployment.Application
#If DEBUG Then
Imports IxdeVio.BELDETOR
#Else
#End If

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
   Inherits AbstractForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The alarm picture boxes are WithEvents fields, so a method with a Handles clause naming one
    ''' of them is wired automatically. Assigning a new instance to such a field detaches those
    ''' handlers from the old control and attaches them to the new one, so replacing a control at
    ''' runtime keeps its handlers bound.
    ''' </summary>
    Friend WithEvents picAlarmaPesoTalla As System.Windows.Forms.PictureBox
    Friend WithEvents picAlarmaSinSalidas As System.Windows.Forms.PictureBox
    Friend WithEvents picAlarmaVacunas As System.Windows.Forms.PictureBox
    Friend WithEvents picAlarmaNinosConFaltas As System.Windows.Forms.PictureBox
    Friend WithEvents picAlarmaVigencias As System.Windows.Forms.PictureBox
    Friend WithEvents picAlarmasSync As System.Windows.Forms.PictureBox
    Friend WithEvents picAlarmaEvDNoAplicada As System.Windows.Forms.PictureBox
    Friend WithEvents picAlarmaBajaSINDO As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' lblUltimaSync and lblFechaActual are plain labels on the form, separate from the
    ''' ToolStripStatusLabel fields of the status strip declared further down.
    ''' </summary>
    Friend WithEvents lblUltimaSync As System.Windows.Forms.Label
    Friend WithEvents lblFechaActual As System.Windows.Forms.Label
    ''' <summary>
    ''' mnuAlarmas here and mnuAlarmas1 further down are two distinct ContextMenuStrip instances; a
    ''' control shows whichever one is assigned to its ContextMenuStrip property.
    ''' </summary>
    Friend WithEvents mnuAlarmas As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread and only while Enabled is True, so
    ''' a Tick handler can update controls directly without Invoke, but a slow handler blocks the
    ''' form's message loop.
    ''' </summary>
    Friend WithEvents MainTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Each top-level item (prefixed Mnu) and each option under it (prefixed opc) is held as its
    ''' own field, so a Click handler can name it in a Handles clause and code can toggle its
    ''' Enabled or Visible property individually.
    ''' </summary>
    Friend WithEvents MenuMain1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MnuSolPendientes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSolPenRegistro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSolPenDepurarSolicitudes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSolPenListadoSolPendientes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSolTramite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSolTramRegistro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSolTramListadoSolTramite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuExpediente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcExpRegistro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcExpPersonasAutorizadas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcExpCredenciales As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcExpModificarCURP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcExpModificarNSS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcExpCtrlInmunizaciones As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcExpCtrlPesoYTalla As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcExpConsultaControles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcExpConsultaPesoYTalla As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcExpConsultaVacunas As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators are kept as fields too, so they can be hidden together with the items they
    ''' divide.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents opcExpListaAsegurados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcExpReportes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcExpDirectorio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuControlPoblacion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcCtrlPobRegistroAsistencias As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcCtrlPobAsistenciaManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcCtrlPobAsistenciaBloque As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcCtrlPobAsistenciaEmergencia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcCtrlPobProyeccionSalas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcCtrlPobProyeccionUnaSala As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcCtrlPobProyeccionTresSalas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcCtrlPobRegistroJustificaciones As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcCtrlPobConsultaEntradasSalidas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcCtrlPobReportes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuBajas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcBajasRegistro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcBajasReportes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuInterfaces As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcIntSINDO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcIntDocEstadisticos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcIntImpresionAcuses As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSistemas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistDelegaciones As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistUnidadMedica As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistTipoBajas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistParentescos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistEdosCiviles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistTurnos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistDiscapacidades As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistEntidadesFederativas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistConfiguarcion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistAcceso As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistDiasNoLaborables As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistSrvWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistDocumentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistDatosGuarderia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistPrefacura As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistConsultarBitacora As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistCierreMes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistSincronizar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistBuscarActualizacion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparadorToolStrip1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents opcSistRecuperarRespaldo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistGenerarRespaldo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuConfiguracion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcConfigCambioContrasena As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcConfigParametros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcConfigCargaInicial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuEvDesarrolloNino As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcEvDCapturaEvaluacion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcEvDEliminaEvaluacion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcEvDReportes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuAcercaDe As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The status strip and its five labels are fields, so each label's Text can be set
    ''' independently of the others.
    ''' </summary>
    Friend WithEvents StatusBar11 As System.Windows.Forms.StatusStrip
    Friend WithEvents sbVersion1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sbPersona1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sbUltimaSync1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sbStatusSrvW1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sbStatusSync1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuAlarmas1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuPersonal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPersRegistro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPersIndicadorPersonal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPersReportes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPersImpresionCV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPersIndicadores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opvEvDCapturaEvDAtrasadas As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The identifier contains an accented letter; VB accepts Unicode letters in names, and every
    ''' reference, including Handles clauses, must spell it with the same character.
    ''' </summary>
    Friend WithEvents opcSistActLicenciaBiométricos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcSistConfigurarCamara As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents opcPersRegistroHuella As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPersRegistroBloque As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' From here on several types are written without the System.Windows.Forms qualifier. The file
    ''' has no Imports for that namespace, so these short names resolve through imports configured
    ''' at the project level.
    ''' </summary>
    Friend WithEvents opcSisteSelecLectorBiometrico As ToolStripMenuItem
    Friend WithEvents opcPersReingreso As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picAlarmaEstimulacion As System.Windows.Forms.PictureBox
    Friend WithEvents opcCtrlPobCambioSala As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcPersModificarCURP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents opcEvDImprimirEvDPreescolares As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlaca As ToolStripMenuItem
    Friend WithEvents opcPcaPlaneacion As ToolStripMenuItem
    Friend WithEvents opcPcaDiasNoLaborables As ToolStripMenuItem
    Friend WithEvents opcPcaConcentradoRacionesServ As ToolStripMenuItem
    Friend WithEvents opcPcaReportes As ToolStripMenuItem
    Friend WithEvents opcPcaRptMinutasRDS As ToolStripMenuItem
    Friend WithEvents ConcentradoYCensoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents opcPcaRptConcentradoYCenso As ToolStripMenuItem
    Friend WithEvents picAlarmaStock As PictureBox
    Friend WithEvents opcPcaStock As ToolStripMenuItem
    Friend WithEvents opcPcaIngresoStock As ToolStripMenuItem
    Friend WithEvents opcPcaValeStock As ToolStripMenuItem
    Friend WithEvents opcPcaRptStock As ToolStripMenuItem
    Friend WithEvents opcPcaGenerarOrdenCompra As ToolStripMenuItem
    Friend WithEvents opcPcaRptOrdenCompra As ToolStripMenuItem
    Friend WithEvents opcPcaRptConcentradoRaciones As ToolStripMenuItem
    Friend WithEvents opcPcaAdminMinDesarrolladas As ToolStripMenuItem
    Friend WithEvents opcPcaCalcularFormulasLacteas As ToolStripMenuItem
    Friend WithEvents opcCtrlPobAutorizaDisponibilidadDeLugares As ToolStripMenuItem
    Friend WithEvents ReportesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents picAlarmaSolicitudesTramite As PictureBox
    Friend WithEvents opcExpCambioTipoTutor As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ContinuidadDelServicioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents picAlarmaProximosACumplirCuatro As PictureBox
    Friend WithEvents CambioDeSalaAreaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    ''' <summary>
    ''' VB names are case-insensitive, so this capitalised name counts as a duplicate of any field
    ''' spelled picAlarmaEncuestaBajas in another part of the partial class.
    ''' </summary>
    Friend WithEvents PicAlarmaEncuestaBajas As PictureBox

#Region "Variables"
   ''' <summary>
   ''' Class-level Dim fields are Private; nombre starts as Nothing and img as Nothing until
   ''' assigned.
   ''' </summary>
   Dim nombre As String
   Dim img As Image
#End Region

#Region "Declaración de Variables"
   ''' <summary>
   ''' Typed As Object, so any member access or indexing on arrayUltSync is resolved at runtime.
   ''' That compiles only with Option Strict Off and fails at runtime if the stored object lacks the
   ''' member.
   ''' </summary>
   Dim arrayUltSync As Object
   ''' <summary>
   ''' objDSConfig and log are Nothing until a member of the class creates or assigns them, so code
   ''' reading them must run after that assignment.
   ''' </summary>
   Dim objDSConfig As AldeVan.DatasetConfigWindowsSrv
   Dim log As AldeVan.LogSync
   ''' <summary>
   ''' Boolean fields such as bInicio start as False.
   ''' </summary>
   Dim bInicio As Boolean
   Dim oidPerfil As String
   ''' <summary>
   ''' alPersona holds untyped elements that need a cast when read, unlike alPersonaDto below, whose
   ''' elements are typed as PersonaDto.
   ''' </summary>
   Dim alPersona As ArrayList
   ''' <summary>
   ''' dsAlarmas is Nothing until a DataSet is assigned; reading its Tables before that throws a
   ''' NullReferenceException.
   ''' </summary>
   Private dsAlarmas As DataSet
   ''' <summary>
   ''' bConFoco starts as False until assigned.
   ''' </summary>
   Private bConFoco As Boolean
   Dim alPersonaDto As List(Of PersonaDto)
   Private identidadDtoM As IdentidadDto
   ''' <summary>
   ''' fUpdate holds a reference to a frmActualizacion form and is Nothing until one is assigned.
   ''' Once that form is closed and disposed, the field still points at the disposed instance unless
   ''' it is reset.
   ''' </summary>
   Private fUpdate As frmActualizacion
   ''' <summary>
   ''' Thirteen Alarma fields follow, matching by name the thirteen alarm picture boxes declared
   ''' above (for example alarmaStock and picAlarmaStock), and each is Nothing until assigned.
   ''' </summary>
   Dim alarmaBajasSINDO As Alarma
   Dim alarmaVacunas As Alarma
   Dim alarmaPesoTalla As Alarma
   Dim alarmaSinSalidas As Alarma
   Dim alarmaVigencias As Alarma
   Dim alarmaFaltas As Alarma
   Dim alarmaStock As Alarma
   Dim alarmaFaltaSync As Alarma
   Dim alarmaEvaluacionNoAplicada As Alarma
   Dim alarmaProgramaEstimulacion As Alarma
   Dim alarmaSolicitudesTramite As Alarma
   Dim alarmaProximosACumplirCuatro As Alarma
   Dim alarmaEncuestaBajas As Alarma
   ''' <summary>
   ''' encenderAlarmas and habilitarContinuidad both start as False, so anything gated on them stays
   ''' off until some member of the class sets them.
   ''' </summary>
   Dim encenderAlarmas As Boolean
   Dim habilitarContinuidad As Boolean
#End Region

End Class
