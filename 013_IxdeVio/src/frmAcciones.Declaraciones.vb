' Holds the form's per-instance flags and selections, builds its controls when constructed, and
' releases its component container when disposed.
Imports IxdeVio.Cursors
Imports BELDETOR.Framework

Partial Public Class frmAcciones
    Inherits AbstractForm

#Region "Declaraciones básicas"
    ''' <summary>
    ''' Line feed character, used as a line break when composing text.
    ''' </summary>
    Dim sSalto As String = Chr(10)
    Dim sFechaNacimientoCambiarEdad As String = ""
    Private bTieneExamenMedico As Boolean = False
    Private bTieneRevaloracion As Boolean = False
    Public bModFotoNino As Boolean = False
    Public bModFotoAseg As Boolean = False
    Dim iCveManoSel As Integer = 0
    Dim iCveDedoSel As Integer = 0
    Private bEsEliminar As Boolean = False
    Private iSalaRegistradaProgEvD As Integer = 0
    Private bandera As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on explicit disposal, not from finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so base disposal still runs if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
