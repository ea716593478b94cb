' Designer-managed part of a partial form derived from AbstractForm: it declares grid columns, a
' Neurotec fingerprint view and two form-level fields that other parts of the class share.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAccionesPersonal
    Inherits IxdeVio.AbstractForm

    Private components As System.ComponentModel.IContainer
    Friend WithEvents DataGridViewTextBoxColumn31 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FechaRegistro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn32 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn33 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn34 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn35 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class bind to this fingerprint view's
    ''' events.
    ''' </summary>
    Friend WithEvents pbHuella As Neurotec.Biometrics.Gui.NFingerView

    Dim Estado As String
    Dim frmHuella As BELDETOR.Biometria.Inscripcion.Huella

End Class
