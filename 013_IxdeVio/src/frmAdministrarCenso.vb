' Designer-managed half of a Windows Forms form built on AbstractForm. It holds the constructor,
' component disposal and the fields for two groups of entry boxes, their totals, two buttons and
' two labels. It also holds shared state: a data object, a list of integers, an edit flag and a
' validator helper.
Imports BELDETOR.Framework
Imports BELDETOR.Common.Fachada.FachadaCliente
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Framework.Util
Imports BELDETOR.Dto

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAdministrarCenso
    Inherits AbstractForm

    Public dtoConteosConcentradoRaciones As New Pca_ConteosConcentradoRacionesDto
    Public listHorariosValidos As New List(Of Integer)

    Dim bEditado As Boolean = False
    ''' <summary>
    ''' A non-visual instance of the same validator type used by many of the boxes below, kept as a
    ''' helper object.
    ''' </summary>
    Dim tx As New TextValidator
    ''' <summary>
    ''' Computed once during construction, because field initializers run before the constructor
    ''' body and its InitializeComponent call.
    ''' </summary>
    Dim sError As String = tx.HayErrores(Me)

    ''' <summary>
    ''' Until InitializeComponent runs, every WithEvents control field below is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base class disposal runs even if disposing the component
        ' container throws.
        Try
            ' Managed components are released only on explicit disposal, not on the finalizer
            ' path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' The validator-typed boxes hold totals and the T, MT, CT and DT entries, while CR, CV and CM
    ''' use a plain TextBox.
    ''' </summary>
    Friend WithEvents txtTotalDT1 As IxdeVio.TextValidator
    Friend WithEvents txtTotalC1 As IxdeVio.TextValidator
    Friend WithEvents txtC1T4 As IxdeVio.TextValidator
    Friend WithEvents txtC1MT3 As IxdeVio.TextValidator
    Friend WithEvents txtC1CR As System.Windows.Forms.TextBox
    Friend WithEvents txtC1CV As System.Windows.Forms.TextBox
    Friend WithEvents txtC1CT2 As IxdeVio.TextValidator
    Friend WithEvents txtC1CM As System.Windows.Forms.TextBox
    Friend WithEvents txtC1DT1 As IxdeVio.TextValidator
    Friend WithEvents txtTotalC2 As IxdeVio.TextValidator
    Friend WithEvents txtC2T4 As IxdeVio.TextValidator
    Friend WithEvents txtC2MT3 As IxdeVio.TextValidator
    Friend WithEvents txtC2CR As System.Windows.Forms.TextBox
    Friend WithEvents txtC2CV As System.Windows.Forms.TextBox
    Friend WithEvents txtC2CT2 As IxdeVio.TextValidator
    Friend WithEvents txtC2CM As System.Windows.Forms.TextBox
    Friend WithEvents txtC2DT1 As IxdeVio.TextValidator
    Friend WithEvents txtTotalCCT As IxdeVio.TextValidator
    Friend WithEvents txtTotalT4 As IxdeVio.TextValidator
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents lblNota1 As System.Windows.Forms.Label
    Friend WithEvents lblNota2 As System.Windows.Forms.Label

End Class
