' Holds the form-level state of frmMain: a configuration dataset, a sync log, person and identity
' DTOs, an update form, and one Alarma per alert indicator. Alarma pairs a PictureBox with a
' remembered visibility flag, so an indicator can be hidden and later restored to how it was.
' Inicia or the Pic setter must run before Invisible, RecuperaEstadoPic or Recuerda, because those
' read the picture box.
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports System.Deployment.Application
Imports BELDETOR.Framework

Partial Public Class frmMain
    Inherits AbstractForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

#Region "Variables Globales"
    Dim arrayUltSync = New ArrayList()

    Private objDSConfig As AldeVan.DatasetConfigWindowsSrv = New AldeVan.DatasetConfigWindowsSrv
    Private log As AldeVan.LogSync = New AldeVan.LogSync
    Private bInicio As Boolean = True

    'Determina si se tiene o no acceso hacia el formulario
    Private bConFoco As Boolean = True


    Dim alPersonaDto As List(Of PersonaDto) = New List(Of PersonaDto)
    Private identidadDtoM As New IdentidadDto  ' declarar el objeto

    Dim fUpdate As frmActualizacion = New frmActualizacion

    Dim alarmaBajasSINDO As New Alarma
    Dim alarmaVacunas As New Alarma
    Dim alarmaPesoTalla As New Alarma
    Dim alarmaSinSalidas As New Alarma
    Dim alarmaVigencias As New Alarma
    Dim alarmaFaltas As New Alarma
    Dim alarmaStock As New Alarma
    Dim alarmaFaltaSync As New Alarma
    Dim alarmaEvaluacionNoAplicada As New Alarma
    Dim alarmaProgramaEstimulacion As New Alarma
    Dim alarmaSolicitudesTramite As New Alarma
    Dim alarmaProximosACumplirCuatro As New Alarma
    Dim alarmaEncuestaBajas As New Alarma

#End Region

    Private Class Alarma
        Private picAlarma As PictureBox
        Private estadoAlarma As Boolean

        ''' <summary>
        ''' Only the reference is stored, even though pic is ByRef. With the default estado False,
        ''' the alarm starts remembered as hidden.
        ''' </summary>
        Public Sub Inicia(ByRef pic As PictureBox, Optional estado As Boolean = False)
            picAlarma = pic
            estadoAlarma = estado
        End Sub

        Public Sub New()

        End Sub

        Public Property Pic As PictureBox
            Get
                Return picAlarma
            End Get
            Set(value As PictureBox)
                picAlarma = value
            End Set
        End Property

        Public Property Estado As Boolean
            Get
                Return estadoAlarma
            End Get
            Set(value As Boolean)
                estadoAlarma = value
            End Set
        End Property

        ''' <summary>
        ''' Leaves estadoAlarma untouched, so a later RecuperaEstadoPic() shows the picture again if
        ''' it was remembered as visible.
        ''' </summary>
        Public Sub Invisible()
            picAlarma.Visible = False
        End Sub

        Public Sub RecuperaEstadoPic()
            picAlarma.Visible = estadoAlarma
        End Sub

        ''' <summary>
        ''' Stores and applies the state in one step. For example, passing True shows the picture,
        ''' and a later Invisible followed by RecuperaEstadoPic() brings it back.
        ''' </summary>
        Public Sub RecuperaEstadoPic(edo As Boolean)
            estadoAlarma = edo
            picAlarma.Visible = edo
        End Sub

        ''' <summary>
        ''' Call this before Invisible to keep whatever visibility the picture currently has.
        ''' </summary>
        Public Sub Recuerda()
            estadoAlarma = picAlarma.Visible
        End Sub
    End Class

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base Dispose runs even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
