' Partial class fragment declaring the fields of a form derived from AbstractForm: WithEvents
' controls (a combo box, a date picker, a TextValidator, a run of Label fields, and a group box
' with four check boxes), public DTO fields that outside code can set, a state string and two
' private flags. It contains no methods. Any logic that fills these controls, reads the DTOs or
' sets the flags lives in other parts of the partial class. The DesignerGenerated attribute marks
' the class as Windows Forms designer code, so the designer may rewrite these declarations.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmExamenMedico
    Inherits AbstractForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means any handler declared with a Handles clause on one of these fields is
    ''' detached from the old control and attached to the new one whenever the field is reassigned.
    ''' Replacing a control instance at runtime therefore keeps its handlers.
    ''' </summary>
    Friend WithEvents cboMedicoUnidadMedica As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents dtpFechaExamen As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label96 As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike its neighbours, this field is typed as the project's own TextValidator rather than a
    ''' standard TextBox. Code that assigns it must supply that type or a subclass.
    ''' </summary>
    Friend WithEvents txtsMedicoCedulaProfesional As IxdeVio.TextValidator
    Friend WithEvents Label95 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each lblRequerido_ field is a plain Label with no behaviour in this fragment. Their suffixes
    ''' pair each one with an input, but nothing here links a label to its control.
    ''' </summary>
    Friend WithEvents lblRequerido_OtrosAntecedentesFamiliares As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_TipoDeParto As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_HipoxiaNeonatal As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_Formula As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_LactanciaMaterna As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_ControlNinoSano As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_Incubadora As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_EsquemaVacunacion As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_DesarrolloPsicomotorNormal As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_Neurologico As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_PielNormal As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_GenitalesNormal As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_AbdomenNormal As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_CuelloNormal As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_OsteomuscularNornal As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_AnoNormal As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_ExtremidadesNormal As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_ToraxNormal As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_CavidadOralNormal As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_CabezaNormal As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_ReposoInmovilizacion As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_AlimentacionEnteral As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_EnfermedadCirculatorioCardiopatia As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_AplicacionMedicamentos As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_RegurgitacionesOxigeno As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_HeridaContinuidadTejido As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_EstudiosLaboratorio As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_ValoracionEspecialista As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_PadecimientoNoControlado As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_EnfermedadTransmisible As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_CondicionesPermanentes As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_ValoracionOtraEspecialidad As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_RequiereRevaloracion As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_EspecifiqueOtraEspecialidad As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_TipoDiscapacidad As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_ReuneCondicionesColumna As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_PresentaDiscapacidad As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_RequiereRehabilitacion As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_EspecifiqueRehabilitacion As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_MedicoCedulaProfesional As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_Matricula As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_NombreMedico As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_MedicoUnidadMedica As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_FechaProximaValoracion As System.Windows.Forms.Label
    Friend WithEvents lblRequerido_FechaExamen As System.Windows.Forms.Label
    ''' <summary>
    ''' The four check boxes that follow sit in this group box. Unlike radio buttons, check boxes in
    ''' a GroupBox are not mutually exclusive, so any combination can be checked at once.
    ''' </summary>
    Friend WithEvents grbTipoDiscapacidad As System.Windows.Forms.GroupBox
    Friend WithEvents chkMentalPsicosocial As System.Windows.Forms.CheckBox
    Friend WithEvents chkSensorial As System.Windows.Forms.CheckBox
    Friend WithEvents chkIntelectual As System.Windows.Forms.CheckBox
    Friend WithEvents chkFisicaMotriz As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This is the only declaration whose type is unqualified. Inside Namespace IxdeVio, a
    ''' type named Label in that namespace would bind before any imported one. It resolves to
    ''' System.Windows.Forms.Label only while no such type exists there.
    ''' </summary>
    Friend WithEvents lblRequerido_PesoPerinatal As Label

    ''' <summary>
    ''' These fields are Public and are not initialised here, so each is Nothing until a caller
    ''' assigns it. Code that reads them must allow for that, or the caller must set them before the
    ''' form uses them.
    ''' </summary>
    Public SolicitudDto As BELDETOR.Dto.SolicitudDto
    Public NinoDto As BELDETOR.Dto.NinoDto
    Public BitacoraDto As BELDETOR.Dto.BitacoraDto
    Public AseguradoDto As BELDETOR.Dto.AseguradoDto
    Public SalaExtendedDto As BELDETOR.Dto.SalaExtendedDto
    ''' <summary>
    ''' This String also starts as Nothing, not an empty string, until something assigns it.
    ''' </summary>
    Public EstadoFormularioAcciones As String
    ''' <summary>
    ''' Dim at class level makes this field Private. It starts as False until code in this class
    ''' sets it.
    ''' </summary>
    Dim _apto As Boolean
    ''' <summary>
    ''' Also Private and False by default. As with _apto, only members of this partial class can
    ''' change it.
    ''' </summary>
    Dim CapturaSEMAincorrecta As Boolean

End Class
