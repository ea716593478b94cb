' Holds the form's selection-state fields, builds its controls in the constructor, and releases
' its component container when the form is disposed.
Partial Public Class frmAccionesPersonal
    Inherits AbstractForm

    'Required by the Windows Form Designer

    Dim sCurpSel As String = ""
    ''' <summary>
    ''' Selected keys start at zero before any assignment.
    ''' </summary>
    Dim iCvePersonalDatosAcademicosSel As Integer = 0
    Dim iCvePersonalDatosComplementariosSel As Integer = 0
    Dim iCvePersonalExperienciaProfesionalSel As Integer = 0
    Dim iCvePersonalIdiomasSel As Integer = 0
    Dim iCveManoSel As Integer = 0
    Dim iCveDedoSel As Integer = 0
    Dim bBuscar As Boolean = False

    ''' <summary>
    ''' Created during field initialization, before InitializeComponent runs, so setup code can
    ''' already reference it.
    ''' </summary>
    Friend WithEvents txtResultadoHuella As System.Windows.Forms.TextBox = New System.Windows.Forms.TextBox()

#Region "Revisión"

    Private bandera As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
