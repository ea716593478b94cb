' A Windows Forms screen that monitors and controls one Windows service and edits three of its
' configuration values: number of attempts, start hour and end hour. On load and after every
' action, InicializaForma looks the service up among the installed services, enables the Start,
' Pause and Stop buttons to match its status, and reloads the configuration DataSet into the
' "original" text boxes. A combo box turns yellow when the user picks a value that differs from
' its original. Saving writes the yellow values over the originals, persists the DataSet and
' restarts the service. Option Compare Text makes every string comparison here case-insensitive,
' including the service-name match and the changed-value checks.
Option Compare Text
Imports System.ServiceProcess
Imports AldeVan
Public Class frmSrvWindows
    Inherits IxdeVio.AbstractForm
    ''' <summary>
    ''' Used only to reach GetServices, which is a shared method called through this instance.
    ''' </summary>
    Dim controlaServicio As New ServiceController
    ''' <summary>
    ''' Set only by EstadoServicio when the service is found; a failed lookup leaves the previous
    ''' value in place.
    ''' </summary>
    Dim servicioWindows As ServiceController
    Dim estado_servicio As String = ""
    ''' <summary>
    ''' All configuration values live in row 0 of table 0; the whole DataSet is replaced on each
    ''' InicializaForma.
    ''' </summary>
    Dim dsConfig As New DataSet
    Dim objConfigWS As New DatasetConfigWindowsSrv
    ''' <summary>
    ''' True when the last EstadoServicio call found the service; the button logic and the restart
    ''' in btnGuardar_Click depend on it.
    ''' </summary>
    Dim estado As Boolean = False

    ''' <summary>
    ''' The warning is shown only here, once per load; later refreshes repeat the lookup silently
    ''' unless it throws.
    ''' </summary>
    Private Sub frmSrvWindows_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        estado = EstadoServicio()
        If Not estado Then
            MessageBox.Show("El Servicio no se encuentra instalado o dado de alta en la máquina", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        InicializaForma()
    End Sub

    ''' <summary>
    ''' Combos are reset first so their change handlers clear any yellow mark before new originals
    ''' arrive; the service lookup must precede InicializaBotonesSrv, which reads estado and
    ''' servicioWindows.
    ''' </summary>
    Private Sub InicializaForma()
        InicializaCombos()
        estado = EstadoServicio()
        InicializaBotonesSrv()
        Try
            dsConfig = objConfigWS.ObtenValoresDataset()
        Catch ex As System.IO.FileNotFoundException
            dsConfig = objConfigWS.CreaDatasetDefault()
        Catch ex As Exception
            btnGuardar.Enabled = False
            MessageBox.Show("No ha sido posible obtener los valores de configuración", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End Try
        AsignaValores()
    End Sub

    Private Sub AsignaValores()
        ' Assumes table 0 has a row 0; null or DBNull values show as empty text.
        txtNumIntOriginal.Text = ValidaCadena(dsConfig.Tables(0).Rows(0).Item("NumIntentos"))
        txtHoraIniOriginal.Text = ValidaCadena(dsConfig.Tables(0).Rows(0).Item("HoraInicio"))
        txtHoraFinOriginal.Text = ValidaCadena(dsConfig.Tables(0).Rows(0).Item("HoraFin"))
    End Sub

    Private Sub InicializaCombos()
        ' The change handlers never mark index 0, so these assignments also return each combo to
        ' white.
        cbNumIntentos.SelectedIndex = 0
        cbHoraInicio.SelectedIndex = 0
        cbHoraFin.SelectedIndex = 0
    End Sub

    Private Sub InicializaBotonesSrv()
        ' Without a found service, all three buttons are disabled.
        If Not estado Then
            btnIniciar.Enabled = estado
            btnPausar.Enabled = estado
            btnDetener.Enabled = estado
        Else
            ' Running enables Stop and Pause; Paused enables Stop and Start; Stopped enables only
            ' Start; any other status, such as a pending one, disables all three.
            btnDetener.Enabled = ((servicioWindows.Status = ServiceControllerStatus.Running Or (servicioWindows.Status = ServiceControllerStatus.Paused)))
            btnPausar.Enabled = (servicioWindows.Status = ServiceControllerStatus.Running)
            btnIniciar.Enabled = (servicioWindows.Status = ServiceControllerStatus.Stopped Or servicioWindows.Status = ServiceControllerStatus.Paused)
        End If
    End Sub

    ''' <summary>
    ''' Nothing and DBNull both become an empty string; any other value goes through CStr.
    ''' </summary>
    Private Function ValidaCadena(ByVal valor As Object) As String
        If valor Is Nothing = True Or valor Is DBNull.Value Then
            Return ""
        Else
            Return CStr(valor)
        End If
    End Function
    ''' <summary>
    ''' Scans every installed service and keeps the first match. Any exception is reported as a
    ''' permission problem; both failure paths show "Desconocido" and return False.
    ''' </summary>
    Private Function EstadoServicio() As Boolean
        Dim servicios As ServiceController()

        Try
            servicios = controlaServicio.GetServices
            For Each srv As ServiceController In servicios
                ' Case-insensitive because of Option Compare Text.
                If srv.ServiceName = "BELDETORSyncWindowsService" Then
                    servicioWindows = srv
                    txtEstadoServicio.Text = servicioWindows.Status.ToString
                    Return True
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("No se tienen permisos suficientes para monitorear el Servicio", _
                            "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEstadoServicio.Text = "Desconocido"
            Return False
        End Try

        txtEstadoServicio.Text = "Desconocido"
        Return False
    End Function

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        ' The click does nothing unless at least one combo is marked yellow.
        If (cbNumIntentos.BackColor.Equals(Color.Yellow) Or cbHoraInicio.BackColor.Equals(Color.Yellow) Or cbHoraFin.BackColor.Equals(Color.Yellow)) Then
            If MessageBox.Show("Se modificarán los parámetros del Servicio Windows de Sincronización y se reiniciará, " & _
                                " ¿Continuar?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' Must run before GuardaDataset so the saved DataSet holds the new values.
                ReasignaValores()
                Try
                    Call objConfigWS.GuardaDataset(dsConfig)
                Catch ex As Exception
                    ' On a write failure, the form closes without touching the service.
                    MessageBox.Show("No se tienen permisos para escribir el archivo", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Me.Close()
                    Exit Sub
                End Try
                ' Restarts only if the service was found at the last refresh.
                If estado Then
                    Dim anterior As Cursor = Cursor.Current
                    Try
                        Cursor = Cursors.WaitCursor
                        ' Paused resumes and Stopped starts; Running is stopped, given up to 10 s
                        ' to reach Stopped, then started. A pending status skips straight to the
                        ' final wait.
                        If servicioWindows.Status = System.ServiceProcess.ServiceControllerStatus.Paused Then
                            servicioWindows.Continue()
                        ElseIf servicioWindows.Status = System.ServiceProcess.ServiceControllerStatus.Stopped Then
                            servicioWindows.Start()
                        ElseIf servicioWindows.Status = System.ServiceProcess.ServiceControllerStatus.Running Then
                            servicioWindows.Stop()
                            servicioWindows.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(10))
                            servicioWindows.Start()
                        End If
                        ' A timeout here, or in the stop wait, lands in the catch below, whose
                        ' message tells the user the data was already saved.
                        servicioWindows.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromSeconds(10))
                    Catch ex As Exception
                        MessageBox.Show("No ha sido posible reiniciar el Servicio, sus datos han sido guardados exitosamente", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Finally
                        ' The Finally restores the cursor whether or not the restart succeeded.
                        Cursor = anterior
                    End Try
                End If
                ' Reloading shows the saved values as the new originals and clears the yellow
                ' marks.
                InicializaForma()
                btnCancelar.Focus()
            Else
                Exit Sub
            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        InicializaForma()
    End Sub

    Private Sub btnIniciar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIniciar.Click
        ' Copies two XML files from the executable's folder into the service's folder, overwriting
        ' existing copies. These copies sit outside the Try, so a copy failure raises before the
        ' service is touched.
        Dim direccion As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location)
        System.IO.File.Copy(direccion & "\conn.xml", "C:\BeldetorSyncSrvW\conn.xml", True)
        System.IO.File.Copy(direccion & "\Servers.xml", "C:\BeldetorSyncSrvW\Servers.xml", True)
        Try
            ' Only Stopped or Paused trigger an action. Only a timeout is caught; the form
            ' refreshes afterwards either way.
            If servicioWindows.Status = System.ServiceProcess.ServiceControllerStatus.Stopped Then
                servicioWindows.Start()
                servicioWindows.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromSeconds(10))
            ElseIf servicioWindows.Status = System.ServiceProcess.ServiceControllerStatus.Paused Then
                servicioWindows.Continue()
                servicioWindows.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromSeconds(10))
            End If
        Catch ex As System.ServiceProcess.TimeoutException
            MessageBox.Show("El Servicio no respondió en el tiempo esperado", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        InicializaForma()
    End Sub

    Private Sub btnPausar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPausar.Click
        ' Acts only while running; after a 10 s timeout a message is shown, and the form refreshes
        ' in both cases.
        If servicioWindows.Status = System.ServiceProcess.ServiceControllerStatus.Running Then
            servicioWindows.Pause()
            Try
                servicioWindows.WaitForStatus(ServiceProcess.ServiceControllerStatus.Paused, TimeSpan.FromSeconds(10))
            Catch ex As System.ServiceProcess.TimeoutException
                MessageBox.Show("El Servicio no respondió en el tiempo esperado", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
        InicializaForma()
    End Sub

    Private Sub btnDetener_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDetener.Click
        ' Stopping is allowed from Running or Paused, matching the enabled state set in
        ' InicializaBotonesSrv.
        If servicioWindows.Status = System.ServiceProcess.ServiceControllerStatus.Running Or servicioWindows.Status = System.ServiceProcess.ServiceControllerStatus.Paused Then
            servicioWindows.Stop()
            Try
                servicioWindows.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(10))
            Catch ex As System.ServiceProcess.TimeoutException
                MessageBox.Show("El Servicio no respondió en el tiempo esperado", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
        InicializaForma()
    End Sub

    ''' <summary>
    ''' For each value, a yellow combo's text wins; otherwise the original text box value is written
    ''' back, so unchanged settings keep their stored values.
    ''' </summary>
    Private Sub ReasignaValores()
        If cbNumIntentos.BackColor.Equals(Color.Yellow) Then
            dsConfig.Tables(0).Rows(0).Item("NumIntentos") = cbNumIntentos.Text.Trim
        Else
            dsConfig.Tables(0).Rows(0).Item("NumIntentos") = txtNumIntOriginal.Text
        End If
        If cbHoraInicio.BackColor.Equals(Color.Yellow) Then
            dsConfig.Tables(0).Rows(0).Item("HoraInicio") = cbHoraInicio.Text.Trim
        Else
            dsConfig.Tables(0).Rows(0).Item("HoraInicio") = txtHoraIniOriginal.Text.Trim
        End If
        If cbHoraFin.BackColor.Equals(Color.Yellow) Then
            dsConfig.Tables(0).Rows(0).Item("HoraFin") = cbHoraFin.Text.Trim
        Else
            dsConfig.Tables(0).Rows(0).Item("HoraFin") = txtHoraFinOriginal.Text
        End If

        Dim arrValores As New ArrayList

        ' UltimaSync is cleared first. When the list returned by TraeUltimaSync is non-empty, its
        ' first two entries are joined, for example entries A and B give "A | B".
        arrValores = objConfigWS.TraeUltimaSync
        dsConfig.Tables(0).Rows(0).Item("UltimaSync") = ""
        If arrValores.Count > 0 Then
            dsConfig.Tables(0).Rows(0).Item("UltimaSync") = arrValores(0) & " | " & arrValores(1)
        End If
        
        ' Commits the edits, so the DataSet passed to GuardaDataset has no pending row changes.
        dsConfig.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Turns yellow only for a non-zero index whose text differs from the original, ignoring case.
    ''' For example, with original "3", picking "5" marks the combo yellow and picking "3" turns it
    ''' back to white.
    ''' </summary>
    Private Sub cbNumIntentos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbNumIntentos.SelectedIndexChanged
        cbNumIntentos.BackColor = Color.White
        If Not cbNumIntentos.SelectedIndex = 0 And Not txtNumIntOriginal.Text = cbNumIntentos.Text Then
            cbNumIntentos.BackColor = Color.Yellow
        End If
    End Sub
    ''' <summary>
    ''' The same rule applied to the start hour; btnGuardar_Click and ReasignaValores read this
    ''' yellow state.
    ''' </summary>
    Private Sub cbHoraInicio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbHoraInicio.SelectedIndexChanged
        cbHoraInicio.BackColor = Color.White
        If Not cbHoraInicio.SelectedIndex = 0 And Not txtHoraIniOriginal.Text = cbHoraInicio.Text Then
            cbHoraInicio.BackColor = Color.Yellow
        End If
    End Sub
    ''' <summary>
    ''' The same rule applied to the end hour.
    ''' </summary>
    Private Sub cbHoraFin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbHoraFin.SelectedIndexChanged
        cbHoraFin.BackColor = Color.White
        If Not cbHoraFin.SelectedIndex = 0 And Not txtHoraFinOriginal.Text = cbHoraFin.Text Then
            cbHoraFin.BackColor = Color.Yellow
        End If
    End Sub


End Class
