' Designer-generated half of a report form that pairs a month calendar with indicator and value
' labels and keeps a list of extended DTOs; the constructor builds the controls, and disposal
' releases the designer's component container before the base form.
Imports BELDETOR.Command.Placa
Imports BELDETOR.Dto.Placa

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReporteMinutaRDS
    Inherits AbstractForm

    ''' <summary>
    ''' InitializeComponent must run first, since every control field stays Nothing until it creates
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally, so base disposal still runs if releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mtcCalendarMinuta As System.Windows.Forms.MonthCalendar
    Friend WithEvents lblValorIngredientesSustituidos As System.Windows.Forms.Label
    Friend WithEvents lblIndicadorIngredientesSustituidos As System.Windows.Forms.Label
    Friend WithEvents lblValorFrutaSeleccionada As System.Windows.Forms.Label
    Friend WithEvents lblIndicadorFrutaSeleccionada As System.Windows.Forms.Label
    Friend WithEvents lblValorPlaneado As System.Windows.Forms.Label
    Friend WithEvents lblIndicadorPlaneado As System.Windows.Forms.Label

#Region "Atributos"

    ''' <summary>
    ''' No initializer, so it stays Nothing until assigned.
    ''' </summary>
    Private _minutasDesarrolladas As List(Of Pca_MinutaDesarrolladaExtendedDto)

#End Region

End Class
