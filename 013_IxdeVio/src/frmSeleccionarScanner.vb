Imports Neurotec.DeviceManager
Imports BELDETOR.Framework.Util

''' <summary>
''' Shows the fingerprint readers connected now, as the shared scanner manager
''' (Constants.ScannerMan) sees them, and keeps the one the user chooses.
''' </summary>
Public Class frmSeleccionarScanner
    Inherits AbstractForm

    ''' <summary>
    ''' The Id of the reader chosen with Aceptar.
    ''' </summary>
    Public Shared ScannerSeleccionado As String = ""

    Private Sub frmSeleccionarScanner_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblModulos.Text = "Módulos disponibles: " & FPScannerMan.GetAvailableModules()
        CargaScanners()
    End Sub

    ''' <summary>
    ''' A manager is created when the fingerprint windows have not left one.
    ''' </summary>
    Public Sub CargaScanners()
        If Constants.ScannerMan Is Nothing Then
            Constants.ScannerMan = New FPScannerMan("", Nothing)
        End If
        lstScanners.Items.Clear()
        For Each scanner As FPScanner In Constants.ScannerMan.Scanners
            lstScanners.Items.Add(scanner.Id)
        Next
        If lstScanners.Items.Count > 0 Then
            lstScanners.SelectedIndex = Math.Max(0, lstScanners.Items.IndexOf(ScannerSeleccionado))
        End If
    End Sub

    Private Sub btnActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActualizar.Click
        CargaScanners()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If lstScanners.SelectedIndex < 0 Then
            MsgBox("No se detectó ningún lector biométrico, conéctelo y presione Actualizar", MsgBoxStyle.Exclamation, "Seleccionar Lector Biométrico")
            Exit Sub
        End If
        ScannerSeleccionado = lstScanners.SelectedItem.ToString()
        Me.Close()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
