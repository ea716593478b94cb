Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto
Imports BELDETOR.Command.Sistema

''' <summary>
''' The fingerprint engine's licence keys (extractor and matcher) as the database keeps them. The
''' activation flags are shown as stored; saving the keys leaves them as they are.
''' </summary>
Public Class frmRegistrarLicenciaBiometricos
    Inherits AbstractForm

    ''' <summary>
    ''' This one instance is reused for both reading and saving. The save handler never reads the
    ''' two check boxes, so the activation flags sent back are exactly the ones loaded here.
    ''' </summary>
    Private licencia As New LicenciaBiometricosDto

    Private Sub frmRegistrarLicenciaBiometricos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargaLicencia()
    End Sub

    Private Sub CargaLicencia()
        Dim buscarCmd As New SistBuscarDatosLicenciaCmd(licencia)
        dc = buscarCmd.Execute()
        If dc.Count > 0 Then
            MuestraErrores("- Buscar Datos Licencia :")
            Exit Sub
        End If
        ' When the search returns no record, the new blank DTO stays in place, and its empty
        ' fields are what the boxes show.
        If buscarCmd.GetResultDatosLicenciaBiometricos() IsNot Nothing Then
            licencia = buscarCmd.GetResultDatosLicenciaBiometricos()
        End If
        txtExtractor.Text = licencia.sCveExtractor
        txtMatcher.Text = licencia.sCveMatcher
        chkActivadoExtractor.Checked = licencia.bActivadoExtractor
        chkActivadoMatcher.Checked = licencia.bActivadoMatcher
    End Sub

    ''' <summary>
    ''' Both messages are reset first, so a field fixed since the last attempt loses its mark. Both
    ''' fields are then checked without stopping at the first failure, so each empty field gets its
    ''' own "Campo requerido".
    ''' </summary>
    Public Function ValidaLicencia() As Boolean
        Dim bOK As Boolean = True
        txtExtractor.ep.SetError(txtExtractor, Nothing)
        txtMatcher.ep.SetError(txtMatcher, Nothing)
        If txtExtractor.Text.Trim = "" Then
            txtExtractor.ep.SetError(txtExtractor, "Campo requerido")
            bOK = False
        End If
        If txtMatcher.Text.Trim = "" Then
            txtMatcher.ep.SetError(txtMatcher, "Campo requerido")
            bOK = False
        End If
        Return bOK
    End Function

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        If Not ValidaLicencia() Then
            MsgBox("Incidencia, posicione el mouse sobre el ícono rojo que aprece a un lado de los campos que tienen error para ver la descripción.", MsgBoxStyle.Exclamation, "Licencia Biométricos")
            Exit Sub
        End If
        ' The trimmed keys are written into the shared DTO before the command runs. If the save
        ' fails, the in-memory DTO still holds the new keys.
        licencia.sCveExtractor = txtExtractor.Text.Trim
        licencia.sCveMatcher = txtMatcher.Text.Trim
        Dim modificarCmd As New SistModificarDatosLicenciaCmd(licencia)
        dc = modificarCmd.Execute()
        If dc.Count > 0 Then
            MuestraErrores("- Modificar Datos Licencia :")
        Else
            MsgBox("Se guardaron los datos de la licencia", MsgBoxStyle.Information, "Licencia Biométricos")
        End If
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The handler reads the shared dc, so it must be called right after the Execute whose result
    ''' it is reporting.
    ''' </summary>
    Private Sub MuestraErrores(ByVal accion As String)
        If ErrorHandler.HasFatalErrors(dc) Then
            dc.OrderBySeverity()
            RedirectToErrorForm("Licencia Biométricos", accion, dc)
        Else
            RedirectToValidationForm("Licencia Biométricos", accion, dc)
        End If
    End Sub
End Class
