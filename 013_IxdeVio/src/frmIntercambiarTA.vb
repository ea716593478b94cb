' Declares part of a Windows Forms class derived from IxdeVio.AbstractForm: the controls for menus
' 22 to 24, string prefixes that match those control names, and private state for the regimen's
' menus, feeding schedules and meal-time exchanges. Each menu gets one TableLayoutPanel and nine
' labels, and the fields below hold the data those labels show.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports BELDETOR.Dto
Imports BELDETOR.WebServiceConsumer
Imports IxdeVio.BaseFixedDataGridView

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmIntercambiarTA
    Inherits IxdeVio.AbstractForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    ' Result list of the commands this form runs (Me._listaErrores in frmIntercambiarTA.Intercambio).
    Private _listaErrores As BELDETOR.Framework.Exceptions.ExceptionList

    ''' <summary>
    ''' Menu 22 group: a TableLayoutPanel plus nine labels. Menus 23 and 24 below repeat the same
    ''' ten-control pattern, differing only in the numeric suffix.
    ''' </summary>
    Friend WithEvents tlpMenu22 As TableLayoutPanel
    Friend WithEvents lblNumeroMenu22 As Label
    Friend WithEvents lblKilocaloriasMenu22 As Label
    Friend WithEvents lblPlatillosMenu22 As Label
    Friend WithEvents lblD22 As Label
    Friend WithEvents lblC22 As Label
    Friend WithEvents lblM22 As Label
    Friend WithEvents lblMID22 As Label
    Friend WithEvents lblMIC22 As Label
    Friend WithEvents lblMIM22 As Label
    Friend WithEvents tlpMenu23 As TableLayoutPanel
    Friend WithEvents lblNumeroMenu23 As Label
    Friend WithEvents lblKilocaloriasMenu23 As Label
    Friend WithEvents lblPlatillosMenu23 As Label
    Friend WithEvents lblD23 As Label
    Friend WithEvents lblC23 As Label
    Friend WithEvents lblM23 As Label
    Friend WithEvents lblMID23 As Label
    Friend WithEvents lblMIC23 As Label
    Friend WithEvents lblMIM23 As Label
    Friend WithEvents tlpMenu24 As TableLayoutPanel
    Friend WithEvents lblNumeroMenu24 As Label
    Friend WithEvents lblKilocaloriasMenu24 As Label
    Friend WithEvents lblPlatillosMenu24 As Label
    Friend WithEvents lblD24 As Label
    Friend WithEvents lblC24 As Label
    Friend WithEvents lblM24 As Label
    Friend WithEvents lblMID24 As Label
    Friend WithEvents lblMIC24 As Label
    Friend WithEvents lblMIM24 As Label

    ''' <summary>
    ''' Each prefix matches the start of the control field names above, so appending a menu number
    ''' spells a field name. For example, NombreTlpMenu with 23 gives tlpMenu23, and
    ''' NombreLblNumeroMenuIntercambiadoComida with 24 gives lblMIC24.
    ''' </summary>
    Private Const NombreTlpMenu As String = "tlpMenu"
    Private Const NombreLblNumeroMenu As String = "lblNumeroMenu"
    Private Const NombreLblPlatillosMenu As String = "lblPlatillosMenu"
    Private Const NombreLblKilocaloriasMenu As String = "lblKilocaloriasMenu"
    Private Const NombreLblNumeroMenuIntercambiadoDesayuno As String = "lblMID"
    Private Const NombreLblNumeroMenuIntercambiadoComida As String = "lblMIC"
    Private Const NombreLblNumeroMenuIntercambiadoMerienda As String = "lblMIM"

    Private _numeroActualMenuBloqueado As Integer
    Private _numeroActualMinutaSeleccionada As Integer
    ''' <summary>
    ''' Reference-type fields start as Nothing until the form assigns them.
    ''' </summary>
    Private _listaMenusRegimen As List(Of Pca_MenuDto)
    Private _listaHorariosAlimentacionRegimen As List(Of Pca_HorarioAlimentacionDto)
    ''' <summary>
    ''' One exchange per meal time (desayuno, comida, merienda), matching the lblMID, lblMIC and
    ''' lblMIM label kinds.
    ''' </summary>
    Private _intercambioTiempoAlimentacionDesayuno As Pca_IntercambioTiempoAlimentacionDto
    Private _intercambioTiempoAlimentacionComida As Pca_IntercambioTiempoAlimentacionDto
    Private _intercambioTiempoAlimentacionMerienda As Pca_IntercambioTiempoAlimentacionDto
    ''' <summary>
    ''' Holds the exchanges of the current plan, kept apart from the three single meal-time
    ''' exchanges above.
    ''' </summary>
    Private _listaIntercambiosTAPlanActual As List(Of Pca_IntercambioTiempoAlimentacionDto)
End Class
