' Declares the controls and private state of a Windows Forms partial class derived from
' AbstractForm. The WithEvents fields hold text boxes, a combo box, date pickers, two
' TextValidator inputs, radio buttons, a biometric finger view and grid columns. Other fields
' carry per-record values and room lists alongside them.
Imports IxdeVio.Web
Imports BELDETOR.Framework.Validacion
Imports BELDETOR.Dto
Imports BELDETOR.Framework

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAcciones
    Inherits AbstractForm

    ''' <summary>
    ''' Under the designer convention, this container collects non-control components so they are
    ''' disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Declaring controls WithEvents lets methods attach to their events through Handles clauses
    ''' instead of AddHandler calls.
    ''' </summary>
    Friend WithEvents lblObservaCancela As System.Windows.Forms.Label
    Friend WithEvents txtObservaCancela As System.Windows.Forms.TextBox
    Friend WithEvents txtFolioInternet As System.Windows.Forms.TextBox
    Friend WithEvents cmbMotivoCancelacion As System.Windows.Forms.ComboBox
    Friend WithEvents lblMotivoCancelacion As System.Windows.Forms.Label
    Friend WithEvents dtnFechaTramite As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFechaTramite As System.Windows.Forms.Label
    Friend WithEvents lblPersonaAutorizoRevaloracion As System.Windows.Forms.Label
    ''' <summary>
    ''' These two inputs use TextValidator from the framework's validation namespace rather than a
    ''' plain TextBox.
    ''' </summary>
    Friend WithEvents txtPersonaAutorizoRevaloracion As TextValidator
    Friend WithEvents txtDiasRevaloracion As TextValidator
    Friend WithEvents lblDiasRevaloracion As System.Windows.Forms.Label
    Friend WithEvents dtpFechaRevaloracion As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFechaRevaloracion As System.Windows.Forms.Label
    ''' <summary>
    ''' Finger view control from the Neurotec biometrics GUI library.
    ''' </summary>
    Friend WithEvents pbHuella As Neurotec.Biometrics.Gui.NFingerView
    Friend WithEvents rbTipoTutorBecarioDRARONO As System.Windows.Forms.RadioButton
    Friend WithEvents rbTipoTutorAsegurado As System.Windows.Forms.RadioButton
    Friend WithEvents gbTipoTutor As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Text columns for a DataGridView; each cell value is shown as text.
    ''' </summary>
    Friend WithEvents sFolio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sFolioInternet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sAseguradoTipoTutor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCURPNIno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescripcionSala As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FechaInscripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FechaTramite As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaEmision As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sObservaciones As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region

    Private nomPersona As String
    Private EstatusAsegurado As Short
    Private VerificarDerecho As Boolean
    Private CveMovSindo As Integer
    Private Estado As String
    Private Anio As Integer
    Private Folio As Integer
    Private FechaTramiteSolicitud As Date
    ''' <summary>
    ''' Nullable, so it can hold Nothing when no value is set, unlike FechaTramiteSolicitud, which
    ''' always holds a Date.
    ''' </summary>
    Private FechaExamenNoRequisitado As Date?

    Private sMensajeVideo As String

    Private sCurpOrgnlAseg As String

    ''' <summary>
    ''' Both lists start as Nothing until assigned.
    ''' </summary>
    Private salasRegulares As List(Of SalaExtendedDto)
    Private salasEspeciales As List(Of SalaExtendedDto)
    Private cveNumeroSalaDiscapacidad As String
    Private menorDicapacidadConBajaEnMesActual As Boolean
    ''' <summary>
    ''' These two fields are Public, so code outside the class can read and overwrite them directly.
    ''' </summary>
    Public bajaMenorA30dias As Boolean
    Public estatusSEMAvigente As frmAcciones.EEstatusSEMAvigente

#Region "Validaciones"

    ''' <summary>
    ''' Reference to a Huella object from the BELDETOR biometric enrollment namespace.
    ''' </summary>
    Private frmHuella As BELDETOR.Biometria.Inscripcion.Huella

#End Region

End Class
